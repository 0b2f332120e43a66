Imports System.IO
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

#Region "Language and settings file"

    ''' <summary>
    ''' The path of the language and settings file: xml_setting_file_name in xml_setting_file_location
    ''' (the program's folder), or the file the user picks when user_allowed_to_select_which_xml_file_to_read_in.
    ''' </summary>
    Private Function ReadUserXMLFile() As String
        Dim xml_path As String = Path.Combine(xml_setting_file_location, xml_setting_file_name)
        If user_allowed_to_select_which_xml_file_to_read_in = True Then
            Using dialog As New OpenFileDialog
                dialog.Title = "Select the language and settings file"
                dialog.Filter = "XML settings file (*.xml)|*.xml"
                dialog.InitialDirectory = xml_setting_file_location
                dialog.FileName = xml_setting_file_name
                If dialog.ShowDialog() = DialogResult.OK Then xml_path = dialog.FileName
            End Using
        End If
        Trace.WriteLine(" XML setting file to read : " & xml_path)
        Return xml_path
    End Function

    ''' <summary>
    ''' Reads the file's &lt;row key="..."&gt;&lt;text&gt;..&lt;/text&gt;..&lt;/row&gt; elements into a table:
    ''' the key in column 0, the n-th text in column n (1 to xml_number_of_supported_languages).
    ''' number_of_xml_record_read_in counts from 1 like the display update's own counter, so it is one
    ''' more than the rows and the update loop (which stops at number_of_xml_record_read_in - 1)
    ''' handles every row. A file that cannot be read gives an empty table.
    ''' </summary>
    Private Function language_process_xml(ByVal xml_path As String) As String(,)
        Dim rows As New List(Of XElement)
        Try
            rows = XDocument.Load(xml_path).Root.Elements("row").ToList
        Catch ex As Exception
            Trace.WriteLine(" Loading XML setting file : " & xml_path & " : " & ex.Message)
            MsgBox(" Settings file can not be read : " & xml_path & vbLf & ex.Message & vbLf & " Closing down application " & vbLf)
        End Try
        Dim xml_table(rows.Count - 1, xml_number_of_supported_languages) As String
        number_of_xml_record_read_in = 1
        For row As Integer = 0 To rows.Count - 1
            xml_table(row, 0) = rows(row).@key
            Dim texts As List(Of XElement) = rows(row).Elements("text").ToList
            For column As Integer = 1 To Math.Min(texts.Count, xml_number_of_supported_languages)
                xml_table(row, column) = texts(column - 1).Value
            Next
            number_of_xml_record_read_in += 1
        Next
        Return xml_table
    End Function

    ''' <summary>
    ''' The language menu: remembers the chosen language column (also in My.Settings for the next
    ''' start) and reloads the file with it. Reloading closes the port, so the menus show not connected.
    ''' </summary>
    Private Sub langauge_bar_select_langauge(ByVal language_index As Integer, ByVal language_name As String)
        xml_written_language_to_use = zalbefen_langauge.lanaguage_active_ready_for_use_index(language_index)
        My.Settings.xml_language_setting_index = xml_written_language_to_use
        My.Settings.Save()
        Trace.WriteLine("Language selected : " & language_name & " : column " & Str(xml_written_language_to_use))
        XML_error_caught = False
        langauge_xml_settings_update()
        If XML_error_caught = True Then
            close_down_application_safely_subroutine()
            Exit Sub
        End If
        menu_display_when_not_connected()
        UI_DisplayCurrentSettings()
    End Sub

    ''' <summary>
    ''' Hex text of the text's digest (approved_hash_method over its UTF-8 bytes), the bytes run
    ''' together without separators: the form the file's hash rows hold.
    ''' </summary>
    Public Function GenerateHashDigest_mashed(ByVal text As String, ByVal show_in_output_window As Boolean) As String
        Dim hash_algorithm As System.Security.Cryptography.HashAlgorithm
        If approved_hash_method = hash_method.MD5 Then
            hash_algorithm = System.Security.Cryptography.MD5.Create()
        Else
            hash_algorithm = System.Security.Cryptography.SHA256.Create()
        End If
        Dim digest As String = BitConverter.ToString(hash_algorithm.ComputeHash(System.Text.Encoding.UTF8.GetBytes(text & ""))).Replace("-", "")
        hash_algorithm.Dispose()
        If show_in_output_window = True Then Trace.WriteLine(" Hash " & approved_hash_method.ToString & " : " & digest)
        Return digest
    End Function

    ''' <summary>True when the digest of text equals the expected digest (hex, any case).</summary>
    Public Function approve_hash(ByVal text As String, ByVal expected_hash As String, ByVal check_name As String) As Boolean
        Dim approved As Boolean = String.Equals(GenerateHashDigest_mashed(text, display_hash_in_output_window), Trim(expected_hash & ""), StringComparison.OrdinalIgnoreCase)
        Trace.WriteLine(check_name & " : " & If(approved, "approved", "failed"))
        Return approved
    End Function

