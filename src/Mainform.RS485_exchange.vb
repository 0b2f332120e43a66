' Sends one MODBUS request frame over the form's selected serial port and collects the reply as an
' RS485_SendReceiveResult. The result's flags say whether the transmit failed, the reply timed
' out, a general error occurred or the full expected length arrived. The main function waits the
' inter-frame delay and reopens the port when needed. It then locks the port object while it
' writes, polls BytesToRead against a stopwatch and copies the reply bytes into an array. Failures
' either build a result through the error helper or keep the pessimistic result made at entry, and
' caught exceptions also close the port and call TX_RX_comms_time_out; the other members close the
' port with or without a warning, marshal work onto the UI thread, dump received packets as hex
' and reset the MODBUS counters before they reach the ULong limit.
Option Explicit On
Imports System
Imports System.Diagnostics.Debug
Imports System.Drawing
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Windows.Forms
Imports GartaLio.String_functions

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A reply is judged complete as soon as BytesToRead reaches number_of_bytes_to_read, and
    ''' RX_TX_time_out_in_milliseconds bounds the wait with a 4 ms margin. A normal reply returns
    ''' RX_buffer_bytes holding everything that was read and RX_buffer_upper_index as its last
    ''' index. Readers must therefore use the upper index rather than the requested length, since
    ''' more or fewer bytes than requested can come back.
    ''' </summary>
    Public Function RS485_Write_read_MODBUS(bytes_to_write() As Byte, number_of_bytes_to_write As Integer, number_of_bytes_to_read As Integer, RX_TX_time_out_in_milliseconds As Integer) As RS485_SendReceiveResult

        ' Function returns : a class containing 
        '.Number_of_RX_bytes = RX_byte_counter
        ' .RX_bytes_buffer = returned RX bytes buffer
        ' .RX_bytes_read: RX Byte


        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '  Return and send bytes status: Could not open port -  No error / time out or general expection fault 
        '   RX_time_out = True for nothing returned
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Dim time_out_counter As Integer = 0
        Dim i As Integer = 0
        Dim temp_RX_byte As Integer = 0
        Dim RX_byte_counter As Integer = 0
        Dim rx_bytes_read() As Byte
        Dim rx_last_byte_index As Integer = 0
        ' Timing starts only after the write, so the inter-frame sleep and any wait for the lock
        ' are not counted against the timeout; run_time_milliseconds converts its tick count for
        ' the logs and for one stored read time.
        Dim comms_stopwatch As New Stopwatch
        Dim debug_local_mode As Boolean = False
        Dim debug_text As String = ""
        ' monitor_port_error_code and debug_local_mode are local switches set False at entry, so
        ' every block they guard, including message boxes and hex dumps, is skipped unless these
        ' initial values are changed.
        Dim monitor_port_error_code As Boolean
        Dim exit_due_to_port_closed As Boolean

        ' Assume error detection

        Dim stop_waiting As Boolean = False
        exit_due_to_port_closed = False
        monitor_port_error_code = False
        ' The entry result is pessimistic; it is what the final Return hands back when the port
        ' cannot be opened and no later branch replaces it.
        RS485_Write_read_MODBUS = New RS485_SendReceiveResult(number_of_bytes_to_read)

        ' Each flag is preset to the failure case, so any path that returns this object without a
        ' completed write and read reports failure.
        RS485_Write_read_MODBUS.TX_failure = True
        RS485_Write_read_MODBUS.RX_time_out = True
        RS485_Write_read_MODBUS.exit_due_to_general_error = False
        RS485_Write_read_MODBUS.RX_buffer_upper_index = 0
        RS485_Write_read_MODBUS.RX_data_received_full_length = False


        If monitor_port_error_code = True And debug_local_mode = True Then
            debug_text = debug_text + "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
        End If


        ' A mismatch only raises a message box, which blocks the calling thread until dismissed,
        ' and the call then carries on; the write always sends bytes_to_write.Length bytes, never
        ' number_of_bytes_to_write.
        If (bytes_to_write.Length <> number_of_bytes_to_write) Then
            debug_text = " Warning COMMS error" & vbLf & vbLf
            debug_text = debug_text + " Number of bytes to write : " & Str(number_of_bytes_to_write) & " Bytes in array to write : " & Str(bytes_to_write.Length) + vbLf
            MsgBox(debug_text)
        End If


        ' The pause runs on every call before the lock is taken, keeping a quiet gap on the bus
        ' between the previous exchange and this frame as MODBUS framing requires.
        Thread.Sleep(MODBUS_delay_between_two_modbus_commmunication_frame_sequences)

        Try

            ' Check to see if comm port disconnected or changed 
            'e.g. MODBUS communciation routine is not running
            ' or if this instance of RS485 function call is running for the current selected port
            If Not UserPort1.SelectedPort Is Nothing Then
                ' A closed port, or one flagged as changed, is reopened here and PortOpen records
                ' what OpenComPort returns; when SelectedPort is Nothing this step is skipped.
                If (UserPort1.SelectedPort.IsOpen = False) Or (UserPort1.PortChanged = True) Then
                    UserPort1.PortOpen = UserPort1.OpenComPort()
                End If
            End If

            ' The port state is tested again after any reopen attempt. If SelectedPort is Nothing
            ' the property access throws, and the final general Catch turns that into a
            ' general-error result. A port that is still closed, or still flagged as changed, goes
            ' to the Else branch, which discards input and closes the port.
            If UserPort1.SelectedPort.IsOpen = True And UserPort1.PortChanged = False Then
                ' Locking the port object keeps one write and its reply read together, so another
                ' caller locking the same object cannot send its frame or consume these reply
                ' bytes in between; Exit Try and Return inside the block release the lock.
                SyncLock UserPort1.SelectedPort
                    'Write check to perform that flags are not set for current port closure or
                    'check if com port instance available for current selected port - using selected port variable
                    'if not then the selected port has been closed

                    If UserPort1.SelectedPort.IsOpen = True Then
                        ' The whole array goes out in one call, and TX_failure is cleared only
                        ' once Write returns without an exception.
                        UserPort1.SelectedPort.Write(bytes_to_write, 0, bytes_to_write.Length) 'Write different text depending on selection made
                        RS485_Write_read_MODBUS.TX_failure = False

                    Else
                        ' If the port closed between the earlier check and taking the lock,
                        ' nothing is sent and TX_failure stays True; the wait loop then sees the
                        ' closed port on its first pass and leaves through its error path.
                        If monitor_port_error_code = True Then
                            MsgBox("TX Failure : Com Port closed")
                        End If

                        RS485_Write_read_MODBUS.TX_failure = True
                    End If

                    ' Reset before Start makes the elapsed count begin at zero for this exchange.
                    comms_stopwatch.Reset()
                    comms_stopwatch.Start()
                    stop_waiting = False

                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

                    'check if RX buffer contains the minimum expected number of bytes 

                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    'wait until serial receive buffer has the required number of expected bytes
                    'with time out counter

                    If debug_local_mode = True And monitor_port_error_code = True Then
                        debug_text += "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                        debug_text += "Function RS485_Write_read_Modbus : Byte Written string  "
                        For i = 0 To bytes_to_write.Length - 1
                            debug_text += Hex(bytes_to_write(i)) & "h "
                        Next
                        debug_text += vbLf & "Time stamp " & run_time_milliseconds(comms_stopwatch.ElapsedTicks) & " milliseconds" & vbLf

                        debug_text += "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                        debug_output_forced(debug_text)
                        debug_text = ""
                    End If

                    ' The loop polls continuously without sleeping, re-reading the elapsed time
                    ' and the port state on every pass. It ends on enough bytes, on the timeout,
                    ' or as soon as the port disappears, closes or is flagged as changed.
                    Do

                        time_out_counter = comms_stopwatch.ElapsedMilliseconds

                        ' All three conditions must hold to keep waiting; comPortExists and
                        ' PortChanged are shared state that other code on the form can change
                        ' while this thread waits.
                        If ComPorts.comPortExists = True And UserPort1.SelectedPort.IsOpen = True And UserPort1.PortChanged = False Then
                            ' The loop stops waiting once enough bytes arrived or time ran out.
                            ' With a 100 ms timeout the loop ends once ElapsedMilliseconds reaches 97.
                            If UserPort1.SelectedPort.BytesToRead >= number_of_bytes_to_read _
                                    Or time_out_counter > RX_TX_time_out_in_milliseconds - 4 Then
                                stop_waiting = True
                            Else
                                stop_waiting = False
                            End If
                        Else
                            ' Only the message text differs between a port lost after the timeout
                            ' had passed and one lost earlier; both take the same exit.
                            If time_out_counter > RX_TX_time_out_in_milliseconds - 4 Then
                                debug_text = " RS485 Write Read modbus Time Out Error : " + vbLf +
                                             " Waiting for RX buffer to fill up MK1 :" + vbLf +
                                             " Flag Status : " + vbLf +
                                             "Comport Exists : " & Str(ComPorts.comPortExists) & vbLf +
                                             " COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf +
                                             " COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf +
                                              " Time out counter = " & Str(time_out_counter) & "ms" +
                                             " Exceeded time value of " + Str(RX_TX_time_out_in_milliseconds - 5) + "ms"
                            Else
                                debug_text = " RS485 Write Read Error : " + vbLf +
                                               " Waiting for RX buffer to fill up :" + vbLf +
                                               " Flag Status : " & vbLf +
                                               "Comport Exists : " & Str(ComPorts.comPortExists) & vbLf +
                                               " COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf +
                                               " COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf
                            End If
                            ' This exit reports TX_failure and RX_time_out both True; Exit Try
                            ' releases the lock and jumps straight to the final Return, skipping
                            ' the completion log.
                            TX_RX_comms_time_out()
                            RS485_Write_read_MODBUS = RS485_Write_read_MODBUS_report_Error(True, True, False, False)
                            Exit Try
                        End If


                    Loop While stop_waiting = False

                    ' After a timeout, exactly five waiting bytes are treated as a MODBUS
                    ' exception reply, which in RTU form is the address, the function code with
                    ' its high bit set, the exception code and two CRC bytes. For example, a
                    ' request expecting an 8-byte reply gets a 5-byte exception instead.
                    ' BytesToRead never reaches 8, the loop runs to the timeout, and this branch
                    ' returns those five bytes with RX_time_out False.
                    If time_out_counter > RX_TX_time_out_in_milliseconds - 4 Then

                        ' Covers the time out exception 
                        If UserPort1.SelectedPort.BytesToRead = 5 And UserPort1.SelectedPort.IsOpen = True Then

                            'Get bug out size from serial buffer
                            rx_last_byte_index = UserPort1.SelectedPort.BytesToRead - 1
                            'Redimension byte array to bug out size from serial buffer
                            ReDim rx_bytes_read(rx_last_byte_index)

                            ' Bytes are copied one ReadByte at a time until the driver buffer is
                            ' empty; the Do form reads at least once, and the count of five
                            ' guarantees a byte is there.
                            Do

                                rx_bytes_read(RX_byte_counter) = _
                                CByte(UserPort1.SelectedPort.ReadByte)

                                RX_byte_counter = RX_byte_counter + 1

                            Loop Until (UserPort1.SelectedPort.BytesToRead = 0)

                            ' The fresh result clears every error flag so callers receive the
                            ' exception frame rather than a bare timeout, and its upper index
                            ' becomes 4, the last of the five bytes.
                            RS485_Write_read_MODBUS = New RS485_SendReceiveResult(rx_last_byte_index)
                            exit_due_to_port_closed = False

                            RS485_Write_read_MODBUS.TX_failure = False
                            RS485_Write_read_MODBUS.RX_time_out = False
                            RS485_Write_read_MODBUS.exit_due_to_general_error = False
                            ' Readers loop 0 To RX_buffer_upper_index to cover every byte.
                            RS485_Write_read_MODBUS.RX_buffer_upper_index = rx_last_byte_index
                            ' Full length is True here only when the caller asked for exactly five
                            ' bytes: 5 = 4 + 1.
                            If number_of_bytes_to_read = rx_last_byte_index + 1 Then
                                RS485_Write_read_MODBUS.RX_data_received_full_length = True
                            Else
                                RS485_Write_read_MODBUS.RX_data_received_full_length = False
                            End If
                            RS485_Write_read_MODBUS.RX_buffer_bytes = rx_bytes_read
                            ' When rx_diagnostic_data_save is set, the packet is also dumped as
                            ' hex to Trace and appended to rx_coms_test_buffer.
                            If rx_diagnostic_data_save Then process_RX_buffer_byte(RS485_Write_read_MODBUS) ' the Debug RX packets record function
                            ' This branch stores the read time from the stopwatch ticks at this
                            ' moment, while the normal path stores the integer millisecond count
                            ' from the last poll.
                            RS485_Write_read_MODBUS.RX_read_time_in_milliseconds = run_time_milliseconds(comms_stopwatch.ElapsedTicks)
                            If monitor_port_error_code = True Then
                                debug_text = "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                                debug_text += "Function RS485_Write_read_modbus : " & vbLf +
                                        " Waiting for RX buffer to fill up flag MK2 :" + vbLf +
                                        " Flag Status : " +
                                        "Comport Exists : " & Str(ComPorts.comPortExists) & vbLf +
                                        " COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf +
                                        " COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf +
                                        " Time out counter = " & run_time_milliseconds(comms_stopwatch.ElapsedTicks) & "ms" & vbLf +
                                        " Time out period exceed waiting due to modbus error " & vbLf
                                ' The dump reads indexes 0 to 4, so it needs an upper index of at
                                ' least 4; byte 1 is the function code field, which the log labels
                                ' as the error code.
                                If RS485_Write_read_MODBUS.RX_buffer_upper_index >= 4 Then
                                    debug_text += "Modbus error code reported " & Hex(RS485_Write_read_MODBUS.RX_buffer_bytes(1)) & "h " & vbLf
                                    debug_text += "Modbus return error packet " & Hex(RS485_Write_read_MODBUS.RX_buffer_bytes(0)) & "h "
                                    debug_text += Hex(RS485_Write_read_MODBUS.RX_buffer_bytes(1)) & "h " & Hex(RS485_Write_read_MODBUS.RX_buffer_bytes(2)) & "h "
                                    debug_text += Hex(RS485_Write_read_MODBUS.RX_buffer_bytes(3)) & "h " & Hex(RS485_Write_read_MODBUS.RX_buffer_bytes(4)) & "h " & vbLf
                                End If

                                debug_text += "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                                debug_output_forced(debug_text)
                                debug_text = ""
                            End If

                            ' Returning from inside the SyncLock releases the lock on the way out.
                            Return RS485_Write_read_MODBUS
                        Else
                            ' Any other byte count at timeout, a partial or late reply, is
                            ' dropped so that it cannot mix into the next reply, and the call
                            ' reports an RX timeout.
                            UserPort1.SelectedPort.DiscardInBuffer()
                            Return RS485_Write_read_MODBUS_report_Error(False, True, False, False)
                        End If

                        If monitor_port_error_code = True Then
                            debug_text = "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                            debug_text += "Function RS485_Write_read_modbus : " & vbLf +
                                    " Waiting for RX buffer to fill up flag MK3 :" + vbLf +
                                    " Flag Status : " +
                                    "Comport Exists : " & Str(ComPorts.comPortExists) & vbLf +
                                    " COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf +
                                    " COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf +
                                    " Time out counter = " & run_time_milliseconds(comms_stopwatch.ElapsedTicks) & "ms" & vbLf +
                                    " Time out period exceed waiting for RX buffer to fill " & vbLf

                            debug_text += "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                            debug_output_forced(debug_text)
                            debug_text = ""
                        End If
                    End If

                    If monitor_port_error_code = True And debug_local_mode = True _
                        And exit_due_to_port_closed = False Then
                        debug_text = "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                        debug_text += " Function RS485_Write_read_modbus : RX buffer full : Buffer=" & Str(UserPort1.SelectedPort.BytesToRead) & vbLf
                        debug_text += " Time stamp" & run_time_milliseconds(comms_stopwatch.ElapsedTicks) & " milliseconds" & vbLf
                        debug_text += "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                        debug_text = ""
                        debug_output_forced(debug_text)
                    End If

                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    'Code to read RX bytes from serial port object is deemed complete : continue
                    'Check for a port that is still open and not changed
                    'if not exit
                    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    'Grab extra vaibles from waiting serial port rx buffer
                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    '
                    If UserPort1.SelectedPort.IsOpen = True And exit_due_to_port_closed = False And exit_due_to_port_closed = False Then
                        If UserPort1.SelectedPort.IsOpen = True Then
                            ' This branch runs when the loop ended on the byte count with time to
                            ' spare, for example with 8 bytes present at 20 ms of a 100 ms
                            ' timeout, since 20 is below 96.
                            If time_out_counter < RX_TX_time_out_in_milliseconds - 4 And UserPort1.SelectedPort.IsOpen = True _
                                    And UserPort1.PortChanged = False Then

                                ' The main error testing classes are initialised first with Error case or general fault condition pre set

                                RS485_Write_read_MODBUS = New RS485_SendReceiveResult(7)

                                'Get bytes into return buffer.
                                rx_last_byte_index = UserPort1.SelectedPort.BytesToRead - 1
                                ' The array is sized from the BytesToRead value read just before,
                                ' so for 8 waiting bytes it spans indexes 0 to 7.
                                ReDim rx_bytes_read(rx_last_byte_index)

                                ' Reading continues until the driver reports no bytes left, so a
                                ' reply longer than requested is copied whole rather than cut at
                                ' number_of_bytes_to_read.
                                Do
                                    rx_bytes_read(RX_byte_counter) = _
                                            CByte(UserPort1.SelectedPort.ReadByte)
                                    RX_byte_counter = RX_byte_counter + 1
                                Loop Until (UserPort1.SelectedPort.BytesToRead = 0)

                                If monitor_port_error_code = True And debug_local_mode = True Then
                                    debug_text += "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf

                                    debug_text += "Function RS485_Write_read_Modbus : Bytes read string  "
                                    For i = 0 To rx_bytes_read.Length - 1
                                        debug_text += Hex(rx_bytes_read(i)) & "h "
                                    Next

                                    debug_text += vbLf & " Time stamp " & run_time_milliseconds(comms_stopwatch.ElapsedTicks) & " milliseconds" & vbLf
                                    debug_text += " RX Serial buffer length" & Str(rx_last_byte_index + 1) & " Rx output buffer length " & Str(rx_bytes_read.Length) & vbLf
                                    debug_text += "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                                    debug_output_forced(debug_text)
                                End If

                                ' Anything that arrives after the copy loop is dropped, so late
                                ' bytes of this reply cannot be read as the start of the next one.
                                UserPort1.SelectedPort.DiscardInBuffer()

                                ' A single received byte gives rx_last_byte_index 0, so the result
                                ' made above is kept and RX_time_out is set below.
                                If rx_last_byte_index > 0 Then
                                    'reset error class if anything got returned - i.e no error

                                    RS485_Write_read_MODBUS = New RS485_SendReceiveResult(rx_last_byte_index)

                                    ' A reply of two or more bytes replaces the placeholder with a
                                    ' result whose error flags are all False and whose buffer is
                                    ' the array just filled.
                                    RS485_Write_read_MODBUS.TX_failure = False
                                    RS485_Write_read_MODBUS.RX_time_out = False
                                    RS485_Write_read_MODBUS.exit_due_to_general_error = False
                                    RS485_Write_read_MODBUS.RX_buffer_upper_index = rx_last_byte_index
                                    ' With 8 bytes requested and 8 read, the last index is 7 and 8
                                    ' = 7 + 1 sets full length True; 10 bytes read would give
                                    ' index 9 and leave it False.
                                    If number_of_bytes_to_read = rx_last_byte_index + 1 Then
                                        RS485_Write_read_MODBUS.RX_data_received_full_length = True
                                    Else
                                        RS485_Write_read_MODBUS.RX_data_received_full_length = False
                                    End If
                                    RS485_Write_read_MODBUS.RX_buffer_bytes = rx_bytes_read
                                    If rx_diagnostic_data_save Then process_RX_buffer_byte(RS485_Write_read_MODBUS) ' the Debug RX packets record function

                                End If

                                ' time_out_counter is the millisecond count from the last poll of
                                ' the wait loop, not the time after the copy finished.
                                RS485_Write_read_MODBUS.RX_read_time_in_milliseconds = time_out_counter

                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                'If the time out has been exceeded or no bytes returned
                                'return error flag
                                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                '
                                'RX_Time_out = True means no bytes read

                                If time_out_counter > RX_TX_time_out_in_milliseconds Or rx_last_byte_index < 1 Then
                                    ' RX_time_out is forced True when zero or one byte was copied;
                                    ' such a result keeps the placeholder built before the copy,
                                    ' so the byte is not handed back.
                                    RS485_Write_read_MODBUS.RX_time_out = True
                                    '         the RX_Time_out may also be caused due to RX buffer has stuff in it but not enough 
                                    If monitor_port_error_code = True Then
                                        debug_text = "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                                        debug_text += "RX_Time_out = true  : Error Condition Report  " & vbLf

                                        If time_out_counter > RX_TX_time_out_in_milliseconds Then
                                            debug_text += " Time out reason : Time Count exceed threshold of  " & Str(RX_TX_time_out_in_milliseconds) & "mS" & vbLf
                                        End If
                                        If rx_last_byte_index < 1 Then
                                            debug_text += " Time out reason : RX buffer return empty : Error Detected " & vbLf
                                        End If
                                        debug_text += "***x* Number bytes in RX Buffer size in bytes to read :: " & Str(rx_last_byte_index + 1) & vbLf
                                        debug_text += " Rx buffer contents :  "
                                        For i = 0 To rx_bytes_read.Length
                                            debug_text += Hex(rx_bytes_read(i)) & "h "
                                        Next
                                        debug_text += vbLf
                                        debug_text += "***x* It took : " & Str(time_out_counter) & " milliseconds to read these bytes. :: Time stamp " + TimeString + vbLf

                                        debug_text += "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
                                        debug_text += "SS02 connected check failed, sending status request message to SS02  " & vbLf

                                        debug_output_forced("Function RS485_Write_read : " & vbLf & debug_text)

                                    End If
                                Else
                                    ' Otherwise the reply stands and the result reports no
                                    ' timeout.
                                    RS485_Write_read_MODBUS.RX_time_out = False

                                End If
                            End If
                        End If
                    Else
                        If monitor_port_error_code = True Then

                            debug_text = ""
                            debug_text += "Function RS485_Write_read_MODBUS  :  Comport disconnected fault " & vbLf

                            debug_text += "COM Port : none " & vbLf
                            debug_text += "Flag Status : Comport Exists Y/N  : " & Str(ComPorts.comPortExists) & vbLf
                            debug_text += "COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf
                            debug_text += "COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf
                            debug_text += " Time out counter = " & Str(time_out_counter) & "ms" & vbLf
                            debug_output_forced(debug_text)
                        End If
                        comms_stopwatch.Stop()
                        ' The disconnected result sets TX_failure and exit_due_to_general_error
                        ' True with RX_time_out False, which callers can tell apart from a plain
                        ' timeout.
                        RS485_Write_read_MODBUS = RS485_Write_read_MODBUS_report_Error(True, False, True, False)
                        'exit if no port selected
                        Exit Try
                        '
                    End If
                End SyncLock
            Else

                ' When the port could not be opened or stays flagged as changed, pending input is
                ' dropped and the port is closed through close_comm_port, which may warn the user;
                ' the call then returns the entry result with TX_failure and RX_time_out True.
                If UserPort1.SelectedPort.IsOpen Then UserPort1.SelectedPort.DiscardInBuffer()
                close_comm_port()

            End If
            If monitor_port_error_code = True And debug_local_mode = True Then
                debug_output_forced("~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~")
                debug_output_forced("Function RS485_Write_read_modbus  :  " & "RX Complete : " & run_time_milliseconds(comms_stopwatch.ElapsedTicks) & "milliseconds")
                debug_output_forced("Number of bytes read : " & Str(rx_last_byte_index - 4))
                debug_output_forced("~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~")
            End If
        Catch ex As InvalidOperationException
            ' Every Catch follows the same order: log when the local flag allows, close the port,
            ' call TX_RX_comms_time_out, then return a result with only exit_due_to_general_error
            ' True. Because close_comm_port runs first, its warning decision sees
            ' TX_RX_comms_time_out_trip as it stood before this call.
            RS485_Write_read_Modbus_report_exception_error(monitor_port_error_code, "System.InvalidOperationException ", ex)
            close_comm_port()
            TX_RX_comms_time_out()
            Return RS485_Write_read_MODBUS_report_Error(False, False, True, False)
        Catch ex As TimeoutException
            RS485_Write_read_Modbus_report_exception_error(monitor_port_error_code, " System.TimeoutException ", ex)
            close_comm_port()
            TX_RX_comms_time_out()
            Return RS485_Write_read_MODBUS_report_Error(False, False, True, False)
        Catch ex As IOException
            ' Pending byte counts are logged before both buffers are discarded, because after the
            ' discard they read zero.
            ' A port already closed (the device unplugged) has no counts or buffers to discard.
            debug_output_forced("Read/Write IO Error : Write packet being processed : " + String_functions.Rx_Buffer_Bytes_to_HexPacket(bytes_to_write))
            If UserPort1.SelectedPort.IsOpen Then
                debug_output_forced("*^* Number bytes in  RX Buffer :: " & Str(UserPort1.SelectedPort.BytesToRead))
                debug_output_forced("*^* Number bytes in  TX Buffer :: " & Str(UserPort1.SelectedPort.BytesToWrite))
            End If
            RS485_Write_read_Modbus_report_exception_error(monitor_port_error_code, "System.IO.IOException", ex)
            ' Both Discard calls are guarded by IsOpen because SerialPort throws
            ' InvalidOperationException when discarding on a closed port.
            If UserPort1.SelectedPort.IsOpen Then
                UserPort1.SelectedPort.DiscardInBuffer()
                UserPort1.SelectedPort.DiscardOutBuffer()
            End If
            close_comm_port()
            TX_RX_comms_time_out()
            Return RS485_Write_read_MODBUS_report_Error(False, False, True, False)
        Catch ex As UnauthorizedAccessException
            RS485_Write_read_Modbus_report_exception_error(monitor_port_error_code, "System.UnauthorizedAccessException ", ex)
            close_comm_port()
            TX_RX_comms_time_out()
            Return RS485_Write_read_MODBUS_report_Error(False, False, True, False)
        Catch ex As Exception
            RS485_Write_read_Modbus_report_exception_error(monitor_port_error_code, "System.Exception ", ex)
            close_comm_port()
            TX_RX_comms_time_out()
            Return RS485_Write_read_MODBUS_report_Error(False, False, True, False)
        End Try
        Return RS485_Write_read_MODBUS

    End Function

    ''' <summary>
    ''' The flag passed in is the caller's monitor_port_error_code, so nothing is logged unless that
    ''' switch is on. When it is on, the text records the given exception type name, the port flags,
    ''' the exception message and the name of the method that threw.
    ''' </summary>
    Private Sub RS485_Write_read_Modbus_report_exception_error(debug_local_mode As Boolean, exception_name As String, ex As Exception)
        Dim debug_text As String = ""
        If debug_local_mode = True Then
            debug_text = debug_text & "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
            debug_text = debug_text & "Function RS485_Write_read_MODBUS  : Caught error " & vbLf
            debug_text = debug_text & "COM Port : " & exception_name & vbLf
            debug_text = debug_text & "Flag Status : " + "Comport Exists : " & Str(ComPorts.comPortExists) & vbLf
            debug_text = debug_text & "COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf
            debug_text = debug_text & "COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf
            debug_text = debug_text & "Reported windows error:  " & ex.Message & "  Problem Sub or function :" + ex.TargetSite.Name & vbLf
            debug_text = debug_text & "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
            debug_output_forced(debug_text)
        End If
    End Sub

    ''' <summary>
    ''' Builds the same port flag snapshot without exception details and writes it only when the
    ''' passed flag is True.
    ''' </summary>
    Private Sub RS485_Write_read_Modbus_report_status(debug_local_mode As Boolean, exception_name As String)
        Dim debug_text As String = ""
        If debug_local_mode = True Then
            debug_text = debug_text & "Function RS485_Write_read_MODBUS  : Status Report " & vbLf
            debug_text = debug_text & "COM Port : " & exception_name & " :  Flag Status :" & vbLf
            debug_text = debug_text & "Flag Status : " + "Comport Exists : " & Str(ComPorts.comPortExists) & vbLf
            debug_text = debug_text & "COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf
            debug_text = debug_text & "COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf
            debug_output_forced(debug_text)
        End If

    End Sub

    ''' <summary>
    ''' Builds a failure result with RX_buffer_upper_index 0 and RX_buffer_bytes Nothing, so callers must
    ''' check the flags before touching the buffer.
    ''' </summary>
    Private Function RS485_Write_read_MODBUS_report_Error(TX_failure As Boolean, RX_time_out As Boolean, exit_due_to_general_error As Boolean,
                                                          RX_data_received_full_length As Boolean) As RS485_SendReceiveResult
        ' The four arguments are copied straight into the flags. The main function passes (True,
        ' True, False, False) when the port is lost mid-wait, (False, True, False, False) for a
        ' timeout, (True, False, True, False) for a port closed after the wait and (False, False,
        ' True, False) for caught exceptions, so none of its error results reports full length.
        Dim return_message = New RS485_SendReceiveResult(7)
        With return_message
            .TX_failure = TX_failure
            .RX_time_out = RX_time_out
            .exit_due_to_general_error = exit_due_to_general_error
            .RX_buffer_upper_index = 0
            .RX_data_received_full_length = RX_data_received_full_length
            .RX_buffer_bytes = Nothing
        End With
        Return return_message


    End Function

    ''' <summary>
    ''' The signature matches the SerialPort.ErrorReceived event. Each listed SerialError value is
    ''' written to the debug output in brown, while any other value, including the Case 3 arm,
    ''' writes nothing and changes no exchange state.
    ''' </summary>
    Public Sub ErrorReceived(sender As Object, e As SerialErrorReceivedEventArgs)
        ' could report this direct to the UI eror section
        ' The loss of comms error is not a function of a specific serial port but a generalised event
        '
        Select Case e.EventType
            Case SerialError.Frame
                debug_output(Color.Brown, " Comms module system error : Framing error.")
            Case SerialError.Overrun
                debug_output(Color.Brown, " Comms module system error : Character buffer overrun.")
            Case SerialError.RXOver
                debug_output(Color.Brown, " Comms module system error : Input buffer overflow.")
            Case SerialError.RXParity
                debug_output(Color.Brown, " Comms module system error : Parity error.")
            Case SerialError.TXFull
                debug_output(Color.Brown, " Comms module system error : Output buffer full.")
            Case 3

        End Select

    End Sub

    ''' <summary>
    ''' Closes the selected port if it exists and is open. It then resets the connect menu text,
    ''' redraws the settings and switches the menu to its disconnected layout whether or not a port
    ''' was actually closed.
    ''' </summary>
    Public Sub close_comm_port()
        Trace.WriteLine("mainform: close_comm_port:start")
        Dim show_closed_warning As Boolean = False

        ' AndAlso keeps SelectedPort.IsOpen from being read when no port exists.
        If ComPorts.comPortExists = True AndAlso UserPort1.SelectedPort.IsOpen = True Then
            'if check if com port was open

            If selectedPortState = zalbefen_langauge.selectedPortState_open Then show_closed_warning = True
            UserPort1.SelectedPort.DiscardInBuffer()
            UserPort1.CloseComPort(UserPort1.SelectedPort)
        End If

        MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextOpenPort
        ' Each DoEvents lets the form repaint and lets other queued UI events run between steps,
        ' since this runs on the UI thread.
        Application.DoEvents()
        UI_DisplayCurrentSettings()
        Application.DoEvents()

        ' The message box appears only when a port was actually closed while selectedPortState
        ' said open and no comms timeout trip is set, so closes driven by a timeout stay silent.
        If show_closed_warning = True And TX_RX_comms_time_out_trip = False Then
            menu_display_when_not_connected()
            Application.DoEvents()
            MsgBox(zalbefen_langauge.comms_text_20)
        Else
            menu_display_when_not_connected()
            Application.DoEvents()
        End If

        Trace.WriteLine("mainform: close_comm_port:end")

    End Sub

    ''' <summary>
    ''' Performs the same close and UI reset as close_comm_port but without a message box. The empty
    ''' Catch swallows any exception from the port or the UI calls, so a failure partway leaves the
    ''' remaining UI steps undone.
    ''' </summary>
    Public Sub close_comm_port_no_warning_message()
        ' this is code intnded to close the comm port without issuing a warning message
        Try
            If ComPorts.comPortExists = True Then
                If UserPort1.SelectedPort.IsOpen = True Then
                    UserPort1.SelectedPort.DiscardInBuffer()
                    UserPort1.CloseComPort(UserPort1.SelectedPort)

                End If
            End If
            MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextOpenPort
            Application.DoEvents()
            UI_DisplayCurrentSettings()
            Application.DoEvents()
            menu_display_when_not_connected()
            Application.DoEvents()
            Trace.WriteLine("close_comm_port_no_warning_message ")
        Catch
            'no comm port to close
        End Try
    End Sub


    ''' <summary>
    ''' Invoke runs close_comm_port_no_warning_message on the form's UI thread and blocks the
    ''' calling background thread until it finishes. marker only tags the trace line, and any
    ''' exception from Invoke, such as one raised on a disposed form, is swallowed.
    ''' </summary>
    Private Sub close_comm_port_no_warning_message_from_bkg_process(marker As Integer)
        ' The delegate field is reassigned on every call before it is used.
        close_comm_port_no_warning_message_Marshal1 = AddressOf close_comm_port_no_warning_message

        Dim args() As Object = {}

        Try
            Trace.WriteLine("close_comm_port_no_warning_message: As background process : close_comm_port_no_warning_message_from_bkg_process (" & fulltrim(Str(marker)) & ")")
            Invoke(close_comm_port_no_warning_message_Marshal1, args)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same marshalling pattern for a received result: Invoke passes it to
    ''' rx_buffer_byte_process on the UI thread and waits, and any exception is swallowed.
    ''' </summary>
    Public Sub RX_buffer_Marshal(TX_RX_results As RS485_SendReceiveResult)

        RX_buffer_Marshal1 = AddressOf rx_buffer_byte_process
        Dim args() As Object = {TX_RX_results}

        Try
            Invoke(RX_buffer_Marshal1, args)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes a hex dump only when the port exists and is open, Debug_mode is set and the result's
    ''' upper index is above 0. That last test skips every error result, since those carry index 0
    ''' and no buffer.
    ''' </summary>
    Public Sub rx_buffer_byte_process(TX_RX_results As RS485_SendReceiveResult)
        Dim debug_text As String = ""

        Dim i As Integer = 0

        If ComPorts.comPortExists = True And UserPort1.SelectedPort.IsOpen = True Then
            If Debug_mode = True Then
                If TX_RX_results.RX_buffer_upper_index > 0 Then
                    debug_text = debug_text & "++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                    debug_text = debug_text & "RX buffer async processed  :" + vbLf
                    ' 0 To RX_buffer_upper_index prints every byte: 5 bytes give an upper index of 4.
                    For i = 0 To TX_RX_results.RX_buffer_upper_index
                        debug_text = debug_text & Hex2digit(TX_RX_results.RX_buffer_bytes(i)) & "h "
                    Next
                    debug_text = debug_text & vbLf & "  Time stamp " & TimeString & vbLf
                    debug_text = debug_text & "++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                    debug_output(Color.DeepPink, debug_text)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Unlike rx_buffer_byte_process, this dump needs no open port or debug mode. It goes to Trace
    ''' and is appended to rx_coms_test_buffer, which grows with every recorded packet, and the
    ''' upper index test again keeps out error results that have no buffer.
    ''' </summary>
    Public Sub process_RX_buffer_byte(TX_RX_results As RS485_SendReceiveResult)
        Dim debug_text As String = ""

        Dim i As Integer = 0

        If TX_RX_results.RX_buffer_upper_index > 0 Then
            debug_text = debug_text & "++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
            debug_text = debug_text & "RX buffer async processed :RX data packet :" + vbLf
            For i = 0 To TX_RX_results.RX_buffer_upper_index
                debug_text = debug_text & Hex2digit(TX_RX_results.RX_buffer_bytes(i)) & "h "
            Next
            debug_text = debug_text & vbLf & "  Time stamp " & TimeString & vbLf
            debug_text = debug_text & "++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
            Trace.WriteLine(debug_text)
            rx_coms_test_buffer = rx_coms_test_buffer & debug_text

        End If

    End Sub

    ''' <summary>
    ''' Can be called from a worker thread: when InvokeRequired is True it posts itself through
    ''' BeginInvoke and returns at once without waiting, and the later UI-thread call appends the
    ''' text.
    ''' </summary>
    Public Sub report_modbuss_error(color As Color, text As String)

        'Check input buffer to see if the buffer is full ie full of text
        Trace.WriteLine(" Modbus report : " & text)
        If RTB_status.InvokeRequired Then
            Dim d As New report_modbuss_error_callback(AddressOf report_modbuss_error)
            RTB_status.BeginInvoke(d, New Object() {color, text})
        Else
            Try
                ' The status box is first cleared if clear_display_Status_messages_if_to_full
                ' judges it too full, before the new line is added.
                clear_display_Status_messages_if_to_full()

                ' Setting SelectionColor before AppendText colours the new text, and moving
                ' SelectionStart to the end keeps the caret after the latest line.
                RTB_status.SelectionColor = color
                RTB_status.AppendText(text & vbLf)
                RTB_status.SelectionStart = RTB_status.TextLength
            Catch ex As AccessViolationException
                clear_display_Status_messages_if_to_full()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Resets both counters together once either one passes ULong.MaxValue minus 1000. The margin
    ''' leaves room for up to 1000 further increments between checks, because VB's default integer
    ''' overflow checking throws OverflowException instead of wrapping. For example, a CRC count of
    ''' MaxValue minus 999 triggers the reset even when the action count is small.
    ''' </summary>
    Public Sub check_modbus_count_for_over_run()

        ' Clear UI counter if approaching over run conditions
        'If bytes than the visible max then clear counters
        Dim over_run_limit As ULong = ULong.MaxValue - 1000

        If MODBUS_count_of_CRC_errors > over_run_limit Or
           MODBUS_count_of_tx_rx_actions > over_run_limit Then
            MODBUS_count_of_CRC_errors = 0
            MODBUS_count_of_tx_rx_actions = 0

        End If
    End Sub


End Class
