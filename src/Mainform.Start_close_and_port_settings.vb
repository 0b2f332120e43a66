Imports System.Management
Imports System.Security.Cryptography
Imports System.Threading
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Runtime.InteropServices

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    Private Sub langauge_xml_settings_update()

        System.Diagnostics.Trace.WriteLine("******************************************************************************")

        System.Diagnostics.Trace.WriteLine("VB.net running in debug mode")
        '** VB.net running in debug mode 
        compile_run_mode = compile_run_mode_type.Debug_mode
        compile_run_mode = compile_run_mode = compile_run_mode_type.Release_mode
        '**************************************************************************

        System.Diagnostics.Trace.WriteLine("******************************************************************************")

        '+++++++++++++++++++++++++++++++++++++++++xml language load up++++++++++++++++++++++++++++++++++
        System.Diagnostics.Trace.WriteLine("******************************************************************************")

        ' 1) load the xml file from the assembly location
        System.Diagnostics.Trace.WriteLine(" Loading XML setting file : " + xml_setting_file_location)

        ' Any running process and the port are shut down before the language file is read. If that
        ' throws, no language is loaded and the sub returns without the closing trace lines.
        Try
            stop_running_process_for_menu_item_change()
            close_comm_port_no_warning_message()

        Catch
            System.Diagnostics.Trace.WriteLine(" Loading XML setting file : Error closing comports and stopping running processes before reading xml file")
            System.Diagnostics.Trace.WriteLine("******************************************************************************")
            Exit Sub
        End Try


        ' When the external file is disabled, zalbefen_langauge_commands and the on-screen text
        ' keep whatever they held before.
        If use_xml_langauge_external_settings_file = True Then
            ' 2) read the xml file
            Dim xmlPathNameToUse As String = ReadUserXMLFile()
            ' The parsed file replaces the whole command storage, and the display update reads
            ' that storage next, so these two steps must stay in this order.
            zalbefen_langauge_commands = language_process_xml(xmlPathNameToUse) ' put xml into zalbefen langauge storage

            System.Diagnostics.Trace.WriteLine(" Read XML setting file : " + xml_setting_file_location + " and now loading it to the display")

            ' 3) update dispaly by reading the XML file
            language_update_display_using_xml(zalbefen_langauge_commands)
        End If

        System.Diagnostics.Trace.WriteLine(" Finished Loading XML setting file ")
        System.Diagnostics.Trace.WriteLine("******************************************************************************")
    End Sub


    'Load the form and set as much backgoround data as possible
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        initialise_start_values_at_boot_up()

        'if there is a language save request the update teh no of supported launguages and load that up
        If My.Settings.xml_language_setting_index > 0 And My.Settings.xml_language_setting_index < (xml_number_of_supported_languages + 1) Then
            ' Only indices from 1 up to xml_number_of_supported_languages are taken, and 0,
            ' negatives or larger values leave xml_written_language_to_use unchanged. With 3
            ' supported languages a saved 3 is used and a saved 4 is ignored.
            xml_written_language_to_use = My.Settings.xml_language_setting_index
        End If
        '1)starts the launguage class
        zalbefen_langauge = New langauge_zalbefen_class(xml_number_of_supported_languages) 'set the number of lanaguage to load into the sub on form load
        ' The language object must exist before this call and before any status display, because
        ' the port-state strings and menu texts used later, such as selectedPortState_open and
        ' ButtonTextOpenPort, are read from zalbefen_langauge.
        langauge_xml_settings_update()
        System.Diagnostics.Trace.WriteLine("Me.load running : Main form boot up : start")
        menu_display_when_not_connected() 'at bootup always close down the running threads and markiung the menu as closed

        System.Windows.Forms.Application.EnableVisualStyles()

        '2) set the toop bar title
        '   make window appear on taskbar
        Me.Text = Application_title

        ' On an XML error the form shuts down before application_running is set and before
        ' running_timer starts, so the comms loop never begins.
        If XML_error_caught = False Then '   used ot make it easy to see if app foirm has launched
            make_form_appear_on_task_bar(True)   ' make the application window appear in the taskbar
        Else
            System.Diagnostics.Trace.WriteLine("XML file load : READ error . system closing")
            close_down_application_safely_subroutine()

            ' Without this exit the rest of startup would run on a form that has already been
            ' asked to close.
            Exit Sub
        End If

        '==============================================================================================================
        '3)-------Setup to run all of the backgorund processes within the while loop===================================
        application_running = True  ' used as a flsg to say the application has loaded up and is running
        '==============================================================================================================

        GB_Write_and_Debug_system_info_box.Visible = factory_mode ' dont show the info box in normal mode. only make it visible in factory mode
        ' The two panels are set as opposites, so exactly one of them is visible in either mode.
        PN_MSI_temp.Visible = Not factory_mode '   display the msi panel when not in factory mode.

        '4) Centre form on screen
        Center_form_on_screen()
        System.Windows.Forms.Application.DoEvents() ' allow the form to setle down

        '==============================================================================================================

        set_graphics_display_colours_at_boot_up()
        System.Windows.Forms.Application.DoEvents() ' allow the form to setle down
        '*****************************************************
        master_ui_thread = Thread.CurrentThread 'identify the current thread running this processes
        ' In .NET Framework a thread's Name can be set only once, and a second assignment on the
        ' same thread throws InvalidOperationException, so this must run only once per UI thread.
        ' TimeString adds the time of day at load to the name.
        master_ui_thread.Name = "Master UI thread " & TimeString ' Assign a name to 


        '7) both  and Start run ing main loop

        system_tick_time_in_ms = String_functions.time_tick_in_ms_of_current_pc() 'use to record the current tick count in ms

        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'start a timer which which gets used to control a loop
        'this loop is used to look after and control the comms with the zalbefen device
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        ' start the timer running which makes the microprocessr comm stack work
        running_timer.Reset()
        ' Reset before Start makes elapsed time count from zero here rather than adding to any
        ' earlier run.
        running_timer.Start()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        If Received_chain_debug_form_inject_packet_tool And Not Disable_Received_chain_debug_form_inject_packet_tool Then
            ' The inject tool is shown only when it is enabled and not disabled, so the disable
            ' flag wins.
            Received_chain_debug_form.Show()
        End If
        Debug_results_form.RTB_debug_output_box.Clear()

        System.Diagnostics.Trace.WriteLine("Trace Compiler Constant defined - Trace.writeline object used.")

        UI_assess_project_stage_for_windows_setup() 'get the windows form to boot up and show the ssystem screen at 3 seconds

        'Create a new UserPort object to use throughout this program.
        UI_DisplayCurrentSettings()
        ' UserPort1 and MyPortSettingsDialog must be created before COM_SetInitialPortParameters,
        ' which loads saved values into UserPort1 and selects items in the dialog.
        UserPort1 = New ComPorts

        'Create a new PortSettingsDialog object to use throughout this program.
        MyPortSettingsDialog = New PortSettingsDialog

        'Set the scan timer to repeat every second.
        tmrLookForPortChanges.Interval = 1000

        'Do not look for port changes by default.
        tmrLookForPortChanges.Stop()

        'Set the initial values for the text box maximum length and RxBuffer.
        InitializeDisplayElements()

        'Select various COM port settings.
        COM_SetInitialPortParameters()

        ' Outside debug mode this clears connection_to_serial_device_approved, so the port display
        ' that follows shows the port as closed.
        Debug_on_of_status() 'Set the debug on or off depending on the screen items for viewing the debug message
        If (ComPorts.comPortExists = True) Then
            ' The name is looked up in ComPorts.myPortNames by the dialog's selected index, so the
            ' combo list and myPortNames must hold the same ports in the same order, and an item
            ' must be selected.
            UserPort1.SelectedPort.PortName = ComPorts.myPortNames(MyPortSettingsDialog.cmbPort.SelectedIndex)
            UI_DisplayCurrentSettings()
        End If

        'Add listeners to events triggered by the PortSettingsDialog and the Port object.
        AddHandler ComPorts.UserInterfaceData, AddressOf Me.UI_AccessFormMarshal
        ' These handlers are added only after the initial port setup, so events raised during that
        ' setup do not reach these form methods.
        AddHandler ComPorts.debug_output, AddressOf Me.debug_output
        AddHandler UserPort1.SelectedPort.ErrorReceived, AddressOf Me.ErrorReceived
        AddHandler PortSettingsDialog.UserInterfaceData, AddressOf Me.UI_AccessFormMarshal
        ' Port changes applied in the settings dialog come back to the form through
        ' COM_SetPortParameters.
        AddHandler PortSettingsDialog.UserInterfacePortSettings, AddressOf Me.COM_SetPortParameters

        LB_Factory_mode.Text = ""
        If factory_mode = True Then
            LB_Factory_mode.Text = "For use only in Zalbefen RD and Northfield"
            ' The factory text is appended to Version_description each time this runs.
            Version_description = Version_description & "... " & LB_Factory_mode.Text
            ToolStrip1.BackColor = Color.Green
        End If
        If crc_Modbus_debug = True Then
            BTN_CRC_response.Visible = True
        Else
            BTN_CRC_response.Visible = False
        End If


        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        initialise_data_structure_arrays_for_light_curtain() 'initialise the data arrays at bootup screen time

        'Setup the combo proeprties with ddada for the dsiplay
        initialise_combibox_at_startup()

        System.Diagnostics.Trace.WriteLine("Trace on")
        System.Diagnostics.Trace.WriteLine("Me.load running : Main form boot up : Finished , app running and booted up")
    End Sub

