''' <summary>
''' How a setting is stored in the device table. The value is the setting's byte count
''' (Mainform.Settings_map.vb copies it into number_of_bytes); bit is a flag inside a byte.
''' </summary>
Public Enum data_type
    bit = 0
    byte_ = 1
    UINT16 = 2
    UINT64 = 8
    Data_block = 16
End Enum

''' <summary>
''' Which half of a 16-bit Modbus register holds a one-byte setting (high byte is sent first).
''' </summary>
Public Enum byte_pos
    high_byte = 0
    low_byte = 1
End Enum

''' <summary>
''' Members 0 to 63 are bit numbers (0 = least significant) of the 64-bit general settings word
''' (registers 21-24, big-endian): general_settings_with_bit_value sets or clears
''' bit CByte(member). Members from 64 up are case codes of the other settings, in the order
''' Mainform.Settings_map.vb lists them; they are never used as bit numbers. The output and analogue bits
''' are the ones Mainform.Settings_display.vb tests (3/6, 8/11, 13/16, 18/21 and 24/26).
''' </summary>
Public Enum util_bit_setting_description
    Dark_mode_or_light_mode = 0
    Hole_detection__Invert_beam_data = 1
    Gain_mode_or_Auto_gain = 2
    Output_1_processing_enabled = 3
    Output_1_forced = 6
    Output_1_forced_high_low = 7
    Output_2_processing_enabled = 8
    Output_2_forced = 11
    Output_2_forced_high_low = 12
    Output_3_processing_enabled = 13
    Output_3_forced = 16
    Output_3_forced_high_low = 17
    Output_4_processing_enabled = 18
    Output_4_forced = 21
    Output_4_forced_high_low = 22
    Analogue_output_enabled = 24
    Analogue_output_voltage_mode_0_or_current_mode_1 = 25
    Analogue_output_forced_to_a_set_value = 26
    Measure_blanking_data__zero_if_read__Can_only_be_set = 28
    Measure_size_of_minimnum_coherent_detection_area_in_beam_count = 29
    Blanking_data_measured_and_stored_at_start_up = 30
    Inversed_display_format = 31
    Dont_save_to_eeprom = 32

    My_configuration_type = 64
    Production_YR
    Production_Month
    Serial_Number_block_1_HB
    Serial_Number_block_1_LB
    Firmware_details_COMS_module_16bytes
    Firmware_details_Light_curtain_module_16bytes
    Manual_gain_level_changed
    Automatic_gain_level_changed
    Output_1_PWM_output_forced_to_a_set_value
    Output_2_PWM_output_forced_to_a_set_value
    Output_3_PWM_output_forced_to_a_set_value
    Output_4_PWM_output_forced_to_a_set_value
    Analogue_output_forced_value
    Input_pin_mode
    Analogue_output_mode_value_16_bit
    Digital_op_ch_1_Mode
    Digital_op_ch_2_Mode
    Digital_op_ch_3_Mode
    Digital_op_ch_4_Mode
    Digital_op_ch_1_mode_value_16_bit
    Digital_op_ch_2_mode_value_16_bit
    Digital_op_ch_3_mode_value_16_bit
    Digital_op_ch_4_mode_value_16_bit
    Analogue_output_control_low_speed_low
    Analogue_output_control_low_speed_high
    Analogue_output_control_high_speed_low
    Analogue_output_control_high_speed_high
    Digital_op_ch_1_mode_value1_16_bit
    Digital_op_ch_1_mode_value2_16_bit
    Digital_op_ch_2_mode_value1_16_bit
    Digital_op_ch_2_mode_value2_16_bit
    Digital_op_ch_3_mode_value1_16_bit
    Digital_op_ch_3_mode_value2_16_bit
    Digital_op_ch_4_mode_value1_16_bit
    Digital_op_ch_4_mode_value2_16_bit
    Digital_op_ch_1_off_delay_8_bit
    Digital_op_ch_1_on_delay_8_bit
    Digital_op_ch_2_off_delay_8_bit
    Digital_op_ch_2_on_delay_8_bit
    Digital_op_ch_3_off_delay_8_bit
    Digital_op_ch_3_on_delay_8_bit
    Digital_op_ch_4_off_delay_8_bit
    Digital_op_ch_4_on_delay_8_bit
    Beam_spaceing_16_bit
    Analogue_output_moving_average_timeconst_16_bit
    hystersis_level_changed
    Beam_scanning_type_changed
    General_settings
    RS485_address_setting_changed
    Minimum_Coherent_area_size
    Zalbefen_hash_id
    ''' <summary>An entry of direct_write_multiple_bit_settings that changes no bit.</summary>
    No_action
End Enum

''' <summary>
''' Bit numbers (0 = least significant) of the flag byte, byte 0 of the output status block.
''' </summary>
Public Enum util_Output_setting_bit_setting_description
    Digital_output_1 = 0
    Digital_output_2 = 1
    TX_RX_sync_fail = 2
    Alarm_Signal_low = 3
    Alarm_Signal_insufficient = 4
    Digital_output_3 = 5
    Digital_input_1 = 6
    Digital_output_4 = 7
End Enum

''' <summary>
''' The flag values of System.Threading.ThreadState, plus NotInitiated for a thread that is Nothing.
''' </summary>
Public Enum threadstatus
    NotInitiated = -1
    Running = 0
    StopRequested = 1
    SuspendRequested = 2
    Background = 4
    Unstarted = 8
    Stopped = 16
    WaitSleepJoin = 32
    Suspended = 64
    AbortRequested = 128
    Aborted = 256
End Enum

''' <summary>
''' Selects the field of background_work_data_pump_read_light_curtain that
''' write_variable_to_background_work_data_pump_read_light_curtain sets.
''' </summary>
Public Enum backgroundworker_varables_types_for_light_curtain
    curtain_running
    shut_down
    pause_for_rs485_comms
    pause_for_rs485_comms_accepted
    shut_down_error_code
    first_run
    beam_scan_mode
End Enum

''' <summary>Modbus function codes (decimal) used on the bus.</summary>
Public Enum modbus_function_type As Byte
    Read_Holding_3d = 3
    Write_Holding_16d = 16
End Enum

Public Enum compile_run_mode_type
    Debug_mode
    Release_mode
End Enum

''' <summary>Hash used to check the language and settings files.</summary>
Public Enum hash_method
    SHA256
    MD5
End Enum

''' <summary>How the beam plot is scaled.</summary>
Public Enum ploting_mode_enum
    fixed_scale
    auto_scale
End Enum
