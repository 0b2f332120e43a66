''' <summary>
''' Checks the program's bit, byte, hex-text, input-filter and beam-order helpers by calling them
''' with fixed inputs and asserting exact results. Each test stands alone and shares no state, so
''' they can run in any order. The expected values double as worked examples of each helper's
''' numbering and formatting rules.
''' </summary>
Public Class String_functions_Tests

    <Fact>
    Public Sub Bits_of_the_64_bit_settings_word_are_set_cleared_and_tested_by_number()
        Dim word As UInt64 = SetBit_bit_in_UInt64(0UL, 63)
        word = SetBit_bit_in_UInt64(word, 0)
        ' Setting bit 63 and then bit 0 of zero gives only the top and bottom bits, so bits are
        ' numbered from the least significant end, 0 to 63.
        Assert.Equal(&H8000000000000001UL, word)
        Assert.True(test_if_bit_in_number_word_is_true(word, 63))
        Assert.False(test_if_bit_in_number_word_is_true(word, 62))
        ' Clearing bit 63 leaves only bit 0, which is the value 1.
        Assert.Equal(1UL, Clear_bit_in_UINT64(word, 63))
        ' Clearing a bit that is already zero returns the word unchanged.
        Assert.Equal(word, Clear_bit_in_UINT64(word, 5))
    End Sub

    <Fact>
    Public Sub Select_byte_from_UInt64_counts_from_the_least_significant_byte()
        Dim word As UInt64 = &H102030405060708UL
        ' Byte 0 is the lowest byte (08h) and byte 7 is the highest (01h).
        Assert.Equal(CByte(8), Select_byte_from_UInt64(word, 0))
        Assert.Equal(CByte(1), Select_byte_from_UInt64(word, 7))
        Assert.Equal(CByte(&H12), highbyte(&H1234US))
        Assert.Equal(CByte(&H34), lowbyte(&H1234US))
    End Sub

    <Fact>
    Public Sub Hex_text_is_padded_into_spaced_blocks()
        Assert.Equal("05", Hex_2digit_block("5"))
        ' Odd-length text gets a leading zero before it is split into two-digit groups, so 1A3
        ' becomes 01A3 and then 01 A3.
        Assert.Equal("01 A3", Hex_2digit_block("1A3"))
        Assert.Equal("0Ah", Hex_2digit_h_block("A"))
        Assert.Equal("01A3", Hex4digitblock("1A3"))
        Assert.Equal("0F", Hex2digit(15))
        ' Each byte becomes two uppercase hex digits, and the bytes are joined by single spaces
        ' with none at the end.
        Assert.Equal("01 03 FF", Rx_Buffer_Bytes_to_HexPacket({1, 3, 255}))
        Assert.Equal("01h 03h FFh", byte_packet_to_string_h({1, 3, 255}))
        ' Each character's code is written, so ChrW(1) gives 01 and A gives 41.
        Assert.Equal("01 41", Rx_Buffer_Byte_to_HexPacket(ChrW(1) & "A"))
    End Sub

    <Fact>
    Public Sub HexToDEC_reads_hex_text()
        ' Surrounding spaces are tolerated and lowercase digits are read, so 1a gives 26.
        Assert.Equal(26, HexToDEC(" 1a "))
        ' Text that is not hex yields 0 rather than an error.
        Assert.Equal(0, HexToDEC("zz"))
    End Sub

    <Fact>
    Public Sub Blanking_text_allows_only_digits_commas_and_dashes()
        ' Range lists such as 1,3-4,56-72 pass, while a semicolon or a letter counts as illegal.
        Assert.False(Does_string_have_illegal_chars("1,3-4,56-72"))
        Assert.True(Does_string_have_illegal_chars("1;3"))
        Assert.True(Does_string_have_illegal_chars("A"))
    End Sub

    <Fact>
    Public Sub Sequential_lookup_mirrors_the_beam_bits_and_is_undone_by_its_inverse()
        ' The lookup reverses the bit order: 01h (bit 0) becomes 80h (bit 7), and C0h (bits 7 and
        ' 6) becomes 03h.
        Assert.Equal(CByte(&H80), byte_to_sequential_lookup(1))
        Assert.Equal(CByte(&H3), byte_to_sequential_lookup(&HC0))
        ' Every byte value survives the lookup followed by its inverse, so the two are exact
        ' inverses over 0 to 255.
        For value As Integer = 0 To 255
            Assert.Equal(CByte(value), sequential_lookup_to_byte(byte_to_sequential_lookup(CByte(value))))
        Next
        ' the curtain's first beam (bit 7) becomes entry 0 of the bit array
        Dim bits = byte8_to_boolean_array_MSB_last_bit(sequential_lookup_to_byte(&H80))
        Assert.True(bits(0))
        ' 80h maps back to 01h, whose only set bit is bit 0, so the last entry, which holds the
        ' most significant bit, stays false.
        Assert.False(bits(7))
    End Sub

End Class
