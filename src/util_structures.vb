Imports System.Runtime.InteropServices

''' <summary>
''' One Modbus read: data_array holds the bytes read (index 0 = first byte of the block),
''' start_address the block's first register, offset_index its length.
''' </summary>
Public Structure util_Modbus_read_data_structure
    Public data_array() As Byte
    Public Modbus_read_data_successful As Boolean
    Public offset_index As UInt16
    Public start_address As UInt16
    Public Sub New(ByVal n As Integer)
        ReDim data_array(n)
    End Sub
End Structure

''' <summary>
''' The same members as util_Modbus_read_data_structure; a Structure, so the field that holds it
''' needs no New.
''' </summary>
Public Structure Modbus_read_data_class
    Public data_array() As Byte
    Public Modbus_read_data_successful As Boolean
    Public offset_index As UInt16
    Public start_address As UInt16
End Structure

''' <summary>One Boolean a beam (True = bit set), unpacked from the beam or blanking bytes.</summary>
Public Structure util_light_curtain_beam_data_array_structure
    Public data_array() As Boolean
    Public light_curtain_beam_data_array_successful As Boolean
    Public Sub New(ByVal n As Integer)
        ReDim data_array(n)
    End Sub
End Structure

''' <summary>
''' One row of light_curtain_settings_array_data: byte offset from the settings base, byte count,
''' the case code that decodes it and the first firmware number (100 = v1.00) that has it.
''' </summary>
Public Structure util_light_curtain_settings_array_data_structure
    Public address As UInt16
    Public number_of_bytes As Byte
    Public update_case_number As util_bit_setting_description
    Public fromFirmwareVersionNumber As Integer
End Structure

''' <summary>
''' Where each setting lies in the settings block; filled by initialise_light_curtain_settings_processed.
''' </summary>
Public Structure light_curtain_settings_index_structure
    ''' <summary>Byte offset from the settings base, type, register and which half of it.</summary>
    Public Structure setting_descriptor
        Public byte_index_from_settings_base_address As UInt16
        Public data_type As data_type
        Public MODBUS_address As UInt16
        Public Modbus_number_of_bytes As Byte
        Public modbus_register_position As byte_pos
        Public register_index_from_settings_base_address As UInt16
    End Structure
    Public base_address As UInt16
    Public offset_index As UInt16
    Public My_configuration_type As setting_descriptor
    Public Production_YR As setting_descriptor
    Public Production_Month As setting_descriptor
    Public Serial_Number_block_1_HB As setting_descriptor
    Public Serial_Number_block_1_LB As setting_descriptor
    Public Firmware_details_COMS_module_16bytes As setting_descriptor
    Public Firmware_details_Light_curtain_module_16bytes As setting_descriptor
    Public Gain_setting_manual_level As setting_descriptor
    Public Gain_setting_8_Bits_Auto_gain_level As setting_descriptor
    Public Set_value_to_force_PWM_output_1 As setting_descriptor
    Public Set_value_to_force_PWM_output_2 As setting_descriptor
    Public Set_value_to_force_PWM_output_3 As setting_descriptor
    Public Set_value_to_force_PWM_output_4 As setting_descriptor
    Public Set_value_to_force_analogue_output_to As setting_descriptor
    Public Input_Pin_mode_select As setting_descriptor
    Public Analogue_op_mode As setting_descriptor
    Public Channel_1_mode As setting_descriptor
    Public Channel_2_mode As setting_descriptor
    Public Channel_3_mode As setting_descriptor
    Public Channel_4_mode As setting_descriptor
    Public Channel_1_alarm_level As setting_descriptor
    Public Channel_2_alarm_level As setting_descriptor
    Public Channel_3_alarm_level As setting_descriptor
    Public Channel_4_alarm_level As setting_descriptor
    Public Analogue_control_low_speed_low As setting_descriptor
    Public Analogue_control_low_speed_high As setting_descriptor
    Public Analogue_control_high_speed_low As setting_descriptor
    Public Analogue_control_high_speed_high As setting_descriptor
    Public Channel_1_alarm_level1 As setting_descriptor
    Public Channel_1_alarm_level2 As setting_descriptor
    Public Channel_2_alarm_level1 As setting_descriptor
    Public Channel_2_alarm_level2 As setting_descriptor
    Public Channel_3_alarm_level1 As setting_descriptor
    Public Channel_3_alarm_level2 As setting_descriptor
    Public Channel_4_alarm_level1 As setting_descriptor
    Public Channel_4_alarm_level2 As setting_descriptor
    Public Channel_1_off_delay As setting_descriptor
    Public Channel_1_on_delay As setting_descriptor
    Public Channel_2_off_delay As setting_descriptor
    Public Channel_2_on_delay As setting_descriptor
    Public Channel_3_off_delay As setting_descriptor
    Public Channel_3_on_delay As setting_descriptor
    Public Channel_4_off_delay As setting_descriptor
    Public Channel_4_on_delay As setting_descriptor
    Public Beam_spaceing As setting_descriptor
    Public Analogue_output_moving_average_timecontant As setting_descriptor
    Public hystersis_level As setting_descriptor
    Public beam_scan_type As setting_descriptor
    Public general_settings As setting_descriptor
    Public RS485_address As setting_descriptor
    Public Minimum_Coherent_area_size As setting_descriptor
    Public Zalbefen_hash_id As setting_descriptor
End Structure

''' <summary>A 16-bit value and where it lies in its block.</summary>
Public Structure setting_type_UINT16
    Public data_type As data_type
    Public value As UInt16
    Public byte_index_from_settings_base_address As UInt16