#Region "window close and error handling"

    'Handles the FormClosing event. Executes when user
    'clicks the "X" in the top right corner of the form.
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Mono's Application.DoEvents takes the quit message off the queue and drops it, so a window
        ' closed inside a DoEvents (the draws that the polling thread marshals pump messages) leaves
        ' Application.Run running for ever: such a close is tried again when the message loop is idle.
        RemoveHandler Application.Idle, AddressOf close_when_idle
        If New StackTrace().GetFrames().Any(Function(frame) frame.GetMethod().Name = "DoEvents") Then
            e.Cancel = True
            AddHandler Application.Idle, AddressOf close_when_idle
            Exit Sub
        End If
        ' The window close button and the Exit menu share the same shutdown routine.
        close_down_application_processes_safely()

    End Sub

    Private Sub close_when_idle(sender As Object, e As EventArgs)
        If Not IsDisposed Then Close()
    End Sub

    'The Exit menu is selected.
    Private Sub close_down_application_safely(sender As Object, e As EventArgs) Handles Exit_ToolStripMenuItem.Click

        close_down_application_safely_subroutine()

    End Sub

    Private Sub close_down_application_processes_safely()

        stop_running_process_for_menu_item_change()

        close_comm_port_no_warning_message_from_bkg_process(1)
        'if the port is open then shut it nd empty it before closing the applcation as a whole
        If ComPorts.comPortExists = True Then
            ' The buffer is discarded and the port closed only when a port exists, the state is
            ' open and the port reports IsOpen. Otherwise the port is left as it is.
            If selectedPortState = zalbefen_langauge.selectedPortState_open Then
                If (UserPort1.SelectedPort.IsOpen = True) Then
                    UserPort1.SelectedPort.DiscardInBuffer()
                    UserPort1.CloseComPort(UserPort1.SelectedPort)
                End If
            End If
        End If

    End Sub

    'The Exit menu is selected.
    Private Sub close_down_application_safely_subroutine()

        close_down_application_processes_safely()
        Me.Close()

    End Sub

