' Turns one settings field from a Modbus settings snapshot into form state: configuration fields,
' firmware detail buffers, trackbars, text boxes, combo boxes and the background worker's scan
' mode. The single method copies the field's byte window out of the current snapshot. It then
' picks a branch by the descriptor's case number and writes those bytes to the matching controls.
' Two-byte values are read high byte first, and the general settings bits of the same snapshot
' decide whether the digital output controls may be edited. The beam scan branch changes the
' shared background worker object only inside a SyncLock on it, and the general settings field is
' handed on to general_bit_setting_update together with the previous snapshot and the first-run
' flag.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Win32.SafeHandles
Imports System.IO.Ports
Imports System.Management
Imports System.Runtime.InteropServices

Imports GartaLio.String_functions

Partial Public Class Mainform
    Inherits Form

    ''' <summary>
    ''' Applies the field described by case_details, taken from current_setting, to the form.
    ''' previous_setting is read only for the trace text and is passed on in the general settings
    ''' branch. graphic_debug_op also sends the trace text to debug_output_pushed. Values that no
    ''' branch can show are reported through case_selection_for_update_not_supported.
    ''' </summary>
    Private Sub case_selection_for_update(case_details As util_light_curtain_settings_array_data_structure, current_setting As util_Modbus_read_data_structure, previous_setting As util_Modbus_read_data_structure, first_run As Boolean, graphic_debug_op As Boolean)
        Dim k As Integer = 0
        Dim j As Integer = 0
        Dim setting_data_array() As Byte
        Dim trace_enable As Boolean = False
        Dim bit_setting_descrip As String = case_details.update_case_number.ToString()
        Dim function_list As Object = Nothing
        Dim comparison_list As Object = Nothing
        Dim minimum_coherent_area_beams As Integer = 0
        Dim scaled_level As Single = 0
        Dim output_enabled As Boolean
        Dim output_forced As Boolean
        ' Read once per call from the current snapshot, so the enabled and forced checks in the
        ' mode branches use the settings word that arrived with this field.
        Dim general_settings_bits As ULong = util_get_settings_bits(current_setting)

        ' Holds exactly number_of_bytes bytes, indexed from 0. Branches that read
        ' setting_data_array(0) or (1) rely on the descriptor giving at least one or two bytes. A
        ' descriptor with zero bytes gives an empty array, and those reads would raise an index
        ' exception.
        ReDim setting_data_array(case_details.number_of_bytes - 1)


        Dim debug_output As String = ""
        ' The structure's unsignedShort member receives the raw high-byte-first word, and its
        ' signedShort member is read back for the analogue speed limits, which are shown as signed
        ' hundredths.
        Dim data_converion As int16_uint16_struct
        data_converion = New int16_uint16_struct

        ' Settings added after the connected unit's firmware are skipped before any control is
        ' touched, so the form keeps what it showed. For example, a descriptor with
        ' fromFirmwareVersionNumber 5 does nothing when light_curtain_firmwareVersionNumber is 4.
        If light_curtain_firmwareVersionNumber < case_details.fromFirmwareVersionNumber Then
            Exit Sub
        End If

        j = 0
        ' With tracing on, the same window is first copied from previous_setting so the logged
        ' text shows the old bytes beside the new ones. The loop that follows then overwrites the
        ' array with the current bytes.
        If trace_enable Then
            For k = case_details.address To case_details.address + case_details.number_of_bytes - 1
                setting_data_array(j) = previous_setting.data_array(k)
                j += 1
            Next
            debug_output = "Start Address : 0d" + String_functions.fulltrim(Str(case_details.address)) + vbLf
            debug_output = debug_output + " End Address : 0d" + String_functions.fulltrim(Str(case_details.address + case_details.number_of_bytes - 1)) + vbLf
            debug_output = debug_output + " number of bytes : " + String_functions.fulltrim(Str(case_details.number_of_bytes)) + vbLf
            debug_output = debug_output + " ** Case Num : " + Str(case_details.update_case_number) + vbLf
            debug_output = debug_output + " ** Case type : " + case_details.update_case_number.ToString() + vbLf
            debug_output = debug_output + "+++ Previous Data            :  " + fulltrim(byte_packet_to_string_h(setting_data_array)) + vbLf
            debug_output = debug_output + "*** Setting data to update   : "
        End If


        j = 0
        ' Copies the descriptor's window into a zero-based array. With address 10 and
        ' number_of_bytes 2, data_array(10) lands in setting_data_array(0) and data_array(11) in
        ' setting_data_array(1). After the loop j equals number_of_bytes, which the firmware
        ' detail branches use as their copy length.
        For k = case_details.address To case_details.address + case_details.number_of_bytes - 1
            setting_data_array(j) = current_setting.data_array(k)
            If trace_enable Then
                debug_output = debug_output + " " + fulltrim(Hex_2digit_h_block(Hex(setting_data_array(j))))
            End If
            j += 1
        Next
        If trace_enable Then
            debug_output = debug_output + vbLf + vbLf
            Trace.WriteLine(debug_output)
        End If
        ' Sends the same text that went to Trace; when tracing is off it is still the empty string
        ' set above.
        If graphic_debug_op Then
            debug_output_pushed(Color.Black, debug_output)
        End If
        ' Each branch reads setting_data_array according to its field. Two-byte fields combine as
        ' byte0 * 256 + byte1, so bytes 01h and F4h give 500.
        Select Case case_details.update_case_number
            Case util_bit_setting_description.My_configuration_type
                ' Configuration type and RS485 address are high-byte-first words, while production
                ' year, month and the serial number blocks take only the first byte of their
                ' window.
                light_curtain_configuration.configuration_type = setting_data_array(0) * 256 + setting_data_array(1)
            Case util_bit_setting_description.Production_YR
                light_curtain_configuration.Production_YR = setting_data_array(0)
            Case util_bit_setting_description.Production_Month
                light_curtain_configuration.Production_Month = setting_data_array(0)
            Case util_bit_setting_description.Beam_spaceing_16_bit
                ' Only the second byte of the two-byte spacing field is stored, which is the low
                ' byte in this high-byte-first layout; a non-zero high byte is dropped.
                light_curtain_configuration.Beam_spacing = setting_data_array(1)
            Case util_bit_setting_description.Serial_Number_block_1_HB
                light_curtain_configuration.Serial_Number_block_1_HB = setting_data_array(0)
            Case util_bit_setting_description.Serial_Number_block_1_LB
                light_curtain_configuration.Serial_Number_block_1_LB = setting_data_array(0)
            Case util_bit_setting_description.Firmware_details_COMS_module_16bytes
                ' Copies j bytes, the whole window, into the module's firmware buffer. The
                ' destination array must be at least number_of_bytes long, or the indexer raises
                ' an exception.
                For k = 0 To j - 1
                    light_curtain_Firmware_details_COMS_module_16bytes(k) = setting_data_array(k)
                Next
            Case util_bit_setting_description.Firmware_details_Light_curtain_module_16bytes
                For k = 0 To j - 1
                    light_curtain_Firmware_details_Light_curtain_module_16bytes(k) = setting_data_array(k)
                Next
            Case util_bit_setting_description.RS485_address_setting_changed
                light_curtain_configuration.RS485_address_setting = setting_data_array(0) * 256 + setting_data_array(1)
            Case util_bit_setting_description.Zalbefen_hash_id
                ' Array assignment stores a reference, so the configuration field keeps this
                ' call's local array rather than a separate copy. Each call allocates a new array
                ' with ReDim, so later calls do not alter it.
                light_curtain_configuration.Zalbefen_hash_id = setting_data_array
            Case util_bit_setting_description.Manual_gain_level_changed
                ' The byte value, 0 to 255, goes straight into the trackbar, so the trackbar's
                ' range must admit that span; assigning Value outside Minimum..Maximum raises an
                ' exception. The text box shows the same value as a percentage, value * 100 / 255.
                TBAR_manual_gain.Value = CInt(setting_data_array(0))
                scaled_level = (TBAR_manual_gain.Value) * (100 / 255)
                ' Str puts a leading space before non-negative numbers, and Mid keeps the first
                ' four characters. At 10 percent or more the level is first rounded to a whole
                ' number: 128 gives 50.196, CInt gives 50, and the text is " 50". Below 10 the
                ' fraction is kept: 20 gives 7.843137 and the text " 7.8".
                If scaled_level > 10 Then
                    TB_manual_gain_level.Text = Mid(Str(CInt(scaled_level)), 1, 4)
                End If
                If scaled_level < 10 Then
                    TB_manual_gain_level.Text = Mid(Str(scaled_level), 1, 4)
                End If

            Case util_bit_setting_description.Automatic_gain_level_changed
                TBAR_auto_gain.Value = CInt(setting_data_array(0))
                ' Maps the byte linearly onto 2 to 10, as value * 8 / 255 + 2, and keeps four
                ' characters of Str. 0 gives " 2", and 128 gives 6.015686, shown as " 6.0".
                TB_auto_gain_level.Text = Mid(Str((((TBAR_auto_gain.Value) * ((10 - 2) / 255)) + 2)), 1, 4)

            Case util_bit_setting_description.hystersis_level_changed
                TBAR_hystersis_level.Value = CInt(setting_data_array(0))
                ' Hysteresis uses the same byte-to-text rule as manual gain, but on a 0 to 35
                ' scale, value * 35 / 255. 100 gives 13.73, shown rounded as " 14"; 40 gives
                ' 5.490196, shown as " 5.4".
                scaled_level = (TBAR_hystersis_level.Value) * (35 / 255)

                If scaled_level > 10 Then
                    TB_hystersis_level.Text = Mid(Str(CInt(scaled_level)), 1, 4)
                End If
                If scaled_level < 10 Then
                    TB_hystersis_level.Text = Mid(Str(scaled_level), 1, 4)
                End If
            Case util_bit_setting_description.Analogue_output_forced_value
                ' The forced analogue output value is shown as the unsigned two-byte number, 0 to
                ' 65535.
                TB_analog_op_level.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Analogue_output_mode_value_16_bit
                output_enabled = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Analogue_output_enabled)
                output_forced = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Analogue_output_forced_to_a_set_value)

                ' Byte 0 selects the high-side entry and byte 1 the low-side entry, and each is
                ' first clamped to the last index of its combo box. With 16 entries, a read-back
                ' of 20 becomes 15. Because the clamp writes into setting_data_array, the tests
                ' for 15 below see the clamped index. The lists must already hold entries, since
                ' Items.Count - 1 of an empty list is -1 and cannot be stored in a Byte.
                If setting_data_array(0) > CBOX_AN_ip_high.Items.Count - 1 Then
                    setting_data_array(0) = CBOX_AN_ip_high.Items.Count - 1
                End If
                If setting_data_array(1) > CBOX_AN_ip_low.Items.Count - 1 Then
                    setting_data_array(1) = CBOX_AN_ip_low.Items.Count - 1
                End If
                If setting_data_array(1) <= CBOX_AN_ip_low.Items.Count Then
                    CBOX_AN_ip_low.SelectedIndex = setting_data_array(1)
                Else
                    case_selection_for_update_not_supported(" settings byte 1  : " + case_details.update_case_number.ToString + " : max value = " + Str(CBOX_AN_ip_low.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                End If


                If setting_data_array(0) <= CBOX_AN_ip_high.Items.Count Then
                    CBOX_AN_ip_high.SelectedIndex = setting_data_array(0)
                Else
                    case_selection_for_update_not_supported(" settings byte 0  : " + case_details.update_case_number.ToString + " : max value = " + Str(CBOX_AN_ip_high.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                End If

                ' Entry 15 on a side is the one that uses speed limits. It shows and enables that
                ' side's pair of speed text boxes and its unit label, while any other entry hides
                ' and disables them.
                If setting_data_array(1) = 15 Then

                    TB_AN_IN_LOW_SPEED_LOW.Visible = True
                    TB_AN_IN_LOW_SPEED_LOW.Enabled = True
                    TB_AN_IN_LOW_SPEED_HIGH.Visible = True
                    TB_AN_IN_LOW_SPEED_HIGH.Enabled = True
                    LB_AN_IN_LOW_UNIT.Visible = True
                Else
                    TB_AN_IN_LOW_SPEED_LOW.Visible = False
                    TB_AN_IN_LOW_SPEED_LOW.Enabled = False
                    TB_AN_IN_LOW_SPEED_HIGH.Visible = False
                    TB_AN_IN_LOW_SPEED_HIGH.Enabled = False
                    LB_AN_IN_LOW_UNIT.Visible = False
                End If
                If setting_data_array(0) = 15 Then
                    TB_AN_IN_HIGH_SPEED_LOW.Visible = True
                    TB_AN_IN_HIGH_SPEED_LOW.Enabled = True
                    TB_AN_IN_HIGH_SPEED_HIGH.Visible = True
                    TB_AN_IN_HIGH_SPEED_HIGH.Enabled = True
                    LB_AN_IN_HIGH_UNIT.Visible = True
                Else
                    TB_AN_IN_HIGH_SPEED_LOW.Visible = False
                    TB_AN_IN_HIGH_SPEED_LOW.Enabled = False
                    TB_AN_IN_HIGH_SPEED_HIGH.Visible = False
                    TB_AN_IN_HIGH_SPEED_HIGH.Enabled = False
                    LB_AN_IN_HIGH_UNIT.Visible = False
                End If
                ' The shared minimum and maximum captions stay visible while either side uses
                ' entry 15.
                If setting_data_array(1) = 15 Or setting_data_array(0) = 15 Then
                    LBL_AN_SPEED_MIN.Visible = True
                    LBL_AN_SPEED_MAX.Visible = True
                Else
                    LBL_AN_SPEED_MIN.Visible = False
                    LBL_AN_SPEED_MAX.Visible = False
                End If

            Case util_bit_setting_description.Analogue_output_control_low_speed_low
                ' The four speed-limit fields are signed hundredths shown with two decimals, so a
                ' read-back of 300 becomes 3.00. ToString follows the current culture, so the
                ' decimal separator may differ from the point that Str produces.
                data_converion.unsignedShort = setting_data_array(0) * 256 + setting_data_array(1)
                TB_AN_IN_LOW_SPEED_LOW.Text = fulltrim(Math.Round(data_converion.signedShort / 100, 2).ToString("F2"))
            Case util_bit_setting_description.Analogue_output_control_low_speed_high
                data_converion.unsignedShort = setting_data_array(0) * 256 + setting_data_array(1)
                TB_AN_IN_LOW_SPEED_HIGH.Text = fulltrim(Math.Round(data_converion.signedShort / 100, 2).ToString("F2"))
            Case util_bit_setting_description.Analogue_output_control_high_speed_low
                data_converion.unsignedShort = setting_data_array(0) * 256 + setting_data_array(1)
                TB_AN_IN_HIGH_SPEED_LOW.Text = fulltrim(Math.Round(data_converion.signedShort / 100, 2).ToString("F2"))
            Case util_bit_setting_description.Analogue_output_control_high_speed_high
                data_converion.unsignedShort = setting_data_array(0) * 256 + setting_data_array(1)

                TB_AN_IN_HIGH_SPEED_HIGH.Text = fulltrim(Math.Round(data_converion.signedShort / 100, 2).ToString("F2"))
            Case util_bit_setting_description.Analogue_output_moving_average_timeconst_16_bit
                ' The running average time constant is shown as the plain unsigned word, without
                ' the signed conversion used for the speed limits above.
                data_converion.unsignedShort = setting_data_array(0) * 256 + setting_data_array(1)
                TB_AN_Running_Average_Value.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_1_mode_value_16_bit
                ' The three value fields of each digital output are unsigned words, shown as whole
                ' numbers.
                TB_DIG_1_OP_F_Val.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_1_mode_value1_16_bit
                TB_DIG_1_OP_F_Val1.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_1_mode_value2_16_bit
                TB_DIG_1_OP_F_Val2.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))

            Case util_bit_setting_description.Digital_op_ch_1_on_delay_8_bit
                ' On and off delays are one byte in tenths, shown with one decimal: 25 becomes 2.5
                ' and 0 becomes 0.0.
                TB_DIG_1_On_Delay.Text = fulltrim(Math.Round(setting_data_array(0) / 10, 1).ToString("F1"))
            Case util_bit_setting_description.Digital_op_ch_1_off_delay_8_bit
                TB_DIG_1_Off_Delay.Text = fulltrim(Math.Round(setting_data_array(0) / 10, 1).ToString("F1"))
            Case util_bit_setting_description.Digital_op_ch_1_Mode
                ' Channel 1 mode uses byte 0 as the function index and byte 1 as the comparison
                ' index. The output-1 enabled and forced bits from the general settings word
                ' decide which controls may be edited.
                output_enabled = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Output_1_processing_enabled)
                output_forced = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Output_1_forced)

                ' Declared As Object, the lists are reached late-bound under Option Strict Off, so
                ' the body below works through these two variables rather than naming the combo
                ' boxes each time. Channels 2 to 4 repeat this logic with their own controls.
                function_list = CBOX_Digital_1_L
                comparison_list = CBOX_Digital_1_R

                ' Clamping writes into setting_data_array, so every later test in this branch sees
                ' the clamped indices. An out-of-range function index becomes the last entry
                ' rather than an error.
                If setting_data_array(0) > (function_list.Items.Count - 1) Then
                    setting_data_array(0) = (function_list.Items.Count - 1)
                End If
                If setting_data_array(1) > comparison_list.Items.Count - 1 Then
                    setting_data_array(1) = (comparison_list.Items.Count - 1)
                End If

                ' Functions 0, 15, 16 and 17 set the value boxes to fixed layouts and skip the
                ' enable rules of the general branch, so the function and comparison combo boxes
                ' keep whatever enabled state they had.
                If setting_data_array(0) = 0 Or setting_data_array(0) = 15 Or setting_data_array(0) = 16 Or setting_data_array(0) = 17 Then
                    '' these settings reguire no aditonal setting of the frequency.
                    If setting_data_array(0) = 0 Then
                        ' Function 0 resets the comparison to its first entry, then empties and
                        ' disables the value box.
                        function_list.SelectedIndex = CInt(setting_data_array(0))
                        comparison_list.SelectedIndex = 0
                        TB_DIG_1_OP_F_Val.Text = ""
                        TB_DIG_1_OP_F_Val.Enabled = False
                    End If
                    ' Function 15 fixes the comparison at entry 5 and the value at "1", then hides
                    ' and disables the value boxes and the comparison combo box. The general
                    ' branch makes that combo box visible again when another function arrives.
                    If setting_data_array(0) = 15 Then
                        function_list.SelectedIndex = CInt(setting_data_array(0))
                        comparison_list.SelectedIndex = 5
                        TB_DIG_1_OP_F_Val.Text = "1"
                        TB_DIG_1_OP_F_Val.Enabled = False
                        TB_DIG_1_OP_F_Val.Visible = False
                        TB_DIG_1_OP_F_Val1.Enabled = False
                        TB_DIG_1_OP_F_Val1.Visible = False
                        CBOX_Digital_1_R.Enabled = False
                        CBOX_Digital_1_R.Visible = False
                    End If
                    ' Function 16 is the only one that uses the two extra value boxes and their
                    ' labels. The Else hides those labels for functions 0, 15 and 17.
                    If setting_data_array(0) = 16 Then
                        function_list.SelectedIndex = 16
                        TB_DIG_1_OP_F_Val.Visible = False
                        TB_DIG_1_OP_F_Val.Enabled = False
                        TB_DIG_1_OP_F_Val1.Visible = True
                        TB_DIG_1_OP_F_Val1.Enabled = True
                        TB_DIG_1_OP_F_Val2.Visible = True
                        TB_DIG_1_OP_F_Val2.Enabled = True
                        CBOX_Digital_1_R.Visible = False

                        LBL_DIG_1_OP_F_Val.Visible = True
                        LBL_DIG_1_OP_F_Val2.Visible = True
                    Else
                        LBL_DIG_1_OP_F_Val.Visible = False
                        LBL_DIG_1_OP_F_Val2.Visible = False
                    End If
                    ' Function 17 hides every value box, both labels and the comparison combo box.
                    If setting_data_array(0) = 17 Then
                        '' these settings reguire no aditonal setting of the frequency.
                        function_list.SelectedIndex = 17
                        TB_DIG_1_OP_F_Val.Visible = False
                        TB_DIG_1_OP_F_Val.Enabled = False
                        TB_DIG_1_OP_F_Val1.Visible = False
                        TB_DIG_1_OP_F_Val1.Enabled = False
                        TB_DIG_1_OP_F_Val2.Visible = False
                        TB_DIG_1_OP_F_Val2.Enabled = False
                        CBOX_Digital_1_R.Visible = False
                        LBL_DIG_1_OP_F_Val.Visible = False
                        LBL_DIG_1_OP_F_Val2.Visible = False
                    End If

                Else
                    comparison_list.Visible = True ' hidden by modes 15 to 17
                    ' The function combo box is editable only when output processing is enabled
                    ' and the output is not forced. It still shows the read-back index either way.
                    If setting_data_array(0) <= function_list.Items.Count Then

                        '' this is out for read in modbus control settings is implemented
                        If output_enabled = True And output_forced = False Then
                            function_list.enabled = True
                        Else
                            function_list.enabled = False
                        End If
                        ' SelectedIndex is written only when it differs, so an unchanged read-back
                        ' leaves the control alone.
                        If Not function_list.SelectedIndex = CInt(setting_data_array(0)) Then

                            function_list.SelectedIndex = CInt(setting_data_array(0))
                        End If
                    Else
                        case_selection_for_update_not_supported(" settings byte 0  : " + case_details.update_case_number.ToString + " : max value = " + Str(function_list.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                    End If
                    If setting_data_array(1) <= comparison_list.Items.Count Then
                        If Not comparison_list.SelectedIndex = CInt(setting_data_array(1)) Then
                            comparison_list.SelectedIndex = CInt(setting_data_array(1))
                        End If
                        ' Functions 1 to 14 on an enabled, unforced output use the single value
                        ' box. The comparison combo box is enabled, and the two-value boxes and
                        ' their labels are hidden. The value box becomes editable only once a
                        ' comparison other than entry 0 is selected.
                        If function_list.SelectedIndex > 0 And function_list.SelectedIndex < 15 And output_enabled = True And output_forced = False Then
                            comparison_list.enabled = True

                            comparison_list.SelectedIndex = CInt(setting_data_array(1))
                            TB_DIG_1_OP_F_Val.Visible = True
                            TB_DIG_1_OP_F_Val1.Visible = False
                            TB_DIG_1_OP_F_Val1.Enabled = False
                            LBL_DIG_1_OP_F_Val.Visible = False
                            LBL_DIG_1_OP_F_Val2.Visible = False
                            TB_DIG_1_OP_F_Val2.Visible = False
                            If comparison_list.SelectedIndex > 0 Then
                                TB_DIG_1_OP_F_Val.Enabled = True
                            Else
                                TB_DIG_1_OP_F_Val.Enabled = False
                            End If

                        Else
                            ' Any other combination, including a disabled or forced output, locks
                            ' both the comparison combo box and the value box.
                            comparison_list.enabled = False
                            TB_DIG_1_OP_F_Val.Enabled = False
                        End If

                    Else
                        case_selection_for_update_not_supported(" settings byte 1  : " + case_details.update_case_number.ToString + " : max value = " + Str(comparison_list.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                    End If
                End If
                ' The whole group box is editable only if the output is not forced and
                ' RB_DIG_1_DIS_EN is unchecked. The radio button is read in whatever state it has
                ' when this branch runs.
                If output_forced = False And RB_DIG_1_DIS_EN.Checked = False Then
                    GB_DIG_1_OP_F.Enabled = True
                Else
                    GB_DIG_1_OP_F.Enabled = False
                End If

            Case util_bit_setting_description.Digital_op_ch_2_mode_value_16_bit
                TB_DIG_2_OP_F_Val.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))

            Case util_bit_setting_description.Digital_op_ch_2_mode_value1_16_bit
                TB_DIG_2_OP_F_Val1.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_2_mode_value2_16_bit
                TB_DIG_2_OP_F_Val2.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_2_on_delay_8_bit
                TB_DIG_2_On_Delay.Text = fulltrim(Math.Round(setting_data_array(0) / 10, 1).ToString("F1"))
            Case util_bit_setting_description.Digital_op_ch_2_off_delay_8_bit
                TB_DIG_2_Off_Delay.Text = fulltrim(Math.Round(setting_data_array(0) / 10, 1).ToString("F1"))
            ' Channel 2 follows the channel 1 rules, using the output-2 bits, CBOX_Digital_2_L and
            ' CBOX_Digital_2_R, and the TB_DIG_2 and LBL_DIG_2 controls.
            Case util_bit_setting_description.Digital_op_ch_2_Mode
                output_enabled = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Output_2_processing_enabled)
                output_forced = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Output_2_forced)
                function_list = CBOX_Digital_2_L
                comparison_list = CBOX_Digital_2_R
                If setting_data_array(0) > (function_list.Items.Count - 1) Then
                    setting_data_array(0) = (function_list.Items.Count - 1)
                End If
                If setting_data_array(1) > (comparison_list.Items.Count - 1) Then
                    setting_data_array(1) = (comparison_list.Items.Count - 1)
                End If
                If setting_data_array(0) = 0 Or setting_data_array(0) = 15 Or setting_data_array(0) = 16 Or setting_data_array(0) = 17 Then
                    If setting_data_array(0) = 0 Then
                        '' these settings reguire no aditonal setting of the frequency.
                        function_list.SelectedIndex = CInt(setting_data_array(0))
                        comparison_list.SelectedIndex = 0
                        TB_DIG_2_OP_F_Val.Text = ""
                        TB_DIG_2_OP_F_Val.Enabled = False
                    End If
                    If setting_data_array(0) = 15 Then
                        function_list.SelectedIndex = CInt(setting_data_array(0))
                        comparison_list.SelectedIndex = 5
                        TB_DIG_2_OP_F_Val.Text = "1"
                        TB_DIG_2_OP_F_Val.Enabled = False
                        TB_DIG_2_OP_F_Val.Visible = False
                        TB_DIG_2_OP_F_Val1.Enabled = False
                        TB_DIG_2_OP_F_Val1.Visible = False
                        CBOX_Digital_2_R.Enabled = False
                        CBOX_Digital_2_R.Visible = False
                    End If

                    If setting_data_array(0) = 16 Then
                        function_list.SelectedIndex = 16
                        TB_DIG_2_OP_F_Val.Visible = False
                        TB_DIG_2_OP_F_Val.Enabled = False
                        TB_DIG_2_OP_F_Val1.Visible = True
                        TB_DIG_2_OP_F_Val1.Enabled = True
                        TB_DIG_2_OP_F_Val2.Visible = True
                        TB_DIG_2_OP_F_Val2.Enabled = True
                        CBOX_Digital_2_R.Visible = False

                        LBL_DIG_2_OP_F_Val.Visible = True
                        LBL_DIG_2_OP_F_Val2.Visible = True
                    Else
                        LBL_DIG_2_OP_F_Val.Visible = False
                        LBL_DIG_2_OP_F_Val2.Visible = False
                    End If

                    If setting_data_array(0) = 17 Then
                        '' these settings reguire no aditonal setting of the frequency.
                        function_list.SelectedIndex = 17
                        TB_DIG_2_OP_F_Val.Visible = False
                        TB_DIG_2_OP_F_Val.Enabled = False
                        TB_DIG_2_OP_F_Val1.Visible = False
                        TB_DIG_2_OP_F_Val1.Enabled = False
                        TB_DIG_2_OP_F_Val2.Visible = False
                        TB_DIG_2_OP_F_Val2.Enabled = False
                        CBOX_Digital_2_R.Visible = False
                        LBL_DIG_2_OP_F_Val.Visible = False
                        LBL_DIG_2_OP_F_Val2.Visible = False
                    End If
                Else
                    comparison_list.Visible = True ' hidden by modes 15 to 17
                    If setting_data_array(0) <= function_list.Items.Count Then

                        ' this is out for read in modbus control settings is implemented
                        If output_enabled = True And output_forced = False Then
                            function_list.enabled = True
                        Else
                            function_list.enabled = False
                        End If

                        If Not function_list.SelectedIndex = CInt(setting_data_array(0)) Then
                            function_list.SelectedIndex = CInt(setting_data_array(0))
                        End If
                    Else
                        case_selection_for_update_not_supported(" settings byte 0  : " + case_details.update_case_number.ToString + " : max value = " + Str(function_list.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                    End If
                    If setting_data_array(1) <= comparison_list.Items.Count Then

                        If Not comparison_list.SelectedIndex = CInt(setting_data_array(1)) Then
                            comparison_list.SelectedIndex = CInt(setting_data_array(1))
                        End If
                        If function_list.SelectedIndex > 0 And function_list.SelectedIndex < 15 And output_enabled = True And output_forced = False Then
                            comparison_list.enabled = True

                            comparison_list.SelectedIndex = CInt(setting_data_array(1))
                            TB_DIG_2_OP_F_Val.Visible = True
                            TB_DIG_2_OP_F_Val1.Visible = False
                            TB_DIG_2_OP_F_Val1.Enabled = False
                            LBL_DIG_2_OP_F_Val.Visible = False
                            LBL_DIG_2_OP_F_Val2.Visible = False
                            TB_DIG_2_OP_F_Val2.Visible = False
                            If comparison_list.SelectedIndex > 0 Then
                                TB_DIG_2_OP_F_Val.Enabled = True
                            Else
                                TB_DIG_2_OP_F_Val.Enabled = False
                            End If
                        Else
                            comparison_list.enabled = False
                            TB_DIG_2_OP_F_Val.Enabled = False
                        End If

                    Else
                        case_selection_for_update_not_supported(" settings byte 1  : " + case_details.update_case_number.ToString + " : max value = " + Str(comparison_list.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                    End If
                End If
                If output_forced = False And RB_DIG_2_DIS_EN.Checked = False Then
                    GB_DIG_2_OP_F.Enabled = True
                Else
                    GB_DIG_2_OP_F.Enabled = False
                End If

            Case util_bit_setting_description.Digital_op_ch_3_mode_value_16_bit
                TB_DIG_3_OP_F_Val.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_3_mode_value1_16_bit
                TB_DIG_3_OP_F_Val1.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))

            Case util_bit_setting_description.Digital_op_ch_3_mode_value2_16_bit
                TB_DIG_3_OP_F_Val2.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_3_on_delay_8_bit
                TB_DIG_3_On_Delay.Text = fulltrim(Math.Round(setting_data_array(0) / 10, 1).ToString("F1"))
            Case util_bit_setting_description.Digital_op_ch_3_off_delay_8_bit
                TB_DIG_3_Off_Delay.Text = fulltrim(Math.Round(setting_data_array(0) / 10, 1).ToString("F1"))
            ' Channel 3 follows the channel 1 rules, using the output-3 bits and the channel 3
            ' combo boxes, text boxes and labels.
            Case util_bit_setting_description.Digital_op_ch_3_Mode
                output_enabled = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Output_3_processing_enabled)
                output_forced = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Output_3_forced)
                function_list = CBOX_Digital_3_L
                comparison_list = CBOX_Digital_3_R

                If setting_data_array(0) > (function_list.Items.Count - 1) Then
                    setting_data_array(0) = (function_list.Items.Count - 1)
                End If
                If setting_data_array(1) > (comparison_list.Items.Count - 1) Then
                    setting_data_array(1) = (comparison_list.Items.Count - 1)
                End If
                If setting_data_array(0) = 0 Or setting_data_array(0) = 15 Or setting_data_array(0) = 16 Or setting_data_array(0) = 17 Then
                    '' these settings reguire no aditonal setting of the frequency.
                    If setting_data_array(0) = 0 Then
                        function_list.SelectedIndex = CInt(setting_data_array(0))
                        comparison_list.SelectedIndex = 0
                        TB_DIG_3_OP_F_Val.Text = ""
                        TB_DIG_3_OP_F_Val.Enabled = False
                    End If
                    If setting_data_array(0) = 15 Then
                        function_list.SelectedIndex = CInt(setting_data_array(0))
                        comparison_list.SelectedIndex = 5
                        TB_DIG_3_OP_F_Val.Text = "1"
                        TB_DIG_3_OP_F_Val.Enabled = False
                        TB_DIG_3_OP_F_Val.Visible = False
                        TB_DIG_3_OP_F_Val1.Enabled = False
                        TB_DIG_3_OP_F_Val1.Visible = False
                        CBOX_Digital_3_R.Enabled = False
                        CBOX_Digital_3_R.Visible = False
                    End If
                    If setting_data_array(0) = 16 Then
                        function_list.SelectedIndex = 16
                        TB_DIG_3_OP_F_Val.Visible = False
                        TB_DIG_3_OP_F_Val.Enabled = False
                        TB_DIG_3_OP_F_Val1.Visible = True
                        TB_DIG_3_OP_F_Val1.Enabled = True
                        TB_DIG_3_OP_F_Val2.Visible = True
                        TB_DIG_3_OP_F_Val2.Enabled = True
                        CBOX_Digital_3_R.Visible = False
                        LBL_DIG_3_OP_F_Val.Visible = True
                        LBL_DIG_3_OP_F_Val2.Visible = True
                    Else
                        LBL_DIG_3_OP_F_Val.Visible = False
                        LBL_DIG_3_OP_F_Val2.Visible = False
                    End If

                    If setting_data_array(0) = 17 Then
                        '' these settings reguire no aditonal setting of the frequency.
                        function_list.SelectedIndex = 17
                        TB_DIG_3_OP_F_Val.Visible = False
                        TB_DIG_3_OP_F_Val.Enabled = False
                        TB_DIG_3_OP_F_Val1.Visible = False
                        TB_DIG_3_OP_F_Val1.Enabled = False
                        TB_DIG_3_OP_F_Val2.Visible = False
                        TB_DIG_3_OP_F_Val2.Enabled = False
                        CBOX_Digital_3_R.Visible = False
                        LBL_DIG_3_OP_F_Val.Visible = False
                        LBL_DIG_3_OP_F_Val2.Visible = False
                    End If
                Else
                    comparison_list.Visible = True ' hidden by modes 15 to 17
                    If setting_data_array(0) <= function_list.Items.Count Then
                        ' this is out for read in modbus control settings is implemented
                        If output_enabled = True And output_forced = False Then
                            function_list.enabled = True
                        Else
                            function_list.enabled = False
                        End If
                        If Not function_list.SelectedIndex = CInt(setting_data_array(0)) Then
                            function_list.SelectedIndex = CInt(setting_data_array(0))
                        End If
                    Else
                        case_selection_for_update_not_supported(" settings byte 0  : " + case_details.update_case_number.ToString + " : max value = " + Str(function_list.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                    End If
                    If setting_data_array(1) <= comparison_list.Items.Count Then
                        If Not comparison_list.SelectedIndex = CInt(setting_data_array(1)) Then
                            comparison_list.SelectedIndex = CInt(setting_data_array(1))
                        End If
                        If function_list.SelectedIndex > 0 And function_list.SelectedIndex < 15 And output_enabled = True And output_forced = False Then
                            comparison_list.enabled = True

                            comparison_list.SelectedIndex = CInt(setting_data_array(1))
                            TB_DIG_3_OP_F_Val.Visible = True
                            TB_DIG_3_OP_F_Val1.Visible = False
                            TB_DIG_3_OP_F_Val1.Enabled = False
                            LBL_DIG_3_OP_F_Val.Visible = False
                            LBL_DIG_3_OP_F_Val2.Visible = False
                            TB_DIG_3_OP_F_Val2.Visible = False
                            If comparison_list.SelectedIndex > 0 Then
                                TB_DIG_3_OP_F_Val.Enabled = True
                            Else
                                TB_DIG_3_OP_F_Val.Enabled = False
                            End If
                        Else
                            comparison_list.enabled = False
                            TB_DIG_3_OP_F_Val.Enabled = False
                        End If

                    Else
                        case_selection_for_update_not_supported(" settings byte 1  : " + case_details.update_case_number.ToString + " : max value = " + Str(comparison_list.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                    End If
                End If
                If output_forced = False And RB_DIG_3_DIS_EN.Checked = False Then
                    GB_DIG_3_OP_F.Enabled = True
                Else
                    GB_DIG_3_OP_F.Enabled = False
                End If

            Case util_bit_setting_description.Digital_op_ch_4_mode_value_16_bit
                TB_DIG_4_OP_F_Val.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_4_mode_value1_16_bit
                TB_DIG_4_OP_F_Val1.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))

            Case util_bit_setting_description.Digital_op_ch_4_mode_value2_16_bit
                TB_DIG_4_OP_F_Val2.Text = fulltrim(Str(setting_data_array(0) * 256 + setting_data_array(1)))
            Case util_bit_setting_description.Digital_op_ch_4_on_delay_8_bit
                TB_DIG_4_On_Delay.Text = fulltrim(Math.Round(setting_data_array(0) / 10, 1).ToString("F1"))
            Case util_bit_setting_description.Digital_op_ch_4_off_delay_8_bit
                TB_DIG_4_Off_Delay.Text = fulltrim(Math.Round(setting_data_array(0) / 10, 1).ToString("F1"))
            ' Channel 4 follows the channel 1 rules, using the output-4 bits and the channel 4
            ' controls. It also pumps window messages after laying out a special function.
            Case util_bit_setting_description.Digital_op_ch_4_Mode
                output_enabled = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Output_4_processing_enabled)
                output_forced = test_if_bit_in_number_word_is_true(general_settings_bits, util_bit_setting_description.Output_4_forced)
                function_list = CBOX_Digital_4_L
                comparison_list = CBOX_Digital_4_R
                If setting_data_array(0) > (function_list.Items.Count - 1) Then
                    setting_data_array(0) = (function_list.Items.Count - 1)
                End If
                If setting_data_array(1) > (comparison_list.Items.Count - 1) Then
                    setting_data_array(1) = (comparison_list.Items.Count - 1)
                End If
                If setting_data_array(0) = 0 Or setting_data_array(0) = 15 Or setting_data_array(0) = 16 Or setting_data_array(0) = 17 Then
                    '' these settings reguire no aditonal setting of the frequency.
                    If setting_data_array(0) = 0 Then
                        function_list.SelectedIndex = CInt(setting_data_array(0))
                        comparison_list.SelectedIndex = 0
                        TB_DIG_4_OP_F_Val.Text = ""
                        TB_DIG_4_OP_F_Val.Enabled = False
                    End If
                    If setting_data_array(0) = 15 Then
                        function_list.SelectedIndex = CInt(setting_data_array(0))
                        comparison_list.SelectedIndex = 5
                        TB_DIG_4_OP_F_Val.Text = "1"
                        TB_DIG_4_OP_F_Val.Enabled = False
                        TB_DIG_4_OP_F_Val.Visible = False
                        TB_DIG_4_OP_F_Val1.Enabled = False
                        TB_DIG_4_OP_F_Val1.Visible = False
                        CBOX_Digital_4_R.Enabled = False
                        CBOX_Digital_4_R.Visible = False
                    End If
                    If setting_data_array(0) = 16 Then
                        function_list.SelectedIndex = 16
                        TB_DIG_4_OP_F_Val.Visible = False
                        TB_DIG_4_OP_F_Val.Enabled = False
                        TB_DIG_4_OP_F_Val1.Visible = True
                        TB_DIG_4_OP_F_Val1.Enabled = True
                        TB_DIG_4_OP_F_Val2.Visible = True
                        TB_DIG_4_OP_F_Val2.Enabled = True
                        CBOX_Digital_4_R.Visible = False

                        LBL_DIG_4_OP_F_Val.Visible = True
                        LBL_DIG_4_OP_F_Val2.Visible = True
                    Else
                        LBL_DIG_4_OP_F_Val.Visible = False
                        LBL_DIG_4_OP_F_Val2.Visible = False
                    End If
                    If setting_data_array(0) = 17 Then
                        '' these settings reguire no aditonal setting of the frequency.
                        function_list.SelectedIndex = 17
                        TB_DIG_4_OP_F_Val.Visible = False
                        TB_DIG_4_OP_F_Val.Enabled = False
                        TB_DIG_4_OP_F_Val1.Visible = False
                        TB_DIG_4_OP_F_Val1.Enabled = False
                        TB_DIG_4_OP_F_Val2.Visible = False
                        TB_DIG_4_OP_F_Val2.Enabled = False
                        CBOX_Digital_4_R.Visible = False
                        LBL_DIG_4_OP_F_Val.Visible = False
                        LBL_DIG_4_OP_F_Val2.Visible = False
                    End If
                    ' Only channel 4 pumps window messages after a special function layout, which
                    ' lets the shown and hidden controls repaint before the call continues.
                    Application.DoEvents()
                Else
                    comparison_list.Visible = True ' hidden by modes 15 to 17
                    If setting_data_array(0) <= function_list.Items.Count Then

                        ' this is out for read in modbus control settings is implemented
                        If output_enabled = True And output_forced = False Then
                            function_list.enabled = True

                        Else
                            function_list.enabled = False
                        End If
                        If Not function_list.SelectedIndex = CInt(setting_data_array(0)) Then
                            function_list.SelectedIndex = CInt(setting_data_array(0))

                        End If
                    Else
                        case_selection_for_update_not_supported(" settings byte 0  : " + case_details.update_case_number.ToString + " : max value = " + Str(function_list.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                    End If
                    If setting_data_array(1) <= comparison_list.Items.Count Then
                        If Not comparison_list.SelectedIndex = CInt(setting_data_array(1)) Then
                            comparison_list.SelectedIndex = CInt(setting_data_array(1))
                        End If
                        If function_list.SelectedIndex > 0 And function_list.SelectedIndex < 15 And output_enabled = True And output_forced = False Then
                            comparison_list.enabled = True

                            comparison_list.SelectedIndex = CInt(setting_data_array(1))
                            TB_DIG_4_OP_F_Val.Visible = True
                            TB_DIG_4_OP_F_Val1.Visible = False
                            TB_DIG_4_OP_F_Val1.Enabled = False
                            LBL_DIG_4_OP_F_Val.Visible = False
                            LBL_DIG_4_OP_F_Val2.Visible = False
                            TB_DIG_4_OP_F_Val2.Visible = False
                            If comparison_list.SelectedIndex > 0 Then
                                TB_DIG_4_OP_F_Val.Enabled = True
                            Else
                                TB_DIG_4_OP_F_Val.Enabled = False
                            End If
                        Else
                            comparison_list.enabled = False
                            TB_DIG_4_OP_F_Val.Enabled = False
                        End If
                    Else
                        case_selection_for_update_not_supported(" settings byte 1  : " + case_details.update_case_number.ToString + " : max value = " + Str(comparison_list.Items.Count) + " ", byte_packet_to_string_h(setting_data_array))
                    End If
                End If
                If output_forced = False And RB_DIG_4_DIS_EN.Checked = False Then
                    GB_DIG_4_OP_F.Enabled = True
                Else
                    GB_DIG_4_OP_F.Enabled = False
                End If


            ' The scan type is byte 0, matched against the scan_type values; every other value
            ' goes to the message box or the generic report.
            Case util_bit_setting_description.Beam_scanning_type_changed
                ' All changes to the background worker object in this branch happen under a lock
                ' on that object, so they are serialised with any other code that locks the same
                ' object.
                SyncLock background_work_data_pump_read_light_curtain
                    ' The flag is saved and restored rather than cleared, so an update that was
                    ' already in progress keeps its flag after this branch.
                    Dim update_in_progress_before As Boolean = general_setup_button_pressed_update_in_progress
                    general_setup_button_pressed_update_in_progress = True ' the buttons follow the read-back, no write
                    Select Case setting_data_array(0)
                        Case scan_type.parralel
                            RB_par_scan.Checked = True
                            ' The scan mode is passed both through the helper and by setting
                            ' beam_scan_mode on the worker object directly.
                            write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.beam_scan_mode, scan_type.parralel)
                            background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.parralel
                            ' Blanking data is flagged as updated only once the first scan has
                            ' passed, so a scan type read during the first scan does not set the
                            ' flag.
                            If Not background_work_data_pump_read_light_curtain.first_scan Then
                                background_work_data_pump_read_light_curtain.blanking_data_updated = True
                            End If
                        Case scan_type.cross_beam
                            RB_cross_scan.Checked = True
                            write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.beam_scan_mode, scan_type.cross_beam)
                            background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.cross_beam
                            If Not background_work_data_pump_read_light_curtain.first_scan Then
                                background_work_data_pump_read_light_curtain.blanking_data_updated = True
                            End If

                        ' Value 0 gets a message box rather than the generic report. MsgBox is
                        ' modal, so the lock is held until the user closes it.
                        Case 0
                            Dim debug_txt As String = ""
                            debug_txt = debug_txt + " The function 'case_selection_for_update' does not support " + vbLf
                            debug_txt = debug_txt + " setting of :" + "Beam_scanning_type_changed" + "  " + vbLf
                            debug_txt = debug_txt + " with the value of :  00H " + vbLf
                            debug_txt = debug_txt + " "
                            debug_txt = debug_txt + " This is most likely caused by faulty factory initialisation of this product"
                            MsgBox(debug_txt)

                        Case Else
                            case_selection_for_update_not_supported(" settings bit  : " + case_details.update_case_number.ToString, byte_packet_to_string_h(setting_data_array))
                    End Select
                    ' Runs for every scan value, including 0 and unsupported ones, so the flag
                    ' always returns to its earlier state before the lock is released.
                    general_setup_button_pressed_update_in_progress = update_in_progress_before
                End SyncLock
                ' Runs after the lock is released and lets the radio-button changes repaint.
                Application.DoEvents()

            Case util_bit_setting_description.Minimum_Coherent_area_size
                ' The minimum coherent area is a word counted in beams, capped at the number of
                ' beams the worker reports. A value of 300 on a 128-beam curtain shows 128.
                minimum_coherent_area_beams = setting_data_array(0) * 256 + setting_data_array(1)
                If minimum_coherent_area_beams > background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain Then
                    minimum_coherent_area_beams = background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain
                End If
                TB_MSCA.Text = fulltrim(Str(minimum_coherent_area_beams))

            Case util_bit_setting_description.General_settings
                ' The general settings bytes are handed on whole, together with the previous
                ' snapshot, the first-run flag and the current snapshot.
                general_bit_setting_update(setting_data_array, previous_setting, first_run, current_setting)


            ' These fields are accepted but change nothing here. Listing them keeps them out of
            ' Case Else and its not-supported report.
            Case util_bit_setting_description.Output_1_PWM_output_forced_to_a_set_value
            Case util_bit_setting_description.Output_2_PWM_output_forced_to_a_set_value
            Case util_bit_setting_description.Output_3_PWM_output_forced_to_a_set_value
            Case util_bit_setting_description.Output_4_PWM_output_forced_to_a_set_value
            Case util_bit_setting_description.Input_pin_mode
            Case Else
                ' Any other case number is reported with its text and the field's bytes in hex.
                case_selection_for_update_not_supported(" settings bit  : " + case_details.update_case_number.ToString, byte_packet_to_string_h(setting_data_array))
        End Select
        ' Window messages are pumped after every field, so the form can repaint while a series of
        ' fields is applied.
        Application.DoEvents()

        Application.DoEvents()

        Application.DoEvents()

        Application.DoEvents()

    End Sub

End Class
