' Sends Modbus register writes to an RS485 device over the form's serial port, and sizes the
' buffers that hold light curtain register and beam data. modbus_write_direct checks the byte
' count, builds the header and data, has Modbus_CRC16M add the checksum, and waits for the port
' buffers to drain. It then passes the frame to RS485_Write_read_MODBUS and turns the reply, or
' any failure, into a modbus_comms_output with a numeric error_code. Two button handlers share the
' port: one shows the exchange and CRC-error counters, the other starts a background thread that
' repeats reads. initialise_data_structure_arrays_for_light_curtain sizes every holder from the
' beam count and clears its success flags.
Imports System.Threading
Imports System.IO.Ports
Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Linq
Imports System.Management
Imports System.Security
Imports Microsoft


Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' UInt16 parameters are not CLS-compliant, hence the attribute. Results: 0 means a
    ''' CRC-approved reply with no device exception. 31–34 are input-check failures, 35–38 are port
    ''' or exchange failures, and 21–25 are caught exceptions. A device exception reply puts its own
    ''' exception code in error_code.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function modbus_write_direct(ByVal address As Byte, ByVal function_code As Byte, ByVal start_table_register_address As UInt16, ByVal number_bytes_to_write As UInt16, ByVal data_bytes() As Byte) As modbus_comms_output


        ' The one instance splits 16-bit values into high and low bytes, adds the CRC to the
        ' outgoing frame and checks the CRC of the reply.
        Dim Modbus_CRC16M As New Modbus_CRC16M
        ' A two-byte array, so that packet is never Nothing on the early error returns.
        Dim placeholder_packet(1) As Byte

        ' Text is gathered here and then shown in a MsgBox or sent to Trace, depending on
        ' Modbus_debug.
        Dim Error_messages As String = ""

        Dim output As RS485_SendReceiveResult

        Dim buffer_wait_over As Boolean = False

        ' Times the wait for empty port buffers and, in debug mode, the whole exchange.
        Dim time_out_timer As New Stopwatch
        Dim time_read As Integer = 0
        Dim time_spent As Long = 0
        Dim time_0uts As Single = 0
        ' While this is False, the over-246 error uses a MsgBox instead of Trace, the frame dumps
        ' are skipped, and a stale-buffer abort gives code 37 rather than 36.
        Dim Modbus_debug As Boolean = False

        ' A write-multiple reply echoes the address, function, start register and register count,
        ' then adds a two-byte CRC, for 8 bytes.
        Dim expected_reply_length As Integer = 8


        Dim request_frame_no_crc() As Byte
        Dim request_frame_with_crc() As Byte
        Dim request_header() As Byte

        ' VB "/" divides as Double and the result is then rounded into UInt16. This is exact for
        ' the even counts that pass the checks below, e.g. 6 bytes gives 3 registers.
        Dim number_of_tables_registers_to_write As UInt16 = number_bytes_to_write / 2
        ' Only the low byte is kept here; a count above 246 is refused below with code 32.
        Dim byte_count As Byte = number_bytes_to_write And &HFF


        'test for too many register to write
        modbus_write_direct = New modbus_comms_output(2)
        ' Default result: the placeholder packet and no CRC approval. Every failure return starts
        ' from this object and adds only an error code.
        modbus_write_direct.packet = placeholder_packet
        modbus_write_direct.CRC_approved = False

        ' This check comes first, so 247 or more gives code 32 even when the count is also odd or
        ' does not match data_bytes.
        If number_bytes_to_write > 246 Then
            Error_messages = "modbus_write_direct  write error : " & vbLf
            Error_messages &= "Number of bytes exceeds maximum number of allow bytes" & vbLf
            Error_messages &= " start_table_register_address = " & Str(start_table_register_address) & vbLf

            If Modbus_debug Then
                Trace.WriteLine(Error_messages)
            Else
                MsgBox(Error_messages)
            End If

            modbus_write_direct = New modbus_comms_output(2)
            modbus_write_direct.packet = placeholder_packet
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 32
            modbus_write_direct.error_ = True
            Return modbus_write_direct
        End If

        'test for ODD number of bytes 
        If number_bytes_to_write Mod 2 <> 0 Then
            ' An odd count cannot fill whole 16-bit registers, so it returns code 31.
            Error_messages = "modbus_write_direct  read error " & vbLf
            Error_messages &= "number_bytes_to_write must be a even number" & vbLf
            Error_messages &= " Bytes to write = " & Str(number_bytes_to_write) & vbLf


            If Modbus_debug Then
                Trace.WriteLine(Error_messages)
            End If
            MsgBox(Error_messages)
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 31
            modbus_write_direct.error_ = True
            Return modbus_write_direct
        End If

        ' test that the number of  data bytes matches the bytecount
        If number_bytes_to_write <> data_bytes.Length Then

            ' data_bytes must be exactly the declared length. A Nothing array throws here, outside
            ' the Try, so the exception reaches the caller.
            Error_messages = "modbus_write_direct  read error " & vbLf
            Error_messages &= "number_bytes_to_write does not match the number of data bytes" & vbLf
            Error_messages &= " Bytes to write = " & Str(number_bytes_to_write) & vbLf
            Error_messages &= "Number of data bytes = " & Str(data_bytes.Length) & vbLf

            If Modbus_debug Then
                Trace.WriteLine(Error_messages)
            End If
            MsgBox(Error_messages)
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 33
            modbus_write_direct.error_ = True
            Return modbus_write_direct
        End If

        ' Only even, matching counts of 244 or 246 get this far. They return code 34 after two
        ' message boxes, because the inner test is always true inside this branch.
        If number_bytes_to_write > 242 Then
            Error_messages = "modbus_write_direct  read error " & vbLf
            Error_messages &= " RS485 adrress = " & Str(address) & vbLf
            Error_messages &= " start_table_register_address = " & Str(start_table_register_address) & vbLf
            Error_messages &= " number_bytes_to_write  = " & Str(number_bytes_to_write) & vbLf

            If number_bytes_to_write > 242 Then
                Error_messages &= "number_bytes_to_write  > 242 . Is outside the modbus specifcation of allowed bytes in a single write" & vbLf
                MsgBox("Software has tried to send a Modbus write packet which is bigger than 242 data bytes ")
            End If

            If Modbus_debug Then
                Trace.WriteLine(Error_messages)
            End If
            MsgBox(Error_messages)
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 34
            modbus_write_direct.error_ = True
            Return modbus_write_direct

        End If



        'generate packet to go
        ReDim request_frame_no_crc(data_bytes.Length + 6)
        'fill the header

        request_header = {address, _
                                           function_code, _
                                           Modbus_CRC16M.uint16_to_two_bytes(start_table_register_address).high_byte, _
                                           Modbus_CRC16M.uint16_to_two_bytes(start_table_register_address).low_byte, _
                                           Modbus_CRC16M.uint16_to_two_bytes(number_of_tables_registers_to_write).high_byte, _
                                           Modbus_CRC16M.uint16_to_two_bytes(number_of_tables_registers_to_write).low_byte, _
                                           byte_count}

        'copy the header parts into the destiantion array
        Array.Copy(request_header, _
                   request_frame_no_crc, _
                   request_header.Length)

        'copy the data array into the destinationb array
        Array.Copy(data_bytes, _
                   0, _
                   request_frame_no_crc, _
                   request_header.Length, _
                   data_bytes.Length)

        'create the CRC
        request_frame_with_crc = Modbus_CRC16M.Modbus_CRC(request_frame_no_crc, request_frame_no_crc.Length)

        ' The frame without CRC has data_bytes.Length + 7 bytes, because ReDim takes an upper
        ' bound. It is the 7-byte header followed by the data. E.g. 4 bytes to register 16 at
        ' address 1 gives 01 fc 00 10 00 02 04 d0 d1 d2 d3, where fc is function_code. The array
        ' returned by Modbus_CRC is what gets sent.
        If Modbus_debug Then
            Trace.WriteLine(" tx_bytes_header_no_crc : " & Modbus_CRC16M.byte_packet_to_string(request_header) & " length : " & Str(request_header.Length))
            Trace.WriteLine(" tx_bytes_with_crc : " & Modbus_CRC16M.byte_packet_to_string(request_frame_with_crc) & " length : " & Str(request_frame_with_crc.Length))
            Error_messages = "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
            Error_messages &= " TX packet ready to send :waiting for RX serial buffer to empty" & vbLf
        End If

        ' Serial faults raised from here on are turned into codes 21–25 by the Catch blocks below,
        ' not passed to the caller.
        Try


            ' Timing starts before the baud check, so a stale-buffer wait is measured from this
            ' point.
            time_out_timer.Reset()
            time_out_timer.Start()

            'check the port speed
            If UserPort1.SelectedPort.BaudRate <> Serial_communication_baud_rate Then
                ' A baud mismatch is only reported. The write still goes ahead at the port's
                ' current rate.
                MsgBox(zalbefen_langauge.comms_text_5 & vbLf & zalbefen_langauge.comms_text_6 & Str(UserPort1.SelectedPort.BaudRate))
                Debug.Print(zalbefen_langauge.comms_text_5 & vbLf & zalbefen_langauge.comms_text_6 & Str(UserPort1.SelectedPort.BaudRate))
                time_out_timer.Restart() ' the time the box stayed open does not count
            End If

            'check serial comm state
            If comPortExists And selectedPortState = zalbefen_langauge.selectedPortState_open And UserPort1.SelectedPort.IsOpen Then

                ' Reached only when the port exists, the UI state says open and the port is really
                ' open. Otherwise message_bar reports it and the function returns the placeholder
                ' result.
                UserPort1.SelectedPort.ReadTimeout = MODBUS_read_time_out_for_normal_operations_in_milliseconds
                UserPort1.SelectedPort.WriteTimeout = MODBUS_write_time_out_for_normal_operations_in_milliseconds
                ' Polls until both serial buffers are empty or the pre-operation wait limit
                ' passes. Sending into leftover bytes would mix an old reply with the new one.
                buffer_wait_over = False

                'need to test if the serial buffer is empty

                While Not buffer_wait_over

                    ' The elapsed time is kept as whole milliseconds in an Integer. It is used
                    ' after the loop to decide between aborting and sending.
                    time_read = time_out_timer.ElapsedMilliseconds

                    ' If the port disappears, closes or is changed during the wait, the function
                    ' stops at once with code 35, without closing the port.
                    If comPortExists And (UserPort1.SelectedPort.IsOpen) And Not UserPort1.PortChanged Then

                        ' The loop can also end because of the time limit alone, with bytes still
                        ' buffered. The time checks after the loop decide what happens next.
                        If (UserPort1.SelectedPort.BytesToRead < 1 And UserPort1.SelectedPort.BytesToWrite < 1) Or (time_read > MODBUS_wait_before_TX_RX_op_time_out_for_normal_operations_in_milliseconds) Then
                            buffer_wait_over = True  ' the RX and TX buffers are empty 
                        Else
                            buffer_wait_over = False
                        End If

                    Else
                        modbus_write_direct.CRC_approved = False
                        modbus_write_direct.error_code = 35
                        modbus_write_direct.error_ = True
                        Return modbus_write_direct

                    End If ' initial test comport is  cleared for TX/RX operation


                End While
                If Modbus_debug And buffer_wait_over Then
                    Error_messages &= " TX packet ready to send : RX serial buffer empty" & vbLf
                End If

                ' If the wait ran past the read timeout, nothing is sent. The port is closed and
                ' the result is code 36 in debug mode or code 37 otherwise.
                If time_read > (MODBUS_read_time_out_for_normal_operations_in_milliseconds) Then

                    If Modbus_debug Then


                        Error_messages &= "RX & TX buffer not empty when trying to write data . " & _
                                      "After : " & Str(time_read) & _
                                      " Milliseconds the buffers where not empty" & vbLf

                        Error_messages &= "Read buffer size : " & Str(UserPort1.SelectedPort.BytesToRead) & vbLf
                        Error_messages &= "write buffer size : " & Str(UserPort1.SelectedPort.BytesToWrite) & vbLf
                        Error_messages &= "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                        Beep()
                        Beep()

                        'The RX or the TX  buffer is not empty and does not empty in the alloted time.
                        'No TX/RX was done , so do not put a time out error 
                        close_comm_port()


                        Trace.WriteLine(Error_messages)
                        modbus_write_direct.CRC_approved = False
                        modbus_write_direct.error_code = 36
                        modbus_write_direct.error_ = True
                        Return modbus_write_direct

                    Else

                        close_comm_port()
                        modbus_write_direct.CRC_approved = False
                        modbus_write_direct.error_code = 37
                        modbus_write_direct.error_ = True
                        Return modbus_write_direct
                    End If
                End If

                ' The frame is sent only if the wait took less than the write timeout. Otherwise
                ' this block is skipped and the function ends with the placeholder result and no
                ' error code set.
                If time_read < (MODBUS_write_time_out_for_normal_operations_in_milliseconds) Then

                    'RS455 UART buffers empty speak on RX/TX
                    output = RS485_Write_read_MODBUS(request_frame_with_crc, _
                                                     request_frame_with_crc.Length, _
                                                     expected_reply_length, _
                                                     MODBUS_read_time_out_for_normal_operations_in_milliseconds)

                    If Modbus_debug Then
                        Error_messages &= " Byte: Data written" & vbLf
                    End If

                    ' An RX timeout is passed to TX_RX_comms_time_out before the shared failure
                    ' handling below.
                    If output.RX_time_out Then
                        TX_RX_comms_time_out()
                    End If


                    ' Either failure closes the port, beeps, refreshes the closed-port display and
                    ' returns code 38.
                    If (output.RX_time_out Or output.TX_failure) Then

                        Dim port_was_open As Boolean = UserPort1.SelectedPort.IsOpen ' before the close below
                        close_comm_port()
                        Beep()
                        ' The trip flag latches. Once it is True, later failures skip the message
                        ' box until it is cleared again.
                        If Not TX_RX_comms_time_out_trip Then

                            TX_RX_comms_time_out_trip = True

                            ' The box appears only if the UI state said open, the port really was
                            ' open, and project_debug_tab is set.
                            If selectedPortState = zalbefen_langauge.selectedPortState_open And port_was_open And project_debug_tab Then

                                MsgBox(zalbefen_langauge.comms_text_3 & vbLf & zalbefen_langauge.comms_text_4 & vbLf)

                            End If

                        End If

                        ' This runs on every timeout or TX failure, whether or not the message box
                        ' was shown.
                        display_closed_reconnect()

                        modbus_write_direct.CRC_approved = False
                        modbus_write_direct.error_code = 38
                        modbus_write_direct.error_ = True

                        Return modbus_write_direct
                    End If

                    If Modbus_debug Then
                        Error_messages &= "--Modbur write finished --" & vbLf

                    End If

                    'setup the return of the buffer from the input buffer 
                    modbus_write_direct = New modbus_comms_output(output.RX_buffer_bytes.Length)

                    ' The CRC is checked over the whole received buffer. A failed check leaves
                    ' error_code at 0 but sets error_ True.
                    modbus_write_direct.CRC_approved = Modbus_CRC16M.Modbus_CRC_packet_approved_ok(output.RX_buffer_bytes, output.RX_buffer_bytes.Length)
                    modbus_write_direct.error_code = 0
                    modbus_write_direct.error_ = False
                    If Not modbus_write_direct.CRC_approved Then
                        modbus_write_direct.error_ = True
                    End If

                    ' A Modbus exception reply has the function code plus 0x80, with the exception
                    ' code in byte 2. E.g. function 0x10 rejected with code 2 comes back as 01 90
                    ' 02 and gives error_code 2. "And" evaluates both sides, so a reply under two
                    ' bytes throws here and ends as code 25.
                    If output.RX_buffer_bytes(1) = function_code + &H80 And modbus_write_direct.CRC_approved Then
                        modbus_write_direct.error_ = True
                        modbus_write_direct.error_code = output.RX_buffer_bytes(2)
                    End If

                    ' Both branches return the raw reply as packet. Debug mode only adds a dump
                    ' through RX_buffer_Marshal.
                    If Modbus_debug Then
                        RX_buffer_Marshal(output)
                        modbus_write_direct.packet = output.RX_buffer_bytes

                        Return modbus_write_direct
                    Else
                        modbus_write_direct.packet = output.RX_buffer_bytes

                        Return modbus_write_direct
                    End If

                End If   'time out buffer test

            Else

                ' The port is not ready, so the user is told on the message bar, nothing is sent,
                ' and the placeholder result is returned.
                message_bar(zalbefen_langauge.comms_text_38, Color.Blue)

            End If

            ' Only reached when nothing was sent, so the debug timing below covers only the checks
            ' and waiting.
            time_out_timer.Stop()


            If Modbus_debug Then
                Error_messages &= vbLf & run_time_milliseconds(time_out_timer.ElapsedTicks) & ", , TX/RX in mS" & vbLf
                Error_messages &= "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                Trace.WriteLine(Error_messages)
            End If

        Catch exp_time_out As System.TimeoutException


            ' Each Catch maps one exception type to a fixed code and returns without closing the
            ' port. System.Exception comes last so the specific types are matched first.
            If Modbus_debug Then writemodbus_report_exception_error(Modbus_debug, "System.TimeoutException ", exp_time_out)
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 21
            modbus_write_direct.error_ = True
            Return modbus_write_direct

        Catch exp_invalid_operation_exp As System.InvalidOperationException

            ' Code 22 covers InvalidOperationException, which SerialPort raises for operations on
            ' a closed port.
            If Modbus_debug Then writemodbus_report_exception_error(Modbus_debug, "System.InvalidOperationException ", exp_invalid_operation_exp)
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 22
            modbus_write_direct.error_ = True
            Return modbus_write_direct

        Catch exp_IOException As System.IO.IOException

            ' Code 23 covers I/O faults raised by the port driver during the exchange.
            If Modbus_debug Then writemodbus_report_exception_error(Modbus_debug, "System.IO.IOException ", exp_IOException)
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 23
            modbus_write_direct.error_ = True
            Return modbus_write_direct

        Catch exp_UnauthorizedAccessException As System.UnauthorizedAccessException

            ' Code 24 covers UnauthorizedAccessException, which SerialPort raises when access to
            ' the port is denied.
            If Modbus_debug Then writemodbus_report_exception_error(Modbus_debug, "System.UnauthorizedAccessException ", exp_UnauthorizedAccessException)
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 24
            modbus_write_direct.error_ = True
            Return modbus_write_direct

        Catch exp_search As System.Exception
            ' Any other exception, such as an index error on a short reply, gives code 25.
            If Modbus_debug Then writemodbus_report_exception_error(Modbus_debug, "System.Exception ", exp_search)
            modbus_write_direct.CRC_approved = False
            modbus_write_direct.error_code = 25
            modbus_write_direct.error_ = True
            Return modbus_write_direct

        End Try
        ' The usual end of the path that sends nothing. It returns the placeholder result built at
        ' the start.
        Return modbus_write_direct
    End Function

    ''' <summary>
    ''' Converts Stopwatch ticks to milliseconds as text. E.g. with a Frequency of 10,000,000,
    ''' 25,000 ticks gives 2.5, which Str writes as " 2.5" with a leading space. Tick counts above
    ''' Integer.MaxValue cannot be passed in.
    ''' </summary>
    Private Function run_time_milliseconds(ByVal time_in_ticks As Integer) As String

        Return Str((time_in_ticks / System.Diagnostics.Stopwatch.Frequency) * 1000)

    End Function

    ''' <summary>
    ''' Builds a framed report with the exception, the port flags and the failing member name, and
    ''' passes it to debug_output_forced. It does nothing unless debug_local_mode is True.
    ''' </summary>
    Private Sub readmodbus_report_exception_error(ByVal debug_local_mode As Boolean, ByVal exception_name As String, ByVal ex As Exception)
        Dim error_string As String = ""

        If debug_local_mode Then
            error_string &= "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
            error_string &= "Procedure SUB : modbus_read: forced exit  : Caught error " & vbLf
            error_string &= "COM Port : " & exception_name & vbLf
            error_string &= "Flag Status : Comport Exists : " & Str(comPortExists) & vbLf
            error_string &= "COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf
            error_string &= "COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf
            error_string &= "Reported windows error:  " & ex.Message & vbLf & _
                "Problem Sub or function :" & ex.TargetSite.Name & vbLf
            error_string &= "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf


            debug_output_forced(error_string)

        End If

    End Sub
    ''' <summary>
    ''' The same report as the read version, but with a modbus_write header. modbus_write_direct
    ''' calls it from each Catch only in debug mode.
    ''' </summary>
    Private Sub writemodbus_report_exception_error(ByVal debug_local_mode As Boolean, ByVal exception_name As String, ByVal ex As Exception)
        Dim error_string As String = ""

        If debug_local_mode Then
            error_string &= "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf
            error_string &= "Procedure SUB : modbus_write: forced exit  : Caught error " & vbLf
            error_string &= "COM Port : " & exception_name & vbLf
            error_string &= "Flag Status : Comport Exists : " & Str(comPortExists) & vbLf
            error_string &= "COM port Open : " & Str(UserPort1.SelectedPort.IsOpen) & vbLf
            error_string &= "COM port PortChanged : " & Str(UserPort1.PortChanged) & vbLf
            error_string &= "Reported windows error:  " & ex.Message & vbLf & _
                "Problem Sub or function :" & ex.TargetSite.Name & vbLf
            error_string &= "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbLf

            debug_output_forced(error_string)

        End If

    End Sub

    ''' <summary>
    ''' Shows the current time, the total exchange count and the CRC-error count in black on the
    ''' error report. check_modbus_count_for_over_run runs before the counters are read.
    ''' </summary>
    Private Sub BTN_CRC_response_Click(sender As Object, e As EventArgs) Handles BTN_CRC_response.Click


        ' DateTime.Now is converted to text implicitly, so the format follows the machine's
        ' culture settings.
        Dim now_time As String = System.DateTime.Now
        Dim count_string As String = ""

        check_modbus_count_for_over_run()
        count_string = zalbefen_langauge.comms_text_7 & Str(MODBUS_count_of_tx_rx_actions) & " : " & Str(MODBUS_count_of_CRC_errors)

        report_modbuss_error(Color.Black, now_time & count_string)


    End Sub

    Private Sub BTN_test_Click(sender As Object, e As EventArgs) Handles BTN_test.Click

        ' A click while the tester still runs starts no second one on the same port.
        If Test_worker_Thread_background IsNot Nothing AndAlso Test_worker_Thread_background.IsAlive Then Exit Sub
        ' A finished thread cannot be restarted, so each test run gets a new Thread object.
        Test_worker_Thread_background = Nothing
        ' The thread runs the read tester, not the read-write tester.
        Test_worker_Thread_background = New Thread(AddressOf background_work_tester_readmodbus)


        Test_worker_Thread_background.Name = "Test_worker_Thread_background"


        '========================
        Test_worker_Thread_background.IsBackground = True
        ' IsBackground is True, so this thread does not keep the application running after the
        ' form closes.
        Test_worker_Thread_background.Start()

    End Sub


    ''' <summary>
    ''' Sends up to 100 raw holding-register read frames to address 127, register 269, one register
    ''' each. It stops at the first RX timeout or TX failure and prints each successful exchange to
    ''' the console.
    ''' </summary>
    Private Sub background_work_tester_readwrite()

        Dim Modbus_CRC16M As New Modbus_CRC16M

        Dim message_bar_string As String = ""
        Dim address As Byte = 127
        Dim function_code As Byte = modbus_function_type.Read_Holding_3d

        Dim modbus_table_start_address As UInt16 = 269
        Dim number_of_bytes As UInt16 = 2

        Dim command() As Byte
        Dim not_crc() As Byte

        Dim output As RS485_SendReceiveResult

        ' The read reply is address, function and byte count, then 2 data bytes and a 2-byte CRC:
        ' 2 + 5 = 7.
        Dim expected_reply_length = number_of_bytes + 5

        Dim exchange_ok As Boolean = True

        Dim count As Integer = 0

        Do
            command = {address, _
                       function_code, _
                       Modbus_CRC16M.uint16_to_two_bytes(modbus_table_start_address).high_byte, _
                       Modbus_CRC16M.uint16_to_two_bytes(modbus_table_start_address).low_byte, _
                       Modbus_CRC16M.uint16_to_two_bytes(number_of_bytes / 2).high_byte, _
                       Modbus_CRC16M.uint16_to_two_bytes(number_of_bytes / 2).low_byte}

            ' The 6 command bytes go in and the framed array comes back. Index 7 is its last byte,
            ' so the frame is 8 bytes long.
            not_crc = Modbus_CRC16M.Modbus_CRC(command, 6)

            ' Adding 1 to the last checksum byte makes the sent CRC differ from the one just
            ' computed, so every frame carries a bad checksum.
            not_crc(7) += 1

            output = RS485_Write_read_MODBUS(not_crc, 8, expected_reply_length, MODBUS_read_time_out_for_normal_operations_in_milliseconds)


            If Not output.RX_time_out And Not output.TX_failure Then

                Console.WriteLine(" RS485_Write_read_MODBUS : TX/RX packet No : " & Str(count) & " OK")

            End If
            count += 1
            If output.RX_time_out Or output.TX_failure Then
                exchange_ok = False
            End If
        Loop While count < 100 And exchange_ok


    End Sub

    ''' <summary>
    ''' Repeats modbus_read of one register at 269 from address 127 up to 500 times while the port
    ''' is open at the start. It stops at the first reply whose CRC is not approved.
    ''' </summary>
    Private Sub background_work_tester_readmodbus()

        Dim address As Byte = 127
        Dim function_code As Byte = modbus_function_type.Read_Holding_3d

        Dim modbus_table_start_address As UInt16 = 269
        Dim number_of_bytes As UInt16 = 2

        Dim CRC_approved As Boolean = True

        Dim count As Integer = 0


        Dim Modbus_read_data As modbus_comms_output

        ' The result starts as a failure with code 99 and a 6-byte packet, so it holds defined
        ' content before the first read.
        With Modbus_read_data
            .packet = New Byte(5) {}
            .CRC_approved = False
            .error_code = 99
            .error_ = True

        End With

        check_modbus_count_for_over_run()
        Dim count_of_RX_TX_bytes_at_last_published_main_form As Integer = 0
        Dim count_of_CRC_errors_at_last_published_main_form_tabcontrol As Integer = 0
        Dim start_time_date_string As String = System.DateTime.Now

        If UserPort1.SelectedPort.IsOpen Then
            Do

                ' The shared exchange counter is incremented from this worker thread. The CRC
                ' button handler reads and shows it.
                MODBUS_count_of_tx_rx_actions += 1

                Modbus_read_data = modbus_read(address, _
                                       function_code, _
                                       modbus_table_start_address, _
                                       number_of_bytes)

                If Modbus_read_data.CRC_approved Then

                    Console.WriteLine(" modbus_read_direct :: TX/RX packet No : " & Str(count) & " OK")

                End If
                count += 1
                If Not Modbus_read_data.CRC_approved Then
                    CRC_approved = False
                End If
            Loop While count < 500 And CRC_approved


        End If
    End Sub

    ''' <summary>
    ''' One bit per beam is rounded up to whole bytes and then up to an even byte count, so the data
    ''' fills whole 16-bit registers. E.g. 20 beams: 20/8 = 2.5, ceiling 3, 3 + 3 Mod 2 = 4 bytes.
    ''' 16 beams give 2, and 0 beams give 0.
    ''' </summary>
    Public Function util_number_of_bytes_beam_to_read(ByVal number_of_beam_on_light_curtain As Integer) As Integer

        util_number_of_bytes_beam_to_read = CInt(Math.Ceiling(number_of_beam_on_light_curtain / 8))
        'round up to a whole number of registers
        util_number_of_bytes_beam_to_read = util_number_of_bytes_beam_to_read + util_number_of_bytes_beam_to_read Mod 2

        Return util_number_of_bytes_beam_to_read
    End Function

    ''' <summary>
    ''' The beam count is read after backgroundworker_varables_for_light_curtain_initialise has run.
    ''' The beam and blanking sizes come from it, and the other holders use fixed register counts.
    ''' The blanking registers take the byte count as a register count, so they hold twice as many
    ''' bytes.
    ''' </summary>
    Private Sub initialise_data_structure_arrays_for_light_curtain()

        backgroundworker_varables_for_light_curtain_initialise()
        cross_beam_data = New cross_beam_data_class(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)

        Dim number_of_bytes_to_read As Integer = util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)

        TB_no_b_in_sys.Text = Str(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)

        initialise_light_curtain_beam_data_array(number_of_bytes_to_read)
        initialise_light_curtain_blanking_data_array(number_of_bytes_to_read)
        initialise_Output_status_registers(2)
        initialise_Zalbefen_hash_id_registers(8)
        initialise_Software_version_registers(8)
        initialise_RS485_addresss_registers(1)
        initialise_light_curtain_settings_registers_read(settings_offset_index_from_base_address_in_bytes)
        initialise_light_curtain_settings_registers_previous_read(settings_offset_index_from_base_address_in_bytes)
        initialise_light_curtain_settings_processed(4)
        initialise_Minimum_Coherent_area_size(1)
        initialise_light_curtain_blanking_registers(number_of_bytes_to_read)

        light_curtain_configuration = New light_curtain_configuration_structure(16)

        initialise_Analogue_output_read_back_value()

        ' Both previous-read holders end this method flagged as not successfully read.
        cross_beam_data.previous.Modbus_read_data_successful = False
        light_curtain_beam_data_registers_previous_read.Modbus_read_data_successful = False

        display_inverse_initialise()

    End Sub

    ''' <summary>
    ''' Bit arrays get bytes × 8 + 1 entries and register holders get bytes + 1. The loop clears
    ''' indexes 0 to bytes × 8 inclusive. E.g. 4 bytes gives 32 beams, indexes 0–32, and 5-byte
    ''' register holders.
    ''' </summary>
    Private Sub initialise_light_curtain_beam_data_array(ByVal number_of_bytes_to_read As Integer)

        light_curtain_beam_data_array = New util_light_curtain_beam_data_array_structure(number_of_bytes_to_read * 8 + 1)
        blanking_data_holder = New blanking_data_class(number_of_bytes_to_read * 8 + 1)
        light_curtain_beam_data_array_previous_read = New util_light_curtain_beam_data_array_structure(number_of_bytes_to_read * 8 + 1)
        light_curtain_beam_data_registers = New util_Modbus_read_data_structure(number_of_bytes_to_read + 1)
        light_curtain_beam_data_registers_previous_read = New util_Modbus_read_data_structure(number_of_bytes_to_read + 1)

        For index As Integer = 0 To number_of_bytes_to_read * 8
            blanking_data_holder.blanking_data_straight_beam(index) = False
            light_curtain_beam_data_array.data_array(index) = False
            light_curtain_beam_data_array_previous_read.data_array(index) = False
        Next

        light_curtain_beam_data_array.light_curtain_beam_data_array_successful = False
        light_curtain_beam_data_array_previous_read.light_curtain_beam_data_array_successful = False
        light_curtain_beam_data_registers.Modbus_read_data_successful = False
        light_curtain_beam_data_registers_previous_read.Modbus_read_data_successful = False

    End Sub

    ''' <summary>
    ''' Sized and cleared like the beam array, so both can be walked with the same index range.
    ''' </summary>
    Private Sub initialise_light_curtain_blanking_data_array(ByVal number_of_bytes_to_read As Integer)

        light_curtain_blanking_data_array = New util_light_curtain_beam_data_array_structure(number_of_bytes_to_read * 8 + 1)

        For index As Integer = 0 To number_of_bytes_to_read * 8
            light_curtain_blanking_data_array.data_array(index) = False
        Next

        light_curtain_blanking_data_array.light_curtain_beam_data_array_successful = False

    End Sub

    ''' <summary>
    ''' Each register is two bytes, so the holders get 2n + 1 bytes and offset_index is 2n. E.g. n =
    ''' 4 gives 9 bytes with offset 8.
    ''' </summary>
    Private Sub initialise_light_curtain_blanking_registers(ByVal number_of_registers_to_read As Integer)

        light_curtain_blanking_registers = New util_Modbus_read_data_structure(number_of_registers_to_read * 2 + 1)
        light_curtain_blanking_registers.offset_index = CUShort(number_of_registers_to_read * 2)
        light_curtain_blanking_registers.Modbus_read_data_successful = False

        light_curtain_blanking_registers_previous_read = New util_Modbus_read_data_structure(number_of_registers_to_read * 2 + 1)
        light_curtain_blanking_registers_previous_read.offset_index = CUShort(number_of_registers_to_read * 2)
        light_curtain_blanking_registers_previous_read.Modbus_read_data_successful = False

    End Sub

    ''' <summary>
    ''' Two registers give a 5-byte holder with offset 4. offset_index on the display structure
    ''' counts registers, 2, not bytes. The beam count is read as a UINT16 from byte 2. The output,
    ''' input, alarm and sync-fail flags are bits of byte 0, and byte 1 and byte 0 also serve as
    ''' debug-code bytes.
    ''' </summary>
    Private Sub initialise_Output_status_registers(ByVal number_of_registers_to_read As Integer)

        Output_status_registers = New util_Modbus_read_data_structure(number_of_registers_to_read * 2 + 1)
        Output_status_registers.offset_index = CUShort(number_of_registers_to_read * 2)
        Output_status_registers.Modbus_read_data_successful = False

        output_status_display_data = New output_status_structure
        output_status_display_data.base_address = Modbus_table_address_for_RX_rail_status
        output_status_display_data.offset_index = CUShort(number_of_registers_to_read)

        output_status_display_data.Ouput_number_of_beams.data_type = data_type.UINT16
        output_status_display_data.Ouput_number_of_beams.byte_index_from_settings_base_address = 2
        output_status_display_data.Ouput_number_of_beams.value = 0

        output_status_display_data.Digital_output_1.byte_index_from_settings_base_address = 0
        output_status_display_data.Digital_output_1.bit_index_from_lsb = util_Output_setting_bit_setting_description.Digital_output_1
        output_status_display_data.Digital_output_1.data_type = data_type.bit

        output_status_display_data.Digital_output_2.byte_index_from_settings_base_address = 0
        output_status_display_data.Digital_output_2.data_type = data_type.bit
        output_status_display_data.Digital_output_2.bit_index_from_lsb = util_Output_setting_bit_setting_description.Digital_output_2

        output_status_display_data.TX_RX_sync_fail.byte_index_from_settings_base_address = 0
        output_status_display_data.TX_RX_sync_fail.bit_index_from_lsb = util_Output_setting_bit_setting_description.TX_RX_sync_fail
        output_status_display_data.TX_RX_sync_fail.data_type = data_type.bit

        output_status_display_data.Alarm_Signal_low.byte_index_from_settings_base_address = 0
        output_status_display_data.Alarm_Signal_low.bit_index_from_lsb = util_Output_setting_bit_setting_description.Alarm_Signal_low
        output_status_display_data.Alarm_Signal_low.data_type = data_type.bit

        output_status_display_data.Alarm_Signal_insufficient.byte_index_from_settings_base_address = 0
        output_status_display_data.Alarm_Signal_insufficient.bit_index_from_lsb = util_Output_setting_bit_setting_description.Alarm_Signal_insufficient
        output_status_display_data.Alarm_Signal_insufficient.data_type = data_type.bit

        output_status_display_data.Digital_output_3.byte_index_from_settings_base_address = 0
        output_status_display_data.Digital_output_3.bit_index_from_lsb = util_Output_setting_bit_setting_description.Digital_output_3
        output_status_display_data.Digital_output_3.data_type = data_type.bit

        output_status_display_data.Digital_input_1.byte_index_from_settings_base_address = 0
        output_status_display_data.Digital_input_1.bit_index_from_lsb = util_Output_setting_bit_setting_description.Digital_input_1
        output_status_display_data.Digital_input_1.data_type = data_type.bit

        output_status_display_data.Digital_output_4.byte_index_from_settings_base_address = 0
        output_status_display_data.Digital_output_4.bit_index_from_lsb = util_Output_setting_bit_setting_description.Digital_output_4
        output_status_display_data.Digital_output_4.data_type = data_type.bit

        output_status_display_data.Debug_codes_from_RX_rail.byte_index_from_settings_base_address = 1
        output_status_display_data.Debug_codes_from_RX_rail.data_type = data_type.byte_

        output_status_display_data.Debug_code_MSB_byte_from_RX_rail.byte_index_from_settings_base_address = 0
        output_status_display_data.Debug_code_MSB_byte_from_RX_rail.data_type = data_type.byte_

    End Sub

    ''' <summary>
    ''' Eight registers give a 17-byte holder with offset_index 16, following the 2n + 1 pattern.
    ''' </summary>
    Private Sub initialise_Zalbefen_hash_id_registers(ByVal number_of_registers_to_read As Integer)

        Zalbefen_hash_id_registers = New util_Modbus_read_data_structure(number_of_registers_to_read * 2 + 1)
        Zalbefen_hash_id_registers.offset_index = CUShort(number_of_registers_to_read * 2)
        Zalbefen_hash_id_registers.Modbus_read_data_successful = False

    End Sub

    ''' <summary>
    ''' The same 2n + 1 sizing as the hash id registers: 8 registers give 17 bytes.
    ''' </summary>
    Private Sub initialise_Software_version_registers(ByVal number_of_registers_to_read As Integer)

        Software_version_registers = New util_Modbus_read_data_structure(number_of_registers_to_read * 2 + 1)
        Software_version_registers.offset_index = CUShort(number_of_registers_to_read * 2)
        Software_version_registers.Modbus_read_data_successful = False

    End Sub

    ''' <summary>
    ''' One register gives a 3-byte holder with offset 2.
    ''' </summary>
    Private Sub initialise_RS485_addresss_registers(ByVal number_of_registers_to_read As Integer)

        RS485_addresss_registers = New util_Modbus_read_data_structure(number_of_registers_to_read * 2 + 1)
        RS485_addresss_registers.Modbus_read_data_successful = False
        RS485_addresss_registers.offset_index = CUShort(number_of_registers_to_read * 2)

    End Sub

    ''' <summary>
    ''' One register gives a 3-byte holder with offset 2, as for the RS485 address.
    ''' </summary>
    Private Sub initialise_Minimum_Coherent_area_size(ByVal number_of_registers_to_read As Integer)

        Minimum_Coherent_area_size_registers = New util_Modbus_read_data_structure(number_of_registers_to_read * 2 + 1)
        Minimum_Coherent_area_size_registers.Modbus_read_data_successful = False
        Minimum_Coherent_area_size_registers.offset_index = CUShort(number_of_registers_to_read * 2)

    End Sub

    ''' <summary>
    ''' The argument is already a byte count, so the holder gets n + 1 bytes with offset n and is
    ''' not doubled.
    ''' </summary>
    Private Sub initialise_light_curtain_settings_registers_read(ByVal number_of_bytes_to_read As Integer)

        light_curtain_settings_registers_read = New util_Modbus_read_data_structure(number_of_bytes_to_read + 1)
        light_curtain_settings_registers_read.Modbus_read_data_successful = False
        light_curtain_settings_registers_read.offset_index = CUShort(number_of_bytes_to_read)

    End Sub

    ''' <summary>
    ''' Only the array of the existing holder is replaced, no new holder is built. New Byte(n + 1)
    ''' {} has n + 2 elements because VB gives the upper bound.
    ''' </summary>
    Private Sub initialise_light_curtain_settings_registers_previous_read(ByVal number_of_bytes_to_read As Integer)

        light_curtain_settings_registers_previous_read.data_array = New Byte(number_of_bytes_to_read + 1) {}
        light_curtain_settings_registers_previous_read.Modbus_read_data_successful = False
        light_curtain_settings_registers_previous_read.offset_index = CUShort(number_of_bytes_to_read)

    End Sub

End Class