#End Region

#Region "Display, colours, messages and general UI work"

    'Call back setter to set the grpahic disply colours on the form for all three beam states

    Public Sub set_grpahic_display_colours(Beam_type_to_set As beam_type, Colour_to_set As display_colours)
        System.Diagnostics.Trace.WriteLine("++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++")

        ' A beam_type not listed here changes no colour, but the settings are still saved and the
        ' re-read still runs.
        Select Case Beam_type_to_set
            Case beam_type.Beams_made
                System.Diagnostics.Trace.WriteLine(" Colour setting : Beams made ")
                pn_colour_beam_made = return_colours_value(Colour_to_set)
                My.Settings.Beams_made_colour = pn_colour_beam_made
            Case beam_type.beams_broken
                System.Diagnostics.Trace.WriteLine(" Colour setting : Beams broken ")
                pn_colour_beam_blocked = return_colours_value(Colour_to_set)
                My.Settings.Beams_broken_colour = pn_colour_beam_blocked
            Case beam_type.Beams_blanked
                System.Diagnostics.Trace.WriteLine(" Colour setting : Beams Blanked ")
                pn_colour_blanked_beams = return_colours_value(Colour_to_set)
                My.Settings.Beams_blanked_colour = pn_colour_blanked_beams
        End Select
        ' Saving here keeps the choice across restarts, because
        ' set_graphics_display_colours_at_boot_up reads the same three settings back.
        My.Settings.Save()

        'allow display to update
        System.Windows.Forms.Application.DoEvents() ' allow the form to setle down
        System.Diagnostics.Trace.WriteLine("++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++")

        re_read_settings_after_blanking_update_process(rs485_address_as_byte, 600)
    End Sub

    'Boot up set the graphic colection on and off values

    Public Sub set_graphics_display_colours_at_boot_up()

        pn_colour_beam_made = My.Settings.Beams_made_colour
        pn_colour_beam_blocked = My.Settings.Beams_broken_colour
        pn_colour_blanked_beams = My.Settings.Beams_blanked_colour
    End Sub

    'Take the coloer name set into a drawing screeb ocolours for displasy

    Public Function return_colours_value(Colour_to_set As display_colours) As Color

        Select Case Colour_to_set
            Case display_colours.Red
                return_colours_value = Color.Red
                System.Diagnostics.Trace.WriteLine(" Colour set :Red")
            Case display_colours.Orange
                return_colours_value = Color.Orange
                System.Diagnostics.Trace.WriteLine(" Colour set : Orange")
            Case display_colours.Yellow
                return_colours_value = Color.Yellow
                System.Diagnostics.Trace.WriteLine(" Colour set : Yellow")
            Case display_colours.Green
                return_colours_value = Color.Green
                System.Diagnostics.Trace.WriteLine(" Colour set : Green")
            Case display_colours.Blue
                return_colours_value = Color.Blue
                System.Diagnostics.Trace.WriteLine(" Colour set : Blue")
            Case display_colours.Black
                return_colours_value = Color.Black
                System.Diagnostics.Trace.WriteLine(" Colour set : Black")
            Case display_colours.Brown
                return_colours_value = Color.Brown
                System.Diagnostics.Trace.WriteLine(" Colour set : Brown")

            ' Any colour not listed maps to pink instead of failing, and unlike the named colours
            ' it writes no trace line.
            Case Else
                return_colours_value = Color.Pink
        End Select

    End Function

    'Accesses form elements. Allows for other threads
    'to access the form elements.

    Private Sub UI_AccessForm(action As String, formText As String, textColor As System.Drawing.Color)

        Select Case action
            Case "AppendToMonitorTextBox"

                ' Received data is shown only while a port exists and is open, and then only in
                ' debug mode with the online overview tab selected.
                If (ComPorts.comPortExists = True And selectedPortState = zalbefen_langauge.selectedPortState_open) Then
                    'only dispaly the comand passed on to this

                    'do not debug the rs485 address here for this thread because it can change between the time the data is entered and the data is written back out again
                    'address polling and installer accessed address can mean it is alllowed to change between collection data and writing back data
                    If Debug_mode = True And TABControlMainFormtabmenu_selected = TB_online_overview_sl Then
                        'just debug the buffer onm its own. dont analyse it just yet
                        debug_output(Color.Red, "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~")
                        debug_output(Color.Red, " ***x* Received buffer process  " & String_functions.fulltrim(String_functions.Rx_Buffer_Byte_to_HexPacket(formText)) & _
                        "  Time stamp " & TimeString)
                        debug_output(Color.Red, "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~")
                        ' The second block is skipped when the trimmed text is empty.
                        If Len(String_functions.fulltrim(formText)) > 0 Then
                            'If receive buffer line status not null then print it out
                            debug_output(Color.DeepPink, "RX buffer async processed  :" & String_functions.fulltrim(String_functions.Rx_Buffer_Byte_to_HexPacket(formText)) & "  Time stamp " & TimeString & vbLf)
                            debug_output(Color.DeepPink, "++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++")
                        End If
                    End If


                End If
            Case "UI_DisplayStatus"
                System.Diagnostics.Trace.WriteLine("UI_AccessForm : UI_DisplayStatus() : updated by comport.vb : requesting a UI_DisplayStatus update")
                UI_DisplayStatus(formText, textColor)
            Case "UI_DisplayCurrentSettings"
                System.Diagnostics.Trace.WriteLine("UI_AccessForm : UI_DisplayCurrentSettings() : updated by comport.vb : requesting a UI_DisplayCurrentSettings update")
                UI_DisplayCurrentSettings()
        End Select
    End Sub

    'Allows other threads to access form elements via delegates.

    Public Sub UI_AccessFormMarshal(action As String, formText As String, textColor As System.Drawing.Color)

        'Delegate used to address cross - threading problem.
        AccessFormMarshalDelegate1 = New AccessFormMarshalDelegate(AddressOf UI_AccessForm)

        ' Dim parameters(2) gives indices 0 to 2. The order action, text, colour must match the
        ' parameter order of UI_AccessForm.
        Dim parameters(2) As Object
        parameters(0) = action
        parameters(1) = formText
        parameters(2) = textColor


        Try
            ' Invoke blocks until the UI thread has run UI_AccessForm. Any exception, including
            ' one raised while the form is closing, is dropped and that update is lost.
            Me.Invoke(AccessFormMarshalDelegate1, parameters)
        Catch excepState As Exception
            ' exception occured


            Exit Sub
        End Try

    End Sub
    ' display the current com port sreting on the screem when the comm port is changed 
    Public Sub UI_DisplayCurrentSettings()
        Dim temp_stop_bit_string As String = ""
        Dim temp_parity_string As String = ""
        Dim display_port As String = ""
        ' This is a local switch. Leave it False to keep the port-state trace lines out of the
        ' output.
        Dim Debug_local_com_port As Boolean = False  ' set true to trace the debug menu for comm port

        If Debug_local_com_port = True Then
            System.Diagnostics.Trace.WriteLine("fffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffff")
            System.Diagnostics.Trace.WriteLine(" Display settings : begining")
            System.Diagnostics.Trace.WriteLine("MNU_Connect_Disconnect.Text: " & MNU_Connect_Disconnect.Text)
            Try
                System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort.IsOpen : " & Str(UserPort1.SelectedPort.IsOpen))
                If Not (UserPort1.SelectedPort Is Nothing) Then
                    System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort : does exist ")
                    System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort.IsOpen : " & Str(UserPort1.SelectedPort.IsOpen))
                Else
                    System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort : does not exist ")
                End If
            Catch
                System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort : does not exist ")
            End Try

            System.Diagnostics.Trace.WriteLine("selectedPortState : " & selectedPortState)
            System.Diagnostics.Trace.WriteLine("ComPorts.comPortExists : " & Str(ComPorts.comPortExists))
            System.Diagnostics.Trace.WriteLine("connection_to_serial_device_approved : " & Str(connection_to_serial_device_approved))

            System.Diagnostics.Trace.WriteLine("fffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffff")
        End If
        If (ComPorts.comPortExists = True) Then
            If Debug_local_com_port = True Then
                System.Diagnostics.Trace.WriteLine(" ComPorts.comPortExists :true ")
            End If
            ' The state is reset to closed first and set to open only when the port object exists,
            ' the connection is approved and IsOpen is true, so an open port that is not approved
            ' still shows as closed.
            selectedPortState = zalbefen_langauge.selectedPortState_closed
            Try
                If (Not (UserPort1.SelectedPort Is Nothing)) And (connection_to_serial_device_approved = True) Then
                    If Debug_local_com_port = True Then
                        System.Diagnostics.Trace.WriteLine(" UserPort1.SelectedPort : is something ")
                        System.Diagnostics.Trace.WriteLine(" connection_to_serial_device_approved = True ")
                    End If
                    If (UserPort1.SelectedPort.IsOpen = True) Then
                        If Debug_local_com_port = True Then
                            System.Diagnostics.Trace.WriteLine(" UserPort1.SelectedPort.IsOpen = True ")
                        End If
                        selectedPortState = zalbefen_langauge.selectedPortState_open
                        MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextClosePort
                    Else
                        MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextOpenPort
                        ' Finding the port closed also withdraws the approval, so the user has to
                        ' connect again before the state can show open.
                        connection_to_serial_device_approved = False

                    End If
                Else

                    selectedPortState = zalbefen_langauge.selectedPortState_closed
                    MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextOpenPort
                    connection_to_serial_device_approved = False

                End If
                ' change the stop bits
                Select Case UserPort1.SelectedPort.StopBits
                    Case StopBits.Two
                        temp_stop_bit_string = "2"
                    Case StopBits.One
                        temp_stop_bit_string = "1"
                    Case StopBits.OnePointFive
                        temp_stop_bit_string = "1.5"
                    Case StopBits.None
                        ' StopBits.None shows as "0". Any other value leaves the stop-bit text
                        ' empty.
                        temp_stop_bit_string = "0"

                End Select
                ' change the parity bit
                Select Case UserPort1.SelectedPort.Parity
                    Case Parity.Even
                        temp_parity_string = "E"
                    Case Parity.Mark
                        temp_parity_string = "M"
                    Case Parity.None
                        temp_parity_string = "N"
                    Case Parity.Odd
                        temp_parity_string = "O"
                    Case Parity.Space
                        temp_parity_string = "S"
                    Case Else

                        temp_parity_string = ""
                End Select

                display_port = CStr(MyPortSettingsDialog.cmbPort.SelectedItem) & " : " & CStr(MyPortSettingsDialog.cmbBitRate.SelectedItem)
                ' Data bits are always shown as 8 whatever the port holds. A full line reads like
                ' "COM3 : 9600 : N 8 1 : RS485 ADDRESS  5 : STATUS " followed by the port state.
                display_port = display_port & " : " & temp_parity_string & " 8 " & temp_stop_bit_string

                ' Str gives a positive number a leading space, and Mid(..., 1, 4) keeps at most 4
                ' characters, enough for that space plus a three-digit byte up to 255. Address 5
                ' shows as " 5".
                display_port = display_port & " : " & "RS485 ADDRESS  " & Mid(Str(rs485_address_as_byte), 1, 4) & " : STATUS  " & selectedPortState
                If Debug_mode = True Then
                    debug_output(Color.Red, "Comport settings :: " & display_port)
                End If
                message_bar_UpdateStatusLabel(display_port)


            Catch ex As Exception
                ' If anything in this block throws, the status label keeps its previous text.
                If Debug_local_com_port = True Then
                    System.Diagnostics.Trace.WriteLine(" UI_DisplayCurrentSettings : Error while trying to display comm port setttings ")
                End If
            End Try

            If Debug_local_com_port = True Then
                System.Diagnostics.Trace.WriteLine("fffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffff")
                System.Diagnostics.Trace.WriteLine(" Display settings : End")
                System.Diagnostics.Trace.WriteLine("MNU_Connect_Disconnect.Text: " & MNU_Connect_Disconnect.Text)
                System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort.IsOpen : " & Str(UserPort1.SelectedPort.IsOpen))
                Try
                    If Not (UserPort1.SelectedPort Is Nothing) Then
                        System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort : does exist ")
                        System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort.IsOpen : " & Str(UserPort1.SelectedPort.IsOpen))
                    Else
                        System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort : does not exist ")
                    End If
                Catch
                    System.Diagnostics.Trace.WriteLine("UserPort1.SelectedPort : does not exist ")
                End Try

                System.Diagnostics.Trace.WriteLine("selectedPortState : " & selectedPortState)
                System.Diagnostics.Trace.WriteLine("ComPorts.comPortExists : " & Str(ComPorts.comPortExists))
                System.Diagnostics.Trace.WriteLine("connection_to_serial_device_approved : " & Str(connection_to_serial_device_approved))
                System.Diagnostics.Trace.WriteLine("fffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffff")
            End If
        Else
            If Debug_local_com_port = True Then
                System.Diagnostics.Trace.WriteLine("fffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffff")
                System.Diagnostics.Trace.WriteLine(" Display settings : End")
                System.Diagnostics.Trace.WriteLine(" ComPorts.comPortExists  : false ")
                System.Diagnostics.Trace.WriteLine("fffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffffff")
            End If

            ' With no port present, the message bar shows the no-port message in red and the
            ' status label is emptied.
            message_bar_message_normal(ComPorts.noComPortsMessage, Color.Red)

            message_bar_UpdateStatusLabel("")
        End If

    End Sub

    'Displays a warning message in the debug output.

    Public Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)
        Dim message As String
        ' tel the user what happenend and what triggered it
        message = "Exception: " + ex.Message
        message = message & " Module: " & moduleName & ". Method: " & ex.TargetSite.Name
        debug_output(Color.Blue, "System Warning message :: " & message)

    End Sub

    'Displays connection status in rtbStatus.
    Private Sub UI_DisplayStatus(ByVal status As System.String, ByVal textColor As System.Drawing.Color)

        rtbStatus.ForeColor = textColor
        rtbStatus.Text = status

    End Sub

