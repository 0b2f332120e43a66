''' <summary>
''' Byte, bit and hex text helpers shared by the form, the Modbus layer and the debug windows.
''' </summary>
Public Module String_functions

    ''' <summary>The low 8 bits of a 16-bit value.</summary>
    Public Function lowbyte(ByVal value As UInt16) As Byte
        Return CByte(value And &HFFUS)
    End Function

    ''' <summary>The high 8 bits of a 16-bit value.</summary>
    Public Function highbyte(ByVal value As UInt16) As Byte
        Return CByte(value >> 8)
    End Function

    ''' <summary>Returns the word with bit number bit_number (0 = LSB) set to 1.</summary>
    Public Function SetBit_bit_in_UInt64(ByVal word As UInt64, ByVal bit_number As Byte) As UInt64
        Return word Or (1UL << bit_number)
    End Function

    ''' <summary>Returns the word with bit number bit_number (0 = LSB) cleared to 0.</summary>
    Public Function Clear_bit_in_UINT64(ByVal word As UInt64, ByVal bit_number As Byte) As UInt64
        Return word And Not (1UL << bit_number)
    End Function

    ''' <summary>True when bit number bit_number (0 = LSB) of the word is 1.</summary>
    Public Function test_if_bit_in_number_word_is_true(ByVal word As UInt64, ByVal bit_number As Integer) As Boolean
        Return ((word >> bit_number) And 1UL) = 1UL
    End Function

    ''' <summary>Byte byte_index of the word, 0 = least significant, 7 = most significant.</summary>
    Public Function Select_byte_from_UInt64(ByVal word As UInt64, ByVal byte_index As Integer) As Byte
        Return CByte((word >> (8 * byte_index)) And &HFFUL)
    End Function

    ''' <summary>A value as at least two hex digits, e.g. 5 gives "05".</summary>
    Public Function Hex2digit(ByVal value As Integer) As String
        Return Hex(value).PadLeft(2, "0"c)
    End Function

    ''' <summary>Hex text as 2-digit blocks split by spaces: "5" gives "05", "1A3" gives "01 A3".</summary>
    Public Function Hex_2digit_block(ByVal hex_text As String) As String
        Return hex_blocks(hex_text, 2, "")
    End Function

    ''' <summary>As Hex_2digit_block with an "h" after each block: "1A3" gives "01h A3h".</summary>
    Public Function Hex_2digit_h_block(ByVal hex_text As String) As String
        Return hex_blocks(hex_text, 2, "h")
    End Function

    ''' <summary>Hex text as 4-digit blocks split by spaces: "1A3" gives "01A3".</summary>
    Public Function Hex4digitblock(ByVal hex_text As String) As String
        Return hex_blocks(hex_text, 4, "")
    End Function

    Private Function hex_blocks(ByVal hex_text As String, ByVal width As Integer, ByVal suffix As String) As String
        Dim digits As String = Replace(fulltrim(hex_text), " ", "")
        Dim blocks As New List(Of String)
        If digits.Length Mod width <> 0 Then digits = digits.PadLeft(digits.Length + width - digits.Length Mod width, "0"c)
        For index As Integer = 0 To digits.Length - 1 Step width
            blocks.Add(digits.Substring(index, width) & suffix)
        Next
        Return String.Join(" ", blocks)
    End Function

    ''' <summary>The text without the spaces, tabs, line ends and nulls at either end.</summary>
    Public Function fulltrim(ByVal text As String) As String
        Return (text & "").Trim(" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, ControlChars.NullChar)
    End Function

    ''' <summary>The value of a hex text such as "1A" (26); text that is not hex gives 0.</summary>
    Public Function HexToDEC(ByVal hex_text As String) As Integer
        Dim value As Integer = 0
        Integer.TryParse(fulltrim(hex_text), Globalization.NumberStyles.HexNumber, Nothing, value)
        Return value
    End Function

    ''' <summary>Bytes as 2-digit hex with an "h" each, split by spaces: "01h 03h 0Ah".</summary>
    Public Function byte_packet_to_string_h(ByVal packet() As Byte) As String
        Return String.Join(" ", packet.Select(Function(b) Hex2digit(b) & "h"))
    End Function

    ''' <summary>A received buffer held as text (one character a byte) as spaced hex: "01 03 0A".</summary>
    Public Function Rx_Buffer_Byte_to_HexPacket(ByVal rx_text As String) As String
        Return String.Join(" ", (rx_text & "").Select(Function(c) Hex2digit(AscW(c))))
    End Function

    ''' <summary>Bytes as spaced 2-digit hex: "01 03 0A".</summary>
    Public Function Rx_Buffer_Bytes_to_HexPacket(ByVal packet() As Byte) As String
        Return String.Join(" ", packet.Select(Function(b) Hex2digit(b)))
    End Function

    ''' <summary>
    ''' True when the blanking text holds any character other than 0-9, ',' and '-' (beam numbers
    ''' and ranges such as "1,3-4,56-72"). Spaces, tabs and line ends are let through.
    ''' </summary>
    Public Function Does_string_have_illegal_chars(ByVal text As String) As Boolean
        Const legal_chars As String = "0123456789,- " & vbTab & vbCr & vbLf
        Return (text & "").Any(Function(c) legal_chars.IndexOf(c) < 0)
    End Function

    ''' <summary>
    ''' The curtain holds its beams in a byte first beam first: the lowest beam of the byte in bit 7
    ''' (MSB). This mirrors a byte whose lowest beam is in bit 0 into that order.
    ''' </summary>
    Public Function byte_to_sequential_lookup(ByVal value As Byte) As Byte
        Dim mirrored As Integer = 0
        For bit As Integer = 0 To 7
            If (value And (1 << bit)) <> 0 Then mirrored = mirrored Or (&H80 >> bit)
        Next
        Return CByte(mirrored)
    End Function

    ''' <summary>
    ''' The inverse of byte_to_sequential_lookup: a curtain byte (lowest beam in bit 7) to a byte
    ''' with its lowest beam in bit 0. The mirror is its own inverse.
    ''' </summary>
    Public Function sequential_lookup_to_byte(ByVal value As Byte) As Byte
        Return byte_to_sequential_lookup(value)
    End Function

    ''' <summary>The 8 bits of a byte, entry 0 = LSB, entry 7 = MSB.</summary>
    Public Function byte8_to_boolean_array_MSB_last_bit(ByVal value As Byte) As BitArray
        Return New BitArray(New Byte() {value})
    End Function

    ''' <summary>The PC's tick count in milliseconds (since start-up, never negative).</summary>
    Public Function time_tick_in_ms_of_current_pc() As Integer
        Return Environment.TickCount And Integer.MaxValue
    End Function

End Module
