''' <summary>
''' The System information page (the table and hardware box of what was read, RS485 address,
''' module reset, the factory system information box), the bus search page and the factory/debug
''' buttons for the firmware text, the beam count and the factory reset.
''' </summary>
Partial Public Class Mainform

    ''' <summary>
    ''' Fills the three lists of the factory system information box: the module configuration (the
    ''' six hardware bits of the configuration type, 00h-3Fh), the production year (2000 + the year
    ''' byte) and the production month (1-12). The list index is the value written.
    ''' </summary>
    Private Sub System_info_lists_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LB_WRTSYS_MOD_CONFIG.Items.Clear()
        LB_WRTSYS_PROD_YR.Items.Clear()
        LB_WRTSYS_PROD_WK_1X.Items.Clear()
        For value As Integer = 0 To 99
            If value < 64 Then LB_WRTSYS_MOD_CONFIG.Items.Add(String_functions.Hex_2digit_h_block(Hex(value)))
            LB_WRTSYS_PROD_YR.Items.Add(CStr(2000 + value))
            If value < 12 Then LB_WRTSYS_PROD_WK_1X.Items.Add(CStr(value + 1))
        Next
    End Sub

    ''' <summary>A write needs the curtain connected and its settings read; else the user is told to connect.</summary>
    Private Function curtain_connected_for_write() As Boolean
        If UserPort1.SelectedPort.IsOpen AndAlso light_curtain_settings_registers_read.data_array IsNot Nothing Then Return True
        MsgBox(zalbefen_langauge.comms_text_23)
        Return False
    End Function

    ''' <summary>
    ''' Fills the table of the page with what the settings read-back stored: a row for each module
    ''' whose firmware text was read ("v1.10" gives major 1, minor 10), with the curtain's address,
    ''' configuration, production year (2000 + the year byte) and month, serial bytes and beam spacing.
    ''' </summary>
    Private Sub system_information_table_fill()
        LW_WRTSYS_DISP_DATA.Items.Clear()
        For Each firmware As KeyValuePair(Of String, Byte()) In {New KeyValuePair(Of String, Byte())("COMS module", light_curtain_Firmware_details_COMS_module_16bytes),
                                                                  New KeyValuePair(Of String, Byte())("Light curtain module", light_curtain_Firmware_details_Light_curtain_module_16bytes)}
            If firmware.Value Is Nothing OrElse firmware.Value(0) = 0 Then Continue For
            Dim version() As String = (System.Text.Encoding.ASCII.GetString(firmware.Value).Split(Chr(0))(0).TrimStart("v"c) & ".").Split("."c)
            With light_curtain_configuration
                LW_WRTSYS_DISP_DATA.Items.Add(New ListViewItem({CStr(.RS485_address_setting), firmware.Key, String_functions.Hex_2digit_h_block(Hex(.configuration_type)), CStr(Val(version(0))), CStr(Val(version(1))),
                                                                CStr(2000 + .Production_YR), CStr(.Production_Month), "", CStr(.Serial_Number_block_1_HB), CStr(.Serial_Number_block_1_LB), CStr(.Beam_spacing)}))
            End With
        Next
    End Sub

#Region "RS485 address"

    Private Sub btn_read_RS485_address_Click(sender As Object, e As EventArgs) Handles btn_read_RS485_address.Click
        Dim address As Integer
        SyncLock UserPort1.SelectedPort
            address = modbus_read_one_register_value(rs485_address_as_byte, Modbus_table_address_for_RS485_addresss)
        End SyncLock
        If address < 0 Then
            message_bar_warning(zalbefen_langauge.comms_text_19a, Color.Red)
        Else
            TB_RS485_ADDRESS.Text = CStr(address)
        End If
    End Sub

    Private Sub BTN_RS485_ADD_UP_Click(sender As Object, e As EventArgs) Handles BTN_RS485_ADD_UP.Click
        TB_RS485_ADDRESS.Text = CStr(Math.Max(1, Math.Min(127, CInt(Val(TB_RS485_ADDRESS.Text)) + 1)))
    End Sub

    Private Sub BTN_RS485_ADD_DOWN_Click(sender As Object, e As EventArgs) Handles BTN_RS485_ADD_DOWN.Click
        TB_RS485_ADDRESS.Text = CStr(Math.Max(1, Math.Min(127, CInt(Val(TB_RS485_ADDRESS.Text)) - 1)))
    End Sub

    ''' <summary>
    ''' Writes the address of TB_RS485_ADDRESS (1-127) to the curtain. The polling thread is stopped
    ''' first, since it holds the old address, and started again at the address the curtain now
    ''' answers at. The curtain's own address is refused with the program's message.
    ''' </summary>
    Private Sub BTN_UPD_RS485_AD_Click(sender As Object, e As EventArgs) Handles BTN_UPD_RS485_AD.Click
        Dim new_address As Integer = CInt(Val(TB_RS485_ADDRESS.Text))
        If new_address < 1 Or new_address > 127 Then
            TB_RS485_ADDRESS.Text = CStr(rs485_address_as_byte)
            Exit Sub
        End If
        If new_address = rs485_address_as_byte Then
            MsgBox(zalbefen_langauge.comms_text_14a & vbLf & zalbefen_langauge.comms_text_14b & vbLf & zalbefen_langauge.comms_text_14c)
            Exit Sub
        End If
        If Not curtain_connected_for_write() Then Exit Sub
        Dim was_running As Boolean = read_forground_work_data_pump_read_light_curtain().curtain_running
        stop_running_process_for_menu_item_change()
        modbus_update_general_settings(util_bit_setting_description.RS485_address_setting_changed, CUShort(new_address))
        If was_running Then background_work_start_data_pump_read_light_curtain(rs485_address_as_byte, util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain))
        TB_RS485_ADDRESS.Text = CStr(rs485_address_as_byte)
        UI_DisplayCurrentSettings()
    End Sub

#End Region

#Region "Bus search"

    ''' <summary>
    ''' Asks every address from 1 to 127 for its RS485 address register, each with the search
    ''' time-out, showing the progress in PGB_scan_modbus, and lists in RTB_modbus_search the
    ''' addresses that answered. The polling thread is paused meanwhile.
    ''' </summary>
    Private Sub BTN_scan_bus_Click(sender As Object, e As EventArgs) Handles BTN_scan_bus.Click
        If Not UserPort1.SelectedPort.IsOpen Then
            MsgBox(zalbefen_langauge.comms_text_76)
            Exit Sub
        End If
        Dim reply As modbus_comms_output
        Dim devices_found As Integer = 0
        BTN_scan_bus.Enabled = False
        RTB_modbus_search.Clear()
        RTB_modbus_search.AppendText(zalbefen_langauge.comms_text_66 & vbLf & zalbefen_langauge.comms_text_67 & vbLf & zalbefen_langauge.comms_text_68 & vbLf)
        PGB_scan_modbus.Maximum = 127
        PGB_scan_modbus.Value = 0
        If background_work_data_pump_read_light_curtain IsNot Nothing Then write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms, True)
        ReDim scan_results(126)
        For address As Integer = 1 To 127
            SyncLock UserPort1.SelectedPort
                reply = modbus_read_bus_search(CByte(address), modbus_function_type.Read_Holding_3d, Modbus_table_address_for_RS485_addresss, 2)
            End SyncLock
            scan_results(address - 1).address = CByte(address)
            scan_results(address - 1).device_found = reply.CRC_approved And Not reply.error_
            PGB_scan_modbus.Value = address
            PGB_scan_modbus.Update()
            Application.DoEvents()
        Next
        If background_work_data_pump_read_light_curtain IsNot Nothing Then write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms, False)

        RTB_modbus_search.AppendText(vbLf & zalbefen_langauge.comms_text_69 & vbLf)
        For Each result As modbus_search_result In scan_results
            If result.device_found Then
                RTB_modbus_search.AppendText(zalbefen_langauge.comms_text_70 & CStr(result.address) & zalbefen_langauge.comms_text_71 & vbLf)
                devices_found += 1
            End If
        Next
        If devices_found = 0 Then RTB_modbus_search.AppendText(zalbefen_langauge.comms_text_72 & vbLf)
        RTB_modbus_search.AppendText(vbLf & zalbefen_langauge.comms_text_73 & vbLf & zalbefen_langauge.comms_text_74 & vbLf & zalbefen_langauge.comms_text_75 & vbLf)
        BTN_scan_bus.Enabled = True
    End Sub

