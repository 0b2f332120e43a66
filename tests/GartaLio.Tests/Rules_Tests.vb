''' <summary>
''' The rules the jobs rest on: the general settings word read back, the blanking text, the
''' firmware version text and a read that the device refuses.
''' </summary>
Public Class Rules_Tests

    <Fact>
    Public Sub The_general_settings_word_read_back_sets_the_page_bit_by_bit()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        ' registers 21-24 hold the word big-endian: bit 0 light mode, bit 8 output 2 enabled, bit 21 output 4 forced
        Dim reply As modbus_comms_output = Device_write(form.rs485_address_as_byte, 21, 0, 0, 0, 0, 0, &H20, 1, 1)
        Assert.True(reply.CRC_approved And Not reply.error_)
        Assert.True(Wait_until(Function() form.RB_light_mode.Checked AndAlso form.RB_DIG_2_EN.Checked AndAlso
                                   Not form.RB_DIG_1_EN.Checked AndAlso form.CB_DIG_4_DEBUG_EN.Checked AndAlso Not form.CB_DIG_2_DEBUG_EN.Checked))
    End Sub

    <Fact>
    Public Sub Blanking_text_becomes_beam_bits_and_the_curtain_bytes_become_text()
        Dim form As GartaLio.Mainform = Main_form()
        ' beams from 1, the lowest beam of a byte in bit 0; the curtain sends each byte mirrored (lowest beam in bit 7)
        Dim bits As util_Modbus_read_data_structure = On_ui(Function() form.str_to_blanking_array("1,3-4, 9"))
        Assert.Equal(New Byte() {&HD, &H1}, bits.data_array.Take(2).ToArray())
        Dim curtain As New util_Modbus_read_data_structure(48)
        curtain.data_array(0) = &HB0
        curtain.data_array(1) = &H80
        Assert.Equal("1,3-4,9", On_ui(Function() form.blanking_array_to_str(curtain)))
    End Sub

    <Fact>
    Public Sub Blanking_text_in_a_wrong_format_is_refused_with_the_programs_message()
        Dim form As GartaLio.Mainform = Main_form()
        Dim bits As util_Modbus_read_data_structure = Nothing
        Dim message As String = Message_box_of(Sub() bits = form.str_to_blanking_array("3-,5"))
        Assert.Contains(GartaLio.Mainform.zalbefen_langauge.comms_text_8A.Trim(), message)
        Assert.False(bits.Modbus_read_data_successful)
        Assert.All(bits.data_array, Sub(b) Assert.Equal(CByte(0), b))
    End Sub

    <Fact>
    Public Sub The_firmware_text_v1_10_is_taken_as_version_110()
        Dim form As GartaLio.Mainform = Main_form()
        Disconnect()
        Connect()
        Assert.Equal(110, On_ui(Function() form.light_curtain_firmwareVersionNumber))
    End Sub

    <Fact>
    Public Sub A_read_outside_the_device_map_comes_back_with_the_devices_exception_code()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        Dim reply As modbus_comms_output
        SyncLock form.UserPort1.SelectedPort
            reply = form.modbus_read_direct(form.rs485_address_as_byte, 3, 69, 2)
        End SyncLock
        ' exception 2, illegal data address, in byte 2 of the reply (byte 3 is its CRC)
        Assert.True(reply.CRC_approved And reply.error_)
        Assert.Equal(2, reply.error_code)
        ' the same for a write
        SyncLock form.UserPort1.SelectedPort
            reply = form.modbus_write_direct(form.rs485_address_as_byte, 16, 69, 2, {0, 1})
        End SyncLock
        Assert.True(reply.CRC_approved And reply.error_)
        Assert.Equal(2, reply.error_code)
    End Sub

    <Fact>
    Public Sub A_reply_shorter_than_expected_is_an_RX_timeout_and_does_not_reach_the_next_exchange()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        ' a read of register 0 (configuration type 0018h) asks 2 registers: its 9-byte reply is one byte short of 10
        Dim request() As Byte = New GartaLio.Modbus_CRC16M().Modbus_CRC(New Byte() {form.rs485_address_as_byte, 3, 0, 0, 0, 2}, 6)
        Dim reply As GartaLio.Mainform.RS485_SendReceiveResult
        SyncLock form.UserPort1.SelectedPort
            reply = form.RS485_Write_read_MODBUS(request, 8, 10, 100)
        End SyncLock
        Assert.True(reply.RX_time_out)
        Assert.False(reply.TX_failure)
        Assert.Equal(New UShort() {&H18US}, Device_registers(0, 1))
    End Sub

End Class
