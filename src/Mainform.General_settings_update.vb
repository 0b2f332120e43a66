' Turns one user change to a light-curtain setting into a Modbus write and, for some settings, an
' immediate read and redraw of beam data. modbus_update_general_settings is the entry point: it
' pumps the UI message queue and checks the data pump's curtain_running flag. It then calls
' modbus_update_general_settings_process, and when the curtain is running it wraps that call and a
' follow-up settings re-read in a lock on the selected serial port. The process method picks a
' case from the setting id and uses one of three write patterns: set one bit of the
' general-settings word, split a 16-bit value into two bytes for one holding register, or replace
' one byte of a register while keeping the other byte from light_curtain_settings_registers_read.
' That cached settings read must already be loaded, or the process method writes nothing.
Imports System.Drawing.Drawing2D
Imports System.Management
Imports System.Runtime.InteropServices
Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

#Region "general settings Modbus  "
    ''' <summary>
    ''' function_to_update picks the setting. Depending on that setting, value carries a 0/1 flag, a
    ''' single byte or a full 16-bit word. The method decides whether the write must be serialized
    ''' with other users of the serial port, then delegates the actual write to
    ''' modbus_update_general_settings_process.
    ''' </summary>
    Private Sub modbus_update_general_settings(ByVal function_to_update As util_bit_setting_description, ByVal value As UInt16)

        ' Pumping messages lets the form repaint and handle queued input before the serial
        ' exchange holds the UI thread. Handlers for any queued events also run inside these
        ' calls, so this method can be re-entered from them.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        Dim curtain_running As Boolean = False
        Dim data_pump_time As Stopwatch
        data_pump_time = Stopwatch.StartNew
        ' The divider line separates each settings update in the console output.
        Console.WriteLine("-*-*--------------------------------------------------------------------")
        ' Snapshot of the data pump's running flag, taken once. It alone decides which branch
        ' below runs, even if the flag changes during the write.
        curtain_running = read_forground_work_data_pump_read_light_curtain.curtain_running

        ' While the curtain is running, any other code that locks the same SelectedPort object
        ' waits until this block ends. The write and the settings re-read therefore go out as one
        ' uninterrupted sequence on the port.
        If curtain_running = True Then
            SyncLock UserPort1.SelectedPort
                modbus_update_general_settings_process(function_to_update, value)
                ' The address is read after the process call has finished. After a successful
                ' RS485 address change, the re-read therefore already goes to the new address.
                modbus_re_read_settings_after_user_intereaction(Me.rs485_address_as_byte)

            End SyncLock
        Else
            ' When the curtain is not running, the write goes out without the outer lock and no
            ' settings re-read follows. Cases that read beam data or change the RS485 address
            ' still take the port lock on their own.
            modbus_update_general_settings_process(function_to_update, value)

        End If

        ' More message pumping after the exchange lets the UI catch up on repaints and input that
        ' queued while the port was busy.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Does the write for one setting and reports ids or values it does not handle through
    ''' update_general_settings_not_supported. Byte-sized settings share a 16-bit register with a
    ''' neighbour, so the untouched half is copied from the cached settings read. Whole-word
    ''' settings are split with String_functions.highbyte and lowbyte. Flag settings pass the cached
    ''' read, the setting id and the new bit to general_settings_with_bit_value, and
    ''' write_general_settings_to_modbus sends its result.
    ''' </summary>
    Private Sub modbus_update_general_settings_process(ByVal function_to_update As util_bit_setting_description, ByVal value As UInt16)

        Dim high_byte As Byte
        Dim low_byte As Byte
        ' Only the beam-scan case uses this local. The other cases pass their address straight
        ' from light_curtain_settings_processed or from a table constant.
        Dim modbus_address As UInt16 = 0
        ' Without a cached settings read there is no source for preserved bytes or for the base
        ' settings word. The method returns without writing, even for cases that would not read
        ' the cache.
        If light_curtain_settings_registers_read.data_array Is Nothing Then
            Exit Sub
        End If
        Select Case function_to_update

            ' Scan type and hystersis level share one register, with the hystersis level in the
            ' high byte and the scan type in the low byte. This mirrors the
            ' hystersis_level_changed case further down, which keeps the scan type while changing
            ' the level.
            Case util_bit_setting_description.Beam_scanning_type_changed
                'High byte is the first byte and is preserved.
                high_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.hystersis_level.byte_index_from_settings_base_address)
                ' The address comes from the hystersis_level entry because the scan type is
                ' written into that same register.
                modbus_address = light_curtain_settings_processed.hystersis_level.MODBUS_address
                ' Only the two scan_type values are written. Any other value is reported and
                ' neither the register nor the data pump's scan mode changes.
                Select Case value
                    Case scan_type.parralel
                        'Call function to write data to the modbus. 1. address 2. data 3.new value
                        'If it is a sigle byte we have it in low byte only
                        write_one_register_to_the_modbus(modbus_address, high_byte, scan_type.parralel)

                        'Now since we have changed scan mode we will have to trigger a read of the new data
                        'to the background worker responsible for reading data before user changes the mode.
                        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.beam_scan_mode, scan_type.parralel)
                        ' Under the port lock, parallel beam data is read at once from
                        ' Modbus_table_address_for_start_of_Output_Parrel_scan_data. The read uses
                        ' the curtain address and beam count held by the data pump, and the result
                        ' goes straight to the parallel plot, so the display shows the new mode's
                        ' data right after the write.
                        SyncLock Me.UserPort1.SelectedPort
                            ' The previous-read success flag is cleared before this fresh read.
                            ' The cross-beam branch below does not clear it.
                            light_curtain_beam_data_registers_previous_read.Modbus_read_data_successful = False
                            draw_data_plot_parrel_scan_update(modbus_Read_light_curtain_beam_data(background_work_data_pump_read_light_curtain.address, Modbus_table_address_for_start_of_Output_Parrel_scan_data, util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)))
                        End SyncLock
                    ' Same register write as the parallel case, with the cross_beam code in the
                    ' low byte. The data pump is told the new mode in the same way.
                    Case scan_type.cross_beam
                        write_one_register_to_the_modbus(modbus_address, high_byte, scan_type.cross_beam)

                        'Now since we have changed scan mode we will have to trigger a read of the new data
                        'to the background worker responsible for reading data before user changes the mode.
                        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.beam_scan_mode, scan_type.cross_beam)
                        ' Cross-beam data has its own read call, which takes only the curtain
                        ' address and the byte count, and its result goes to the cross-scan plot.
                        SyncLock Me.UserPort1.SelectedPort
                            draw_data_plot_buffer_cross_scan_Marshal(modbus_Read_light_curtain_cross_beam_scan_data(background_work_data_pump_read_light_curtain.address, util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)))
                        End SyncLock

                    Case Else
                        ' The string names the setting in the report, and the rejected value is
                        ' passed alongside it.
                        update_general_settings_not_supported("util_bit_setting_description.Beam_scanning_type_changed", value)
                End Select

            ' The automatic gain level goes in the low byte and the manual level in the high byte,
            ' and the high byte is kept from the cached read at the manual level's index. Example:
            ' value 120 with a cached manual byte of 30 sends high 30, low 120.
            Case util_bit_setting_description.Automatic_gain_level_changed
                ' Assigning the UInt16 to a Byte is a narrowing conversion. With Visual Basic's
                ' default overflow checking, a value above 255 throws OverflowException before
                ' anything is written.
                low_byte = value
                high_byte = Me.light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Gain_setting_manual_level.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(Me.light_curtain_settings_processed.Gain_setting_manual_level.MODBUS_address, high_byte, low_byte)
            ' Mirror of the automatic case: the new manual level becomes the high byte and the
            ' cached automatic byte is kept as the low byte. The pair goes to the address of the
            ' Gain_setting_8_Bits_Auto_gain_level entry.
            Case util_bit_setting_description.Manual_gain_level_changed

                high_byte = value
                low_byte = Me.light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(Me.light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.MODBUS_address, high_byte, low_byte)

            ' Flag settings accept only 0 or 1, mapped to False and True. The cached read is
            ' passed in as the base from which the new settings word is built, and any other value
            ' is reported without a write.
            Case util_bit_setting_description.Dark_mode_or_light_mode
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Dark_mode_or_light_mode, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Dark_mode_or_light_mode, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Dark_mode_or_light_mode", value)
                End Select
            ' Same 0/1 flag pattern, for the Hole_detection__Invert_beam_data bit.
            Case util_bit_setting_description.Hole_detection__Invert_beam_data
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Hole_detection__Invert_beam_data, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Hole_detection__Invert_beam_data, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Dark_mode_or_light_mode", value)
                End Select

            ' Same 0/1 flag pattern, for the Gain_mode_or_Auto_gain bit.
            Case util_bit_setting_description.Gain_mode_or_Auto_gain

                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Gain_mode_or_Auto_gain, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Gain_mode_or_Auto_gain, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Dark_mode_or_light_mode", value)
                End Select
            ' Same 0/1 flag pattern. A 0 here still writes a False bit; nothing in this method
            ' stops it.
            Case util_bit_setting_description.Measure_blanking_data__zero_if_read__Can_only_be_set
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Measure_blanking_data__zero_if_read__Can_only_be_set, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Measure_blanking_data__zero_if_read__Can_only_be_set, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Dark_mode_or_light_mode", value)
                End Select

            ' Writes value as the high byte and keeps the scan-type low byte from the cache, so
            ' changing the level leaves the scan mode as last read. Example: value 5 with a cached
            ' scan-type byte of 1 sends high 5, low 1.
            Case util_bit_setting_description.hystersis_level_changed
                'Since this is a single byte we need to preserve the other byte that represents the type of scoan parrel or cross
                low_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.beam_scan_type.byte_index_from_settings_base_address)
                ' value is passed directly in the high-byte position without a range check here,
                ' so it is expected to fit in one byte.
                write_one_register_to_the_modbus(light_curtain_settings_processed.hystersis_level.MODBUS_address, value, low_byte)
            ' value is ignored in this case, and the flag is always written as True.
            Case util_bit_setting_description.Measure_size_of_minimnum_coherent_detection_area_in_beam_count
                'To achieve this we will send a new setting as the setting updating by the settings registers 
                'that will trigger the Logic role that is designed to handel this type of checks and automations.
                write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Measure_size_of_minimnum_coherent_detection_area_in_beam_count, True))
            ' Also ignores value and always writes the flag as True.
            Case util_bit_setting_description.Blanking_data_measured_and_stored_at_start_up
                write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Blanking_data_measured_and_stored_at_start_up, True))
            ' Full 16-bit value. The register address comes from the table constant
            ' Modbus_table_address_for_Minimum_Coherent_area_size rather than from
            ' light_curtain_settings_processed, and no range beyond UInt16 is enforced here.
            Case util_bit_setting_description.Minimum_Coherent_area_size
                low_byte = String_functions.lowbyte(value)
                high_byte = String_functions.highbyte(value)
                write_one_register_to_the_modbus(Modbus_table_address_for_Minimum_Coherent_area_size, high_byte, low_byte)

            ' Same 0/1 flag pattern for the analogue output enable bit.
            Case util_bit_setting_description.Analogue_output_enabled
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Analogue_output_enabled, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Analogue_output_enabled, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Analogue_output_enabled", value)
                End Select

            ' 0 writes a False bit and 1 a True bit. Other values are reported under the name
            ' given in the string.
            Case util_bit_setting_description.Analogue_output_voltage_mode_0_or_current_mode_1
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Analogue_output_voltage_mode_0_or_current_mode_1, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Analogue_output_voltage_mode_0_or_current_mode_1, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Analogue_output_current_mode_0_or_voltage_mode_1", value)
                End Select


            ' Same 0/1 flag pattern for forcing the analogue output.
            Case util_bit_setting_description.Analogue_output_forced_to_a_set_value

                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Analogue_output_forced_to_a_set_value, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Analogue_output_forced_to_a_set_value, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Analogue_output_forced_to_a_set_value", value)
                End Select
            ' Whole-word settings split value into its high and low bytes and pass them high
            ' first, matching the parameter order of write_one_register_to_the_modbus.
            Case util_bit_setting_description.Analogue_output_mode_value_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Analogue_op_mode.MODBUS_address, high_byte, low_byte)


            ' The forced analogue value has its own register, separate from the flag that turns
            ' forcing on or off.
            Case util_bit_setting_description.Analogue_output_forced_value
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Set_value_to_force_analogue_output_to.MODBUS_address, high_byte, low_byte)


            ' Output 1 flags (processing enabled, forced, forced high/low) each map to their own
            ' bit of the general-settings word, using the same 0/1 pattern.
            Case util_bit_setting_description.Output_1_processing_enabled
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_1_processing_enabled, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_1_processing_enabled, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_1_processing_enabled", value)
                End Select

            Case util_bit_setting_description.Output_1_forced
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_1_forced, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_1_forced, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_1_forced", value)
                End Select

            Case util_bit_setting_description.Output_1_forced_high_low
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_1_forced_high_low, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_1_forced_high_low, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_1_forced_high_low", value)
                End Select

            ' Each of the four analogue speed limits has its own whole-word register. None of them
            ' is compared with the others here, so keeping the low and high limits in order is up
            ' to the caller.
            Case util_bit_setting_description.Analogue_output_control_low_speed_low
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Analogue_control_low_speed_low.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Analogue_output_control_low_speed_high
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Analogue_control_low_speed_high.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Analogue_output_control_high_speed_low
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Analogue_control_high_speed_low.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Analogue_output_control_high_speed_high
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Analogue_control_high_speed_high.MODBUS_address, high_byte, low_byte)

            ' Channel 1 thresholds: mode_value, value1 and value2 go to Channel_1_alarm_level,
            ' Channel_1_alarm_level1 and Channel_1_alarm_level2 in that order.
            Case util_bit_setting_description.Digital_op_ch_1_mode_value_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_1_alarm_level.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_1_mode_value1_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_1_alarm_level1.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_1_mode_value2_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_1_alarm_level2.MODBUS_address, high_byte, low_byte)

            ' The on and off delays of a channel share one register, with the on delay in the low
            ' byte and the off delay in the high byte. Example: a new on delay of 40 with a cached
            ' off-delay byte of 10 sends high 10, low 40 to the on-delay entry's address.
            Case util_bit_setting_description.Digital_op_ch_1_on_delay_8_bit
                high_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Channel_1_off_delay.byte_index_from_settings_base_address)
                low_byte = value
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_1_on_delay.MODBUS_address, high_byte, low_byte)

            ' Roles swap for the off delay: value becomes the high byte and the cached on-delay
            ' byte is kept as the low byte. Example: off delay 25 with a cached on delay of 40
            ' sends high 25, low 40.
            Case util_bit_setting_description.Digital_op_ch_1_off_delay_8_bit

                high_byte = value
                low_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Channel_1_on_delay.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_1_off_delay.MODBUS_address, high_byte, low_byte)


            ' Channel mode is written as a whole word to Channel_1_mode.
            Case util_bit_setting_description.Digital_op_ch_1_Mode
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_1_mode.MODBUS_address, high_byte, low_byte)


            ' Channels 2 to 4 repeat the channel 1 pattern with their own Output_n flag bits,
            ' alarm levels, delays and mode entries.
            Case util_bit_setting_description.Output_2_processing_enabled
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_2_processing_enabled, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_2_processing_enabled, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_2_processing_enabled", value)
                End Select
            Case util_bit_setting_description.Output_2_forced
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_2_forced, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_2_forced, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_2_forced", value)
                End Select
            Case util_bit_setting_description.Output_2_forced_high_low
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_2_forced_high_low, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_2_forced_high_low, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_2_forced_high_low", value)
                End Select

            Case util_bit_setting_description.Digital_op_ch_2_mode_value_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_2_alarm_level.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_2_mode_value1_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_2_alarm_level1.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_2_mode_value2_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_2_alarm_level2.MODBUS_address, high_byte, low_byte)

            ' The low byte is assigned before the cached high byte here. Both are set before the
            ' write, so the order has no effect.
            Case util_bit_setting_description.Digital_op_ch_2_on_delay_8_bit
                low_byte = value
                high_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Channel_2_off_delay.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_2_on_delay.MODBUS_address, high_byte, low_byte)

            ' Off delay for channel 2: new high byte, cached on-delay low byte, same as channel 1.
            Case util_bit_setting_description.Digital_op_ch_2_off_delay_8_bit

                high_byte = value
                low_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Channel_2_on_delay.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_2_off_delay.MODBUS_address, high_byte, low_byte)


            Case util_bit_setting_description.Digital_op_ch_2_Mode
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_2_mode.MODBUS_address, high_byte, low_byte)

            ' Output 3 flags follow the same 0/1 bit pattern as outputs 1 and 2.
            Case util_bit_setting_description.Output_3_processing_enabled
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_3_processing_enabled, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_3_processing_enabled, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_3_processing_enabled", value)
                End Select
            Case util_bit_setting_description.Output_3_forced
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_3_forced, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_3_forced, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_3_forced", value)
                End Select

            Case util_bit_setting_description.Output_3_forced_high_low
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_3_forced_high_low, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_3_forced_high_low, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_3_forced_high_low", value)
                End Select


            Case util_bit_setting_description.Digital_op_ch_3_mode_value_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_3_alarm_level.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_3_mode_value1_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_3_alarm_level1.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_3_mode_value2_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_3_alarm_level2.MODBUS_address, high_byte, low_byte)

            ' Channel 3 on delay: value in the low byte, with the off delay kept from the cache.
            Case util_bit_setting_description.Digital_op_ch_3_on_delay_8_bit
                low_byte = value
                high_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Channel_3_off_delay.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_3_on_delay.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_3_off_delay_8_bit

                high_byte = value
                low_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Channel_3_on_delay.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_3_off_delay.MODBUS_address, high_byte, low_byte)


            Case util_bit_setting_description.Digital_op_ch_3_Mode
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_3_mode.MODBUS_address, high_byte, low_byte)

            ' Output 4 flags follow the same 0/1 bit pattern.
            Case util_bit_setting_description.Output_4_processing_enabled
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_4_processing_enabled, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_4_processing_enabled, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_4_processing_enabled", value)
                End Select
            Case util_bit_setting_description.Output_4_forced
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_4_forced, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_4_forced, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_4_forced", value)
                End Select
            Case util_bit_setting_description.Output_4_forced_high_low
                Select Case value
                    Case 0
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_4_forced_high_low, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Output_4_forced_high_low, True))
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Output_4_forced_high_low", value)
                End Select
            Case util_bit_setting_description.Digital_op_ch_4_mode_value_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_4_alarm_level.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_4_mode_value1_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_4_alarm_level1.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_4_mode_value2_16_bit
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_4_alarm_level2.MODBUS_address, high_byte, low_byte)

            ' Channel 4 on delay: value in the low byte, with the cached off-delay byte kept as
            ' the high byte.
            Case util_bit_setting_description.Digital_op_ch_4_on_delay_8_bit
                low_byte = value
                high_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Channel_4_off_delay.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_4_on_delay.MODBUS_address, high_byte, low_byte)

            Case util_bit_setting_description.Digital_op_ch_4_off_delay_8_bit

                high_byte = value
                low_byte = light_curtain_settings_registers_read.data_array(light_curtain_settings_processed.Channel_4_on_delay.byte_index_from_settings_base_address)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_4_off_delay.MODBUS_address, high_byte, low_byte)
            ' Beam spacing is written as a whole word to the Beam_spaceing register.
            Case util_bit_setting_description.Beam_spaceing_16_bit


                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Beam_spaceing.MODBUS_address, high_byte, low_byte)
            ' The moving-average time constant is also a whole-word register.
            Case util_bit_setting_description.Analogue_output_moving_average_timeconst_16_bit


                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Analogue_output_moving_average_timecontant.MODBUS_address, high_byte, low_byte)
            Case util_bit_setting_description.Digital_op_ch_4_Mode
                high_byte = String_functions.highbyte(value)
                low_byte = String_functions.lowbyte(value)
                write_one_register_to_the_modbus(light_curtain_settings_processed.Channel_4_mode.MODBUS_address, high_byte, low_byte)
            ' After the flag write, the beam data is read again and redrawn in the mode shown by
            ' the scan radio buttons. This refresh runs even when value was rejected and nothing
            ' was written above.
            Case util_bit_setting_description.Inversed_display_format
                Select Case value
                    Case 0

                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Inversed_display_format, False))
                    Case 1
                        write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Inversed_display_format, True))

                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.Inversed_display_format", value)
                End Select
                ' Unlike the beam-scan case, the worker's scan mode is set directly on the worker
                ' state object, under a lock on that same object. It does not go through
                ' write_variable_to_background_work_data_pump_read_light_curtain.
                If Me.RB_par_scan.Checked = True Then

                    'Now since we have changed scan mode we will have to trigger a read of the new data
                    'to the background worker responsible for reading data before user changes the mode.
                    SyncLock background_work_data_pump_read_light_curtain
                        background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.parralel
                    End SyncLock
                    SyncLock Me.UserPort1.SelectedPort
                        ' As in the beam-scan case, the previous-read success flag is cleared
                        ' before the parallel read.
                        light_curtain_beam_data_registers_previous_read.Modbus_read_data_successful = False
                        draw_data_plot_parrel_scan_update(modbus_Read_light_curtain_beam_data(background_work_data_pump_read_light_curtain.address, Modbus_table_address_for_start_of_Output_Parrel_scan_data, util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)))
                    End SyncLock
                End If
                ' Checked separately from the parallel button. If neither radio button is checked,
                ' no refresh happens.
                If Me.RB_cross_scan.Checked = True Then
                    'Now since we have changed scan mode we will have to trigger a read of the new data
                    'to the background worker responsible for reading data before user changes the mode.
                    SyncLock background_work_data_pump_read_light_curtain
                        background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.cross_beam
                    End SyncLock
                    SyncLock Me.UserPort1.SelectedPort
                        draw_data_plot_buffer_cross_scan_Marshal(modbus_Read_light_curtain_cross_beam_scan_data(background_work_data_pump_read_light_curtain.address, util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)))

                    End SyncLock
                End If




            ' When dont_save_to_eeprom_obsolete_version is True, the bit sent is the inverse of
            ' value: 0 writes True and 1 writes False. Otherwise 0 writes False and 1 writes True.
            Case util_bit_setting_description.Dont_save_to_eeprom
                Select Case value
                    Case 0
                        If dont_save_to_eeprom_obsolete_version = True Then
                            write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Dont_save_to_eeprom, True))

                        Else
                            write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Dont_save_to_eeprom, False))
                        End If

                    Case 1
                        If dont_save_to_eeprom_obsolete_version = True Then
                            write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Dont_save_to_eeprom, False))
                        Else
                            write_general_settings_to_modbus(general_settings_with_bit_value(light_curtain_settings_registers_read, util_bit_setting_description.Dont_save_to_eeprom, True))
                        End If


                    ' Values other than 0 or 1 are reported, and the flag word is not written.
                    Case Else
                        update_general_settings_not_supported("util_bit_setting_description.save_to_eeprom", value)
                End Select
            ' The new bus address (1-127) goes to its register. Once the curtain has taken it, the
            ' program talks to the curtain at that address.
            Case util_bit_setting_description.RS485_address_setting_changed
                ' SyncLock is re-entrant for the thread that already holds the lock, so this does
                ' not block when the caller took SelectedPort first. The write uses
                ' Write_Holding_16d to the current address with two data bytes built from value.
                SyncLock UserPort1.SelectedPort
                    ' rs485_address_as_byte changes only when the reply carries no error, so a
                    ' failed write leaves the program on the old address. CByte throws
                    ' OverflowException for a value above 255.
                    If Not modbus_write(rs485_address_as_byte, modbus_function_type.Write_Holding_16d, Modbus_table_address_for_RS485_addresss, 2, {String_functions.highbyte(value), String_functions.lowbyte(value)}).error_ Then rs485_address_as_byte = CByte(value)
                End SyncLock
            ' Any setting id not handled above is reported with its enum name and the value, and
            ' nothing is written.
            Case Else
                update_general_settings_not_supported(" settings bit  : " & function_to_update.ToString & vbLf, value)

        End Select




    End Sub

#End Region


End Class