#End Region

#Region "Window set-up"

    ''' <summary>
    ''' Gives the window a taskbar button (or takes it away) through its extended style. Where
    ''' user32 does not exist (Mono on Linux) the form's ShowInTaskbar does the same.
    ''' </summary>
    Private Sub make_form_appear_on_task_bar(ByVal show_on_task_bar As Boolean)
        Try
            Dim style As Integer = GetWindowLong(Handle, GWL_EXSTYLE)
            If show_on_task_bar = True Then
                style = (style Or WS_EX_APPWINDOW) And Not WS_EX_TOOLWINDOW
            Else
                style = (style Or WS_EX_TOOLWINDOW) And Not WS_EX_APPWINDOW
            End If
            SetWindowLong(Handle, GWL_EXSTYLE, New IntPtr(style))
            ShowWindow(Handle, SW_SHOW)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ShowInTaskbar = show_on_task_bar
        End Try
    End Sub

    ''' <summary>Places the window in the middle of the working area of its screen.</summary>
    Private Sub Center_form_on_screen()
        Dim area As Rectangle = Screen.FromControl(Me).WorkingArea
        Location = New Point(area.Left + Math.Max(0, (area.Width - Width) \ 2), area.Top + Math.Max(0, (area.Height - Height) \ 2))
    End Sub

    ''' <summary>
    ''' Shows what the build's stage allows and starts on the online view. A released program (all
    ''' project flags off) shows every page; a stage 1 build the online view only, a stage 2 build
    ''' adds the system information. The output flags menu and the scan cycle bar show only when
    ''' their flags ask for them; the debug settings tab follows debug mode (Debug_on_of_status).
    ''' </summary>
    Private Sub UI_assess_project_stage_for_windows_setup()
        OutputAndFlagsToolStripMenuItem.Visible = OutputAndErrorFlagsToolStripMenuItem_show
        PB_SCAN_cycle.Visible = scan_cycle_progress_bar_visible
        SystemInformationToolStripMenuItem.Visible = Not project_stage_1
        SearchForZalbefenLightCurtainOnModbusToolStripMenuItem.Visible = Not (project_stage_1 Or project_stage_2)
        TablessControl1.SelectedTab = Onlineview
        TABControlMainFormtabmenu_selected = TB_online_overview_sl
    End Sub

    ''' <summary>
    ''' Shows or hides a page of TABC_Settings. A hidden page is kept in hiddenPages and comes back
    ''' at its first place among the pages still shown.
    ''' </summary>
    Private Sub EnablePage(ByVal page As TabPage, ByVal enable As Boolean)
        Static page_order As TabPage() = TABC_Settings.TabPages.Cast(Of TabPage).ToArray
        If enable = True AndAlso hiddenPages.Remove(page) Then
            TABC_Settings.TabPages.Insert(page_order.TakeWhile(Function(p) p IsNot page).Count(Function(p) TABC_Settings.TabPages.Contains(p)), page)
        ElseIf enable = False AndAlso TABC_Settings.TabPages.Contains(page) Then
            TABC_Settings.TabPages.Remove(page)
            hiddenPages.Add(page)
        End If
    End Sub

    ''' <summary>
    ''' Fills the option lists of the analogue and digital output boxes from the language texts.
    ''' Firmware before v1.10 lacks the last analogue function (SD) and the last two digital ones
    ''' (ABBA, ALM), as in the language update.
    ''' </summary>
    Public Sub initialise_combibox_at_startup()
        Dim digital_compare_str_array() As String
        With zalbefen_langauge
            CBOX_AN_ip_combibox__str_array = {.CBOX_an_structure_V0, .CBOX_an_structure_V1, .CBOX_an_structure_V2, .CBOX_an_structure_V3, .CBOX_an_structure_V4, .CBOX_an_structure_V5, .CBOX_an_structure_V6, .CBOX_an_structure_V7, .CBOX_an_structure_V8, .CBOX_an_structure_V9, .CBOX_an_structure_V10, .CBOX_an_structure_V11, .CBOX_an_structure_V12, .CBOX_an_structure_V13, .CBOX_an_structure_V14, .CBOX_an_structure_V15}
            CBOX_digital_op_combibox__str_array = {.CBOX_Digital_L_structure_V0, .CBOX_Digital_L_structure_V1, .CBOX_Digital_L_structure_V2, .CBOX_Digital_L_structure_V3, .CBOX_Digital_L_structure_V4, .CBOX_Digital_L_structure_V5, .CBOX_Digital_L_structure_V6, .CBOX_Digital_L_structure_V7, .CBOX_Digital_L_structure_V8, .CBOX_Digital_L_structure_V9, .CBOX_Digital_L_structure_V10, .CBOX_Digital_L_structure_V11, .CBOX_Digital_L_structure_V12, .CBOX_Digital_L_structure_V13, .CBOX_Digital_L_structure_V14, .CBOX_Digital_L_structure_V15, .CBOX_Digital_L_structure_V16, .CBOX_Digital_L_structure_V17}
            CBOX_AN_VI_combibox__str_array = {.CBOX_an_VI_structure_V0, .CBOX_an_VI_structure_V1}
            digital_compare_str_array = {.CBOX_Digital_R_structure_V0, .CBOX_Digital_R_structure_V1, .CBOX_Digital_R_structure_V2, .CBOX_Digital_R_structure_V3, .CBOX_Digital_R_structure_V4, .CBOX_Digital_R_structure_V5}
        End With
        If (light_curtain_firmwareVersionNumber > 0) And (light_curtain_firmwareVersionNumber < 110) Then
            CBOX_digital_op_combibox__str_array = CBOX_digital_op_combibox__str_array.Take(16).ToArray
            CBOX_AN_ip_combibox__str_array = CBOX_AN_ip_combibox__str_array.Take(15).ToArray
        End If
        Dim fill = Sub(box As ComboBox, items() As String)
                       box.Items.Clear()
                       box.Items.AddRange(items)
                   End Sub
        fill(CB_AN_VI, CBOX_AN_VI_combibox__str_array)
        fill(CBOX_AN_ip_high, CBOX_AN_ip_combibox__str_array)
        fill(CBOX_AN_ip_low, CBOX_AN_ip_combibox__str_array)
        For Each box As ComboBox In {CBOX_Digital_1_L, CBOX_Digital_2_L, CBOX_Digital_3_L, CBOX_Digital_4_L}
            fill(box, CBOX_digital_op_combibox__str_array)
        Next
        For Each box As ComboBox In {CBOX_Digital_1_R, CBOX_Digital_2_R, CBOX_Digital_3_R, CBOX_Digital_4_R}
            fill(box, digital_compare_str_array)
        Next
    End Sub

    ''' <summary>A font size that gives the same pixel size at any screen scaling (96 dpi = 100%).</summary>
    Public Function corrected_font_size(ByVal font_size As Single) As Single
        Using screen_graphics As Graphics = CreateGraphics()
            Return font_size * 96.0! / screen_graphics.DpiX
        End Using
    End Function

    ''' <summary>The form's font family in bold at the given size.</summary>
    Public Function set_font_size_bold(ByVal font_size As Single) As Font
        Return New Font(Font.FontFamily, font_size, FontStyle.Bold)
    End Function

