''' <summary>
''' A debug window builds an 8-byte packet and hands it to Mainform.RX_buffer_Marshal as if it had
''' been received over RS485. Byte 1 always comes from Mainform.rs485_address_as_byte. Bytes 2 to 6
''' are read from hex text boxes, and Modbus_CRC16M appends the two CRC bytes. The bit checkboxes
''' affect only the byte 5 and 6 boxes, and only when the load button is pressed. The load button
''' must therefore be pressed before the send button for the checkbox values to be included.
''' </summary>
Public Class Received_chain_debug_form
    Private Sub BTN_load_BY1_BY2_Click(sender As Object, e As EventArgs) Handles BTN_load_BY1_BY2.Click
        ' Each checked box adds its bit weight to the byte, so checking bits 7 and 0 gives 128 + 1
        ' = 129, shown as 81.
        Dim byte5_value As Integer = 0
        Dim byte6_value As Integer = 0
        If CB_B5_7.Checked = True Then byte5_value += 128
        If CB_B5_6.Checked = True Then byte5_value += 64
        If CB_B5_5.Checked = True Then byte5_value += 32
        If CB_B5_4.Checked = True Then byte5_value += 16
        If CB_B5_3.Checked = True Then byte5_value += 8
        If CB_B5_2.Checked = True Then byte5_value += 4
        If CB_B5_1.Checked = True Then byte5_value += 2
        If CB_B5_0.Checked = True Then byte5_value += 1

        If CB_B6_7.Checked = True Then byte6_value += 128
        If CB_B6_6.Checked = True Then byte6_value += 64
        If CB_B6_5.Checked = True Then byte6_value += 32
        If CB_B6_4.Checked = True Then byte6_value += 16
        If CB_B6_3.Checked = True Then byte6_value += 8
        If CB_B6_2.Checked = True Then byte6_value += 4
        If CB_B6_1.Checked = True Then byte6_value += 2
        If CB_B6_0.Checked = True Then byte6_value += 1

        txt_Command_byte5.Text = Hex_2digit_block(fulltrim(Hex(byte5_value)))
        txt_Command_byte6.Text = Hex_2digit_block(fulltrim(Hex(byte6_value)))


    End Sub

    Private Sub btnSend_Command_Click_1(sender As Object, e As EventArgs) Handles btnSend_Command.Click
        Dim temp_array As String = ""
        Dim temp_crc As Modbus_CRC16M = New Modbus_CRC16M()
        Dim temp_packet_no_crc As Modbus_CRC16M.packet_6_bytes_no_crc
        Dim temp_packet_with_crc As Modbus_CRC16M.packet_8_bytes_w_crc
        Dim temp_readback As Integer = 0
        Dim temp_command_result As Mainform.RS485_SendReceiveResult = Nothing

        '      Creat the packet to send.  Start by loading in the 6 bytes
        temp_packet_no_crc.Address_byte_1 = Mainform.rs485_address_as_byte
        ' The address is written back into box 1 so that the logged packet shows the byte actually
        ' used, not what was typed.
        txt_Command_byte1.Text = Hex(temp_packet_no_crc.Address_byte_1)
        ' Whatever hex text is in each box at click time is used, including values placed in boxes
        ' 5 and 6 by the load button.
        temp_packet_no_crc.Function_code_byte_2 = HexToDEC(txt_Command_byte2.Text)
        temp_packet_no_crc.Table_loc_code_byte_3 = HexToDEC(txt_Command_byte3.Text)
        temp_packet_no_crc.Table_loc_code_byte_4 = HexToDEC(txt_Command_byte4.Text)
        temp_packet_no_crc.Payload_byte_5 = HexToDEC(txt_Command_byte5.Text)
        temp_packet_no_crc.Payload_byte_6 = HexToDEC(txt_Command_byte6.Text)

        '      Calculate the CRCs and store in the packet array
        temp_packet_with_crc = temp_crc.packet_with_CRC_packet(temp_packet_no_crc)

        ' Dim(7) gives indices 0 to 7, eight bytes, which matches the upper index of 7 set on the
        ' result below.
        Dim tempRXbuff(7) As Byte
        tempRXbuff(0) = temp_packet_with_crc.Address_byte_1
        tempRXbuff(1) = temp_packet_with_crc.Function_code_byte_2
        tempRXbuff(2) = temp_packet_with_crc.Table_loc_code_byte_3
        tempRXbuff(3) = temp_packet_with_crc.Table_loc_code_byte_4
        tempRXbuff(4) = temp_packet_with_crc.Payload_byte_5
        tempRXbuff(5) = temp_packet_with_crc.Payload_byte_6
        tempRXbuff(6) = temp_packet_with_crc.CRC_byte_7
        tempRXbuff(7) = temp_packet_with_crc.CRC_byte_8

        '      Above is simularn to the "send_command_and_get_response functoin

        '      Show thes CRCs in the text boxes
        txt_Command_byte7.Text = Hex_2digit_block(Hex(temp_packet_with_crc.CRC_byte_7))
        ' The CRC bytes are shown in their boxes so that the log line below includes the full
        ' eight bytes.
        txt_Command_byte8.Text = Hex_2digit_block(Hex(temp_packet_with_crc.CRC_byte_8))

        ' The flags mark the packet as a complete, error-free reception, so the marshal step
        ' handles it like real input.
        temp_command_result = New Mainform.RS485_SendReceiveResult(7)
        temp_command_result.RX_buffer_bytes = tempRXbuff
        temp_command_result.TX_failure = False
        temp_command_result.RX_time_out = False
        temp_command_result.exit_due_to_general_error = False
        temp_command_result.RX_buffer_upper_index = 7
        temp_command_result.RX_data_received_full_length = True

        ' The packet is logged before marshalling, so it appears ahead of any output produced
        ' while handling it.
        Mainform.debug_output(Color.Red, " Injected RX packet : " & txt_Command_byte1.Text & "h " & txt_Command_byte2.Text & "h " & txt_Command_byte3.Text & "h " & txt_Command_byte4.Text & "h " & txt_Command_byte5.Text & "h " & txt_Command_byte6.Text & "h " & txt_Command_byte7.Text & "h " & txt_Command_byte8.Text & "h ")
        Mainform.RX_buffer_Marshal(temp_command_result)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub
End Class