#End Region

#Region "Port Settings Procedures"

    'Retrieves previously saved settings.
    Private Sub COM_GetPreferences()

        UserPort1.SavedPortName = Settings.Default.ComPort
        'Holds a copy of the value for easy access.
        UserPort1.SavedBitRate = Serial_communication_baud_rate
        ' The saved bit rate is taken from Serial_communication_baud_rate, not from the stored
        ' settings.
        UserPort1.SavedHandshake = Settings.Default.Handshaking
        savedOpenPortOnStartup = Settings.Default.OpenComPortOnStartup

    End Sub

    'Initializes the RichTextBox dater terminal.

    Private Sub InitializeDisplayElements()

        ' The terminal text box is limited to 10000 characters.
        maximumTextBoxLength = 10000

        RxBuffer = Nothing

    End Sub

    Private Sub COM_SavePreferences()

        ' Nothing is saved when no port is selected in the dialog, that is when SelectedIndex is
        ' -1.
        If (MyPortSettingsDialog.cmbPort.SelectedIndex > -1) Then
            Settings.Default.ComPort = MyPortSettingsDialog.cmbPort.SelectedItem.ToString()
            Settings.Default.BitRate = Serial_communication_baud_rate
            ' DirectCast needs the selected item to be a Handshake value. Any other type throws
            ' InvalidCastException and the settings are not saved.
            Settings.Default.Handshaking = DirectCast(MyPortSettingsDialog.cmbHandshaking.SelectedItem, System.IO.Ports.Handshake)
            Settings.Default.OpenComPortOnStartup = MyPortSettingsDialog.chkOpenComPortOnStartup.Checked
            Settings.Default.Save()
        End If

    End Sub 'SavePreferences

    '    'Selects ComPort, BitRate and Handshaking from preferences.

    Private Sub COM_SetInitialPortParameters()

        'Get the saved preferences.
        COM_GetPreferences()

        ' With no port present, the scan timer checks once a second until
        ' tmrLookForPortChanges_Tick finds one.
        If ComPorts.comPortExists = True Then

            'Select ComPort, BitRate, and Handshaking from preferences.
            COM_UsePreferencesToSelectParameters()

            'Save the new port parameters.
            MyPortSettingsDialog.SavePortParameters()

        Else

            '    'Look for COM ports.
            tmrLookForPortChanges.Start()

            '    'Display an error message.
            UI_DisplayStatus(ComPorts.noComPortsMessage, Color.Red)

        End If

        'Reset to False after the parameters change to reset the open and close port buttons.
        UserPort1.ParameterChanged = False

    End Sub

    '    'Sets up a COM port for connction using parameters from the 
    '    'Port Settings dialog box.


    Private Sub COM_SetPortParameters(ByVal userPort As String, _
                                        ByVal userBitRate As Integer, _
                                           ByVal userHandshake As Handshake)


        Try

            If ComPorts.comPortExists Then

                '************************************************************
                'check to see if the parameters have changed
                If MyPortSettingsDialog.ParameterChanged() = True Then
                    ' The comparison ignores case, so "com3" and "COM3" count as the same port and
                    ' the port is not closed or renamed.
                    If String.Compare(MyPortSettingsDialog.oldPortName, userPort, True) = 0 Then
                        'No change in PortName so don't reopen or enable the OK
                        'or Apply buttons.
                    Else
                        'Change PortName and close the old PortName if open.
                        UserPort1.PreviousPort = UserPort1.SelectedPort
                        ' The old port is closed before its name is changed, because
                        ' SerialPort.PortName cannot be set while the port is open.
                        UserPort1.CloseComPort(UserPort1.SelectedPort)
                        'Update PortName with the user change.
                        UserPort1.SelectedPort.PortName = userPort
                        UserPort1.PortChanged = True
                    End If

                    'Specify the communications BitRate.
                    UserPort1.SelectedPort.BaudRate = Serial_communication_baud_rate

                    'Specify the communications Handshake.
                    UserPort1.SelectedPort.Handshake = userHandshake

                    'Save the new port parameters.
                    MyPortSettingsDialog.SavePortParameters()

                    'Indicate that something changed so the 
                    'main form can enable its buttons.
                    UserPort1.ParameterChanged = True


                Else
                    UserPort1.ParameterChanged = False
                End If
                '************************************************************

                UserPort1.SelectedPort.ReceivedBytesThreshold = 8 'Default. Can be changed between 1 and 14.
            End If

        Catch ex As InvalidOperationException
            ' the port is alreayd being used my another program
            UserPort1.ParameterChanged = True
            ' InvalidOperationException and IOException leave the port as it is, and only
            ' UnauthorizedAccessException also closes it. All three set ParameterChanged so the
            ' open and close buttons are refreshed.
            DisplayException("SS02 TerminalInvalidOperationException ", ex)
        Catch ex As UnauthorizedAccessException
            UserPort1.ParameterChanged = True
            DisplayException("SS02 TerminalUnauthorizedAccessException", ex)
            UserPort1.CloseComPort(UserPort1.SelectedPort)
        Catch ex As System.IO.IOException
            UserPort1.ParameterChanged = True
            DisplayException("SS02 TerminalSystem.IO.IOException", ex)
        Catch ex As NotImplementedException
            ' Mono's SerialPort has no ReceivedBytesThreshold (it tunes only DataReceived, unused here)
        End Try

    End Sub

    'Looks for changes in ports.

    Private Sub tmrLookForPortChanges_Tick(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles tmrLookForPortChanges.Tick

        'Look for a COM port.
        ComPorts.FindComPorts()

        ' Once a port appears, scanning stops and the saved port, rate and handshake are applied
        ' to both the dialog and the port.
        If ComPorts.comPortExists = True Then
            'Stop looking for ports.
            tmrLookForPortChanges.Stop()

            'Display the status.
            UI_DisplayStatus("COM port(s) found.", Color.Black)

            'Display ports in Port Settings.
            MyPortSettingsDialog.DisplayComPorts()

            'Sets the stored port, BitRate, and Handshaking from preferences.
            MyPortSettingsDialog.SelectComPort(UserPort1.SavedPortName)
            MyPortSettingsDialog.SelectBitRate(Serial_communication_baud_rate)

            MyPortSettingsDialog.SelectHandshaking(UserPort1.SavedHandshake)

            'Update COM port settings using stored preferences.
            COM_SetPortParameters(UserPort1.SavedPortName, Serial_communication_baud_rate, UserPort1.SavedHandshake)

            UI_DisplayCurrentSettings()

            'Changes to true when the scan timer runs. Forces changes to take effect and display the first time.
            UserPort1.ParameterChanged = True

        End If

    End Sub

    'Selects COM port, BitRate and Handshaking from preferences.

    Private Sub COM_UsePreferencesToSelectParameters()

        'Sets the saved port, BitRate, and Handshaking.
        MyPortSettingsDialog.SelectComPort(UserPort1.SavedPortName)
        MyPortSettingsDialog.SelectBitRate(Serial_communication_baud_rate)
        ' The rate and handshake are written to both the dialog and the live port so the two stay
        ' in step.
        UserPort1.SelectedPort.BaudRate = Serial_communication_baud_rate

        MyPortSettingsDialog.SelectHandshaking(UserPort1.SavedHandshake)
        UserPort1.SelectedPort.Handshake = UserPort1.SavedHandshake

        'Set to False in case the saved value was True.
        MyPortSettingsDialog.chkOpenComPortOnStartup.Checked = False

    End Sub

#End Region

#Region "debug windows on and off"

    Private Sub Debug_on_of_status()
        GP_PAB_DV_read_settings.Visible = Debug_mode
        EnablePage(TB_DEBUG, Debug_mode Or project_debug_tab)

        If Debug_mode = True Then

            System.Diagnostics.Debug.Listeners.Add(mydebugWriter)
            Debug_results_form.Show()
            Debug_results_form.RTB_debug_output_box.SelectionColor = Color.Blue
            ToolStrip1.BackColor = Color.Red
            TL_DEBUG_ON_OFF.Visible = True
            Debug_rx_packets_ToolStripDropDownButton2.Visible = True
            If Not (Disable_Received_chain_debug_form_inject_packet_tool = True) Then
                Received_chain_debug_form.Show()
            End If
        End If
        If Debug_mode = False Then
            ' Leaving debug mode also withdraws the device connection approval.
            connection_to_serial_device_approved = False ' stop comport output if debug is not set
            System.Diagnostics.Debug.Listeners.Remove(mydebugWriter)
            Debug_results_form.Close()
            ToolStrip1.BackColor = SystemColors.Control
            TL_DEBUG_ON_OFF.Visible = False
        End If
    End Sub


#End Region

#Region "old code just because i shouldnt delete"

    'Inserts new text into the debug window. Uses a delegate to solve the 
    'cross thread problem.(Applies to data that arrives from the com port on another thread.)
    Public Sub debug_output(ByVal color As Color, ByVal text As String)


        ' Allows debug output to be debugged outside of running the application live as it allows the trace listener to run from the clode and also 
        ' vb output only in debu mode. which is usefully when the applcation cant be run live
        If Debug_mode = True Then
            ' From a non-UI thread the call is queued with BeginInvoke and returns at once, so the
            ' caller does not wait and the line appears later.
            If Debug_results_form.RTB_debug_output_box.InvokeRequired Then
                Dim d As New set_debug_output_callback(AddressOf debug_output)
                Debug_results_form.RTB_debug_output_box.BeginInvoke(d, New Object() {color, text})
            Else
                Try
                    ' Debug_mode is checked again because it can change between queuing the call
                    ' and running it.
                    If Debug_mode = True Then
                        Debug_results_form.RTB_debug_output_box.SelectionColor = color
                        Debug_results_form.RTB_debug_output_box.AppendText(text & vbLf)
                        Debug_results_form.RTB_debug_output_box.SelectionStart = Debug_results_form.RTB_debug_output_box.TextLength
                        Console.WriteLine(text)
                    End If

                Catch ex As AccessViolationException
                    ' Oops, the version of AppendText() used does not work correctly on a RichTextBox
                    ' if the textbox is not visible. I will clear the textbox to fix the problem.

                    Debug_results_form.RTB_debug_output_box.Clear()

                End Try
            End If
        Else
            ' Allows debug output to be debugged outside of running the application live as it allows the trace listener to run from the clode and also 
            ' vb output only in debu mode. which is usefully when the applcation cant be run live
            System.Diagnostics.Trace.WriteLine("Warning message :: " & text)
        End If
    End Sub

    'Inserts new text into the debug window whatever the debug mode.
    Public Sub debug_output_pushed(ByVal color As Color, ByVal text As String)

        ' Unlike debug_output this writes whatever the debug mode, so Debug_results_form and its
        ' text box must exist even when debug mode is off.
        If Debug_results_form.RTB_debug_output_box.InvokeRequired Then
            Dim d As New set_debug_output_callback(AddressOf debug_output_pushed)
            Debug_results_form.RTB_debug_output_box.BeginInvoke(d, New Object() {color, text})
        Else
            Try
                Debug_results_form.RTB_debug_output_box.SelectionColor = color
                Debug_results_form.RTB_debug_output_box.AppendText(text & vbLf)
                Debug_results_form.RTB_debug_output_box.SelectionStart = Debug_results_form.RTB_debug_output_box.TextLength
                System.Diagnostics.Trace.WriteLine(text)

            Catch ex As AccessViolationException
                ' AppendText() does not work correctly on a RichTextBox
                ' if the textbox is not visible, so clear the textbox.

                Debug_results_form.RTB_debug_output_box.Clear()

            End Try
        End If
    End Sub

#End Region

End Class