#End Region

#Region "Message bar and status messages"

    ''' <summary>
    ''' Shows a message in the message part of the status line (ToolStripStatusLabel2). Safe from any
    ''' thread.
    ''' </summary>
    Public Sub message_bar(ByVal message As String, ByVal text_colour As Color)
        If InvokeRequired Then
            BeginInvoke(New Action(Of String, Color)(AddressOf message_bar), message, text_colour)
            Exit Sub
        End If
        ToolStripStatusLabel2.ForeColor = text_colour
        ToolStripStatusLabel2.Text = message
        Trace.WriteLine("Message bar : " & message)
    End Sub

    ''' <summary>Shows a message and keeps it as the one the bar returns to after a warning.</summary>
    Public Sub message_bar_message_normal(ByVal message As String, ByVal text_colour As Color)
        message_bar_message = message
        message_bar(message, text_colour)
    End Sub

    ''' <summary>Shows a warning for 5 seconds, then the normal message again.</summary>
    Public Sub message_bar_warning(ByVal message As String, ByVal text_colour As Color)
        message_bar(message, text_colour)
        If warning_message_timer Is Nothing Then
            warning_message_timer = New System.Timers.Timer(5000) With {.AutoReset = False, .SynchronizingObject = Me}
        End If
        warning_message_timer.Stop()
        warning_message_timer.Start()
    End Sub

    Private Sub warning_message_timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles warning_message_timer.Elapsed
        message_bar(message_bar_message, Color.Black)
    End Sub

    ''' <summary>The port state part of the status line (port, rate, bus address and state).</summary>
    Public Sub message_bar_UpdateStatusLabel(ByVal status_text As String)
        Coms_status_strip_string = status_text
        ToolStripStatusLabel1.Text = status_text
    End Sub

    ''' <summary>Clears the status messages box once it holds more than maximumTextBoxLength characters.</summary>
    Public Sub clear_display_Status_messages_if_to_full()
        If RTB_status.TextLength > maximumTextBoxLength Then RTB_status.Clear()
    End Sub

    ''' <summary>
    ''' Shows the output status block (byte 0 flags, byte 1 debug code, bytes 2-3 beam count) on the
    ''' I/O lamps: a set bit lights the lamp of an output or input the curtain has. The signal lamp
    ''' is lit while there is no alarm and the rails are in step; a rail sync failure or a debug code
    ''' goes to the status messages.
    ''' </summary>
    Public Sub Display_status_message(ByVal Output_status As util_Modbus_read_data_structure)
        If Output_status.Modbus_read_data_successful = False Then Exit Sub
        Dim bit_set = Function(item As output_status_structure.output_status_item) ((Output_status.data_array(item.byte_index_from_settings_base_address) >> item.bit_index_from_lsb) And 1) = 1
        Dim show_lamp = Sub(lamp As OvalShape, lamp_on As Boolean)
                            If lamp.Enabled Then lamp.FillStyle = If(lamp_on, FillStyle.Solid, FillStyle.Transparent)
                        End Sub
        With output_status_display_data
            show_lamp(Digital_output_LED_1, bit_set(.Digital_output_1))
            show_lamp(Digital_output_LED_2, bit_set(.Digital_output_2))
            show_lamp(Digital_output_LED_3, bit_set(.Digital_output_3))
            show_lamp(Digital_output_LED_4, bit_set(.Digital_output_4))
            show_lamp(Digital_input_LED_1, bit_set(.Digital_input_1))
            LED_SIGNALOK.FillStyle = If(bit_set(.Alarm_Signal_low) Or bit_set(.Alarm_Signal_insufficient) Or bit_set(.TX_RX_sync_fail), FillStyle.Transparent, FillStyle.Solid)
            Dim debug_code As Byte = Output_status.data_array(.Debug_codes_from_RX_rail.byte_index_from_settings_base_address)
            If bit_set(.TX_RX_sync_fail) Or debug_code <> 0 Then
                report_modbuss_error(Color.Red, DateTime.Now.ToString & " " & zalbefen_langauge.comms_text_61 & " : 0x" & Hex2digit(debug_code) & If(bit_set(.TX_RX_sync_fail), zalbefen_langauge.comms_text_65, ""))
            End If
        End With
    End Sub

