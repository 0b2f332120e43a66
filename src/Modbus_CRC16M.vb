''' <summary>
''' CRC-16/Modbus (start FFFF, reflected polynomial A001) for RTU frames; the CRC goes on the wire
''' low byte first.
''' </summary>
Public Class Modbus_CRC16M

    ''' <summary>A 16-bit value split into its two bytes.</summary>
    Public Structure two_bytes_structure
        Public high_byte As Byte
        Public low_byte As Byte
    End Structure

    ''' <summary>A 6-byte request (address, function, register high/low, payload high/low).</summary>
    Public Structure packet_6_bytes_no_crc
        Public Address_byte_1 As Byte
        Public Function_code_byte_2 As Byte
        Public Table_loc_code_byte_3 As Byte
        Public Table_loc_code_byte_4 As Byte
        Public Payload_byte_5 As Byte
        Public Payload_byte_6 As Byte
    End Structure

    ''' <summary>The same request with its CRC: byte 7 the low CRC byte, byte 8 the high.</summary>
    Public Structure packet_8_bytes_w_crc
        Public Address_byte_1 As Byte
        Public Function_code_byte_2 As Byte
        Public Table_loc_code_byte_3 As Byte
        Public Table_loc_code_byte_4 As Byte
        Public Payload_byte_5 As Byte
        Public Payload_byte_6 As Byte
        Public CRC_byte_7 As Byte
        Public CRC_byte_8 As Byte
    End Structure

    ''' <summary>The CRC of the first length bytes of the frame.</summary>
    Private Function crc16(ByVal frame() As Byte, ByVal length As Integer) As UInt16
        Dim crc As Integer = &HFFFF
        For index As Integer = 0 To length - 1
            crc = crc Xor frame(index)
            For bit As Integer = 1 To 8
                If (crc And 1) = 1 Then crc = (crc >> 1) Xor &HA001 Else crc = crc >> 1
            Next
        Next
        Return CUShort(crc)
    End Function

    ''' <summary>The first length bytes of the frame followed by their CRC, low byte first.</summary>
    Public Function Modbus_CRC(ByVal frame() As Byte, ByVal length As Integer) As Byte()
        Dim crc As UInt16 = crc16(frame, length)
        Dim packet(length + 1) As Byte
        Array.Copy(frame, packet, length)
        packet(length) = lowbyte(crc)
        packet(length + 1) = highbyte(crc)
        Return packet
    End Function

    ''' <summary>True when the last 2 of the first length bytes are the CRC of the bytes before them.</summary>
    Public Function Modbus_CRC_packet_approved_ok(ByVal buffer() As Byte, ByVal length As Integer) As Boolean
        If length < 4 Then Return False ' the shortest frame: address, function and the CRC
        Dim crc As UInt16 = crc16(buffer, length - 2)
        Return buffer(length - 2) = lowbyte(crc) And buffer(length - 1) = highbyte(crc)
    End Function

    ''' <summary>Splits a 16-bit value into its high and low byte.</summary>
    Public Function uint16_to_two_bytes(ByVal value As UInt16) As two_bytes_structure
        Dim result As two_bytes_structure
        result.high_byte = highbyte(value)
        result.low_byte = lowbyte(value)
        Return result
    End Function

    ''' <summary>A packet as spaced 2-digit hex, e.g. "01 03 00 00 00 0A C5 CD".</summary>
    Public Function byte_packet_to_string(ByVal packet() As Byte) As String
        Return Rx_Buffer_Bytes_to_HexPacket(packet)
    End Function

    ''' <summary>The 6-byte request with its CRC added as bytes 7 (low) and 8 (high).</summary>
    Public Function packet_with_CRC_packet(ByVal packet As packet_6_bytes_no_crc) As packet_8_bytes_w_crc
        Dim frame() As Byte = Modbus_CRC({packet.Address_byte_1, packet.Function_code_byte_2, packet.Table_loc_code_byte_3,
                                          packet.Table_loc_code_byte_4, packet.Payload_byte_5, packet.Payload_byte_6}, 6)
        Dim result As packet_8_bytes_w_crc
        result.Address_byte_1 = frame(0)
        result.Function_code_byte_2 = frame(1)
        result.Table_loc_code_byte_3 = frame(2)
        result.Table_loc_code_byte_4 = frame(3)
        result.Payload_byte_5 = frame(4)
        result.Payload_byte_6 = frame(5)
        result.CRC_byte_7 = frame(6)
        result.CRC_byte_8 = frame(7)
        Return result
    End Function

End Class
