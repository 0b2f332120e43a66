' Supplies the form's file, thread-inspection and serial-timeout helpers. The open and save
' methods get a path from a file dialog or from the caller. They then read or write the file one
' byte per character, so only character codes 1 to 255 survive a round trip. Timing data goes
' through a stream opened once by file_IO_Open_file_io_stream_for_saving_timing_data and kept in
' form fields with an open flag; file_IO_stream_timing_data_write_data then appends line by line,
' so the open call must come first. The thread helpers turn Thread.ThreadState flag bits into a
' text report or a yes/no test. The timeout region counts missed replies against an 8-second timer
' held in form fields and, past a limit, switches the form to its disconnected display.
Option Explicit On
Imports System.IO
Imports System.Threading
Imports System.Drawing.Color

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form




#Region "File_ High_ level_ Input_ Output. "



    ''' <summary>
    ''' Shows an open dialog and returns the chosen path. CheckFileExists is False, so a name that
    ''' does not exist can come back, and file_IO_open_file_data_to_string checks File.Exists
    ''' itself.
    ''' </summary>
    Private Function file_IO_Open_get_open_filename_to_use() As String
        Dim error_occured As Boolean
        Dim open_file_dialog As New OpenFileDialog()
        ' Default result, so cancel, abort, any other dialog result and every exception path
        ' return an empty string.
        file_IO_Open_get_open_filename_to_use = ""
        Try
            With open_file_dialog
                .InitialDirectory = "C:\"
                .Title = zalbefen_langauge.openFileDialog1_Title
                .CheckFileExists = False
                .CheckPathExists = True
                .DefaultExt = "Zalbefen"
                .Filter = zalbefen_langauge.zalbefen_file_dialog_1 & "(*.Zalbefen)|*.Zalbefen"
                .FilterIndex = 2
                .RestoreDirectory = True
                Dim result As DialogResult = .ShowDialog

                If (result = DialogResult.OK) Then
                    file_IO_Open_get_open_filename_to_use = .FileName
                End If
                If (result = DialogResult.Cancel) Then
                    file_IO_Open_get_open_filename_to_use = ""
                    Exit Function
                End If

                If (result = DialogResult.Abort) Then
                    file_IO_Open_get_open_filename_to_use = ""
                    Exit Function

                End If
            End With


        Catch ex1 As System.AccessViolationException
            MsgBox(ex1.StackTrace.ToString)
            error_occured = True
        Catch ex As Exception
            MsgBox(ex.StackTrace.ToString)
            error_occured = True

        Finally
            ' Runs after either catch, so a failure gives two message boxes: first the stack
            ' trace, then this text.
            If error_occured Then MsgBox(zalbefen_langauge.comms_text_26)
        End Try

    End Function

    ''' <summary>
    ''' Writes text_block to a file named by file_IO_Save_get_save_filename_to_use. The text must be
    ''' non-empty and the name longer than six characters, otherwise only comms_text_27 is shown.
    ''' "C:\a.txt" (8 characters) passes; "a.txt" (5) does not.
    ''' </summary>
    Private Sub file_IO_save_data_to_file(text_block As String)
        Dim folder_path As String = ""
        Dim pos_s As Integer = 0
        Dim value As Integer = 0
        Dim file_stream As Stream
        Dim file_dialog_string As String = Nothing

        file_dialog_string = file_IO_Save_get_save_filename_to_use()
        If Len(text_block) > 0 And Len(file_dialog_string) > 6 Then
            Try
                ' Any existing file is removed first. FileMode.Create then opens a new empty one
                ' with FileShare.Read, so other readers may open it while it is written.
                If File.Exists(file_dialog_string) Then
                    File.Delete(file_dialog_string)
                End If
                ' Path.Combine with the empty folder_path leaves the dialog path unchanged.
                file_stream = File.Open(Path.Combine(folder_path, file_dialog_string), FileMode.Create, FileAccess.ReadWrite, FileShare.Read)
                Try
                    ' Each character becomes one byte: Asc gives its code, and only codes 1 to 255
                    ' are written, so a code of 0 or one outside a byte is skipped. "AB" writes 65
                    ' then 66.
                    For pos_s = 1 To Len(text_block)
                        value = Asc(Mid(text_block, pos_s, 1))
                        If value > 0 And value < 256 Then file_stream.WriteByte(CByte(value))
                    Next pos_s
                Catch ex As Exception
                    ' Closes the stream before rethrowing, so the outer handler shows the message
                    ' with the file already released.
                    file_stream.Close()
                    Throw
                End Try
                file_stream.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Else
            MsgBox(zalbefen_langauge.comms_text_27)
        End If

    End Sub

    ''' <summary>
    ''' Same byte-per-character write as file_IO_save_data_to_file, but with a caller-supplied path
    ''' and no dialog. The non-empty text and six-character minimum still apply, and a rejected call
    ''' shows comms_text_28.
    ''' </summary>
    Private Sub file_IO_save_data_to_file_using_filename(path_and_file_name As String, text_block As String)
        Dim folder_path As String = ""
        Dim pos_s As Integer = 0
        Dim value As Integer = 0
        Dim file_stream As Stream

        If Len(text_block) > 0 And Len(path_and_file_name) > 6 Then
            Try
                If File.Exists(path_and_file_name) Then
                    File.Delete(path_and_file_name)
                End If
                file_stream = File.Open(Path.Combine(folder_path, path_and_file_name), FileMode.Create, FileAccess.ReadWrite, FileShare.Read)
                Try
                    For pos_s = 1 To Len(text_block)
                        value = Asc(Mid(text_block, pos_s, 1))
                        If value > 0 And value < 256 Then file_stream.WriteByte(CByte(value))
                    Next pos_s
                Catch ex As Exception
                    file_stream.Close()
                    Throw
                End Try
                file_stream.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Else
            MsgBox(zalbefen_langauge.comms_text_28)
        End If

    End Sub


    ''' <summary>
    ''' Asks for a file through file_IO_Open_get_open_filename_to_use and returns its bytes as a
    ''' string, one character per byte via Chr. It returns "" on cancel, a wrong extension, a
    ''' missing file, or a file of 0 or 1 byte, and each of these except cancel shows a message
    ''' first.
    ''' </summary>
    Private Function file_IO_open_file_data_to_string() As String
        Dim text_block As String = ""
        Dim pos_s As Integer = 0
        Dim value As Integer = 0
        Dim file_size As Long = 0
        Dim file_stream As Stream = Nothing
        Dim file_dialog_string As String = Nothing
        Dim line_string As String = ""
        Dim n_byte As Integer = 0


        file_dialog_string = file_IO_Open_get_open_filename_to_use()
        If file_dialog_string <> "" Then
            Try
                ' Only the three spellings shown are accepted, and InStr matches anywhere in the
                ' path, so a folder or name containing ".zalbefen" also passes.
                If Not (InStr(file_dialog_string, ".Zalbefen") > 0 Or InStr(file_dialog_string, ".ZALBEFEN") > 0 Or InStr(file_dialog_string, ".zalbefen") > 0) Then
                    MsgBox(vbLf & zalbefen_langauge.comms_text_42 & vbLf & vbLf & zalbefen_langauge.comms_text_44 & vbLf)
                    ' A rejected name also hides the PN_FIle_IO panel and clears LB_FILE_IO_Dialog
                    ' before returning.
                    PN_FIle_IO.Visible = False
                    LB_FILE_IO_Dialog.Text = ""
                    Return ""
                End If
            Catch ex As Exception

            End Try


            ' The dialog does not insist the file exists, so existence is checked here before
            ' opening.
            If File.Exists(file_dialog_string) And Len(file_dialog_string) > 6 Then
                Try
                    ' FileShare.ReadWrite lets another writer keep the file open while it is read
                    ' here.
                    file_stream = File.Open(file_dialog_string, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    file_size = file_stream.Length()
                    If file_size > 1 Then
                        Try
                            ' One byte per pass until pos_s reaches the file length or ReadByte
                            ' returns -1 at end of stream. For a 3-byte file, passes 1, 2 and 3
                            ' each append a character, and the loop stops with pos_s at 3.
                            Do
                                pos_s = pos_s + 1
                                ' Once ReadByte has returned -1, n_byte stays negative and no
                                ' further read is made.
                                If n_byte > -1 Then n_byte = file_stream.ReadByte()
                                If n_byte > -1 And n_byte < 256 Then
                                    line_string &= Chr(n_byte)
                                End If
                            Loop Until pos_s >= CInt(file_size) Or n_byte < 0
                        Catch ex As Exception
                            file_stream.Close()
                        End Try
                    Else
                        MsgBox(zalbefen_langauge.comms_text_29)
                        line_string = ""
                    End If

                    file_stream.Close()
                    Return line_string
                Catch ex As Exception
                    ' Shows comms_text_30 with the exception text, then leaves the Try. The Return
                    ' below then gives back whatever characters were collected before the failure.
                    If file_stream IsNot Nothing Then file_stream.Close()
                    MsgBox(zalbefen_langauge.comms_text_30 & vbLf & ex.Message)
                    Exit Try
                End Try
            Else
                MsgBox(zalbefen_langauge.comms_text_30)
            End If
            Return line_string

        End If
        Return ""
    End Function

    ''' <summary>
    ''' Opens the timing-data stream, replacing any file at the chosen path, and sets
    ''' file_stream_timing_data_is_open. The stream stays open in form fields so later writes can
    ''' append across calls. A name of six characters or fewer only shows comms_text_31.
    ''' </summary>
    Private Sub file_IO_Open_file_io_stream_for_saving_timing_data()
        Dim folder_path As String = ""
        Dim pos_s As Integer = 0
        Dim value As Integer = 0
        file_stream_timing_data_filename = file_IO_Save_get_save_filename_to_use()

        If Len(file_stream_timing_data_filename) > 6 Then
            Try
                If File.Exists(file_stream_timing_data_filename) Then
                    File.Delete(file_stream_timing_data_filename)
                End If
                file_stream_timing_data = File.Open(Path.Combine(folder_path, file_stream_timing_data_filename), FileMode.Create, FileAccess.ReadWrite, FileShare.Read)
                Try
                    ' The flag is set only after File.Open succeeded, so a failed open leaves it
                    ' as it was.
                    file_stream_timing_data_is_open = True
                Catch ex As Exception
                    file_stream_timing_data.Close()
                End Try

            Catch ex As Exception
                If file_stream_timing_data IsNot Nothing Then file_stream_timing_data.Close()
                MsgBox(ex.Message)
            End Try
        Else
            MsgBox(zalbefen_langauge.comms_text_31)
        End If
    End Sub

    ''' <summary>
    ''' Appends one line, text_block plus a line feed, to the timing-data stream at one byte per
    ''' character. Nothing is written unless the file exists and the open flag is set, which needs a
    ''' prior call to file_IO_Open_file_io_stream_for_saving_timing_data.
    ''' </summary>
    Private Sub file_IO_stream_timing_data_write_data(text_block As String)
        Dim pos_s As Integer = 0
        Dim value As Integer = 0

        If File.Exists(file_stream_timing_data_filename) And file_stream_timing_data_is_open Then
            text_block &= vbLf
            Try
                For pos_s = 1 To Len(text_block)
                    value = Asc(Mid(text_block, pos_s, 1))
                    If value > 0 And value < 1024 Then file_stream_timing_data.WriteByte(CByte(value))
                Next pos_s
            Catch ex As Exception
                file_stream_timing_data.Close()

            End Try

        End If

    End Sub

#End Region


#Region "Thread_ utilities.  Check thread is defined and active or not. "
    ''' <summary>
    ''' True only when testcase is a BackgroundWorker with WorkerSupportsCancellation set; any other
    ''' object, including Nothing, fails the TypeOf check and gives False. The property is read
    ''' late-bound through Object.
    ''' </summary>
    Private Function thread_IsBackGroundWorkervalid(testcase As Object) As Boolean
        Dim valid As Boolean = False
        If TypeOf (testcase) Is System.ComponentModel.BackgroundWorker Then
            If testcase.WorkerSupportsCancellation Then valid = True

        End If
        thread_IsBackGroundWorkervalid = valid
        Exit Function
    End Function


    ''' <summary>
    ''' Builds a multi-line report of a thread's name, ManagedThreadId and ThreadState flags. For a
    ''' Nothing thread, the first two reads are caught and print blank fields. The ThreadState read
    ''' then ends the report with "Thread has not been initialised yet".
    ''' </summary>
    Private Function thread_Get_thread_state_report(thread As Thread) As String
        Dim result_string As String = ""
        Dim value As Integer = 0
        result_string &= "======================================================" & vbLf
        result_string &= "Thread status report" & vbLf
        result_string &= "======================================================" & vbLf
        Dim head_string As String = ""
        Try
            head_string &= "Name  : " & thread.Name & vbLf
        Catch ex As System.NullReferenceException
            head_string &= "Name  : " & vbLf
        End Try
        Try
            head_string &= "Thread Domain ID " & Str(thread.ManagedThreadId) & vbLf
        Catch ex As NullReferenceException
            head_string &= "Thread Domain ID " & vbLf
        End Try
        result_string &= head_string

        Try
            ' ThreadState is a bit-flag value. Running is 0, so it is tested by equality, and the
            ' other flags are peeled off from Aborted (256) down to StopRequested (1). A sleeping
            ' background thread has 32 + 4 = 36, which prints WaitSleepJoin and then Background.
            value = thread.ThreadState
            result_string &= "thread state value as integer : " & Str(value) & vbLf
            If value = ThreadState.Running Then result_string &= "ThreadState.Running" & vbLf
            If value > 255 Then
                result_string &= "ThreadState.Aborted" & vbLf
                value = value - 256
            End If
            If value > 127 Then
                result_string &= "ThreadState.AbortRequested" & vbLf
                value = value - 128
            End If
            If value > 63 Then
                result_string &= "ThreadState.Suspended" & vbLf
                value = value - 64
            End If
            If value > 31 Then
                result_string &= "ThreadState.WaitSleepJoin" & vbLf
                value = value - 32
            End If
            If value > 15 Then
                result_string &= "ThreadState.Stopped" & vbLf
                value = value - 16
            End If
            If value > 7 Then
                result_string &= "ThreadState.Unstarted" & vbLf
                value = value - 8
            End If
            If value > 3 Then
                result_string &= "ThreadState.Background" & vbLf
                value = value - 4
            End If
            If value > 1 Then
                result_string &= "ThreadState.SuspendRequested" & vbLf
                value = value - 2
            End If
            If value > 0 Then
                result_string &= "ThreadState.StopRequested" & vbLf
                value = value - 1
            End If

        Catch ex As System.NullReferenceException
            ' Returns early, without the closing rule line.
            result_string &= "Thread has not been initialised yet" & vbLf
            thread_Get_thread_state_report = result_string
            Exit Function
        Catch ex As System.SystemException
            result_string &= "Thread has not been initialised yet" & vbLf
            thread_Get_thread_state_report = result_string
            Exit Function

        End Try
        result_string &= "======================================================" & vbLf
        thread_Get_thread_state_report = result_string
        Exit Function
    End Function

    ''' <summary>
    ''' True when test_status matches one state taken from the thread: Running when the value is 0,
    ''' otherwise the highest set flag only, after which the function exits. For 36 (WaitSleepJoin +
    ''' Background), only threadstatus.WaitSleepJoin gives True, and Background gives False. A
    ''' Nothing thread matches only threadstatus.NotInitiated.
    ''' </summary>
    Private Function thread_test_thread_status(thread As Thread, test_status As threadstatus) As Boolean
        Dim result_string As String = ""
        Dim value As Integer = 0

        thread_test_thread_status = False
        Try
            ' These reads only touch the thread so that a Nothing reference raises
            ' NullReferenceException here; result_string is never returned.
            result_string &= "Name  : " & thread.Name & vbLf
            result_string &= "Thread Domain ID " & thread.ManagedThreadId & vbLf

        Catch ex As System.NullReferenceException
            If test_status = threadstatus.NotInitiated Then thread_test_thread_status = True
            Exit Function

        End Try
        Try
            value = CInt(thread.ThreadState)
            If value = ThreadState.Running Then
                If test_status = threadstatus.Running Then thread_test_thread_status = True
                Exit Function
            End If
            If value > 255 Then
                value = value - 256
                If test_status = threadstatus.Aborted Then thread_test_thread_status = True
                Exit Function
            End If
            If value > 127 Then
                value = value - 128
                If test_status = threadstatus.AbortRequested Then thread_test_thread_status = True
                Exit Function
            End If
            If value > 63 Then
                value = value - 128
                If test_status = threadstatus.Suspended Then thread_test_thread_status = True
                Exit Function
            End If
            If value > 31 Then
                value = value - 32
                If test_status = threadstatus.WaitSleepJoin Then thread_test_thread_status = True
                Exit Function
            End If
            If value > 15 Then
                value = value - 16
                If test_status = threadstatus.Stopped Then thread_test_thread_status = True


                Exit Function
            End If
            If value > 7 Then
                value = value - 8
                If test_status = threadstatus.Unstarted Then thread_test_thread_status = True


                Exit Function
            End If
            If value > 3 Then
                value = value - 4
                If test_status = threadstatus.Background Then thread_test_thread_status = True


                Exit Function
            End If
            If value > 1 Then
                value = value - 2
                If test_status = threadstatus.SuspendRequested Then thread_test_thread_status = True

                Exit Function
            End If
            If value > 0 Then
                value = value - 1
                If test_status = threadstatus.StopRequested Then thread_test_thread_status = True

                Exit Function
            End If

        Catch ex As System.NullReferenceException
            If test_status = threadstatus.NotInitiated Then thread_test_thread_status = True

            Exit Function
        Catch ex As System.SystemException
            thread_test_thread_status = False

            Exit Function
        End Try
        Return thread_test_thread_status
    End Function

    ''' <summary>
    ''' True when the thread's highest state flag is Aborted, AbortRequested, Stopped or
    ''' StopRequested. Or evaluates all four calls, so the state is read four times and can change
    ''' between reads.
    ''' </summary>
    Private Function thread_run_stop_test(thread As Thread) As Boolean
        thread_run_stop_test = False
        If thread_test_thread_status(thread, threadstatus.Aborted) Or thread_test_thread_status(thread, threadstatus.AbortRequested) Or thread_test_thread_status(thread, threadstatus.Stopped) Or thread_test_thread_status(thread, threadstatus.StopRequested) Then
            thread_run_stop_test = True
        End If
        Return thread_run_stop_test
    End Function
    ''' <summary>
    ''' Same highest-flag test, limited to Aborted and AbortRequested.
    ''' </summary>
    Private Function thread_abort_test(thread As Thread) As Boolean
        thread_abort_test = False
        If thread_test_thread_status(thread, threadstatus.Aborted) Or thread_test_thread_status(thread, threadstatus.AbortRequested) Then
            thread_abort_test = True
        End If
        Return thread_abort_test
    End Function
#End Region


#Region "SerialPort_1 RS422/485 Time_out detection. "

    ''' <summary>
    ''' Writes three brown lines to the debug output and shows a warning in the message bar in
    ''' RoyalBlue.
    ''' </summary>
    Public Sub Send_data_packet_no_com_port(rtbmonitor_debug As Boolean)
        debug_output(Brown, "NO COMM PORT Connected when trying to send bytes to Zalbefen Units ")
        debug_output(Brown, "Please connect up a Serial Comm port to the PC and correctly set up the  ")
        debug_output(Brown, "Zalbefen software so that it can see the Serial Com Port ")
        message_bar_warning(" No Communication device connected . Please connect ", RoyalBlue)

    End Sub

    ''' <summary>
    ''' Wraps TX_RX_comms_time_out_process in a delegate and runs it through the form's Invoke, so
    ''' the timer and counter are used on the UI thread even when the caller is another thread. Any
    ''' exception from Invoke or from the process itself is swallowed.
    ''' </summary>
    Public Sub TX_RX_comms_time_out()
        TX_RX_comms_time_out_1 = New TX_RX_comms_time_out_delegate(AddressOf TX_RX_comms_time_out_process)
        Try
            Invoke(TX_RX_comms_time_out_1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts the 8000 ms check timer if it is idle and raises Time_out_rs485_counter. The timer is
    ''' already enabled when the second If runs, so a first call adds 2 (0 to 2). A later call while
    ''' the timer still runs adds 1 (2 to 3), which passes the limit of 2 and triggers the close.
    ''' </summary>
    Public Sub TX_RX_comms_time_out_process()
        If Not TX_RX_comms_time_out_check_timer.Enabled Then
            TX_RX_comms_time_out_check_timer.Interval = 8000
            TX_RX_comms_time_out_check_timer.Start()
            Time_out_rs485_counter = Time_out_rs485_counter + 1
        End If
        If TX_RX_comms_time_out_check_timer.Enabled Then Time_out_rs485_counter = Time_out_rs485_counter + 1
        If (Time_out_rs485_counter > 2) Then TX_RX_comms_close_communication_due_to_timeout()
    End Sub
    ''' <summary>
    ''' Stops the check timer if it is running. It then closes once the counter is above 1, which a
    ''' single earlier TX_RX_comms_time_out_process call is enough to reach, since that call lifts
    ''' the counter from 0 to 2.
    ''' </summary>
    Public Sub TX_RX_comms_time_out_check()
        If TX_RX_comms_time_out_check_timer.Enabled Then
            TX_RX_comms_time_out_check_timer.Stop()
            TX_RX_comms_time_out_check_timer.Enabled = False
        End If
        If (Time_out_rs485_counter > 1) Then TX_RX_comms_close_communication_due_to_timeout()
    End Sub

    ''' <summary>
    ''' Moves the form to its disconnected display. The menu change and message box come only while
    ''' the port exists and is open and TX_RX_comms_time_out_trip is still False. The flag is then
    ''' set and nothing here clears it, so later timeouts skip the box, while
    ''' display_closed_reconnect runs in both branches.
    ''' </summary>
    Public Sub TX_RX_comms_close_communication_due_to_timeout()
        Dim selectedcomport_is_open As Boolean = False

        If (ComPorts.comPortExists And UserPort1.SelectedPort.IsOpen) Then
            If Not TX_RX_comms_time_out_trip Then
                TX_RX_comms_time_out_trip = True

                menu_display_when_not_connected()
                MsgBox(zalbefen_langauge.comms_text_19a & vbLf & zalbefen_langauge.comms_text_19b & vbLf & zalbefen_langauge.comms_text_19c)

            End If
            display_closed_reconnect()

        Else
            display_closed_reconnect()
        End If
        ' Resets the counter so the next timeout cycle starts from zero.
        Time_out_rs485_counter = 0
    End Sub
#End Region

End Class