#End Region

#Region "Small helpers"

    ''' <summary>Rings the bell number_of_rings times.</summary>
    Public Sub bell(ByVal number_of_rings As Integer)
        For ring As Integer = 1 To number_of_rings
            Beep()
            wait(200)
        Next
    End Sub

    ''' <summary>Waits milliseconds; on the window's thread it keeps handling window messages meanwhile.</summary>
    Public Sub wait(ByVal milliseconds As Integer)
        If InvokeRequired Then
            Threading.Thread.Sleep(Math.Max(0, milliseconds))
            Exit Sub
        End If
        Dim waited As Stopwatch = Stopwatch.StartNew
        Do While waited.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' The file name the user picks to save to (*.Zalbefen); "" on cancel or error. Like the open
    ''' dialog, the name is checked by the caller.
    ''' </summary>
    Private Function file_IO_Save_get_save_filename_to_use() As String
        file_IO_Save_get_save_filename_to_use = ""
        Try
            Using save_file_dialog As New SaveFileDialog()
                save_file_dialog.Title = zalbefen_langauge.saveFileDialog1_Title
                save_file_dialog.DefaultExt = "Zalbefen"
                save_file_dialog.Filter = zalbefen_langauge.zalbefen_file_dialog_1 & "(*.Zalbefen)|*.Zalbefen"
                save_file_dialog.OverwritePrompt = True
                save_file_dialog.RestoreDirectory = True
                If save_file_dialog.ShowDialog() = DialogResult.OK Then file_IO_Save_get_save_filename_to_use = save_file_dialog.FileName
            End Using
        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            MsgBox(zalbefen_langauge.comms_text_25)
        End Try
    End Function

#End Region

