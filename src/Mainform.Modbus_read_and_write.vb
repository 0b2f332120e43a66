Imports GartaLio.ComPorts
Imports System.Threading

Partial Public Class Mainform
    Inherits Form

    ''' <summary>
    ''' UInt16 parameters are not CLS-compliant, so the attribute marks this public member as
    ''' exempt. The method runs one read, retries failed replies, counts attempts and failures, and
    ''' can close the port.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function modbus_read(ByVal address As Byte, ByVal function_code As Byte, ByVal start_table_byte_address As UInt16, ByVal bytes_to_read As UInt16) As modbus_comms_output

        ' returns The RX incoming packet . a complete known fixed length packet read
        'AS A known fixed packet length
        ' RX_buffer has the packet as a byte array

        ' Detailed philosophy to handing commuications error . This is for communication errors to the a boards Uarts incoming data packet .
        'comms error -  message not intact due to CRC failing on the incoming packet
        'comms error -  messoge dropped due to comms error or CRC failure on the UART
        'What is required is a CRC successful MODBUS comms process
        'PC >> SSR02   with a request in which the failed modbus_read request is resent a number of times
        ' the recieved packet good as indicted as true from the modbusread function
        '---------------------------------------------------------------------------------------------------------
        Dim modbus_read_out As modbus_comms_output
        ReDim modbus_read_out.packet(5)
        modbus_read_out.CRC_approved = False
        modbus_read_out.error_code = 99
        modbus_read_out.error_ = True
        check_modbus_count_for_over_run()

        Dim count_CRC_errors As Integer = 0
        Dim out_crc_output_string As String = ""
        Dim count_overall_calls As Integer = 0
        ' The time is taken once, so every report made during this call carries the time of the
        ' first attempt.
        Dim now_time As String = (Date.Now)
        ' When the port is closed, nothing is sent, and the 6-byte failure with error_code 99 is
        ' what reaches the checks below.
        If UserPort1.SelectedPort.IsOpen Then ' remember both PC->SSR02 and SSR02->PC RS485 are considered part of a modbus_read transaction
            MODBUS_count_of_tx_rx_actions = MODBUS_count_of_tx_rx_actions + 1
            modbus_read_out = modbus_read_direct(address, function_code, start_table_byte_address, bytes_to_read)
        End If

        ' the out_crc_packet may/can fail the CRC check -> CRC failure on RX or a command error
        ' so response is to keep re doing this failed modbus read command transaction until the count of CRC failures is reached , if the CRC
        ' failues keep coming then the comms process is not working

        If (modbus_read_out.CRC_approved = False Or modbus_read_out.error_code = 12) And UserPort1.SelectedPort.IsOpen And MODBUS_count_of_tx_rx_actions > 15 Then ' allow the softwat to sort out the initlisation comm start progresss . and get on with it .
            ' Retries start only after more than 15 exchanges have been counted, and only for a
            ' failed reply CRC or error_code 12. Before that, a failure passes straight to the
            ' check after this block.
            MODBUS_count_of_CRC_errors = MODBUS_count_of_CRC_errors + 1
            ' now checking to see if the port is still open .
            Do
                count_overall_calls = count_overall_calls + 1
                out_crc_output_string = " PKT SENT count : PKT count with Errors    " & Str(MODBUS_count_of_tx_rx_actions) & " : " & Str(MODBUS_count_of_CRC_errors)
                ' error_code 12 is never set by modbus_read_direct itself. It can only come from
                ' the refusal byte in a reply that passed its CRC.
                If modbus_read_out.error_code = 12 And count_overall_calls > crc_display_limit Then
                    report_modbuss_error(Drawing.Color.Black, now_time & " : Modbus bus COMMS CRC error in transmission PC >> SSR02 ::" & out_crc_output_string)
                End If
                ' error_code 0 with a failed CRC is the usual bad-reply case. It is also what the
                ' untouched defaults look like when nothing was sent.
                If modbus_read_out.CRC_approved = False And count_overall_calls > crc_display_limit And modbus_read_out.error_code = 0 Then
                    report_modbuss_error(Drawing.Color.Black, now_time & " : Modbus bus COMMS CRC error in transmission SSR02 >> PC :: " & out_crc_output_string)
                    ' the message came back to the PC with errors
                End If
                ' error_code 25 comes from the catch for Exception in modbus_read_direct. That
                ' catch also handles a reply shorter than two bytes or no reply buffer at all.
                If modbus_read_out.CRC_approved = False And count_overall_calls > crc_display_limit And modbus_read_out.error_code = 25 Then
                    report_modbuss_error(Drawing.Color.Black, now_time & " : Modbus bus COMMS error in transmission PC >> SSR02  PKT SENT ::     " & out_crc_output_string)
                    ' the message going out from the PC had an error
                End If

                If modbus_read_out.CRC_approved = False Or modbus_read_out.error_ Then
                    count_CRC_errors = count_CRC_errors + 1
                    MODBUS_count_of_CRC_errors = MODBUS_count_of_CRC_errors + 1
                    If UserPort1.SelectedPort.IsOpen Then
                        MODBUS_count_of_tx_rx_actions = MODBUS_count_of_tx_rx_actions + 1
                        modbus_read_out = modbus_read_direct(address, function_code, start_table_byte_address, bytes_to_read) ' atempting a re-send
                        If modbus_read_out.CRC_approved = False Then ' resend failed first up.
                            Trace.WriteLine("resend failed")
                        End If
                    End If

                End If
                ' Each pass counts one failure and resends once. With a limit of 5 and every reply
                ' failing, six resends follow the first attempt, and the sixth counted failure
                ' ends the loop.
                If (modbus_read_out.CRC_approved = True And modbus_read_out.error_ = False) Or count_CRC_errors > MODBUS_countinous_crc_error_count_before_closing_comm_port Or count_overall_calls > MODBUS_countinous_crc_error_count_before_closing_comm_port + 3 Then
                    Exit Do
                End If
                If UserPort1.SelectedPort.IsOpen = False Then
                    Exit Do
                End If
            Loop While True
            ' The port is closed before the message box, so the user is told after the port has
            ' already been shut.
            If count_CRC_errors >= MODBUS_countinous_crc_error_count_before_closing_comm_port And (modbus_read_out.CRC_approved = False Or modbus_read_out.error_) Then 'No comms and should be stopped by this time
                close_comm_port_no_warning_message_from_bkg_process(6)

                ' DoEvents runs pending window messages, so other event handlers can run here,
                ' before and after the modal box.
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()

                MsgBox(zalbefen_langauge.comms_text_21a & Str(MODBUS_countinous_crc_error_count_before_closing_comm_port) _
                        & zalbefen_langauge.comms_text_21b & vbLf & zalbefen_langauge.comms_text_21c & vbLf & zalbefen_langauge.comms_text_21d & vbLf)
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
            End If

        End If
        ' Any result still flagged as an error here, with fewer counted failures than the limit,
        ' also closes the port, by code 7. This covers a port closed on entry, a failure within
        ' the first 15 exchanges, and a refusal reply that was not retried. The caller then gets
        ' the same 6-byte failure shape as at the start, error_code 99.
        If modbus_read_out.error_ = True And count_CRC_errors < MODBUS_countinous_crc_error_count_before_closing_comm_port Then
            ReDim modbus_read_out.packet(5)
            modbus_read_out.CRC_approved = False
            modbus_read_out.error_code = 99
            modbus_read_out.error_ = True

            close_comm_port_no_warning_message_from_bkg_process(7)

        End If

        Return modbus_read_out

    End Function

    ''' <summary>
    ''' Builds one read request, waits for both port buffers to drain, sends it, and checks the
    ''' reply CRC. It never retries. Codes: 31 odd count, 33 too many bytes, 34 port lost while
    ''' waiting, 36 buffers did not drain, 37 receive timeout or send failure, 21 to 25 exceptions.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function modbus_read_direct(ByVal address As Byte, ByVal function_code As Byte, ByVal start_table_register_address As UInt16, ByVal bytes_to_read As UInt16) As modbus_comms_output
        ' Give the returns of a complete known packets as it has a known lengt . a complete known fixed length packet read
        'AS A known fixed packet length as it is decided by bytes to read

        ' read MODBUS direct is the system used to read a fully intact MODBUS packet .
        ' RX_buffer has the packet as a byte array

        ' Read time out errors are handled in this function as a exception error when a waiting for a byte to arrive at the Uart .
        'comms error -  message not intact due to CRC failing on the incoming packet
        'comms error -  messoge dropped due to comms error or CRC failure on the UART

        Dim modbus_CRC_ As New Modbus_CRC16M
        Dim two_bytes(1) As Byte
        Dim data_rx_debug_string As String = ""

        Dim data_out As RS485_SendReceiveResult
        Dim T_O_tx_rx_time_out_check As Boolean = False
        ' Define Local variables relating to the timer and time out system
        Dim sw As New Stopwatch ' define a new stopwatch wuth name sw
        Dim time_in_milliseconds As Integer = 0
        Dim time_in_milliseconds_last As Long = 0
        Dim time_taken_s As Single = 0
        Dim debug_modbus_on As Boolean = False
        Dim debug_crc As Boolean = False
        ' Define Local variables relating to the Serial link direct data into the system.
        Dim request_bytes() As Byte
        Dim expected_reply_length As Integer  ' This is used to set the number of bytes to read in an RS485_Write_read_MODBUS event .
        Dim read_frame_bytes() As Byte
        'Calculations to set the register count to 1/2 the bytes to read but a min of 1
        Dim register_count_single As Single = bytes_to_read * 0.5
        ' The register count is half the byte count, at least 1. For example, 20 bytes ask for 10
        ' registers.
        If register_count_single < 1 Then
            register_count_single = 1
        End If
        Dim register_count As UInt16 = CType(register_count_single, UInt16)
        ' These defaults are returned unchanged when the port is not open in the selected state.
        ' So error_code 0 with error_ True can mean that no exchange took place, not only that a
        ' reply failed its CRC.
        modbus_read_direct = New modbus_comms_output(2)
        modbus_read_direct.packet = two_bytes
        modbus_read_direct.CRC_approved = False
        modbus_read_direct.error_code = 0
        modbus_read_direct.error_ = True
        ' Only even byte counts are accepted, since each register is two bytes. An odd count shows
        ' a modal box and returns code 31 without sending.
        If (bytes_to_read Mod 2) <> 0 Then
            data_rx_debug_string = "modbus_read_direct  read error " & vbLf _
                                     & "Bytes_to_read must be a even number" & vbLf _
                                    & " Bytes_to_read = " & Str(bytes_to_read) & vbLf
            If debug_crc Then
                Trace.WriteLine(data_rx_debug_string)
            End If
            MsgBox(data_rx_debug_string)
            modbus_read_direct.CRC_approved = False
            modbus_read_direct.error_code = 31
            modbus_read_direct.error_ = True
            Return modbus_read_direct
        End If
        ' 242 bytes is 121 registers, and with expected_reply_length that means a 247-byte reply. Larger
        ' counts show a modal box and return code 33 without sending.
        If bytes_to_read > 242 Then
            data_rx_debug_string = "modbus_read_direct  read error " & vbLf
            data_rx_debug_string = data_rx_debug_string & " RS485 adrress = " & Str(address) & vbLf
            data_rx_debug_string = data_rx_debug_string & " start_table_address = " & Str(start_table_register_address) & vbLf
            data_rx_debug_string = data_rx_debug_string & " bytes_to_read = " & Str(bytes_to_read) & vbLf
            If bytes_to_read > 242 Then
                data_rx_debug_string = data_rx_debug_string & "bytes_to_read > 242 . outside the modbus specifcation of allowed bytes in a single read" & vbLf
            End If
            If debug_crc Then
                Trace.WriteLine(data_rx_debug_string)
            End If
            MsgBox(data_rx_debug_string)
            modbus_read_direct.CRC_approved = False
            modbus_read_direct.error_code = 33
            modbus_read_direct.error_ = True
            Return modbus_read_direct
        End If
        If debug_crc Then
            Trace.WriteLine(" Read request  : " _
                            & Hex_2digit_block(Hex(address)) & " " _
                            & Hex_2digit_block(Hex(function_code)) & " " _
                            & Hex4digitblock(Hex(start_table_register_address)) & " " _
                            & Hex_2digit_block(Hex(modbus_CRC_.uint16_to_two_bytes(register_count).high_byte)) & " " _
                            & Hex_2digit_block(Hex(modbus_CRC_.uint16_to_two_bytes(register_count).low_byte)) & " ")
        End If
        'VB has array starting as array  element 0 [0]
        read_frame_bytes = { _
                                    address, _
                                    function_code, _
                                    modbus_CRC_.uint16_to_two_bytes(start_table_register_address).high_byte, _
                                    modbus_CRC_.uint16_to_two_bytes(start_table_register_address).low_byte, _
                                    modbus_CRC_.uint16_to_two_bytes(register_count).high_byte, _
                                    modbus_CRC_.uint16_to_two_bytes(register_count).low_byte _
                                    }
        ' The expected reply holds 5 bytes besides the data, so 20 data bytes mean a 25-byte
        ' reply.
        expected_reply_length = bytes_to_read + 5
        ' The 6-byte request plus its two CRC bytes gives the 8 passed as the send length below.
        request_bytes = modbus_CRC_.Modbus_CRC(read_frame_bytes, read_frame_bytes.Length) ' the read_size bytes Array sent to the serial link
        'request_bytes = {address, function code, start address high_byte, start address low_byte, count high_byte, count low_byte, crc bytes}
        ' is the packet to be sent in the RS485_Write_read_MODBUS() which returns the packet {sending , receive packet}

        If debug_crc Then
            data_rx_debug_string = "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
            data_rx_debug_string = data_rx_debug_string & " TX packet ready to send :waiting for RX serial buffer to empty" & vbLf
        End If
        Try


            sw.Reset()
            ' The stopwatch starts again after the baud-rate message box below, so the time the
            ' box stays open does not count toward the timeouts checked after the wait loop.
            sw.Start()
            ' All three must hold. Otherwise only the message bar changes and the defaults from
            ' the top are returned.
            If comPortExists And selectedPortState = zalbefen_langauge.selectedPortState_open And UserPort1.SelectedPort.IsOpen = True Then
                If UserPort1.SelectedPort.BaudRate <> Serial_communication_baud_rate Then

                    MsgBox(zalbefen_langauge.comms_text_1 & vbLf _
                          & zalbefen_langauge.comms_text_2 & Str(UserPort1.SelectedPort.BaudRate))
                    sw.Restart()
                End If

                ' Both timeouts are set on every call, so the normal values apply whatever the
                ' port held before.
                UserPort1.SelectedPort.ReadTimeout = MODBUS_read_time_out_for_normal_operations_in_milliseconds '/milliseconds, time out on ready buffer not occuranct 
                UserPort1.SelectedPort.WriteTimeout = MODBUS_write_time_out_for_normal_operations_in_milliseconds '/ milliseconds of the buffer waiting for the data to empty to be sent out the serial link

                '-------------------------------------------------------------------------------------------
                'Wait until the RX Buffer for that port has emptied ready to recieve the modbus_read command .to be sent through to the UART 
                '------------------------------------------------------------------------------------------
                Dim Rx_UART_buffer_empty As Boolean = False
                ' This loop spins without sleeping. It ends when both buffers are empty or the
                ' wait timeout has passed, even with data still buffered. A vanished or changed
                ' port returns code 34.
                Do
                    time_in_milliseconds = CType(sw.ElapsedMilliseconds, Integer)
                    If comPortExists And UserPort1.SelectedPort.IsOpen = True And UserPort1.PortChanged = False Then
                        If (UserPort1.SelectedPort.BytesToRead < 1 And UserPort1.SelectedPort.BytesToWrite < 1) Or time_in_milliseconds > MODBUS_wait_before_TX_RX_op_time_out_for_normal_operations_in_milliseconds Then ' buffer and time out 
                            Rx_UART_buffer_empty = True
                        Else
                            Rx_UART_buffer_empty = False
                        End If
                    Else

                        'This happens when the serial port has been de-attached and an error event has not caught it .

                        modbus_read_direct.packet = two_bytes
                        modbus_read_direct.CRC_approved = False
                        modbus_read_direct.CRC_approved = False
                        modbus_read_direct.error_code = 34
                        modbus_read_direct.error_ = True
                        Return modbus_read_direct
                    End If
                Loop Until Rx_UART_buffer_empty

                '-----------------------------------------------------
                ' Is the Buffer empty?
                '---------------------------------------------------
                If Rx_UART_buffer_empty And debug_crc Then
                    data_rx_debug_string = data_rx_debug_string & " TX packet ready to send : RX serial buffer empty" & vbLf
                End If
                If time_in_milliseconds > MODBUS_read_time_out_for_normal_operations_in_milliseconds And debug_modbus_on Then

                    data_rx_debug_string = data_rx_debug_string & "RX & TX buffer not empty when trying to write data . After : " & Str(time_in_milliseconds) & " Milliseconds the buffers where not empty" & vbLf
                    'RX and TX buffer are not empty and the comms link is shut down
                    data_rx_debug_string = data_rx_debug_string & "Read buffer size : " & Str(UserPort1.SelectedPort.BytesToRead) & vbLf
                    data_rx_debug_string = data_rx_debug_string & "write buffer size : " & Str(UserPort1.SelectedPort.BytesToWrite) & vbLf
                    data_rx_debug_string = data_rx_debug_string & "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                    Beep()
                    Beep()

                    close_comm_port()

                    Trace.WriteLine(data_rx_debug_string)
                    modbus_read_direct.packet = two_bytes
                    modbus_read_direct.CRC_approved = False
                    modbus_read_direct.error_code = 35
                    modbus_read_direct.error_ = True
                    Return modbus_read_direct
                End If
                'buffers not empty within the write time out , close the comm port
                If time_in_milliseconds > MODBUS_write_time_out_for_normal_operations_in_milliseconds And debug_modbus_on = False Then
                    close_comm_port()
                    modbus_read_direct.packet = two_bytes
                    modbus_read_direct.CRC_approved = False
                    modbus_read_direct.error_code = 36
                    modbus_read_direct.error_ = True
                    modbus_read_direct.CRC_approved = False
                    Return modbus_read_direct
                End If

                ' the Rx and tx buffer both ready to be used 
                If time_in_milliseconds < MODBUS_write_time_out_for_normal_operations_in_milliseconds Then
                    ' 8 is the request length, and expected_reply_length is the reply length expected
                    ' back.
                    data_out = RS485_Write_read_MODBUS(request_bytes, 8, expected_reply_length, MODBUS_read_time_out_for_normal_operations_in_milliseconds)
                    If debug_crc Then
                        data_rx_debug_string = data_rx_debug_string & " Byte: Data written" & vbLf
                    End If
                    If data_out.RX_time_out Then
                        TX_RX_comms_time_out()
                    End If
                    If data_out.RX_time_out Or data_out.TX_failure Then
                        Dim port_was_open As Boolean = UserPort1.SelectedPort.IsOpen ' before the close below
                        close_comm_port()
                        Beep()
                        ' The flag is set on the first such failure and is not cleared in this
                        ' code, so the message shows at most once while it stays set.
                        If TX_RX_comms_time_out_trip = False Then
                            TX_RX_comms_time_out_trip = True
                            If selectedPortState = zalbefen_langauge.selectedPortState_open And port_was_open And project_debug_tab Then
                                MsgBox(zalbefen_langauge.comms_text_3 & vbLf & zalbefen_langauge.comms_text_4 & vbLf)
                            End If
                        End If
                        display_closed_reconnect()
                        ' got no message , the serial link is shut down and the user is asked to reconnect

                        modbus_read_direct.packet = two_bytes
                        modbus_read_direct.CRC_approved = False
                        modbus_read_direct.error_code = 37
                        modbus_read_direct.error_ = True
                        Exit Function
                    End If
                    If debug_crc Then
                        data_rx_debug_string = data_rx_debug_string & "--Modbus read finished --" & vbLf
                    End If
                    ' The output is sized to the reply. The CRC check runs over the whole reply,
                    ' so packet keeps the two CRC bytes at its end.
                    modbus_read_direct = New modbus_comms_output(data_out.RX_buffer_bytes.Length) '
                    modbus_read_direct.CRC_approved = modbus_CRC_.Modbus_CRC_packet_approved_ok(data_out.RX_buffer_bytes, data_out.RX_buffer_bytes.Length)

                    modbus_read_direct.error_code = 0 ' start values when no error flags are detected
                    modbus_read_direct.error_ = False ' False if there is no error
                    If modbus_read_direct.CRC_approved = False Then
                        modbus_read_direct.error_ = True
                    End If
                    ' A reply whose function byte is the requested code plus &H80 is a refusal
                    ' from the unit. It keeps CRC_approved True but sets error_ and takes
                    ' error_code from the reply.
                    If data_out.RX_buffer_bytes(1) = function_code + &H80 And modbus_read_direct.CRC_approved = True Then
                        modbus_read_direct.error_ = True
                        modbus_read_direct.error_code = data_out.RX_buffer_bytes(2)
                    End If
                    If debug_crc Then
                        RX_buffer_Marshal(data_out)
                        modbus_read_direct.packet = data_out.RX_buffer_bytes ' has the CRC in the structure
                    Else
                        modbus_read_direct.packet = data_out.RX_buffer_bytes ' has the CRC in the structure
                    End If
                   
                End If
            Else
                'Can not do a Read/write action to the serial link without a serial link 
                message_bar(zalbefen_langauge.comms_text_38, Drawing.Color.Blue)
            End If


            sw.Stop()
            If debug_modbus_on Then
                data_rx_debug_string = data_rx_debug_string & vbLf & run_time_milliseconds(CType(sw.ElapsedTicks, Integer)) & ", , TX/RX in mS" & vbLf
                data_rx_debug_string = data_rx_debug_string & "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                Trace.WriteLine(data_rx_debug_string)
            End If
        Catch ex1 As TimeoutException
            ' Codes 21 to 25 tell the exception kind apart. The first matching Catch wins, so the
            ' catch for Exception must stay last.
            If debug_modbus_on Then readmodbus_report_exception_error(debug_modbus_on, "System.TimeoutException ", ex1)
            modbus_read_direct.packet = two_bytes
            modbus_read_direct.CRC_approved = False
            modbus_read_direct.error_code = 21
            modbus_read_direct.error_ = True
            Return modbus_read_direct

        Catch ex2 As InvalidOperationException

            If debug_modbus_on Then readmodbus_report_exception_error(debug_modbus_on, "System.InvalidOperationException ", ex2)
            modbus_read_direct.packet = two_bytes
            modbus_read_direct.CRC_approved = False
            modbus_read_direct.error_code = 22
            modbus_read_direct.error_ = True
            Return modbus_read_direct
        Catch ex3 As IO.IOException
            If debug_modbus_on Then readmodbus_report_exception_error(debug_modbus_on, "System.IO.IOException ", ex3)
            modbus_read_direct.packet = two_bytes
            modbus_read_direct.CRC_approved = False
            modbus_read_direct.error_code = 23
            modbus_read_direct.error_ = True
            Return modbus_read_direct

        Catch ex4 As UnauthorizedAccessException

            If debug_modbus_on Then readmodbus_report_exception_error(debug_modbus_on, "System.UnauthorizedAccessException ", ex4)
            modbus_read_direct.packet = two_bytes
            modbus_read_direct.CRC_approved = False
            modbus_read_direct.error_code = 24
            modbus_read_direct.error_ = True
            Return modbus_read_direct

        Catch ex5 As Exception

            If debug_modbus_on Then readmodbus_report_exception_error(debug_modbus_on, "System.Exception ", ex5)
            modbus_read_direct.packet = two_bytes
            modbus_read_direct.CRC_approved = False
            modbus_read_direct.error_code = 25
            modbus_read_direct.error_ = True
            Return modbus_read_direct
        End Try
        Return modbus_read_direct
    End Function

    ''' <summary>
    ''' Used by the device scan. It sends one read with the search timeout and makes no port-state
    ''' checks, no retries and no counter updates.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function modbus_read_bus_search(ByVal address As Byte, ByVal function_code As Byte, ByVal start_table_address As UInt16, ByVal bytes_to_read As UInt16) As modbus_comms_output

        ' Give the returns of a complete known packets as it has a known lengt . a complete known fixed length packet read
        'AS A known fixed packet length as it is decided by bytes to read

        '---------------------------------------------------------------------------------
        ' uses the search time out as the bus search runs over many addresses
        '---------------------------------------------------------------------------------

        Dim two_bytes(1) As Byte
        Dim modbus_CRC_ As New Modbus_CRC16M
        ' For example, 4 data bytes expect a 9-byte reply.
        Dim buffer_size As Integer = bytes_to_read + 5

        Dim out_frame_array As Byte()
        Dim out_CRC_frame_array As Byte()
        Dim modbus_read_out As RS485_SendReceiveResult
        ' The "/" gives a Double and CType rounds half to even, so 4 bytes ask for 2 registers, 3
        ' bytes also ask for 2, and 5 bytes ask for 2. Unlike modbus_read_direct, odd counts, 0
        ' and counts over 242 are not rejected.
        Dim register_count As UInt16 = CType(bytes_to_read / 2, UInt16)
        modbus_read_bus_search = New modbus_comms_output(2)
        modbus_read_bus_search.packet = two_bytes
        modbus_read_bus_search.CRC_approved = False
        modbus_read_bus_search.error_code = 0
        modbus_read_bus_search.error_ = True
        'VB has array starting as array  element 0 [0]
        out_frame_array = { _
                            address, _
                            function_code, _
                            modbus_CRC_.uint16_to_two_bytes(start_table_address).high_byte, _
                            modbus_CRC_.uint16_to_two_bytes(start_table_address).low_byte, _
                            modbus_CRC_.uint16_to_two_bytes(register_count).high_byte, _
                            modbus_CRC_.uint16_to_two_bytes(register_count).low_byte _
                             }
        out_CRC_frame_array = modbus_CRC_.Modbus_CRC(out_frame_array, out_frame_array.Length) ' the read_size bytes Array sent to the serial link

        'this function is used in the device scan function

        Try
            'out_CRC_frame_array = the byte array
            modbus_read_out = RS485_Write_read_MODBUS(out_CRC_frame_array, 8, buffer_size, MODBUS_time_out_for_search_operations_in_milliseconds)
        Catch mix As SystemException 'SystemException due to SerialPort.Write() errors
            ' Only SystemException from the send is caught. It returns the same code 0, error_
            ' True shape as the defaults.
            modbus_read_bus_search = New modbus_comms_output(2)
            modbus_read_bus_search.packet = two_bytes
            modbus_read_bus_search.CRC_approved = False
            modbus_read_bus_search.error_code = 0
            modbus_read_bus_search.error_ = True
            Return modbus_read_bus_search
        End Try

        ' No reply buffer counts as a failed CRC rather than raising an error.
        If modbus_read_out.RX_buffer_bytes IsNot Nothing Then
            modbus_read_bus_search.CRC_approved = modbus_CRC_.Modbus_CRC_packet_approved_ok(modbus_read_out.RX_buffer_bytes, modbus_read_out.RX_buffer_bytes.Length)
        Else
            modbus_read_bus_search.CRC_approved = False
        End If
        ' Only the reply CRC decides success here. A refusal reply with &H80 added to the function
        ' code is not told apart. No counters are updated, nothing is retried and the port is
        ' never closed by this method.
        If modbus_read_bus_search.CRC_approved Then
            modbus_read_bus_search = New modbus_comms_output(modbus_read_out.RX_buffer_bytes.Length) '
            modbus_read_bus_search.CRC_approved = modbus_CRC_.Modbus_CRC_packet_approved_ok(modbus_read_out.RX_buffer_bytes, modbus_read_out.RX_buffer_bytes.Length) ' Packet CRC must be ok 
            modbus_read_bus_search.error_code = 0
            modbus_read_bus_search.error_ = False
            modbus_read_bus_search.packet = modbus_read_out.RX_buffer_bytes
        End If
        Return modbus_read_bus_search

    End Function

    ''' <summary>
    ''' Writes with the same retry rules as modbus_read. It waits between resends, and closes the
    ''' port only when the failure count reaches the limit.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function modbus_write(ByVal address As Byte, ByVal function_code As Byte, ByVal start_table_byte_address As UInt16, ByVal number_bytes_to_write As UInt16, ByVal data_bytes() As Byte) As modbus_comms_output

        Dim modbus_write_out As modbus_comms_output
        ReDim modbus_write_out.packet(5)
        modbus_write_out.CRC_approved = False
        modbus_write_out.error_code = 99
        modbus_write_out.error_ = True
        Dim count_CRC_errors As Integer = 0
        Dim count_total_calls As Integer = 0

        Dim now_time As String = (Date.Now)
        Dim out_crc_output_string As String = ""
        check_modbus_count_for_over_run()
        If UserPort1.SelectedPort.IsOpen Then ' remember both PC->SSR02 and SSR02->PC ' handle one change
            MODBUS_count_of_tx_rx_actions = MODBUS_count_of_tx_rx_actions + 1
            modbus_write_out = modbus_write_direct(address, function_code, start_table_byte_address, number_bytes_to_write, data_bytes)
        End If
        ' now checking to see if the port is still open .
        If (modbus_write_out.CRC_approved = False Or modbus_write_out.error_code = 12) And UserPort1.SelectedPort.IsOpen And MODBUS_count_of_tx_rx_actions > 15 Then ' allow the softwat to sort out the initlisation comm start progresss . and get on with it .
            ' This uses the same gate as the read path: no retries until more than 15 exchanges
            ' have been counted.
            MODBUS_count_of_CRC_errors = MODBUS_count_of_CRC_errors + 1
            Do
                count_total_calls = count_total_calls + 1
                out_crc_output_string = " PKT SENT : PKT with CRC Error    " & Str(MODBUS_count_of_tx_rx_actions) & " : " & Str(MODBUS_count_of_CRC_errors)
                If modbus_write_out.error_code = 12 And count_total_calls > crc_display_limit Then
                    report_modbuss_error(Drawing.Color.Black, now_time & " : Modbus bus COMMS CRC error in transmission PC >> SSR02 " & out_crc_output_string)
                End If

                ' This report has no error_code filter, so a failed CRC is reported here whatever
                ' the code. A code-12 failure can be reported twice per pass.
                If modbus_write_out.CRC_approved = False And count_total_calls > crc_display_limit Then
                    report_modbuss_error(Drawing.Color.Black, now_time & " : Modbus bus COMMS CRC error in transmission SSR02 >> PC" & out_crc_output_string)
                    ' the message came back to the PC with errors
                End If
                If modbus_write_out.CRC_approved = False Or modbus_write_out.error_ Then
                    count_CRC_errors = count_CRC_errors + 1
                    MODBUS_count_of_CRC_errors = MODBUS_count_of_CRC_errors + 1
                    ' Write resends wait this delay first. Read resends go out with no pause.
                    Thread.Sleep(MODBUS_delay_between_two_modbus_commmunication_frame_sequences)
                    If UserPort1.SelectedPort.IsOpen Then ' remember both PC->SSR02 and SSR02->PC ' handle one change
                        MODBUS_count_of_tx_rx_actions = MODBUS_count_of_tx_rx_actions + 1
                        modbus_write_out = modbus_write_direct(address, function_code, start_table_byte_address, number_bytes_to_write, data_bytes)
                    End If
                End If
                If (modbus_write_out.CRC_approved = True And modbus_write_out.error_ = False) Or count_CRC_errors > MODBUS_countinous_crc_error_count_before_closing_comm_port Or count_total_calls > MODBUS_countinous_crc_error_count_before_closing_comm_port + 3 Then
                    Exit Do
                End If
                If UserPort1.SelectedPort.IsOpen = False Then
                    Exit Do
                End If

            Loop While True
            ' Unlike the read path, the message box comes before the close, so the port stays open
            ' until the user dismisses it.
            If count_CRC_errors >= MODBUS_countinous_crc_error_count_before_closing_comm_port And (modbus_write_out.CRC_approved = False Or modbus_write_out.error_) Then 'No comms and should be stopped by this time
                MsgBox(zalbefen_langauge.comms_text_21a & Str(MODBUS_countinous_crc_error_count_before_closing_comm_port) & zalbefen_langauge.comms_text_21b & vbLf _
                        & zalbefen_langauge.comms_text_21c & vbLf & zalbefen_langauge.comms_text_21d & vbLf)
                close_comm_port_no_warning_message_from_bkg_process(8)

            End If
        End If
        ' A failed write returns the 6-byte failure shape with code 99. Unlike modbus_read, no
        ' port close happens at this point.
        If modbus_write_out.error_ = True Then
            ReDim modbus_write_out.packet(5)
            modbus_write_out.CRC_approved = False
            modbus_write_out.error_code = 99
            modbus_write_out.error_ = True
        End If
        Return modbus_write_out
    End Function


End Class
