Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program as it runs for a user: its own main form (My.Forms' default instance, the one the
''' other forms reach as Mainform) on a UI thread of its own, started once for all tests, with the
''' saved port pointed at the virtual cable's end ($GARTALIO_PORT, default /dev/ttyUSB0) where the
''' light curtain stand-in answers. Tests act on the form through On_ui, so no test waits on a
''' message box: a call that does not come back in time fails.
''' </summary>
Public Module Running_program

    Public ReadOnly Port As String = If(Environment.GetEnvironmentVariable("GARTALIO_PORT"), "/dev/ttyUSB0")
    Private form As GartaLio.Mainform

    ''' <summary>The program's main form, started on first use.</summary>
    Public Function Main_form() As GartaLio.Mainform
        If form IsNot Nothing Then Return form
        GartaLio.My.MySettings.Default.ComPort = Port
        Dim shown As New ManualResetEventSlim
        Dim ui As New Thread(Sub()
                                 form = GartaLio.My.MyProject.Forms.Mainform
                                 AddHandler form.Shown, Sub() shown.Set()
                                 Application.Run(form)
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        If Not shown.Wait(60000) Then Throw New TimeoutException("the main form did not show")
        ' at the end of the run the program is closed as a user closes it, before the runner unloads
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                             Disconnect()
                                                             form.BeginInvoke(New Action(AddressOf form.Close))
                                                             ui.Join(20000)
                                                         End Sub
        Return form
    End Function

    ''' <summary>Runs an action on the form's thread and waits for it (30 s at most).</summary>
    Public Sub On_ui(action As Action, Optional timeout_ms As Integer = 30000)
        Dim call_ As IAsyncResult = Main_form().BeginInvoke(action)
        If Not call_.AsyncWaitHandle.WaitOne(timeout_ms) Then Throw New TimeoutException("the form's thread did not come back (a message box?)")
        form.EndInvoke(call_)
    End Sub

    Public Function On_ui(Of T)(value As Func(Of T)) As T
        Dim result As T
        On_ui(Sub() result = value())
        Return result
    End Function

    ''' <summary>Waits until the condition, tested on the form's thread, holds.</summary>
    Public Function Wait_until(condition As Func(Of Boolean), Optional timeout_ms As Integer = 20000) As Boolean
        Dim waited As Stopwatch = Stopwatch.StartNew
        Do
            If On_ui(condition) Then Return True
            Thread.Sleep(50)
        Loop While waited.ElapsedMilliseconds < timeout_ms
        Return False
    End Function

    ''' <summary>True while the polling thread runs against the curtain.</summary>
    Public Function Polling() As Boolean
        Dim worker As Thread = Main_form().setup_worker_Thread_background
        Return worker IsNot Nothing AndAlso worker.IsAlive
    End Function

    ''' <summary>
    ''' Shows a settings page as the user sees it: the online view, and on it the page. The debug
    ''' page shows in debug mode only: it is turned on first, as a user does. Run on the form's thread.
    ''' </summary>
    Public Sub Show_page(page As TabPage)
        form.TablessControl1.SelectedTab = form.Onlineview
        If page Is form.TB_DEBUG Then Debug_mode(True)
        form.TABC_Settings.SelectedTab = page
    End Sub

    ''' <summary>
    ''' Turns debug mode on (a click on the message bar) or off (the DEBUG button) as a user does,
    ''' where it is not so already: the debug page shows while it is on. Run on the form's thread.
    ''' </summary>
    Public Sub Debug_mode(turn_on As Boolean)
        If form.TABC_Settings.TabPages.Contains(form.TB_DEBUG) = turn_on Then Return
        If turn_on Then form.ToolStripStatusLabel2.PerformClick() Else form.TL_DEBUG_ON_OFF.PerformClick()
    End Sub

    ''' <summary>Picks an entry of a list as the user does: the selection, then its SelectionChangeCommitted (on the form's thread).</summary>
    Public Sub Choose(list As ComboBox, index As Integer)
        list.SelectedIndex = index
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Connected: the menu offers Disconnect, the port is open, the polling thread runs and has read
    ''' the settings (on the form's thread).
    ''' </summary>
    Private Function Connected() As Boolean
        Return form.MNU_Connect_Disconnect.Text = GartaLio.Mainform.zalbefen_langauge.ButtonTextClosePort AndAlso form.UserPort1.SelectedPort.IsOpen AndAlso Polling() AndAlso
            form.background_work_data_pump_read_light_curtain.curtain_running AndAlso form.light_curtain_settings_registers_read.Modbus_read_data_successful
    End Function

    ''' <summary>
    ''' Connect through the menu, as a user does, and wait until the polling thread runs. A link that
    ''' an earlier test left half closed is first disconnected, as a user would.
    ''' </summary>
    Public Sub Connect()
        If On_ui(AddressOf Connected) Then Return
        Disconnect()
        Wait_until(Function() Not Polling())
        On_ui(Sub() form.MNU_Connect_Disconnect.PerformClick(), 60000)
        If Not Wait_until(AddressOf Connected) Then Throw New TimeoutException("Connect did not start the polling thread")
    End Sub

    ''' <summary>Disconnect through the menu, if connected.</summary>
    Public Sub Disconnect()
        If On_ui(Function() form.MNU_Connect_Disconnect.Text = GartaLio.Mainform.zalbefen_langauge.ButtonTextOpenPort) Then Return
        On_ui(Sub() form.MNU_Connect_Disconnect.PerformClick(), 60000)
        Wait_until(Function() Not Polling())
    End Sub

    ''' <summary>
    ''' Reads holding registers of the device through the program's own modbus_read, holding the
    ''' port as the polling thread does, so the two never talk at once.
    ''' </summary>
    Public Function Device_registers(start As UShort, count As Integer) As UShort()
        Dim reply As modbus_comms_output
        SyncLock Main_form().UserPort1.SelectedPort
            reply = form.modbus_read(form.rs485_address_as_byte, 3, start, CUShort(count * 2))
        End SyncLock
        If Not reply.CRC_approved Or reply.error_ Then Throw New InvalidOperationException("the device did not answer the read")
        Dim registers(count - 1) As UShort
        For i As Integer = 0 To count - 1
            registers(i) = CUShort(reply.packet(3 + 2 * i) * 256 + reply.packet(4 + 2 * i))
        Next
        Return registers
    End Function

    ''' <summary>
    ''' Stores bytes in the device's holding registers from start on (function 16) through the
    ''' program's own modbus_write at a bus address, holding the port as the polling thread does.
    ''' </summary>
    Public Function Device_write(address As Byte, start As UShort, ParamArray bytes() As Byte) As modbus_comms_output
        SyncLock Main_form().UserPort1.SelectedPort
            Return form.modbus_write(address, 16, start, CUShort(bytes.Length), bytes)
        End SyncLock
    End Function

    ''' <summary>The device's 64-bit general settings word (registers 21-24, big-endian).</summary>
    Public Function Settings_word() As ULong
        Return Device_registers(21, 4).Aggregate(0UL, Function(word, register) (word << 16) Or register)
    End Function

    Public Function Settings_bit(bit As Integer) As Boolean
        Return ((Settings_word() >> bit) And 1UL) = 1UL
    End Function

    ''' <summary>
    ''' Runs an action on the form's thread that is to end in a message box of the program's own:
    ''' waits for the box, closes it and returns its text (Nothing when no box came). Boxes that
    ''' follow before the action ends are closed too; their texts come one a line, in order.
    ''' </summary>
    Public Function Message_box_of(action As Action, Optional timeout_ms As Integer = 15000) As String
        Dim call_ As IAsyncResult = Main_form().BeginInvoke(action)
        Dim texts As New List(Of String)
        Dim closed As New HashSet(Of Form)
        Wait_until(Function()
                       For Each open_form As Form In Application.OpenForms
                           If open_form.GetType().Name = "MessageBoxForm" AndAlso closed.Add(open_form) Then
                               texts.Add(CStr(open_form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(open_form)))
                               open_form.Close()
                               Return False
                           End If
                       Next
                       Return call_.IsCompleted
                   End Function, timeout_ms)
        If Not call_.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("the form's thread did not come back")
        form.EndInvoke(call_)
        Return If(texts.Count = 0, Nothing, String.Join(vbLf, texts))
    End Function

End Module