#Region "Blanking text"

    ''' <summary>
    ''' The blanked beams of a blanking block read from the curtain as text: beam numbers from 1,
    ''' runs joined with '-' and separated with ',' ("1,3-4,56-72"; "" when no beam is blanked).
    ''' Curtain bytes hold their lowest beam in bit 7. Also marks the beams in blanking_data_holder,
    ''' from which the plot draws blanked beams.
    ''' </summary>
    Public Function blanking_array_to_str(ByVal blanking_registers As util_Modbus_read_data_structure) As String
        Dim number_of_beams As Integer = background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain
        Dim blanking_text As String = ""
        Dim run_start As Integer = 0
        For beam As Integer = 1 To number_of_beams + 1
            Dim blanked As Boolean = False
            If beam <= number_of_beams AndAlso (beam - 1) \ 8 < blanking_registers.data_array.Length Then
                blanked = ((sequential_lookup_to_byte(blanking_registers.data_array((beam - 1) \ 8)) >> ((beam - 1) Mod 8)) And 1) = 1
                If blanking_data_holder IsNot Nothing AndAlso beam - 1 <= UBound(blanking_data_holder.blanking_data_straight_beam) Then
                    blanking_data_holder.blanking_data_straight_beam(beam - 1) = blanked
                End If
            End If
            If blanked And run_start = 0 Then run_start = beam
            If Not blanked And run_start > 0 Then
                blanking_text &= If(blanking_text = "", "", ",") & If(beam - 1 > run_start, run_start & "-" & (beam - 1), CStr(run_start))
                run_start = 0
            End If
        Next
        Return blanking_text
    End Function

    ''' <summary>
    ''' The blanking text ("1,3-4,56-72", spaces and line ends ignored) as blanking bytes, one bit a
    ''' beam with the lowest beam of each byte in bit 0, for util_number_of_bytes_beam_to_read bytes.
    ''' A beam above the curtain's count becomes its last beam (with a message). Wrong format (a
    ''' ',' or '-' at either end, an empty entry, beam 0) shows the format message and gives no beam
    ''' blanked with Modbus_read_data_successful False.
    ''' </summary>
    Public Function str_to_blanking_array(ByVal blanking_string As String) As util_Modbus_read_data_structure
        Dim number_of_beams As Integer = background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain
        Dim number_of_bytes As Integer = util_number_of_bytes_beam_to_read(number_of_beams)
        Dim blanking_registers As New util_Modbus_read_data_structure(number_of_bytes + 1)
        blanking_registers.offset_index = CUShort(number_of_bytes)
        blanking_registers.start_address = Modbus_table_address_for_start_of_blanking_data
        Dim entry_text As String = String.Concat((blanking_string & "").Where(Function(c) Not Char.IsWhiteSpace(c)))
        If entry_text <> "" Then
            For Each entry As String In entry_text.Split(","c)
                Dim ends() As String = entry.Split("-"c)
                Dim first_beam, last_beam As Integer
                If ends.Length > 2 OrElse Not Integer.TryParse(ends(0), first_beam) OrElse Not Integer.TryParse(ends(ends.Length - 1), last_beam) OrElse first_beam < 1 OrElse last_beam < 1 Then
                    MsgBox(zalbefen_langauge.comms_text_8A & vbLf & zalbefen_langauge.comms_text_8b & vbLf & zalbefen_langauge.comms_text_8c & vbLf & zalbefen_langauge.comms_text_8d & vbLf & zalbefen_langauge.comms_text_8e)
                    Return New util_Modbus_read_data_structure(number_of_bytes + 1) With {.offset_index = CUShort(number_of_bytes), .start_address = blanking_registers.start_address}
                End If
                For Each beam As Integer In {first_beam, last_beam}.Distinct
                    If beam > number_of_beams Then MsgBox(zalbefen_langauge.comms_text_39 & Str(beam) & vbLf & zalbefen_langauge.comms_text_40 & Str(number_of_beams) & vbLf & zalbefen_langauge.comms_text_41)
                Next
                first_beam = Math.Min(first_beam, number_of_beams)
                last_beam = Math.Min(last_beam, number_of_beams)
                For beam As Integer = Math.Min(first_beam, last_beam) To Math.Max(first_beam, last_beam)
                    blanking_registers.data_array((beam - 1) \ 8) = blanking_registers.data_array((beam - 1) \ 8) Or CByte(1 << ((beam - 1) Mod 8))
                Next
            Next
        End If
        blanking_registers.Modbus_read_data_successful = True
        Return blanking_registers
    End Function

#End Region

End Class
