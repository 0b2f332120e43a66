Imports System
Imports System.Threading
Imports System.IO.Ports
Imports System.Runtime.CompilerServices
Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends coloured text to the debug window without adding a line break. Off the UI thread it
    ''' queues a call to itself through BeginInvoke and returns at once, so the text arrives later
    ''' and in queue order. On the UI thread it writes the box directly and also writes the console
    ''' when Debug_mode is set.
    ''' </summary>
    Public Sub debug_output_pushed_no_new_line(ByVal color As Color, ByVal Text As String)
        If (Debug_results_form.RTB_debug_output_box.InvokeRequired) Then

            Dim d As New set_debug_output_callback(AddressOf debug_output_pushed_no_new_line)
            Debug_results_form.RTB_debug_output_box.BeginInvoke(d, New Object() {color, Text})  ' return value not important when you are invoking from main to UI thread 
        Else
            Try
                ' The colour is set before AppendText so the appended run takes that colour;
                ' moving the caret to the end afterwards keeps later appends and the view at the
                ' bottom of the box.
                Debug_results_form.RTB_debug_output_box.SelectionColor = color
                Debug_results_form.RTB_debug_output_box.AppendText(Text)
                Debug_results_form.RTB_debug_output_box.SelectionStart = Debug_results_form.RTB_debug_output_box.TextLength
                If Debug_mode Then Console.WriteLine(Text)


            Catch ex As AccessViolationException

                ' On an AccessViolationException the whole debug box is emptied rather than
                ' retried, so earlier output is lost.
                Debug_results_form.RTB_debug_output_box.Clear()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' This Shared overload writes only to the trace listeners and does not touch the debug window,
    ''' so it can be called without a form instance.
    ''' </summary>
    Public Shared Sub debug_output_forced(ByVal debug_op As String)


        System.Diagnostics.Trace.WriteLine(debug_op)

    End Sub

    ''' <summary>
    ''' Returns the same object it is given. Off the UI thread it uses Invoke, which blocks the
    ''' caller until the UI thread has run the call, so the value comes back only after the UI
    ''' thread has processed its earlier queued work. On the UI thread it returns the argument
    ''' directly.
    ''' </summary>
    Public Function get_variable_from_another_thread(ByVal variable As Object) As Object
        Dim get_variable_return_variable As Object
        get_variable_return_variable = Nothing

        If (Debug_results_form.RTB_debug_output_box.InvokeRequired) Then

            Dim d As New get_variable_from_another_thread_callback(AddressOf get_variable_from_another_thread)
            get_variable_return_variable = Debug_results_form.RTB_debug_output_box.Invoke(d, New Object() {variable})  ' waits for the UI thread and returns its value
        Else


            get_variable_return_variable = variable
        End If
        Return get_variable_return_variable
    End Function

    Public Sub debug_text(ByVal Text As String)
        ' The delegate is stored in debug_text_Marshal1 on every call, before it is needed, so the
        ' marshalled call always points back to this method.
        debug_text_Marshal1 = AddressOf debug_text
        Try
            ' This checks the form's own InvokeRequired rather than the debug box's. Any
            ' exception, including one from BeginInvoke, is swallowed, so a failed write leaves no
            ' trace.
            If InvokeRequired Then
                BeginInvoke(debug_text_Marshal1, New Object() {Text})
            Else
                ' Each call appends one line in the box's current selection colour, because no
                ' colour is set here.
                Debug_results_form.RTB_debug_output_box.AppendText(Text + vbLf)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub debug_output_to_vb_op(ByVal text As String)

        Try
            ' Only an AccessViolationException is caught; any other exception from the console
            ' write reaches the caller.
            Console.WriteLine(text)

        Catch ex As AccessViolationException

        End Try
    End Sub


    ''' <summary>
    ''' Forced output goes to different places depending on mode. With Debug_mode set, the text goes
    ''' to the debug window with a line break. Without it, the text goes to the console instead. In
    ''' both modes it is added to the timing file when that file is open. Off the UI thread the
    ''' whole call is queued with BeginInvoke, so the caller never waits.
    ''' </summary>
    Public Sub debug_output_forced(ByVal color As Color, ByVal Text As String)
        If (Debug_results_form.RTB_debug_output_box.InvokeRequired) Then

            Dim d As New set_debug_output_forced_callback(AddressOf debug_output_forced)
            Debug_results_form.RTB_debug_output_box.BeginInvoke(d, New Object() {color, Text})  ' the UI thread call writes the console and the timing file
        Else
            Try
                If (Debug_mode) Then

                    Debug_results_form.RTB_debug_output_box.SelectionColor = color
                    Debug_results_form.RTB_debug_output_box.AppendText(Text + vbLf)
                    Debug_results_form.RTB_debug_output_box.SelectionStart = Debug_results_form.RTB_debug_output_box.TextLength
                End If
                ' The empty Then branch means the console gets the text only when Debug_mode is
                ' off, the opposite of the window write above.
                If (Debug_mode) Then

                Else
                    Console.WriteLine(Text)
                End If

                ' The timing file is written on the UI thread only, so writes queued from other
                ' threads reach it in queue order.
                If file_stream_timing_data_is_open Then
                    file_IO_stream_timing_data_write_data(Text)
                End If


            Catch ex As AccessViolationException
                Debug_results_form.RTB_debug_output_box.Clear()
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Turns the hardware configuration byte read from the device into enabled or disabled pages,
    ''' LEDs and labels. Each detected board type appends one line to message_string, which ends up
    ''' in RTB_HW_config. The blocks are tested one after another, not as Else cases, so a later
    ''' block can change what an earlier one set.
    ''' </summary>
    Private Sub set_up_display_for_hw_config(ByVal hwr As Byte)
        Dim digital_hw_present As Boolean = False
        Dim message_string As String = ""
        Dim analog_current_present_ip_mode_0 As Boolean
        Dim analog_voltage_present_ip_mode_0 As Boolean
        Dim digital_output_present_group_1_ip_mode_1 As Boolean
        Dim digital_output_present_group_1_ip_mode_0 As Boolean
        Dim digital_input_present_group_2_ip_mode_1_or_0 As Boolean
        Dim analog_output_present_group_3_ip_mode_1 As Boolean

        ' Each flag is read from one bit position, 0 to 5, of hwr through
        ' test_if_bit_in_number_word_is_true; positions 6 and 7 are never examined.
        analog_current_present_ip_mode_0 = test_if_bit_in_number_word_is_true(hwr, 0)
        analog_voltage_present_ip_mode_0 = test_if_bit_in_number_word_is_true(hwr, 1)
        digital_output_present_group_1_ip_mode_1 = test_if_bit_in_number_word_is_true(hwr, 2)
        digital_output_present_group_1_ip_mode_0 = test_if_bit_in_number_word_is_true(hwr, 3)
        digital_input_present_group_2_ip_mode_1_or_0 = test_if_bit_in_number_word_is_true(hwr, 4)
        analog_output_present_group_3_ip_mode_1 = test_if_bit_in_number_word_is_true(hwr, 5)

        System.Diagnostics.Trace.WriteLine("^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^")
        ' The flags are printed from position 5 down to position 0 to match the B5 to B0 label.
        System.Diagnostics.Trace.WriteLine(" HW_bit is : " + Str(hwr) + " B5:B4:B3:B2:B1:B0" + Str(analog_output_present_group_3_ip_mode_1) + " : " + Str(digital_input_present_group_2_ip_mode_1_or_0) +
                                            " : " + Str(digital_output_present_group_1_ip_mode_0) +
                                            " : " + Str(digital_output_present_group_1_ip_mode_1) +
                                            " : " + Str(analog_voltage_present_ip_mode_0) +
                                            " : " + Str(analog_current_present_ip_mode_0)
                                )

        ' Analog_output_fixed_in_current_mode keeps its value between calls, so a board found on
        ' an earlier connection locks CB_AN_VI to current mode before this byte is checked.
        If Analog_output_fixed_in_current_mode Then
            CB_AN_VI.SelectedIndex = port_mode.current
            CB_AN_VI.Enabled = False
        End If

        ' The two alternatives differ only in the position 4 flag, so the branch is taken whenever
        ' position 3 is set and position 5 is clear.
        If (digital_output_present_group_1_ip_mode_0 And digital_input_present_group_2_ip_mode_1_or_0 And Not analog_output_present_group_3_ip_mode_1) Or
            (digital_output_present_group_1_ip_mode_0 And Not digital_input_present_group_2_ip_mode_1_or_0 And Not analog_output_present_group_3_ip_mode_1) Then
            'This is the AC1/ AC2  AI2  only output 
            message_string &= "found analog display  AC2 / AC4 / AI2 : " & vbLf
            digital_hw_present = True

            ' The combo is locked to current mode only when position 4 is also clear; when
            ' position 4 is set the flag is cleared, but CB_AN_VI is not enabled again here.
            If digital_output_present_group_1_ip_mode_0 And Not digital_input_present_group_2_ip_mode_1_or_0 And Not analog_output_present_group_3_ip_mode_1 Then
                Analog_output_fixed_in_current_mode = True
                CB_AN_VI.SelectedIndex = port_mode.current
                CB_AN_VI.Enabled = False
            Else
                Analog_output_fixed_in_current_mode = False
            End If
        Else
            ' Without that board the digital input LED and the analog output labels are disabled,
            ' while the output tab pages are left as they were.
            message_string &= "not  found analog display  AC2 / AC4 / AI2 :" & vbLf
            Digital_input_LED_1.Enabled = False
            LB_Dig_ip_1.Enabled = False
            LB_Analog_OP_1.Enabled = False
            LB_analogue_op.Enabled = False
        End If
        ' Both alternatives require position 1 set and position 0 clear, and they differ only in
        ' position 2, so position 2 does not matter here. This case enables two output pages and
        ' two LEDs.
        If (Not digital_output_present_group_1_ip_mode_1 And analog_voltage_present_ip_mode_0 And Not analog_current_present_ip_mode_0) Or
           (digital_output_present_group_1_ip_mode_1 And analog_voltage_present_ip_mode_0 And Not analog_current_present_ip_mode_0) Then
            'DP2 /DN2
            message_string &= "found digital display : DP2 / DN2  /SS2" & vbLf
            digital_hw_present = True
            EnablePage(TB_A_OP, True)
            EnablePage(TB_DO_1, True)
            EnablePage(TB_DO_2, True)
            EnablePage(TB_DO_3, False)
            EnablePage(TB_DO_4, False)

            Digital_output_LED_1.Enabled = True
            Digital_output_LED_2.Enabled = True
            ' Unused LEDs are made transparent as well as disabled, so they show no fill instead
            ' of a greyed colour.
            Digital_output_LED_3.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_3.Enabled = False
            LB_Dig_op_3.Enabled = False
            Digital_output_LED_4.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_4.Enabled = False
            LB_Dig_op_4.Enabled = False

        Else
        End If
        ' With position 2 set and positions 1 and 0 clear, all four output LEDs are enabled. The
        ' pages themselves are handled by the block starting at the Not
        ' analog_output_present_group_3_ip_mode_1 test.
        If digital_output_present_group_1_ip_mode_1 And Not analog_voltage_present_ip_mode_0 And Not analog_current_present_ip_mode_0 Then
            'DP4 /DN4
            message_string &= "found digital display  DP4 / DN4 " & vbLf
            digital_hw_present = True
            Digital_output_LED_1.Enabled = True
            Digital_output_LED_2.Enabled = True
            Digital_output_LED_3.Enabled = True
            Digital_output_LED_4.Enabled = True
        End If
        ' Unlike the other board cases, this one never sets digital_hw_present. Unless the first
        ' block matched, the final block therefore disables the TB_DO_1 page and LED 1 that are
        ' enabled here.
        If digital_output_present_group_1_ip_mode_1 And Not analog_voltage_present_ip_mode_0 And analog_current_present_ip_mode_0 Then
            'SS1
            message_string &= "found digital display  SS1 " & vbLf
            EnablePage(TB_A_OP, True)
            EnablePage(TB_DO_1, True)
            EnablePage(TB_DO_2, False)
            EnablePage(TB_DO_3, False)
            EnablePage(TB_DO_4, False)

            Digital_output_LED_1.Enabled = True
            Digital_output_LED_2.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_2.Enabled = False
            LB_Dig_op_2.Enabled = False
            Digital_output_LED_3.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_3.Enabled = False
            LB_Dig_op_3.Enabled = False
            Digital_output_LED_4.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_4.Enabled = False
            LB_Dig_op_4.Enabled = False
        End If

        ' This block applies only when positions 5, 4 and 3 are all clear. Position 2 set with 1
        ' and 0 clear enables all four output pages and LEDs and disables the analog output and
        ' input. All of 2, 1 and 0 clear also sets digital_hw_present False, although none of the
        ' earlier blocks can have set it for that byte. For example, a byte with only position 2
        ' set takes the full four-output path.
        If Not analog_output_present_group_3_ip_mode_1 And Not digital_input_present_group_2_ip_mode_1_or_0 And Not digital_output_present_group_1_ip_mode_0 Then

            If digital_output_present_group_1_ip_mode_1 And Not analog_voltage_present_ip_mode_0 And Not analog_current_present_ip_mode_0 Then

                digital_hw_present = True
                EnablePage(TB_A_OP, False)
                LB_Analog_OP_1.Enabled = False
                LB_analogue_op.Enabled = False
                Digital_input_LED_1.FillStyle = [PowerPacks].FillStyle.Transparent
                Digital_input_LED_1.Enabled = False
                LB_Dig_ip_1.Enabled = False


                EnablePage(TB_DO_1, True)
                Digital_output_LED_1.FillStyle = [PowerPacks].FillStyle.Solid
                Digital_output_LED_1.Enabled = True
                LB_Dig_op_1.Enabled = True

                EnablePage(TB_DO_2, True)
                Digital_output_LED_2.FillStyle = [PowerPacks].FillStyle.Solid
                Digital_output_LED_2.Enabled = True
                LB_Dig_op_2.Enabled = True

                EnablePage(TB_DO_3, True)
                Digital_output_LED_3.FillStyle = [PowerPacks].FillStyle.Solid
                Digital_output_LED_3.Enabled = True
                LB_Dig_op_3.Enabled = True

                EnablePage(TB_DO_4, True)
                Digital_output_LED_4.FillStyle = [PowerPacks].FillStyle.Solid
                Digital_output_LED_4.Enabled = True
                LB_Dig_op_4.Enabled = True
                ' This is the AC4 devive. It has 4 digital outputs , 4 digital inputs , 4 analog currentt or voltage outputs 
                '  and 2 analog currently inputs 

            ElseIf Not digital_output_present_group_1_ip_mode_1 And Not analog_voltage_present_ip_mode_0 And Not analog_current_present_ip_mode_0 Then
                ' Do nothing 
                digital_hw_present = False
            End If
        End If

        ' When no block found output hardware, every output page, LED and label is disabled along
        ' with GroupBox1. This overrides anything an earlier block enabled.
        If Not digital_hw_present Then
            'disable everything that is not working , dont allow save message displayed above to be sent 
            ' All outputs 
            message_string &= "No ouput hardware found " & vbLf
            EnablePage(TB_DO_1, False)
            EnablePage(TB_DO_2, False)
            EnablePage(TB_DO_3, False)
            EnablePage(TB_DO_4, False)

            LB_Analog_OP_1.Enabled = False
            LB_analogue_op.Enabled = False

            Digital_output_LED_1.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_input_LED_1.Enabled = False
            LB_Dig_ip_1.Enabled = False
            Digital_output_LED_2.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_2.Enabled = False
            LB_Dig_op_2.Enabled = False
            Digital_output_LED_3.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_3.Enabled = False
            LB_Dig_op_3.Enabled = False
            Digital_output_LED_4.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_4.Enabled = False
            LB_Dig_op_4.Enabled = False
            LB_Dig_op_1.Enabled = False
            Digital_output_LED_1.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_1.Enabled = False
            LB_Dig_op_2.Enabled = False
            Digital_output_LED_2.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_1.Enabled = False
            LB_Dig_op_3.Enabled = False
            Digital_output_LED_3.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_3.Enabled = False
            LB_Dig_op_4.Enabled = False
            Digital_output_LED_4.FillStyle = [PowerPacks].FillStyle.Transparent
            Digital_output_LED_4.Enabled = False
            GroupBox1.Enabled = False

        End If
        System.Diagnostics.Trace.WriteLine(message_string)
        ' RTB_HW_config shows only this call's findings, because the text is replaced rather than
        ' appended to.
        RTB_HW_config.Text = message_string

        System.Diagnostics.Trace.WriteLine("^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^")

    End Sub
    ''' <summary>
    ''' Running work is stopped and the port list refreshed before the dialog opens. The dialog is
    ''' preselected with the current port name and handshake, and with
    ''' Serial_communication_baud_rate rather than the port's own BaudRate.
    ''' </summary>
    Private Sub SerialPortSetUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SerialPortSetUpToolStripMenuItem.Click
        Application.DoEvents()
        stop_running_process_for_menu_item_change() ' first to avoid com conflicting 
        FindComPorts()
        ' Display the Comm Ports Settings dialog
        MyPortSettingsDialog.DisplayComPorts()

        ' Show what the current settings are.
        MyPortSettingsDialog.SelectComPort(UserPort1.SelectedPort.PortName)
        MyPortSettingsDialog.SelectBitRate(Serial_communication_baud_rate)
        MyPortSettingsDialog.SelectHandshaking(UserPort1.SelectedPort.Handshake)

        ' Reset the ParameterChanged property, so we can check
        ' from OK button whether a change has been made.
        UserPort1.ParameterChanged = False

        Application.DoEvents()
        ' ShowDialog blocks until the dialog closes, so this handler returns only after the user
        ' has finished with the settings.
        MyPortSettingsDialog.ShowDialog()
        Application.DoEvents()
    End Sub

    Private Sub MNU_Connect_Disconnect_Click(sender As Object, e As EventArgs) Handles MNU_Connect_Disconnect.Click

        System.Diagnostics.Trace.WriteLine("EEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEE")
        System.Diagnostics.Trace.WriteLine("************************************************START***************************************************************")
        System.Diagnostics.Trace.WriteLine("** MNU_Connect_Disconnect.Click pressed ")
        System.Diagnostics.Trace.WriteLine("EEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEE")

        ' In demo mode no port is touched, and the menu item only toggles between demo data and a
        ' closed display.
        If project_demo_no_comms Then
            demo_mode()

        Else


            Application.DoEvents()

            ' A click counts as a disconnect whenever the menu does not offer to open the port.
            ' The count is traced once it passes 4; past 9, both checks trace, so the line appears
            ' twice.
            If Not MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextOpenPort Then
                disconnect_count = disconnect_count + 1
                If disconnect_count > 4 Then
                    System.Diagnostics.Trace.WriteLine(" count of disconnection is : " + Str(disconnect_count))
                End If
                If disconnect_count > 9 Then
                    System.Diagnostics.Trace.WriteLine(" count of disconnection is : " + Str(disconnect_count))
                End If
            End If
            MNU_Connect_Disconnect_sub()

            System.Diagnostics.Trace.WriteLine("EEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEE")
            System.Diagnostics.Trace.WriteLine("Connection Status " + vbLf +
                                               "selectedPortState = " + selectedPortState + vbLf +
                                               "UserPort1.SelectedPort.IsOpen : " + Str(UserPort1.SelectedPort.IsOpen) + vbLf +
                                               "ComPorts.comPortExists : " + Str(comPortExists) + vbLf)
            System.Diagnostics.Trace.WriteLine("EEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEE")


            ' A full Modbus connection run starts only if the state text, the port itself and the
            ' port list all agree that a port is open after MNU_Connect_Disconnect_sub has run.
            If selectedPortState = zalbefen_langauge.selectedPortState_open And UserPort1.SelectedPort.IsOpen And comPortExists Then
                ' With project_debug_tab set, the CRC and transaction counters keep their values
                ' and no automatic run is started.
                If Not project_debug_tab Then
                    MODBUS_count_of_CRC_errors = 0
                    MODBUS_count_of_tx_rx_actions = 0

                    System.Diagnostics.Trace.WriteLine("Running full connection : " +
                                                   "selectedPortState =OPEN , UserPort1.SelectedPort.IsOpen : modbus_automatic_connection_run()")

                    modbus_automatic_connection_run()


                End If
            End If
        End If
        Application.DoEvents()

    End Sub
    Private Sub demo_mode()

        ' The menu text is the only demo state: the open-port caption means demo data is loaded
        ' next, and any other caption means the demo is shut down.
        If MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextOpenPort Then
            MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextClosePort


            message_bar_message_normal(" COMXX : 38400 : N 8 1 : RS485 ADDRESS   " + Str(rs485_address_as_byte) + " : DEMO MODE : NO COMMS", Color.Blue)

            load_up_raw_X_byte_data_pump_data_demo()

        Else
            message_bar_message_normal(" COMXX : 38400 : N 8 1 : RS485 ADDRESS   " + Str(rs485_address_as_byte) + " : STATUS  CLOSED   ", Color.Black)
            MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextOpenPort
            load_up_raw_X_byte_data_pump_data_demo_disconnect()
        End If
    End Sub

    ''' <summary>
    ''' Performs one connection attempt. It checks the device identity, reads the firmware version
    ''' and beam count, sizes the display, then optionally applies the hardware configuration and
    ''' starts the background read pump. Every failure path ends with the port closed or a message
    ''' shown. Only the success path calls menu_display_when_connected.
    ''' </summary>
    Private Sub modbus_automatic_connection_run()

        first_run_scan_complete = False
        Application.DoEvents()


        TablessControl1.SelectedTab = Onlineview


        Application.DoEvents()

        Dim number_of_beam As Integer = 384
        Dim number_of_bytes_beam_data As Integer = util_number_of_bytes_beam_to_read(number_of_beam)
        Dim device_ready As Boolean = False
        Dim hardware_config_byte As Byte = 0

        If selectedPortState = zalbefen_langauge.selectedPortState_open And UserPort1.SelectedPort.IsOpen And comPortExists Then

            ' device_ready is taken here but acted on only after the firmware and beam reads, so
            ' those reads are still sent to a device that failed the identity check.
            device_ready = util_Is_light_curtain_Zalbefen_HASH_ID_valid(rs485_address_as_byte)

            Dim software_version_reply As util_Modbus_read_data_structure

            software_version_reply = modbus_Read_light_curtain_Software_version(rs485_address_as_byte)
            Dim v_present As Boolean = False
            Dim decimal_point_present As Boolean = False
            Dim light_curtain_whole_number_part_of_firmwareVersionNumber As Integer = 0
            Dim light_curtain_decimal_part_of_firmwareVersionNumber As Integer = 0
            light_curtain_firmwareVersionNumber = 0
            Dim charValue As Char
            ' The last byte of the reply is excluded from the scan. Digits before a lowercase v
            ' are ignored. Digits after the v build the whole part until a point is seen, and
            ' every digit after the point builds the decimal part.
            For index = 0 To (software_version_reply.data_array.Length - 2)
                charValue = System.Convert.ToChar(software_version_reply.data_array(index))
                If Char.IsDigit(charValue) Then
                    If decimal_point_present Then
                        light_curtain_decimal_part_of_firmwareVersionNumber = light_curtain_decimal_part_of_firmwareVersionNumber * 10 + Val(charValue)
                    ElseIf v_present Then
                        light_curtain_whole_number_part_of_firmwareVersionNumber = light_curtain_whole_number_part_of_firmwareVersionNumber * 10 + Val(charValue)
                    End If
                End If
                If charValue = "v" Then
                    v_present = True
                End If
                If charValue = "." Then
                    decimal_point_present = True
                End If
            Next

            ' Whole part times 100 plus decimal part. For example, "v1.08" gives 1 and 8, so 108.
            ' "v1.1" gives 101 and "v1.10" gives 110, so the decimal digits count as written, not
            ' as a fraction.
            light_curtain_firmwareVersionNumber = light_curtain_whole_number_part_of_firmwareVersionNumber * 100 + light_curtain_decimal_part_of_firmwareVersionNumber

            settings_offset_index_from_base_address_in_bytes = 0

            ' The offset ends up as the largest address plus number_of_bytes among the entries
            ' this firmware supports. For example, entries at address 0 with 2 bytes from version
            ' 100 and at address 2 with 4 bytes from version 110 give 2 for firmware 108 and 6 for
            ' firmware 110.
            For setting_index = 0 To light_curtain_settings_array_data.Length - 1
                If (light_curtain_firmwareVersionNumber >= light_curtain_settings_array_data(setting_index).fromFirmwareVersionNumber) And
                    (settings_offset_index_from_base_address_in_bytes < (light_curtain_settings_array_data(setting_index).address + light_curtain_settings_array_data(setting_index).number_of_bytes)) Then
                    settings_offset_index_from_base_address_in_bytes = light_curtain_settings_array_data(setting_index).address + light_curtain_settings_array_data(setting_index).number_of_bytes
                End If
            Next
            ' Saving to EEPROM is offered only from version 108, for example "v1.08", onward.
            If light_curtain_firmwareVersionNumber < 108 Then
                CB_Save_to_EEPROM.Enabled = False

            Else
                CB_Save_to_EEPROM.Enabled = True
            End If


            number_of_beam = modbus_Read_Number_of_Physical_straight_beams_in_system(rs485_address_as_byte)

            ' A zero beam count ends the attempt early, after closing the port without the usual
            ' warning. Nothing below runs, including the reset of the previous-read flags at the
            ' end.
            If number_of_beam = 0 Then
                close_comm_port_no_warning_message()

                MsgBox(zalbefen_langauge.comms_text_32)
                wait(300)
                Return
            End If

            number_lines_written = number_of_beam

            initialise_data_structure_arrays_for_light_curtain()

            initialise_combibox_at_startup()

            ' set up receive scroll bars 
            VSB_SIZE.Maximum = number_of_beam
            VSB_SIZE.Minimum = 2
            VSB_SIZE.Value = number_of_beam
            VSB_Position.Maximum = number_of_beam
            VSB_Position.Minimum = 0
            ' The division gives a Double that is rounded on assignment using round-half-to-even.
            ' So 384 beams start at 192, 13 beams at 6 and 15 beams at 8.
            VSB_Position.Value = (number_of_beam) / 2
            last_position_of_position_scroll_bar = VSB_Position.Value
            LB_maxv.Text = Str(VSB_SIZE.Maximum)
            LB_minv.Text = "1"
            ' The beam count and display limits are set together under the object's lock, so code
            ' that locks graphic_settings sees all three from the same update.
            SyncLock graphic_settings
                graphic_settings.number_of_beams = number_of_beam
                graphic_settings.max_display_value = number_of_beam
                graphic_settings.min_display_value = 0
            End SyncLock
            Application.DoEvents()


            Application.DoEvents()
            Application.DoEvents()

            Number_of_Physical_straight_beams_in_system_Marshal(number_of_beam)
            ' first_scan is set before the pump is started further down, so the pump's first pass
            ' is flagged as the first scan.
            background_work_data_pump_read_light_curtain.first_scan = True
            first_run_scan_complete = False

            Label5.Visible = True
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()


        Else
            MsgBox(zalbefen_langauge.comms_text_19a + " 3 ")
            Exit Sub
        End If
        ' The pump starts only with at least 8 beams, a device that passed the identity check, and
        ' a port that is still open. Fewer beams or a failed check falls through to the close
        ' path.
        If (number_of_beam >= 8) And device_ready And (selectedPortState = zalbefen_langauge.selectedPortState_open) And UserPort1.SelectedPort.IsOpen And comPortExists Then

            If read_hardware_config_from_light_curtain Then
                hardware_config_byte = modbus_read_hw_configuration_byte(rs485_address_as_byte)
                set_up_display_for_hw_config(hardware_config_byte)
            End If

            ' The byte count is recomputed from the beam count held by the background pump, not
            ' from the local value read above.
            number_of_bytes_beam_data = util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)
            background_work_start_data_pump_read_light_curtain(rs485_address_as_byte, number_of_bytes_beam_data)
            menu_display_when_connected()

        Else

            ' Which message is shown depends on device_ready. A valid device that failed the other
            ' checks gets 17d with the beam count, and an invalid one gets 17e; no message is
            ' shown once the port has already closed.
            display_closed_reconnect()
            If (UserPort1.SelectedPort.IsOpen) Then
                If (device_ready) Then

                    MsgBox(zalbefen_langauge.comms_text_17a + vbLf + vbLf + zalbefen_langauge.comms_text_17b + Str(number_of_beam) + zalbefen_langauge.comms_text_17c + vbLf + vbLf + zalbefen_langauge.comms_text_17d + vbLf)

                Else
                    MsgBox(zalbefen_langauge.comms_text_17a + vbLf + vbLf + zalbefen_langauge.comms_text_17b + Str(number_of_beam) + zalbefen_langauge.comms_text_17c + vbLf + vbLf + zalbefen_langauge.comms_text_17e + vbLf)
                End If

            End If

            close_comm_port()

        End If

        ' A failed identity check disables the menus and adds one to
        ' count_of_invalid_access_attempts on every attempt that gets this far, whether or not the
        ' port is still open.
        If Not device_ready Then
            menu_display_when_not_connected()

            If (selectedPortState = zalbefen_langauge.selectedPortState_open) And UserPort1.SelectedPort.IsOpen And comPortExists Then
                message_bar("Connection closed . A new attempt to connect to a new device can be made in 10 Seconds", Color.Blue)
                message_bar(zalbefen_langauge.comms_text_35, Color.Blue)
                menu_display_when_not_connected()
                MsgBox(zalbefen_langauge.comms_text_18a + vbLf + zalbefen_langauge.comms_text_18b + vbLf + zalbefen_langauge.comms_text_18c)
            End If


            count_of_invalid_access_attempts = count_of_invalid_access_attempts + 1
        End If


        ' Both previous-read records are marked unsuccessful at the end of every attempt that
        ' passes the beam count check, whatever its outcome.
        cross_beam_data.previous.Modbus_read_data_successful = False
        light_curtain_beam_data_registers_previous_read.Modbus_read_data_successful = False

    End Sub

    Private Sub LanguageToolStripMenuItem_Click(sender As Object, e As ToolStripItemClickedEventArgs) Handles LanguageToolStripMenuItem.DropDownItemClicked
        Dim language_index As Integer


        ' The language index is the clicked item's position in the drop-down, which
        ' lanaguage_active_ready_for_use_index maps to an entry of lanaguage, as the trace shows.
        language_index = LanguageToolStripMenuItem.DropDown.Items.IndexOf(e.ClickedItem)

        System.Diagnostics.Trace.WriteLine("Langauge Selected : " + e.ClickedItem.Text + " index : " + Str(language_index))
        System.Diagnostics.Trace.WriteLine("langauge looked up from index : " + zalbefen_langauge.lanaguage(zalbefen_langauge.lanaguage_active_ready_for_use_index(language_index)))
        langauge_bar_select_langauge(language_index, e.ClickedItem.Text)
    End Sub

    Private Sub no_connection_run()

        menu_display_when_not_connected()

    End Sub

    ''' <summary>
    ''' Enables the settings tab, the I/O status group and the configuration, colour and information
    ''' menus after a successful connection. The plot and LEDs are cleared first, so no data from an
    ''' earlier connection stays on screen. The DoEvents calls let the form repaint between steps
    ''' while this runs on the UI thread.
    ''' </summary>
    Public Sub menu_display_when_connected()

        draw_data_plot_clean()

        Application.DoEvents()
        clear_led_indicators()
        Application.DoEvents()

        TABC_Settings.Enabled = True
        Application.DoEvents()
        GB_IO_status.Enabled = True

        Application.DoEvents()
        Application.DoEvents()

        SystemInformationToolStripMenuItem.Enabled = True  ' 09/05/2023
        Application.DoEvents()

        LoadConfigurationToolStripMenuItem.Enabled = True

        Application.DoEvents()
        SaveConfigurationToolStripMenuItem.Enabled = True

        Application.DoEvents()
        ColourPreferenceToolStripMenuItem.Enabled = True
        Application.DoEvents()
        Label6.Enabled = True


        Application.DoEvents()
        Label5.Enabled = True

        Application.DoEvents()

    End Sub
    Public Sub menu_display_when_not_connected()

        ' With project_debug_tab set, the settings and menus stay enabled while disconnected. The
        ' plot and LEDs are still cleared in both cases.
        If Not project_debug_tab Then
            TABC_Settings.Enabled = False

            GB_IO_status.Enabled = False
            SystemInformationToolStripMenuItem.Enabled = False
            LoadConfigurationToolStripMenuItem.Enabled = False
            SaveConfigurationToolStripMenuItem.Enabled = False
            ColourPreferenceToolStripMenuItem.Enabled = False
            Label6.Enabled = False
            Application.DoEvents()
            Label5.Enabled = False
            Application.DoEvents()
            Application.DoEvents()

        End If
        draw_data_plot_clean()
        Application.DoEvents()
        clear_led_indicators()

        Application.DoEvents()
    End Sub


End Class
