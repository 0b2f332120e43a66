Imports System.IO.Ports

''' <summary>
''' Port set-up, Connect and Disconnect through the menu against the light curtain stand-in, and the
''' live view that the polling thread feeds.
''' </summary>
Public Class Connect_Tests

    <Fact>
    Public Sub Port_set_up_shows_the_cable_applies_and_saves_the_choice()
        Dim form As GartaLio.Mainform = Main_form()
        Disconnect()
        Try
            Port_set_up(Sub(dialog)
                            Assert.Contains(Port, dialog.cmbPort.Items.Cast(Of String)())
                            Assert.Equal(Port, dialog.cmbPort.SelectedItem)
                            Assert.Equal(form.Serial_communication_baud_rate, dialog.cmbBitRate.SelectedItem)
                            dialog.cmbHandshaking.SelectedItem = Handshake.RequestToSend
                        End Sub)
            Assert.Equal(Handshake.RequestToSend, On_ui(Function() form.UserPort1.SelectedPort.Handshake))
            Assert.Equal(Port, GartaLio.My.MySettings.Default.ComPort)
            Assert.Equal(Handshake.RequestToSend, GartaLio.My.MySettings.Default.Handshaking)
            Dim status As String = On_ui(Function() form.ToolStripStatusLabel1.Text)
            Assert.StartsWith(Port & " : " & form.Serial_communication_baud_rate & " : N 8 1 : RS485 ADDRESS   1 : STATUS  ", status)
            Assert.EndsWith(GartaLio.Mainform.zalbefen_langauge.selectedPortState_closed, status)
        Finally
            Port_set_up(Sub(dialog) dialog.cmbHandshaking.SelectedItem = Handshake.None)
        End Try
    End Sub

    <Fact>
    Public Sub Connect_reads_the_settings_back_and_polls_Disconnect_stops_and_closes()
        Dim form As GartaLio.Mainform = Main_form()
        Disconnect()
        On_ui(Sub() form.TB_RS485_ADDRESS.Text = "")
        Connect()
        ' the manual gain in register 4's high byte, 378 beams in register 100 (stubs/lightcurtain/device.txt)
        Dim gain As Integer = Device_registers(4, 1)(0) >> 8
        Assert.True(Wait_until(Function() form.TBAR_manual_gain.Value = gain AndAlso form.TABC_Settings.Enabled AndAlso form.VSB_SIZE.Maximum = 378))
        ' the curtain's bus address (register 25) in the System Information page's address box
        Assert.Equal(CStr(Device_registers(25, 1)(0)), On_ui(Function() form.TB_RS485_ADDRESS.Text))
        Assert.Equal(378, On_ui(Function() form.background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain))
        Assert.EndsWith(GartaLio.Mainform.zalbefen_langauge.selectedPortState_open, On_ui(Function() form.ToolStripStatusLabel1.Text))
        Disconnect()
        Assert.False(Polling())
        Assert.False(On_ui(Function() form.UserPort1.SelectedPort.IsOpen OrElse form.TABC_Settings.Enabled))
        Assert.EndsWith(GartaLio.Mainform.zalbefen_langauge.selectedPortState_closed, On_ui(Function() form.ToolStripStatusLabel1.Text))
    End Sub

    <Fact>
    Public Sub Connect_to_a_bus_address_nobody_answers_ends_in_the_communication_failure_message()
        Dim form As GartaLio.Mainform = Main_form()
        Disconnect()
        Dim address As Byte = On_ui(Function() form.rs485_address_as_byte)
        Dim message As String
        Try
            On_ui(Sub() form.rs485_address_as_byte = 99)
            message = Message_box_of(Sub() form.MNU_Connect_Disconnect.PerformClick())
        Finally
            On_ui(Sub() form.rs485_address_as_byte = address)
        End Try
        Assert.Equal(GartaLio.Mainform.zalbefen_langauge.comms_text_20 & vbLf & GartaLio.Mainform.zalbefen_langauge.comms_text_32, message)
        Assert.False(Polling())
        Assert.False(On_ui(Function() form.UserPort1.SelectedPort.IsOpen OrElse form.TABC_Settings.Enabled))
        Connect() ' the window stays usable
    End Sub

    <Fact>
    Public Sub Connect_to_a_device_that_does_not_identify_itself_is_refused_with_the_programs_message()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        Dim hash() As UShort = Device_registers(27, 8)
        Disconnect()
        Dim message As String
        Try
            Write_device_registers(27, New UShort(7) {})
            message = Message_box_of(Sub() form.MNU_Connect_Disconnect.PerformClick())
        Finally
            Write_device_registers(27, hash)
        End Try
        Assert.Contains(GartaLio.Mainform.zalbefen_langauge.comms_text_17e, message)
        Assert.False(Polling())
        Assert.False(On_ui(Function() form.UserPort1.SelectedPort.IsOpen OrElse form.TABC_Settings.Enabled))
    End Sub

    <Fact>
    Public Sub The_live_view_shows_the_beams_the_device_sends_and_its_output_status()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        ' the stand-in breaks a window of 12 of its 378 beams that moves one beam on each read
        Dim first_broken As Integer = -1
        Assert.True(Wait_until(Function() Broken_window(form.light_curtain_beam_data_array.data_array, first_broken)))
        Dim earlier As Integer = first_broken
        Assert.True(Wait_until(Function() Broken_window(form.light_curtain_beam_data_array.data_array, first_broken) AndAlso first_broken <> earlier))

        ' general settings bit 24 (register 23, bit 8): analogue output on; register 101 high byte: output 1
        ' (bit 0), signal low (bit 3), input (bit 6); 103: analogue output read back; 104: cycle time in ms
        Dim general_bits_31_16 As UShort = Device_registers(23, 1)(0)
        Try
            Write_device_registers(23, New UShort() {general_bits_31_16 Or &H100US}, polling:=True)
            Write_device_registers(101, New UShort() {&H4900US, 378, 189, 40}, polling:=True)
            Assert.True(Wait_until(Function() Lamps_lit(form) = "Digital_output_LED_1 Digital_input_LED_1" AndAlso
                                       form.LB_analogue_op.Text.Contains(" 189 ") AndAlso form.LB_CTM.Text.Trim() = "40 mS"))
        Finally
            Write_device_registers(101, New UShort() {0, 378, &H96US, 25}, polling:=True)
            Write_device_registers(23, New UShort() {general_bits_31_16}, polling:=True)
        End Try
    End Sub

    <Fact>
    Public Sub The_scan_type_read_from_the_device_switches_the_live_view_to_the_cross_scan()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        Dim register_20 As UShort = Device_registers(20, 1)(0)
        Try
            Write_device_registers(20, New UShort() {CUShort((register_20 And &HFF00) Or 2)}, polling:=True)
            Assert.True(Wait_until(Function() form.RB_cross_scan.Checked AndAlso
                                       GartaLio.Mainform.cross_beam_data.previous.Modbus_read_data_successful AndAlso
                                       GartaLio.Mainform.cross_beam_data.previous.up_scan_data_in_bytes.Any(Function(b) b <> 0)))
        Finally
            Write_device_registers(20, New UShort() {CUShort((register_20 And &HFF00) Or 1)}, polling:=True)
        End Try
        Assert.True(Wait_until(Function() form.RB_par_scan.Checked))
    End Sub

    ''' <summary>The names of the lit lamps of GB_IO_status (LED_SIGNALOK, the outputs and the input), in their order.</summary>
    Private Shared Function Lamps_lit(form As GartaLio.Mainform) As String
        Dim lamps = form.GB_IO_status.Controls.OfType(Of PowerPacks.ShapeContainer)().Single().Shapes.OfType(Of PowerPacks.SimpleShape)()
        Return String.Join(" ", lamps.Where(Function(lamp) lamp.FillStyle = PowerPacks.FillStyle.Solid).Select(Function(lamp) lamp.Name))
    End Function

    ''' <summary>
    ''' True when beams 0-377 are all made except one run of 12 broken ones (cyclic along the
    ''' curtain); first_broken is then the run's first beam.
    ''' </summary>
    Private Shared Function Broken_window(beams() As Boolean, ByRef first_broken As Integer) As Boolean
        Const count As Integer = 378
        If beams Is Nothing OrElse beams.Length < count Then Return False
        Dim broken = Enumerable.Range(0, count).Where(Function(b) Not beams(b)).ToList()
        If broken.Count <> 12 Then Return False
        Dim start As Integer = broken.First(Function(b) beams((b - 1 + count) Mod count))
        first_broken = start
        Return Enumerable.Range(0, 12).All(Function(i) Not beams((start + i) Mod count))
    End Function

    ''' <summary>
    ''' Opens Serial Port Set Up from the menu (the dialog is modal), lets choose act on the shown
    ''' dialog's controls on the form's thread and presses its OK.
    ''' </summary>
    Private Shared Sub Port_set_up(choose As Action(Of GartaLio.PortSettingsDialog))
        Dim form As GartaLio.Mainform = Main_form()
        Dim click As IAsyncResult = form.BeginInvoke(New Action(Sub() form.SerialPortSetUpToolStripMenuItem.PerformClick()))
        Dim dialog As GartaLio.PortSettingsDialog = Nothing
        Assert.True(Wait_until(Function()
                                   dialog = Application.OpenForms.OfType(Of GartaLio.PortSettingsDialog)().FirstOrDefault(Function(f) f.Visible)
                                   Return dialog IsNot Nothing
                               End Function))
        On_ui(Sub()
                  choose(dialog)
                  dialog.btnOK.PerformClick()
              End Sub)
        If Not click.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("the set-up dialog did not close")
        form.EndInvoke(click)
    End Sub

    ''' <summary>
    ''' Writes the device's registers from start on (function 16). While polling, the port is held
    ''' as the polling thread does; otherwise the port is opened and closed again by the menu's own
    ''' sub, without the device check.
    ''' </summary>
    Private Shared Sub Write_device_registers(start As UShort, values() As UShort, Optional polling As Boolean = False)
        Dim form As GartaLio.Mainform = Main_form()
        Dim data() As Byte = values.SelectMany(Function(v) New Byte() {CByte(v >> 8), CByte(v And &HFF)}).ToArray()
        Dim reply As modbus_comms_output
        If polling Then
            reply = Device_write(form.rs485_address_as_byte, start, data)
        Else
            reply = On_ui(Function()
                              form.MNU_Connect_Disconnect_sub()
                              Dim written As modbus_comms_output = form.modbus_write(form.rs485_address_as_byte, 16, start, CUShort(data.Length), data)
                              form.MNU_Connect_Disconnect_sub()
                              Return written
                          End Function)
        End If
        Assert.True(reply.CRC_approved And Not reply.error_)
    End Sub

End Class
