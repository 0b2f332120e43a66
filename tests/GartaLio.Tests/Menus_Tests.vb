Imports System.Reflection

''' <summary>The menus, the tool strip and the small windows they open, used as a user uses them.</summary>
Public Class Menus_Tests

    ''' <summary>
    ''' The program's main form, which every test here drives; its controls are read and clicked
    ''' through On_ui, so on the form's thread.
    ''' </summary>
    Private ReadOnly form As GartaLio.Mainform = Main_form()

    <Fact>
    Public Sub About_shows_the_title_the_version_and_the_icon()
        Dim title As String = Nothing, version As String = Nothing, icon As Image = Nothing
        ' The click is posted with BeginInvoke, so the test thread is free while the box is open;
        ' the wait reads the box from here, closes it with OK, and only then does the posted click
        ' end.
        Dim click As IAsyncResult = form.BeginInvoke(New Action(Sub() form.AboutToolStripMenuItem.PerformClick()))
        Assert.True(Wait_until(Function()
                                   Dim about As GartaLio.AboutBox_for_program = Application.OpenForms.OfType(Of GartaLio.AboutBox_for_program).FirstOrDefault
                                   If about Is Nothing OrElse Not about.Visible Then Return False
                                   title = about.Text
                                   version = about.LabelVersion.Text
                                   icon = about.LogoPictureBox.Image
                                   about.OKButton.PerformClick()
                                   Return True
                               End Function))
        ' Waiting on the posted call shows that closing the box let the click return; EndInvoke
        ' rethrows anything the click threw.
        Assert.True(click.AsyncWaitHandle.WaitOne(30000))
        form.EndInvoke(click)
        Assert.Equal("About   GartaLio", title)
        Assert.Equal("Version " & form.Version_description, version)
        Assert.NotNull(icon)
    End Sub

    <Fact>
    Public Sub Help_opens_the_help_page_shipped_next_to_the_program_with_the_systems_viewer()
        ' the system's viewer (xdg-open) is the test's own here: it notes the page it is given
        Dim viewer_folder As String = Temporary_file("")
        Dim opened As String = IO.Path.Combine(viewer_folder, "opened")
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        IO.Directory.CreateDirectory(viewer_folder)
        IO.File.WriteAllText(IO.Path.Combine(viewer_folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & opened & """" & vbLf)
        ' The script needs execute permission before the program can start it.
        Process.Start("chmod", "+x " & IO.Path.Combine(viewer_folder, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", viewer_folder & ":" & path)
        Try
            ' Help must open without a message box from the program.
            Assert.Null(Message_box_of(Sub() form.HelpToolStripMenuItem.PerformClick()))
            ' The script writes the path with a trailing line feed, so it is trimmed before being
            ' compared with help_file_location.
            Assert.True(Wait_until(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).Trim = form.help_file_location))
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
            IO.Directory.Delete(viewer_folder, True)
        End Try
        ' the language file's help row names the page shipped in the program's folder
        Assert.Equal(IO.Path.Combine(Application.StartupPath, "GartaLio_help.html"), form.help_file_location)
        Assert.Contains("<h1>GartaLio Light Curtain Terminal</h1>", IO.File.ReadAllText(form.help_file_location))
    End Sub

    <Fact>
    Public Sub The_view_items_show_their_pages()
        Connect()
        ' Each View item is paired with the tab it must select in TablessControl1.
        For Each item_and_page In {(form.SystemInformationToolStripMenuItem, form.System_info), (form.StatusMessagesToolStripMenuItem, form.STATUS_messages), (form.OnlineOverviewToolStripMenuItem, form.Onlineview)}
            On_ui(Sub() item_and_page.Item1.PerformClick())
            Assert.Same(item_and_page.Item2, On_ui(Function() form.TablessControl1.SelectedTab))
        Next
    End Sub

    <Fact>
    Public Sub A_colour_chosen_is_drawn_at_the_next_plot_and_kept_for_the_next_start()
        Connect()
        Dim brown As Integer = Color.Brown.ToArgb
        ' The plot must first be drawn without brown, so brown seen later can only come from the
        ' choice made below.
        Assert.True(Wait_until(Function() form.PICTBOX_graph_draw_area.Image IsNot Nothing AndAlso Not Plot_pixels().Contains(brown)))
        On_ui(Sub() form.ColourPreferenceToolStripMenuItem.PerformClick())
        ' the program's own instance (My.Forms keeps one per thread)
        Dim colours As GartaLio.Set_graphics_colours = On_ui(Function() GartaLio.My.MyProject.Forms.Set_graphics_colours)
        ' The colour window opens with red chosen for broken beams, the colour it starts from.
        Assert.True(On_ui(Function() colours.Visible And colours.RB_BM_BR_RED.Checked))
        ' the stand-in's beams are all broken: they are drawn in the broken colour
        On_ui(Sub() colours.RB_BM_BR_brown.PerformClick())
        ' Choosing brown changes the form's broken-beam colour at once, and the next plot draws in
        ' it.
        Assert.Equal(Color.Brown, On_ui(Function() form.pn_colour_beam_blocked))
        Assert.True(Wait_until(Function() Plot_pixels().Contains(brown)))
        ' what the next start reads (set_graphics_display_colours_at_boot_up)
        GartaLio.My.MySettings.Default.Reload()
        Assert.Equal(Color.Brown, GartaLio.My.MySettings.Default.Beams_broken_colour)
        On_ui(Sub()
                  ' The default button puts red back, which the last check sees on the form.
                  colours.BTN_default_colours.PerformClick()
                  colours.BTN_set_colour_close_form.PerformClick()
              End Sub)
        Assert.Equal(Color.Red, On_ui(Function() form.pn_colour_beam_blocked))
    End Sub

    <Fact>
    Public Sub Save_writes_the_settings_as_text_and_load_writes_them_back()
        Connect()
        Dim file As String = Temporary_file(".Zalbefen")
        Try
            ' saved once the program has read back what the device holds (an earlier test may just have changed it)
            Dim registers() As UShort = Device_registers(0, 69)
            Assert.True(Wait_until(Function() Enumerable.Range(0, 69).All(Function(register) form.light_curtain_settings_registers_read.data_array(2 * register) * 256 +
                                                                             form.light_curtain_settings_registers_read.data_array(2 * register + 1) = registers(register))))
            ' Saving must bring no message box.
            Assert.Null(Click_answering_the_file_dialog(form.SaveConfigurationToolStripMenuItem, file))
            Dim lines As List(Of String) = IO.File.ReadAllLines(file).ToList
            ' The file holds a "Beams : 378" line and a line for each register as four hex digits,
            ' a colon and four hex digits: register 26 holding 7 is "001A : 0007".
            Assert.Contains("Beams : 378", lines)
            For register As Integer = 0 To 68
                Assert.Contains(register.ToString("X4") & " : " & registers(register).ToString("X4"), lines)
            Next

            ' a changed copy: manual gain (register 4), minimum coherent area (26), beam spacing (67),
            ' and the serial number (2) and bus address (25), which belong to the curtain
            Dim changed As String = Temporary_file(".Zalbefen")
            ' The manual gain is the high byte of register 4, so Xor &H1100 changes only that byte
            ' (&HC8 becomes &HD9).
            Dim new_values As New Dictionary(Of Integer, UShort) From {{2, 4242}, {4, registers(4) Xor &H1100US}, {25, 9}, {26, 7}, {67, registers(67) + 1US}}
            IO.File.WriteAllLines(changed, lines.Select(Function(line)
                                                            Dim register As Integer
                                                            ' Only 11-character lines whose first four
                                                            ' characters parse as a hex register in the table
                                                            ' are rewritten; "Beams : 378" is also 11
                                                            ' characters, but "Beam" is not hex, so it stays as
                                                            ' it is.
                                                            If line.Length = 11 AndAlso Integer.TryParse(line.Substring(0, 4), Globalization.NumberStyles.HexNumber, Nothing, register) AndAlso new_values.ContainsKey(register) Then Return line.Substring(0, 7) & new_values(register).ToString("X4")
                                                            Return line
                                                        End Function))
            Assert.Null(Click_answering_the_file_dialog(form.LoadConfigurationToolStripMenuItem, changed))
            Dim loaded() As UShort = Device_registers(0, 69)
            ' The gain, area size and beam spacing are taken from the file, while the serial
            ' number and bus address keep the curtain's own values.
            Assert.Equal({new_values(4), new_values(26), new_values(67)}, {loaded(4), loaded(26), loaded(67)})
            Assert.Equal({registers(2), registers(25)}, {loaded(2), loaded(25)})
            ' the settings pages show what was loaded
            Assert.True(Wait_until(Function() form.TBAR_manual_gain.Value = new_values(4) >> 8))

            ' The file saved first is loaded back, which puts the device's settings as they were.
            Click_answering_the_file_dialog(form.LoadConfigurationToolStripMenuItem, file)
            IO.File.Delete(changed)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub Save_to_a_folder_that_takes_no_files_tells_the_user()
        Connect()
        ' /proc takes no new file, not even from root
        Dim message As String = Click_answering_the_file_dialog(form.SaveConfigurationToolStripMenuItem, "/proc/gartalio_settings.Zalbefen")
        Assert.False(String.IsNullOrEmpty(message))
        Assert.False(IO.File.Exists("/proc/gartalio_settings.Zalbefen"))
    End Sub

    <Fact>
    Public Sub Load_refuses_a_file_of_another_kind()
        Connect()
        Dim file As String = Temporary_file(".txt")
        Dim before() As UShort = Device_registers(0, 69)
        ' A .txt file is refused with exactly this text, line feeds included, and the device keeps
        ' all 69 registers as they were.
        IO.File.WriteAllLines(file, {"Beams : 378", "0004 : 0000"})
        Dim zl = GartaLio.Mainform.zalbefen_langauge
        Assert.Equal(vbLf & zl.comms_text_42 & vbLf & vbLf & zl.comms_text_44 & vbLf, Click_answering_the_file_dialog(form.LoadConfigurationToolStripMenuItem, file))
        Assert.Equal(before, Device_registers(0, 69))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Load_refuses_the_configuration_of_a_curtain_with_another_beam_count()
        Connect()
        Dim file As String = Temporary_file(".Zalbefen")
        Dim before() As UShort = Device_registers(0, 69)
        ' A file for 96 beams, with every register zero, is refused with a message giving its beam
        ' count.
        IO.File.WriteAllLines(file, {"Beams : 96"}.Concat(Enumerable.Range(0, 69).Select(Function(register) register.ToString("X4") & " : 0000")))
        ' the file is read though another program holds it open for reading
        Using holder As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Assert.StartsWith(GartaLio.Mainform.zalbefen_langauge.comms_text_51 & " 96", Click_answering_the_file_dialog(form.LoadConfigurationToolStripMenuItem, file))
        End Using
        Assert.Equal(before, Device_registers(0, 69))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Debug_on_and_off_show_and_hide_the_debug_parts()
        ' leaving debug mode withdraws the connection's approval: done while not connected
        Disconnect()
        ' Debug mode is turned off first, so the status label's click turns it on.
        On_ui(Sub() Debug_mode(False))
        On_ui(Sub() form.ToolStripStatusLabel2.PerformClick())
        ' Debug mode shows the debug button and the packet button, turns the tool strip red, opens
        ' the debug window and adds the debug page.
        Assert.True(On_ui(Function() form.TL_DEBUG_ON_OFF.Visible And form.Debug_rx_packets_ToolStripDropDownButton2.Visible And form.ToolStrip1.BackColor = Color.Red))
        Assert.True(On_ui(Function() GartaLio.My.MyProject.Forms.Debug_results_form.Visible And form.TABC_Settings.TabPages.Contains(form.TB_DEBUG)))
        ' The debug button turns the mode off again: everything it showed is hidden and the debug
        ' window is closed.
        On_ui(Sub() form.TL_DEBUG_ON_OFF.PerformClick())
        Assert.False(On_ui(Function() form.TL_DEBUG_ON_OFF.Visible Or form.ToolStrip1.BackColor = Color.Red Or form.TABC_Settings.TabPages.Contains(form.TB_DEBUG)))
        Assert.False(On_ui(Function() Application.OpenForms.OfType(Of GartaLio.Debug_results_form).Any))
        Close_the_packet_injector()
    End Sub

    <Fact>
    Public Sub The_record_items_start_show_clear_and_stop_the_recorded_packets()
        Disconnect()
        On_ui(Sub() Debug_mode(True))
        Try
            Connect()
            On_ui(Sub() form.TurnOnRecordFunctionToolStripMenuItem.PerformClick())
            ' replies of the curtain at bus address 1 to reads (function 3)
            Assert.True(Wait_until(Function() Recorded_packets_shown().Contains("01h 03h ")))
            Disconnect()
            ' The memory is cleared while disconnected, so no new reply can arrive between the
            ' clear and the display.
            On_ui(Sub() form.ClearStoredRxPacketsFromMemoryToolStripMenuItem.PerformClick())
            Assert.Equal("", On_ui(AddressOf Recorded_packets_shown))
            Connect()
            Assert.True(Wait_until(Function() Recorded_packets_shown().Contains("01h 03h ")))
            ' Turning recording off also empties the memory, so half a second later the window
            ' still shows no packet.
            On_ui(Sub() form.TurnOffRecordFunctionClearMemoryToolStripMenuItem.PerformClick())
            Threading.Thread.Sleep(500)
            Assert.Equal("", On_ui(AddressOf Recorded_packets_shown))
        Finally
            Disconnect()
            On_ui(Sub() Debug_mode(False))
            Close_the_packet_injector()
        End Try
    End Sub

    <Fact>
    Public Sub Clear_status_messages_empties_the_status_messages()
        On_ui(Sub()
                  ' A status message is written first so the clear has something to remove.
                  form.report_modbuss_error(Color.Red, "a status message")
                  form.StatusMessagesToolStripMenuItem.PerformClick()
                  form.BTN_clr_status_mess.PerformClick()
              End Sub)
        Assert.Equal("", On_ui(Function() form.RTB_status.Text))
    End Sub

    <Fact>
    Public Sub Choosing_a_language_applies_its_texts_and_is_remembered()
        On_ui(Sub()
                  ' The stored index is put at 0 and the item's text at "-", so the saved 1 and
                  ' the restored text can only come from the click on the first language.
                  GartaLio.My.MySettings.Default.xml_language_setting_index = 0
                  form.OnlineOverviewToolStripMenuItem.Text = "-"
                  form.LanguageToolStripMenuItem.DropDownItems(0).PerformClick()
              End Sub)
        Assert.Equal("Online Overview", On_ui(Function() form.OnlineOverviewToolStripMenuItem.Text))
        ' reloading the language file closes the connection
        Assert.True(Wait_until(Function() Not Polling()))
        GartaLio.My.MySettings.Default.Reload()
        Assert.Equal(1, GartaLio.My.MySettings.Default.xml_language_setting_index)
    End Sub

    ''' <summary>On the form's thread: the debug window emptied, then the recorded packets shown in it, as its text.</summary>
    Private Function Recorded_packets_shown() As String
        ' The window is emptied before the recorded packets are shown in it, so its text holds
        ' those packets alone.
        Dim debug_window As GartaLio.Debug_results_form = GartaLio.My.MyProject.Forms.Debug_results_form
        debug_window.DTN_Debug_window_clear_display.PerformClick()
        form.DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem.PerformClick()
        Return debug_window.RTB_debug_output_box.Text.Trim
    End Function

    ''' <summary>Debug mode also opens the received chain's packet injector: closed with its own button.</summary>
    Private Sub Close_the_packet_injector()
        ' The ?. operator makes the call do nothing when no injector window is open.
        On_ui(Sub() Application.OpenForms.OfType(Of GartaLio.Received_chain_debug_form).FirstOrDefault?.Button1.PerformClick())
    End Sub

    Private Function Temporary_file(extension As String) As String
        ' A GUID in "N" form gives each call a new name in the temporary folder;
        ' Temporary_file("") serves as a folder name.
        Return IO.Path.Combine(IO.Path.GetTempPath(), "gartalio_menus_" & Guid.NewGuid.ToString("N") & extension)
    End Function

    ''' <summary>ARGB values of the plot as drawn now.</summary>
    Private Function Plot_pixels() As HashSet(Of Integer)
        ' The image is copied into a new Bitmap, so the locking and reading work on the test's own
        ' copy and not on the picture the form draws into.
        Dim plot As New Bitmap(form.PICTBOX_graph_draw_area.Image)
        ' Locked as 32 bpp ARGB, each row is four bytes a pixel with no padding, so one copy of
        ' width times height integers reads the whole picture.
        Dim bits As Imaging.BitmapData = plot.LockBits(New Rectangle(Point.Empty, plot.Size), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Dim pixels(plot.Width * plot.Height - 1) As Integer
        Runtime.InteropServices.Marshal.Copy(bits.Scan0, pixels, 0, pixels.Length)
        plot.UnlockBits(bits)
        plot.Dispose()
        ' The set keeps only the distinct colours, which is what the colour test looks for.
        Return New HashSet(Of Integer)(pixels)
    End Function

    ''' <summary>
    ''' Clicks a menu item that asks for a file as a user does: the file dialog it opens (in Mono a
    ''' form of the dialog's own) gets the file's name and is accepted. Returns the text of the
    ''' program's message box that follows, Nothing when none came.
    ''' </summary>
    Private Function Click_answering_the_file_dialog(item As ToolStripItem, file As String) As String
        ' The dialog is answered on a pool thread, which polls until the dialog form shows; the
        ' click itself runs through Message_box_of, which returns the text of any message box that
        ' follows.
        Dim answer As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub() Wait_until(Function() Answer_file_dialog(file)))
        Dim message As String = Message_box_of(Sub() item.PerformClick(), 30000)
        ' The answering task must have found and accepted the dialog, or the file was never given.
        Assert.True(answer.Wait(30000))
        Return message
    End Function

    Private Shared Function Answer_file_dialog(file As String) As Boolean
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim dialog As FileDialog = Nothing
        ' The dialog's form is found as a visible open form whose private field "owner" holds a
        ' FileDialog; when several match, the last one wins.
        For Each open_form As Form In Application.OpenForms
            Dim owner As FieldInfo = open_form.GetType().GetField("owner", flags)
            If owner IsNot Nothing AndAlso open_form.Visible AndAlso TypeOf owner.GetValue(open_form) Is FileDialog Then dialog = owner.GetValue(open_form)
        Next
        ' False while no dialog is shown, so Wait_until keeps polling.
        If dialog Is Nothing Then Return False
        ' The file name goes into the dialog's name box, and a click on its open/save button
        ' accepts it, as a user would.
        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = file
        CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
        Return True
    End Function

End Class
