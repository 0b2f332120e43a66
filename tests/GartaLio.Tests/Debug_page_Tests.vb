''' <summary>The buttons of the debug page (TB_DEBUG) against the light curtain stand-in.</summary>
Public Class Debug_page_Tests

    Private ReadOnly form As GartaLio.Mainform = Main_form()

    ''' <summary>Connects and shows the debug page (in debug mode, turned on as a user does), on top.</summary>
    Public Sub New()
        Connect()
        On_ui(Sub() Show_page(form.TB_DEBUG))
    End Sub

    Private Sub Click(button As Button)
        On_ui(Sub() button.PerformClick(), 60000)
    End Sub

    ''' <summary>
    ''' Stop, and wait until the polling thread has ended: a click can run inside a draw of the
    ''' polling thread (the draws pump messages), and the stop then gives up waiting for it.
    ''' </summary>
    Private Sub Stop_polling()
        Click(form.BTN_continouse_slave_read_stop)
        Assert.True(Wait_until(Function() Not Polling()))
    End Sub

    Private Function Debug_output() As String
        Return On_ui(Function() GartaLio.My.MyProject.Forms.Debug_results_form.RTB_debug_output_box.Text)
    End Function

    Private Sub Clear_debug_output()
        On_ui(Sub() GartaLio.My.MyProject.Forms.Debug_results_form.RTB_debug_output_box.Clear())
    End Sub

    ''' <summary>The line of the program's hex dump (2 bytes a line) that holds register number index of the block read.</summary>
    Private Shared Function Dump_line(index As Integer, register As UShort) As String
        Return String.Format(" Byte count : 0x{0:X2} *  : {1:X2} : {2:X2}", 2 * index, register >> 8, register And &HFF)
    End Function

    Private Function Status_messages() As String
        Return On_ui(Function() form.RTB_status.Text)
    End Function

    <Fact>
    Public Sub Continuous_read_stop_ends_the_polling_and_start_starts_it()
        Stop_polling()
        Assert.True(form.UserPort1.SelectedPort.IsOpen)
        Click(form.BTN_continouis_read_slave)
        Assert.True(Wait_until(AddressOf Polling))
    End Sub

    <Fact>
    Public Sub A_single_parallel_scan_is_read_and_drawn_once()
        ' the curtain in parallel scan mode (scan type, low byte of register 20), as the program shows it
        Dim register_20 As UShort = Device_registers(20, 1)(0)
        Device_write(form.rs485_address_as_byte, 20, CByte(register_20 >> 8), 1)
        Assert.True(Wait_until(Function() form.RB_par_scan.Checked))
        Stop_polling()
        Dim before As Image = On_ui(Function() form.PICTBOX_graph_draw_area.Image)
        Click(form.Btn_read_single_scan_and_plot)
        Dim drawn As Image = On_ui(Function() form.PICTBOX_graph_draw_area.Image)
        Threading.Thread.Sleep(500)
        Dim after As Image = On_ui(Function() form.PICTBOX_graph_draw_area.Image)
        Click(form.BTN_continouis_read_slave)
        Assert.NotSame(before, drawn)
        Assert.Same(drawn, after)
    End Sub

    <Fact>
    Public Sub A_single_cross_scan_is_read_and_drawn_once()
        Stop_polling()
        Dim before As Image = On_ui(Function() form.PICTBOX_graph_draw_area.Image)
        Click(form.BTN_RD_CR_sng)
        Dim drawn As Image = On_ui(Function() form.PICTBOX_graph_draw_area.Image)
        Threading.Thread.Sleep(500)
        Dim after As Image = On_ui(Function() form.PICTBOX_graph_draw_area.Image)
        Click(form.BTN_continouis_read_slave)
        Assert.NotSame(before, drawn)
        Assert.Same(drawn, after)
    End Sub

    <Fact>
    Public Sub Beam_read_on_reports_the_blocked_beams_of_a_cross_scan_and_off_stops_it()
        Stop_polling()
        Clear_debug_output()
        Click(form.BTN_bm_read_on_off)
        Click(form.BTN_RD_CR_sng)
        Dim beam_read_on As String = Debug_output()
        Clear_debug_output()
        Click(form.BTN_bm_read_on_off)
        Click(form.BTN_RD_CR_sng)
        Dim beam_read_off As String = Debug_output()
        Click(form.BTN_continouis_read_slave)
        ' the stand-in's window of broken beams
        Assert.Contains(" Blocked", beam_read_on)
        Assert.DoesNotContain(" Blocked", beam_read_off)
    End Sub

    <Fact>
    Public Sub Auto_connect_checks_the_curtain_and_starts_a_new_polling_thread()
        Dim old_worker As Threading.Thread = form.setup_worker_Thread_background
        On_ui(Sub() form.TB_no_b_in_sys.Text = "")
        Click(form.BTN_auto_connect)
        Assert.True(Wait_until(Function() Polling() AndAlso form.setup_worker_Thread_background IsNot old_worker))
        Assert.Equal("378", On_ui(Function() form.TB_no_b_in_sys.Text.Trim()))
    End Sub

    <Fact>
    Public Sub Check_comms_reports_a_good_exchange()
        Dim address As Byte = form.rs485_address_as_byte
        Click(form.BTN_check_modbus_comms)
        ' the reply: address, function 3, 2 bytes, the address register, CRC
        Assert.Contains(String.Format("{0}: RS485 address {1} : {1:X2} 03 02 00 {1:X2} ", GartaLio.Mainform.zalbefen_langauge.comms_text_18a, address), Status_messages())
    End Sub

    <Fact>
    Public Sub Check_comms_reports_a_failed_exchange_when_no_device_answers()
        Dim address As Byte = form.rs485_address_as_byte
        On_ui(Sub() form.rs485_address_as_byte = 99)
        Try
            ' the program's own "connection lost" box, if it shows, is closed
            Message_box_of(Sub() form.BTN_check_modbus_comms.PerformClick())
        Finally
            On_ui(Sub() form.rs485_address_as_byte = address)
        End Try
        Assert.Contains(GartaLio.Mainform.zalbefen_langauge.comms_text_19a & ": RS485 address 99", Status_messages())
        Assert.False(form.UserPort1.SelectedPort.IsOpen)
        Connect()
    End Sub

    <Fact>
    Public Sub Load_test_data_writes_the_demo_scan_into_the_three_beam_blocks()
        ' 378 beams: 48 bytes (24 registers) a block; all beams made but four in the middle byte
        Dim blocks() As UShort = {200, 400, 600}
        Try
            Click(form.BTN_load_test_data_to_slave)
            For Each block As UShort In blocks
                ' the stand-in shows its moving window of broken beams over what is stored: only
                ' beams made in the test data and in the window read back as broken
                Dim bytes() As Byte = Device_registers(block, 24).SelectMany(Function(register) New Byte() {CByte(register >> 8), CByte(register And &HFF)}).ToArray()
                For index As Integer = 0 To 47
                    If index = 24 Then
                        Assert.Equal(&HF0, bytes(index) And &HF0)
                    Else
                        Assert.Equal(&HFF, CInt(bytes(index)))
                    End If
                Next
            Next
        Finally
            For Each block As UShort In blocks
                Device_write(form.rs485_address_as_byte, block, New Byte(47) {})
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Read_blanking_shows_the_device_bytes_in_the_debug_output()
        Dim registers() As UShort = Device_registers(800, 24)
        Clear_debug_output()
        Click(form.BTN_read_blanking_data)
        Dim output As String = Debug_output()
        For index As Integer = 0 To registers.Length - 1
            Assert.Contains(Dump_line(index, registers(index)), output)
        Next
    End Sub

    <Fact>
    Public Sub Read_light_curtain_settings_shows_the_settings_block_in_the_debug_output()
        ' firmware v1.10: the settings block is registers 0-68
        Dim registers() As UShort = Device_registers(0, 69)
        Clear_debug_output()
        Click(form.Btn_read_light_curtain_settings)
        Dim output As String = Debug_output()
        For index As Integer = 0 To registers.Length - 1
            Assert.Contains(Dump_line(index, registers(index)), output)
        Next
    End Sub

    ''' <summary>The eight boxes of the general settings word, byte 0 (bits 0-7) first.</summary>
    Private Function Settings_boxes() As TextBox()
        Return {form.TB_ST_B0, form.TB_ST_B1, form.TB_ST_B2, form.TB_ST_B3, form.TB_ST_B4, form.TB_ST_B5, form.TB_ST_B6, form.TB_ST_B7}
    End Function

    ''' <summary>The general settings word of the device as 2-digit hex, byte 0 (the least significant) first.</summary>
    Private Function Settings_word_bytes() As String()
        Dim registers() As UShort = Device_registers(21, 4)
        Return Enumerable.Range(0, 8).Select(Function(byte_index) ((registers(3 - byte_index \ 2) >> (8 * (byte_index Mod 2))) And &HFF).ToString("X2")).ToArray()
    End Function

    <Fact>
    Public Sub Read_settings_bits_shows_the_general_settings_word_in_the_boxes_and_the_debug_output()
        Dim registers() As UShort = Device_registers(21, 4)
        Dim expected() As String = Settings_word_bytes()
        Clear_debug_output()
        On_ui(Sub() Array.ForEach(Settings_boxes(), Sub(box) box.Text = ""))
        Click(form.BTN_read_settings_bits)
        Assert.Equal(expected, On_ui(Function() Settings_boxes().Select(Function(box) box.Text).ToArray()))
        Dim output As String = Debug_output()
        For index As Integer = 0 To 3
            Assert.Contains(Dump_line(index, registers(index)), output)
        Next
    End Sub

    <Fact>
    Public Sub Write_settings_bits_stores_the_eight_boxes_in_the_general_settings_word()
        ' bits 48-63 have no setting: bytes 6 and 7 change, the others are written as they are
        Dim written() As String = Settings_word_bytes()
        written(6) = "3c"
        written(7) = "A5"
        On_ui(Sub()
                  For byte_index As Integer = 0 To 7
                      Settings_boxes()(byte_index).Text = written(byte_index)
                  Next
              End Sub)
        Click(form.BTN_write_settings_bits)
        Assert.Equal(written.Select(Function(text) text.ToUpper()).ToArray(), Settings_word_bytes())
    End Sub

    <Fact>
    Public Sub Write_settings_bits_refuses_a_box_that_is_not_a_hex_byte()
        Dim stored() As String = Settings_word_bytes()
        For Each wrong As String In {"G1", "100", ""}
            On_ui(Sub()
                      For byte_index As Integer = 0 To 7
                          Settings_boxes()(byte_index).Text = stored(byte_index)
                      Next
                      form.TB_ST_B3.Text = wrong
                  End Sub)
            Assert.NotNull(Message_box_of(Sub() form.BTN_write_settings_bits.PerformClick()))
            Assert.Equal(stored, Settings_word_bytes())
        Next
    End Sub

    <Fact>
    Public Sub Modbus_test_reads_the_test_register_500_times_and_the_counts_are_reported()
        ' the tester asks bus address 127: the stand-in is moved there for the test
        Stop_polling()
        Device_write(form.rs485_address_as_byte, 25, 0, 127)
        Dim count_before As ULong = form.MODBUS_count_of_tx_rx_actions
        Dim exchanges As ULong
        Try
            Click(form.BTN_test)
            Assert.True(Wait_until(Function() Not form.Test_worker_Thread_background.IsAlive, 60000))
            exchanges = form.MODBUS_count_of_tx_rx_actions
            ' the count button shows in the program's CRC debug builds (crc_Modbus_debug): shown here as it does it
            On_ui(Sub()
                      form.TablessControl1.SelectedTab = form.STATUS_messages
                      form.BTN_CRC_response.Visible = True
                      form.BTN_CRC_response.PerformClick()
                      form.BTN_CRC_response.Visible = False
                      form.TablessControl1.SelectedTab = form.Onlineview
                  End Sub)
        Finally
            Device_write(127, 25, 0, form.rs485_address_as_byte)
            Click(form.BTN_continouis_read_slave)
        End Try
        ' the tester and modbus_read each count every exchange
        Assert.Equal(count_before + 1000UL, exchanges)
        Assert.Contains(GartaLio.Mainform.zalbefen_langauge.comms_text_7 & Str(exchanges) & " : ", Status_messages())
    End Sub

    <Fact>
    Public Sub Test_process_sends_one_request_with_a_spoilt_crc_that_gets_no_answer()
        Dim console_output As New IO.StringWriter
        Dim console_before As IO.TextWriter = Console.Out
        Dim waited As Stopwatch = Stopwatch.StartNew()
        Console.SetOut(console_output)
        Try
            Click(form.BTN_test_prc)
            Assert.True(Wait_until(Function() Not form.Test_worker_Thread_background.IsAlive, 30000))
        Finally
            Console.SetOut(console_before)
        End Try
        ' one read time-out (400 ms) and the tester stops: no answer, no packet reported OK
        Assert.InRange(waited.ElapsedMilliseconds, 400L, 3000L)
        Assert.DoesNotContain("TX/RX packet No", console_output.ToString())
        Assert.True(Polling())
    End Sub

End Class
