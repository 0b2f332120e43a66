Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

#Region "Help menu"

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox_for_program.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the help file the language file names (help_file_location) with the system's viewer, or
    ''' says it cannot. Mono starts programs only: there the desktop's opener (xdg-open) shows the file.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        If IO.File.Exists(help_file_location) Then
            Try
                Process.Start(If(Environment.OSVersion.Platform = PlatformID.Unix, New ProcessStartInfo("xdg-open", """" & help_file_location & """"), New ProcessStartInfo(help_file_location)))
                Exit Sub
            Catch ex As Exception
                Trace.WriteLine("Help file : " & ex.Message)
            End Try
        End If
        MsgBox(" The help file can not be opened : " & help_file_location & vbLf)
    End Sub

#End Region

#Region "View menu"

    Private Sub OnlineOverviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnlineOverviewToolStripMenuItem.Click
        TablessControl1.SelectedTab = Onlineview
        TABControlMainFormtabmenu_selected = TB_online_overview_sl
    End Sub

    Private Sub SystemInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SystemInformationToolStripMenuItem.Click
        TablessControl1.SelectedTab = System_info
        TABControlMainFormtabmenu_selected = System_info_sl
        system_information_table_fill()
    End Sub

    Private Sub SearchForZalbefenLightCurtainOnModbusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SearchForZalbefenLightCurtainOnModbusToolStripMenuItem.Click
        TablessControl1.SelectedTab = Search_for_RS485_modbus_device
        TABControlMainFormtabmenu_selected = Search_for_RS485_modbus_device.Name
    End Sub

    Private Sub StatusMessagesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatusMessagesToolStripMenuItem.Click
        TablessControl1.SelectedTab = STATUS_messages
        TABControlMainFormtabmenu_selected = STATUS_messages.Name
    End Sub

    ''' <summary>
    ''' Opens the colour window with the three colours in use checked. Each choice there goes to
    ''' set_grpahic_display_colours, which keeps it in My.Settings and redraws the plot.
    ''' </summary>
    Private Sub ColourPreferenceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColourPreferenceToolStripMenuItem.Click
        Set_graphics_colours.RB_BM_set(pn_colour_beam_made)
        Set_graphics_colours.RB_BM_BR_set(pn_colour_beam_blocked)
        Set_graphics_colours.RB_BM_Blk_set(pn_colour_blanked_beams)
        Set_graphics_colours.Show()
    End Sub

    Private Sub BTN_clr_status_mess_Click(sender As Object, e As EventArgs) Handles BTN_clr_status_mess.Click
        RTB_status.Clear()
    End Sub

#End Region

#Region "Save and load configuration"

    ''' <summary>
    ''' Writes the connected curtain's settings block, as last read, to a *.Zalbefen file as text: a
    ''' title line, the beam count and one line a register ("0004 : 8064", register and word in hex).
    ''' </summary>
    Private Sub SaveConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveConfigurationToolStripMenuItem.Click
        If Not read_forground_work_data_pump_read_light_curtain().curtain_running Or Not light_curtain_settings_registers_read.Modbus_read_data_successful Then
            MsgBox(zalbefen_langauge.comms_text_22)
            Exit Sub
        End If
        Dim file_text As New Text.StringBuilder("# " & Application_title & " : light curtain configuration" & vbCrLf)
        SyncLock background_work_data_pump_read_light_curtain
            file_text.Append("Beams : " & background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain & vbCrLf)
        End SyncLock
        For register As Integer = 0 To settings_offset_index_from_base_address_in_bytes \ 2 - 1
            file_text.Append(register.ToString("X4") & " : " & (light_curtain_settings_registers_read.data_array(2 * register) * 256 + light_curtain_settings_registers_read.data_array(2 * register + 1)).ToString("X4") & vbCrLf)
        Next
        file_IO_save_data_to_file(file_text.ToString)
    End Sub

    ''' <summary>
    ''' Reads a file written by Save configuration and writes its settings back to the curtain: the
    ''' user settings only (gain to general settings word, minimum coherent area size and, from
    ''' firmware v1.10, the registers after the firmware texts), not the curtain's identity (type,
    ''' production date, serial number, bus address, hash id, firmware texts). A file for another
    ''' beam count or settings block size is refused, as is one that cannot be read.
    ''' </summary>
    Private Sub LoadConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadConfigurationToolStripMenuItem.Click
        If Not read_forground_work_data_pump_read_light_curtain().curtain_running Then
            MsgBox(zalbefen_langauge.comms_text_24)
            Exit Sub
        End If
        Dim file_text As String = file_IO_open_file_data_to_string()
        If file_text = "" Then Exit Sub

        Dim settings As New List(Of Byte)
        Dim file_beams As Integer = 0
        For Each line As String In file_text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim parts() As String = line.Split(":"c)
            Dim register, value As Integer
            If line.StartsWith("#") Then Continue For
            If parts.Length = 2 AndAlso parts(0).Trim = "Beams" AndAlso Integer.TryParse(parts(1), file_beams) Then Continue For
            If parts.Length <> 2 OrElse Not Integer.TryParse(parts(0).Trim, Globalization.NumberStyles.HexNumber, Nothing, register) OrElse register <> settings.Count \ 2 _
                    OrElse Not Integer.TryParse(parts(1).Trim, Globalization.NumberStyles.HexNumber, Nothing, value) OrElse value > &HFFFF Then
                MsgBox(zalbefen_langauge.comms_text_55 & vbLf & zalbefen_langauge.comms_text_60)
                Exit Sub
            End If
            settings.Add(CByte(value >> 8))
            settings.Add(CByte(value And &HFF))
        Next
        Dim curtain_beams As Integer = background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain
        If file_beams <> curtain_beams Then
            MsgBox(zalbefen_langauge.comms_text_51 & Str(file_beams) & zalbefen_langauge.comms_text_52 & vbLf & zalbefen_langauge.comms_text_53 & Str(curtain_beams) & zalbefen_langauge.comms_text_54 & vbLf & zalbefen_langauge.comms_text_60)
            Exit Sub
        End If
        If settings.Count <> settings_offset_index_from_base_address_in_bytes Then
            MsgBox(zalbefen_langauge.comms_text_16a & vbLf & zalbefen_langauge.comms_text_16b & vbLf & zalbefen_langauge.comms_text_60)
            Exit Sub
        End If

        ' register blocks written back: first and last register of each
        Dim blocks(,) As Integer = {{light_curtain_settings_processed.Gain_setting_manual_level.MODBUS_address, Modbus_table_address_for_RS485_addresss - 1},
                                    {Modbus_table_address_for_Minimum_Coherent_area_size, Modbus_table_address_for_Minimum_Coherent_area_size},
                                    {Modbus_table_address_for_Software_version + 16, settings.Count \ 2 - 1}}
        Dim written As Boolean = True
        message_bar(zalbefen_langauge.comms_text_56, Color.Blue)
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms, True)
        SyncLock UserPort1.SelectedPort
            For block As Integer = 0 To blocks.GetUpperBound(0)
                Dim n_bytes As Integer = 2 * (blocks(block, 1) - blocks(block, 0) + 1)
                If n_bytes < 2 Then Continue For
                Dim reply As modbus_comms_output = modbus_write(rs485_address_as_byte, modbus_function_type.Write_Holding_16d, CUShort(Modbus_table_index_from_address_0000_for_settings + blocks(block, 0)), CUShort(n_bytes), settings.GetRange(2 * blocks(block, 0), n_bytes).ToArray)
                written = written And reply.CRC_approved And Not reply.error_
            Next
            modbus_re_read_settings_after_user_intereaction(rs485_address_as_byte)
        End SyncLock
        If written Then
            message_bar_warning(zalbefen_langauge.comms_text_45 & " : " & zalbefen_langauge.comms_text_46, Color.Blue)
        Else
            MsgBox(zalbefen_langauge.comms_text_13 & vbLf & zalbefen_langauge.comms_text_60)
        End If
    End Sub