#End Region

#Region "System information, resets, version and beam count"

    ''' <summary>
    ''' Factory mode: writes the module configuration (register 0) and the production year and month
    ''' (register 1, high and low byte) chosen in the lists, then reads the settings again.
    ''' </summary>
    Private Sub BTN_WRTSYS_WRT_DATA_Click(sender As Object, e As EventArgs) Handles BTN_WRTSYS_WRT_DATA.Click
        If LB_WRTSYS_MOD_CONFIG.SelectedIndex < 0 Then
            MsgBox(zalbefen_langauge.factory_mod_type)
            Exit Sub
        End If
        If LB_WRTSYS_PROD_YR.SelectedIndex < 0 Or LB_WRTSYS_PROD_WK_1X.SelectedIndex < 0 Then
            MsgBox(zalbefen_langauge.factory_year)
            Exit Sub
        End If
        If Not curtain_connected_for_write() Then Exit Sub
        Dim configuration As UInt16 = CUShort(LB_WRTSYS_MOD_CONFIG.SelectedIndex)
        SyncLock UserPort1.SelectedPort
            write_one_register_to_the_modbus(light_curtain_settings_processed.My_configuration_type.MODBUS_address, String_functions.highbyte(configuration), String_functions.lowbyte(configuration))
            write_one_register_to_the_modbus(light_curtain_settings_processed.Production_YR.MODBUS_address, CByte(LB_WRTSYS_PROD_YR.SelectedIndex), CByte(LB_WRTSYS_PROD_WK_1X.SelectedIndex + 1))
            If read_forground_work_data_pump_read_light_curtain().curtain_running Then modbus_re_read_settings_after_user_intereaction(rs485_address_as_byte)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The module starts again as at power-up, measuring and storing its blanking (the start-up
    ''' command bit, which the program always writes set); the settings are read again after it.
    ''' </summary>
    Private Sub BT_action_selecte_module_reset_Click(sender As Object, e As EventArgs) Handles BT_action_selecte_module_reset.Click
        If Not curtain_connected_for_write() Then Exit Sub
        message_bar_warning(zalbefen_langauge.comms_text_45 & " : " & zalbefen_langauge.comms_text_46, Color.Blue)
        modbus_update_general_settings(util_bit_setting_description.Blanking_data_measured_and_stored_at_start_up, 1)
    End Sub

    ''' <summary>
    ''' Every function flag of the general settings word (bits 0-31) back to off, in one write,
    ''' and the settings read again; the EEPROM choice (Dont_save_to_eeprom) is kept.
    ''' </summary>
    Private Sub BTN_FACT_RST_Click(sender As Object, e As EventArgs) Handles BTN_FACT_RST.Click
        If Not curtain_connected_for_write() Then Exit Sub
        Dim flags_off As New List(Of multiple_bit_setting_to_update_structure)
        For Each flag As util_bit_setting_description In [Enum].GetValues(GetType(util_bit_setting_description))
            If flag < util_bit_setting_description.Dont_save_to_eeprom Then flags_off.Add(New multiple_bit_setting_to_update_structure With {.function_to_update = flag, .new_bit_value = False})
        Next
        direct_write_multiple_bit_settings(light_curtain_settings_registers_read, flags_off.ToArray)
    End Sub

    ''' <summary>Shows the curtain's firmware text ("v1.10" style).</summary>
    Private Sub BTN_CUST_Version_Click(sender As Object, e As EventArgs) Handles BTN_CUST_Version.Click
        Dim version As util_Modbus_read_data_structure
        SyncLock UserPort1.SelectedPort
            version = modbus_Read_light_curtain_Software_version(rs485_address_as_byte)
        End SyncLock
        If version.Modbus_read_data_successful Then
            MsgBox(System.Text.Encoding.ASCII.GetString(version.data_array, 0, 16).Split(Chr(0))(0))
        Else
            message_bar_warning(zalbefen_langauge.comms_text_19a, Color.Red)
        End If
    End Sub

    ''' <summary>Reads the number of straight beams and shows it (0 when the read fails).</summary>
    Private Sub BTN_no_b_in_system_Click(sender As Object, e As EventArgs) Handles BTN_no_b_in_system.Click
        Dim number_of_beams As Integer
        SyncLock UserPort1.SelectedPort
            number_of_beams = modbus_Read_Number_of_Physical_straight_beams_in_system(rs485_address_as_byte)
        End SyncLock
        TB_no_b_in_sys.Text = Str(number_of_beams)
    End Sub

#End Region

End Class