End Structure

''' <summary>
''' The output status block (2 registers): byte 0 the flags, byte 1 the debug code, bytes 2-3 the
''' beam count.
''' </summary>
Public Structure output_status_structure
    ''' <summary>A flag (bit_index_from_lsb of its byte) or a whole byte of the block.</summary>
    Public Structure output_status_item
        Public byte_index_from_settings_base_address As UInt16
        Public data_type As data_type
        Public bit_index_from_lsb As util_Output_setting_bit_setting_description
    End Structure
    Public base_address As UInt16
    Public offset_index As UInt16
    Public Ouput_number_of_beams As setting_type_UINT16
    Public Digital_output_1 As output_status_item
    Public Digital_output_2 As output_status_item
    Public Digital_output_3 As output_status_item
    Public Digital_output_4 As output_status_item
    Public Digital_input_1 As output_status_item
    Public TX_RX_sync_fail As output_status_item
    Public Alarm_Signal_low As output_status_item
    Public Alarm_Signal_insufficient As output_status_item
    Public Debug_codes_from_RX_rail As output_status_item
    Public Debug_code_MSB_byte_from_RX_rail As output_status_item
End Structure

''' <summary>One bit of the general settings word and the value to give it.</summary>
Public Structure multiple_bit_setting_to_update_structure
    Public function_to_update As util_bit_setting_description
    Public new_bit_value As Boolean
End Structure

''' <summary>Plot area sizes and positions in pixels.</summary>
Public Structure display_size_struc
    Public xmin As Integer
    Public ymin As Integer
    Public xmax As Integer
    Public ymax As Integer
    Public size_x_axis_physical As Integer
    Public size_x_axis As Integer
    Public x_axis_top_offset As Integer
    Public size_Y_axis As Integer
    Public y_axis_line_stop As Integer
    Public y_axis_offset As Integer
    Public y_axis_line_start As Integer
    Public x_axis_offset As Integer
    Public x_pos_for_rx_tx_text As Integer
    Public x_pos_for_cable_end_notice As Integer
    Public y_pos_for_cable_end_notice As Integer
    Public display_inversed As Boolean
End Structure

''' <summary>Plot range; a Class because the plot code locks it.</summary>
Public Class graphic_settings_class
    Public number_of_beams As Integer
    Public max_display_value As Integer
    Public min_display_value As Integer
End Class

''' <summary>One register seen both as unsigned and as signed (two's complement).</summary>
<StructLayout(LayoutKind.Explicit)>
Public Structure int16_uint16_struct
    <FieldOffset(0)> Public unsignedShort As UInt16
    <FieldOffset(0)> Public signedShort As Int16
End Structure

''' <summary>Identity of the connected curtain, as read from the settings block.</summary>
Public Structure light_curtain_configuration_structure
    Public configuration_type As UInt16
    Public Production_YR As Byte
    Public Production_Month As Byte
    Public Serial_Number_block_1_HB As Byte
    Public Serial_Number_block_1_LB As Byte
    Public Beam_spacing As Byte
    Public RS485_address_setting As UInt16
    Public Zalbefen_hash_id() As Byte
    ''' <summary>n is the length of the hash id in bytes.</summary>
    Public Sub New(ByVal n As Integer)
        ReDim Zalbefen_hash_id(n - 1)
    End Sub
End Structure

''' <summary>
''' Result of one Modbus exchange: the reply packet, whether its CRC was right, and error_ with
''' error_code (the Modbus exception code, 0 when none).
''' </summary>
Public Structure modbus_comms_output
    Public packet() As Byte
    Public CRC_approved As Boolean
    Public error_ As Boolean
    Public error_code As Byte
    Public Sub New(ByVal n As Integer)
        ReDim packet(n)
    End Sub
End Structure

''' <summary>One bus address tried by the device search.</summary>
Public Structure modbus_search_result
    Public address As Byte
    Public device_found As Boolean
End Structure

''' <summary>State of a settings text box while the user types into it.</summary>
Public Structure textbox_keyboard_input
    Public input_error As Boolean
    Public last_valid_text As String
End Structure