#End Region

#Region "Debug tools"

    ''' <summary>
    ''' The DEBUG button (shown in debug mode) and the message bar switch debug mode; Debug_on_of_status
    ''' shows or hides the debug parts.
    ''' </summary>
    Private Sub TL_DEBUG_ON_OFF_Click(sender As Object, e As EventArgs) Handles TL_DEBUG_ON_OFF.Click, ToolStripStatusLabel2.Click
        Debug_mode = Not Debug_mode
        Debug_on_of_status()
    End Sub

    ''' <summary>While on, RS485_Write_read_MODBUS keeps every packet received (process_RX_buffer_byte).</summary>
    Private Sub TurnOnRecordFunctionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TurnOnRecordFunctionToolStripMenuItem.Click
        rx_diagnostic_data_save = True
    End Sub

    Private Sub TurnOffRecordFunctionClearMemoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TurnOffRecordFunctionClearMemoryToolStripMenuItem.Click
        rx_diagnostic_data_save = False
        ClearStoredRxPacketsFromMemoryToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem.Click
        Dim recorded As String
        SyncLock UserPort1.SelectedPort
            recorded = rx_coms_test_buffer
        End SyncLock
        Debug_results_form.Show()
        debug_output_pushed(Color.DarkBlue, recorded)
    End Sub

    ''' <summary>The recorder appends under the port lock, so the store is emptied under it too.</summary>
    Private Sub ClearStoredRxPacketsFromMemoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearStoredRxPacketsFromMemoryToolStripMenuItem.Click
        SyncLock UserPort1.SelectedPort
            rx_coms_test_buffer = ""
        End SyncLock
    End Sub

#End Region

End Class
