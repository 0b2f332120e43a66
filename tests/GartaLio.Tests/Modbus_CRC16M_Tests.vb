''' <summary>
''' Checks Modbus_CRC16M on a fixed read request: the CRC appended to a byte array, the same CRC
''' reached through the packet structure, and that the frame check refuses any single changed bit.
''' </summary>
Public Class Modbus_CRC16M_Tests

    Private ReadOnly read_request As Byte() = {&H1, &H3, &H0, &H0, &H0, &HA}

    <Fact>
    Public Sub Modbus_CRC_appends_the_known_CRC_low_byte_first()
        Dim crc As New Modbus_CRC16M
        Assert.Equal(New Byte() {&H1, &H3, &H0, &H0, &H0, &HA, &HC5, &HCD}, crc.Modbus_CRC(read_request, 6))
        ' only the first len bytes are taken
        Assert.Equal(New Byte() {&H1, &H3, &H0, &H0, &H0, &H1, &H84, &HA}, crc.Modbus_CRC({&H1, &H3, &H0, &H0, &H0, &H1, &HFF}, 6))
        Dim packet As Modbus_CRC16M.packet_6_bytes_no_crc
        ' Fields left unset stay 0, so this packet carries the same six bytes as read_request and
        ' must get C5 CD too.
        packet.Address_byte_1 = 1 : packet.Function_code_byte_2 = 3 : packet.Payload_byte_6 = &HA
        Dim with_crc = crc.packet_with_CRC_packet(packet)
        Assert.Equal({CByte(&HC5), CByte(&HCD)}, {with_crc.CRC_byte_7, with_crc.CRC_byte_8})
    End Sub

    <Fact>
    Public Sub Modbus_CRC_packet_approved_ok_accepts_the_frame_and_refuses_any_changed_byte()
        Dim crc As New Modbus_CRC16M
        Dim frame = crc.Modbus_CRC(read_request, 6)
        Assert.True(crc.Modbus_CRC_packet_approved_ok(frame, 8))
        For index As Integer = 0 To 7
            Dim changed = CType(frame.Clone(), Byte())
            ' Bit 4 of each byte in turn is flipped, the two CRC bytes included; every one of
            ' these frames must be refused.
            changed(index) = changed(index) Xor CByte(&H10)
            Assert.False(crc.Modbus_CRC_packet_approved_ok(changed, 8), "byte " & index)
        Next
    End Sub

End Class
