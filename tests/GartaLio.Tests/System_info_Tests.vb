Imports System.Text.RegularExpressions

''' <summary>
''' The System information page, the bus search page and the factory/debug buttons (RS485 address,
''' system information, resets, firmware text, beam count) against the light curtain stand-in.
''' </summary>
Public Class System_info_Tests

    ''' <summary>Writes registers of the device through the program's modbus_write, holding the port as the program does.</summary>
    Private Shared Sub Restore_registers(start As UShort, values() As UShort)
        ' Each 16-bit value is split into its high byte and then its low byte, so {0, 2} is sent
        ' as 00 00 00 02, to the address the form currently uses.
        Device_write(Main_form().rs485_address_as_byte, start, values.SelectMany(Function(v) New Byte() {CByte(v >> 8), CByte(v And &HFF)}).ToArray)
    End Sub

    ''' <summary>Clicks a button as a user does: its page (the debug page in debug mode) shown on top first.</summary>
    Private Shared Sub Click(button As Button)
        Dim form As GartaLio.Mainform = Main_form()
        Dim parent As Control = button.Parent
        ' The loop walks up from the button to the form and selects every enclosing tab page, so
        ' nested tab controls all end up showing the button's page.
        Do While parent IsNot Nothing
            If TypeOf parent Is TabPage Then
                If parent Is form.TB_DEBUG Then Debug_mode(True)
                DirectCast(parent.Parent, TabControl).SelectedTab = DirectCast(parent, TabPage)
            End If
            parent = parent.Parent
        Loop
        ' PerformClick raises the event only when the button can be selected, which means visible
        ' and enabled, so the page selection above is needed first.
        button.PerformClick()
    End Sub

    <Fact>
    Public Sub Read_address_shows_the_devices_address()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        On_ui(Sub()
                  form.TB_RS485_ADDRESS.Text = ""
                  Click(form.btn_read_RS485_address)
              End Sub)
        ' The box was cleared first, so a match proves that the click filled it from register 25,
        ' as read straight from the device.
        Assert.Equal(CStr(Device_registers(25, 1)(0)), On_ui(Function() form.TB_RS485_ADDRESS.Text))
    End Sub

    <Fact>
    Public Sub Up_and_down_step_the_address_within_1_to_127()
        Dim form As GartaLio.Mainform = Main_form()
        Dim seen As String = On_ui(Function()
                                       Dim texts As New List(Of String)
                                       form.TB_RS485_ADDRESS.Text = "126"
                                       For Each button As Button In {form.BTN_RS485_ADD_UP, form.BTN_RS485_ADD_UP}
                                           Click(button)
                                           texts.Add(form.TB_RS485_ADDRESS.Text)
                                       Next
                                       form.TB_RS485_ADDRESS.Text = "2"
                                       For Each button As Button In {form.BTN_RS485_ADD_DOWN, form.BTN_RS485_ADD_DOWN}
                                           Click(button)
                                           texts.Add(form.TB_RS485_ADDRESS.Text)
                                       Next
                                       Return String.Join(",", texts)
                                   End Function)
        ' Two ups from 126 give 127 and then 127 again, and two downs from 2 give 1 and then 1
        ' again, so both ends of the range hold without wrapping.
        Assert.Equal("127,127,1,1", seen)
    End Sub

    <Fact>
    Public Sub Update_address_writes_it_and_the_program_follows_the_device()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        Try
            Assert.Null(Message_box_of(Sub()
                                           form.TB_RS485_ADDRESS.Text = "5"
                                           Click(form.BTN_UPD_RS485_AD)
                                       End Sub))
            ' The form's address, the device's register 25 and the polling worker's address must
            ' all become 5, so that later reads reach the device at its new address.
            Assert.Equal(5, CInt(On_ui(Function() form.rs485_address_as_byte)))
            ' read at the new address: the device took it
            Assert.Equal(5, CInt(Device_registers(25, 1)(0)))
            Assert.True(Polling())
            Assert.Equal(5, CInt(On_ui(Function() form.background_work_data_pump_read_light_curtain.address)))
        Finally
            ' The finally block moves the device back to address 1 if the test changed it, because
            ' the other tests here expect register 25 to hold 1; the assert after it confirms the
            ' restore.
            If On_ui(Function() form.rs485_address_as_byte) <> 1 Then
                Message_box_of(Sub()
                                   form.TB_RS485_ADDRESS.Text = "1"
                                   Click(form.BTN_UPD_RS485_AD)
                               End Sub)
            End If
        End Try
        Assert.Equal(1, CInt(Device_registers(25, 1)(0)))
    End Sub

    <Fact>
    Public Sub Update_to_the_address_in_use_is_refused_with_the_programs_message()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        Dim text As String = Message_box_of(Sub()
                                                form.TB_RS485_ADDRESS.Text = CStr(form.rs485_address_as_byte)
                                                Click(form.BTN_UPD_RS485_AD)
                                            End Sub)
        ' Writing the address already in use is refused: the message contains the program's
        ' comms_text_14c text, and register 25 stays 1.
        Assert.Contains(GartaLio.Mainform.zalbefen_langauge.comms_text_14c, text)
        Assert.Equal(1, CInt(Device_registers(25, 1)(0)))
    End Sub

    <Fact>
    Public Sub Bus_search_asks_every_address_and_finds_only_the_device()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        ' The search time-out is read from the form so that the timing bounds below scale with it.
        Dim time_out As Integer = On_ui(Function() form.MODBUS_time_out_for_search_operations_in_milliseconds)
        ' the search page is reached through the File menu
        On_ui(Sub() form.SearchForZalbefenLightCurtainOnModbusToolStripMenuItem.PerformClick())
        Assert.Same(form.Search_for_RS485_modbus_device, On_ui(Function() form.TablessControl1.SelectedTab))
        Dim took As Stopwatch = Stopwatch.StartNew
        On_ui(Sub() form.BTN_scan_bus.PerformClick(), 127 * time_out * 3)
        took.Stop()
        ' Each found device appears as the comms_text_70 text followed by its address; the regex
        ' escapes that text and captures the digits, so exactly one hit, address 1, must appear.
        Dim found As String() = Regex.Matches(On_ui(Function() form.RTB_modbus_search.Text), Regex.Escape(GartaLio.Mainform.zalbefen_langauge.comms_text_70) & "(\d+)").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray
        Assert.Equal({"1"}, found)
        ' The progress bar ends at 127, one step for each address asked.
        Assert.Equal(127, On_ui(Function() form.PGB_scan_modbus.Value))
        ' 126 silent addresses, each waited for with the search time-out (not the normal read time-out)
        Assert.InRange(took.ElapsedMilliseconds, 126L * time_out, 127L * time_out * 2)
        ' The normal polling must be running again once the scan has finished.
        Assert.True(Polling())
    End Sub

    <Fact>
    Public Sub System_information_shows_the_devices_data_and_hardware()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        ' Expected values come straight from the device: register 0 holds the configuration,
        ' register 1 the production date, register 2 the serial number, register 25 the address
        ' and register 67 the beam spacing.
        Dim production As UShort = Device_registers(1, 1)(0), serial As UShort = Device_registers(2, 1)(0)
        Dim address As String = CStr(Device_registers(25, 1)(0)), configuration As String = Device_registers(0, 1)(0).ToString("X2") & "h", spacing As String = CStr(Device_registers(67, 1)(0))
        ' a row: address, module, configuration, software major and minor, production year and month, module number (none), serial bytes, beam spacing
        Dim row = Function(module_name As String, version As String) String.Join(",", {address, module_name, configuration, version, CStr(2000 + (production >> 8)), CStr(production And &HFF), "", CStr(serial >> 8), CStr(serial And &HFF), spacing})
        ' Two rows are expected, one for each module, and they differ only in the module name and
        ' the software version.
        Dim expected As String = row("COMS module", "1,10") & vbLf & row("Light curtain module", "1,12")
        Dim rows As String = ""
        ' the page, opened through the View menu, shows what the settings read-back stored
        Wait_until(Function()
                       form.SystemInformationToolStripMenuItem.PerformClick()
                       rows = String.Join(vbLf, form.LW_WRTSYS_DISP_DATA.Items.Cast(Of ListViewItem).Select(Function(item) String.Join(",", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text))))
                       Return rows = expected
                   End Function)
        Assert.Equal(expected, rows)
        Assert.Same(form.System_info, On_ui(Function() form.TablessControl1.SelectedTab))
        ' configuration byte 18h: the analogue hardware (AC2 / AC4 / AI2), found at Connect
        Assert.Equal("found analog display  AC2 / AC4 / AI2 : " & vbLf, On_ui(Function() form.RTB_HW_config.Text))
    End Sub

    <Fact>
    Public Sub System_information_write_stores_configuration_year_and_month()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        Dim original As UShort() = Device_registers(0, 2)
        Try
            On_ui(Sub()
                      ' factory mode, with the box shown as the program shows it there
                      form.factory_mode = True
                      ' The write box follows factory_mode, so it is shown the same way here;
                      ' otherwise its button would be hidden and the click would not fire.
                      form.GB_Write_and_Debug_system_info_box.Visible = form.factory_mode
                      form.LB_WRTSYS_MOD_CONFIG.SelectedIndex = &H1A
                      form.LB_WRTSYS_PROD_YR.SelectedIndex = 25
                      form.LB_WRTSYS_PROD_WK_1X.SelectedIndex = 2
                      Click(form.BTN_WRTSYS_WRT_DATA)
                  End Sub)
            ' The list positions map to the stored values: configuration index 1Ah is stored as
            ' 1Ah, year index 25 as 25, and month index 2 as month 3, packed into register 1 as 25
            ' × 256 + 3 = 6403.
            Assert.Equal({CUShort(&H1A), CUShort(25 * 256 + 3)}, Device_registers(0, 2))
            ' The form's parsed configuration updates only after a later read, so the test waits
            ' for it rather than checking at once.
            Assert.True(Wait_until(Function() form.light_curtain_configuration.Production_YR = 25 And form.light_curtain_configuration.Production_Month = 3))
        Finally
            ' Both registers and factory mode are put back even if an assert fails, so the
            ' following tests see the original configuration with the box hidden.
            Restore_registers(0, original)
            On_ui(Sub()
                      form.factory_mode = False
                      form.GB_Write_and_Debug_system_info_box.Visible = form.factory_mode
                  End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Module_reset_sends_the_start_up_command_and_reads_the_settings_again()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        Dim original As UShort() = Device_registers(21, 4)
        Try
            On_ui(Sub()
                      Click(form.BT_action_selecte_module_reset)
                  End Sub)
            ' The reset sets bit 30 of the settings word, and 30 = 3 × 8 + 6 places it in byte 3
            ' at bit 6, which is what the read-back check below looks for.
            Assert.True((Settings_word() >> 30 And 1UL) = 1UL)
            ' the settings read again hold the bit (byte 3 of the word, bit 6)
            Assert.True(Wait_until(Function() (form.light_curtain_settings_registers_read.data_array(42 + 4) And &H40) <> 0))
        Finally
            Restore_registers(21, original)
        End Try
    End Sub

    <Fact>
    Public Sub Factory_reset_turns_every_function_flag_off_and_reads_the_settings_again()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        Dim original As UShort() = Device_registers(21, 4)
        Try
            ' hole detection (bit 1) and the EEPROM choice (bit 32) set, and read by the program, before the reset
            Restore_registers(21, {0, 1, 0, 2})
            ' The low bytes of registers 22 and 24 land at data_array 45 and 49, so the wait ends
            ' once the program has read the new values back.
            Assert.True(Wait_until(Function() form.light_curtain_settings_registers_read.data_array(45) = 1 And form.light_curtain_settings_registers_read.data_array(49) = 2))
            On_ui(Sub() Click(form.BTN_FACT_RST))
            ' After the reset the whole word is 1 << 32: hole detection is cleared while the
            ' EEPROM choice stays set, which matches the checkbox wait below.
            Assert.Equal(1UL << 32, Settings_word())
            Assert.True(Wait_until(Function() Not form.CB_Hole_detect.Checked And form.CB_Save_to_EEPROM.Checked))
        Finally
            Restore_registers(21, original)
        End Try
    End Sub

    <Fact>
    Public Sub Version_shows_the_devices_firmware_text()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        ' The message box text must be exactly the firmware text, with nothing added around it.
        Assert.Equal("v1.10", Message_box_of(Sub() Click(form.BTN_CUST_Version)))
    End Sub

    <Fact>
    Public Sub Beams_in_system_reads_and_shows_the_beam_count()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        On_ui(Sub()
                  form.TB_no_b_in_sys.Text = ""
                  Click(form.BTN_no_b_in_system)
              End Sub)
        ' The box was cleared first, so an old value cannot pass; Val reads only the leading
        ' number, so text after the count does not affect the comparison.
        Assert.Equal(CInt(Device_registers(100, 1)(0)), CInt(Val(On_ui(Function() form.TB_no_b_in_sys.Text))))
    End Sub

End Class
