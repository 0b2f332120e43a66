Imports System.Threading

''' <summary>
''' The buttons of the debug page (TB_DEBUG). Each read or write holds the port lock, as the polling
''' thread does around each of its reads, so the two never talk on the bus at once.
''' </summary>
Partial Public Class Mainform

    ''' <summary>Bytes of one beam block (parallel, cross-down, cross-up, blanking) of the curtain.</summary>
    Private Function debug_page_beam_block_bytes() As Integer
        Return util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)
    End Function

    ''' <summary>Reads n_bytes from start_register and, when the read succeeds, shows them in the debug output.</summary>
    Private Function debug_page_read_to_debug_output(ByVal start_register As UInt16, ByVal n_bytes As Integer) As util_Modbus_read_data_structure
        Dim read_data As util_Modbus_read_data_structure
        SyncLock UserPort1.SelectedPort
            read_data = modbus_read_registers(rs485_address_as_byte, start_register, n_bytes)
        End SyncLock
        If read_data.Modbus_read_data_successful Then light_curtain_settings_buffer_update_debug_output(read_data)
        Return read_data
    End Function

#Region "Single reads and the polling thread"

    ''' <summary>One parallel scan, read and drawn once.</summary>
    Private Sub Btn_read_single_scan_and_plot_Click(sender As Object, e As EventArgs) Handles Btn_read_single_scan_and_plot.Click
        Dim scan As util_Modbus_read_data_structure
        SyncLock UserPort1.SelectedPort
            scan = modbus_Read_light_curtain_beam_data(rs485_address_as_byte, Modbus_table_address_for_start_of_Output_Parrel_scan_data, debug_page_beam_block_bytes())
        End SyncLock
        draw_data_plot_parrel_scan_update(scan)
    End Sub

    ''' <summary>One cross scan (parallel, down and up blocks), read and drawn once.</summary>
    Private Sub BTN_RD_CR_sng_Click(sender As Object, e As EventArgs) Handles BTN_RD_CR_sng.Click
        Dim scan As cross_beam_data_class.cross_beam_data_struc
        SyncLock UserPort1.SelectedPort
            scan = modbus_Read_light_curtain_cross_beam_scan_data(rs485_address_as_byte, debug_page_beam_block_bytes())
        End SyncLock
        draw_data_plot_cross_scan_update(scan)
    End Sub

    Private Sub BTN_continouis_read_slave_Click(sender As Object, e As EventArgs) Handles BTN_continouis_read_slave.Click
        background_work_start_data_pump_read_light_curtain(rs485_address_as_byte, debug_page_beam_block_bytes())
    End Sub

    Private Sub BTN_continouse_slave_read_stop_Click(sender As Object, e As EventArgs) Handles BTN_continouse_slave_read_stop.Click
        stop_running_process_for_menu_item_change()
    End Sub

    ''' <summary>The whole connection run on the open port; its reads take no port lock, so the polling thread is stopped first.</summary>
    Private Sub BTN_auto_connect_Click(sender As Object, e As EventArgs) Handles BTN_auto_connect.Click
        stop_running_process_for_menu_item_change()
        modbus_automatic_connection_run()
    End Sub

    ''' <summary>Turns on or off the debug output of the blocked beam paths of each cross scan drawn.</summary>
    Private Sub BTN_bm_read_on_off_Click(sender As Object, e As EventArgs) Handles BTN_bm_read_on_off.Click
        cross_beam_debug_running = Not cross_beam_debug_running
    End Sub

#End Region

#Region "Comms check and tests"

    ''' <summary>One read of the RS485 address register; the exchange, good or failed, is reported in the status messages.</summary>
    Private Sub BTN_check_modbus_comms_Click(sender As Object, e As EventArgs) Handles BTN_check_modbus_comms.Click
        Dim reply As modbus_comms_output
        SyncLock UserPort1.SelectedPort
            reply = modbus_read(rs485_address_as_byte, modbus_function_read_holding_registers, Modbus_table_address_for_RS485_addresss, 2)
        End SyncLock
        If reply.CRC_approved And Not reply.error_ Then
            report_modbuss_error(Color.Green, DateTime.Now.ToString & zalbefen_langauge.comms_text_18a & ": RS485 address" & Str(rs485_address_as_byte) & " : " & Rx_Buffer_Bytes_to_HexPacket(reply.packet))
        Else
            report_modbuss_error(Color.Red, DateTime.Now.ToString & zalbefen_langauge.comms_text_19a & ": RS485 address" & Str(rs485_address_as_byte))
        End If
    End Sub

    ''' <summary>The tester that sends a request with a spoilt CRC, on the testers' thread (see BTN_test).</summary>
    Private Sub BTN_test_prc_Click(sender As Object, e As EventArgs) Handles BTN_test_prc.Click
        Test_worker_Thread_background = New Thread(AddressOf background_work_tester_readwrite)
        Test_worker_Thread_background.Name = "Test_worker_Thread_background"
        Test_worker_Thread_background.IsBackground = True
        Test_worker_Thread_background.Start()
    End Sub

#End Region

#Region "Reads to the debug output"

    Private Sub BTN_read_blanking_data_Click(sender As Object, e As EventArgs) Handles BTN_read_blanking_data.Click
        debug_page_read_to_debug_output(Modbus_table_address_for_start_of_blanking_data, debug_page_beam_block_bytes())
    End Sub

    Private Sub Btn_read_light_curtain_settings_Click(sender As Object, e As EventArgs) Handles Btn_read_light_curtain_settings.Click
        debug_page_read_to_debug_output(Modbus_table_index_from_address_0000_for_settings, settings_offset_index_from_base_address_in_bytes)
    End Sub

#End Region

#Region "Settings bits and test data"

    ''' <summary>The boxes of the general settings word, byte 0 (bits 0-7) first.</summary>
    Private Function debug_page_settings_byte_boxes() As TextBox()
        Return {TB_ST_B0, TB_ST_B1, TB_ST_B2, TB_ST_B3, TB_ST_B4, TB_ST_B5, TB_ST_B6, TB_ST_B7}
    End Function

    ''' <summary>Shows the 64-bit general settings word (registers 21-24, most significant byte first) in the eight boxes and the debug output.</summary>
    Private Sub BTN_read_settings_bits_Click(sender As Object, e As EventArgs) Handles BTN_read_settings_bits.Click
        Dim settings_bits As util_Modbus_read_data_structure = debug_page_read_to_debug_output(Modbus_table_address_for_curtain_settings_bits, 8)
        If Not settings_bits.Modbus_read_data_successful Then Exit Sub
        Dim boxes() As TextBox = debug_page_settings_byte_boxes()
        For byte_index As Integer = 0 To 7
            boxes(byte_index).Text = Hex2digit(settings_bits.data_array(7 - byte_index))
        Next
    End Sub

    ''' <summary>Writes the eight boxes (2-digit hex each) as the general settings word; nothing is written while a box holds no hex byte.</summary>
    Private Sub BTN_write_settings_bits_Click(sender As Object, e As EventArgs) Handles BTN_write_settings_bits.Click
        Dim boxes() As TextBox = debug_page_settings_byte_boxes()
        Dim settings_bits As UInt64 = 0
        Dim byte_value As Byte
        For byte_index As Integer = 7 To 0 Step -1
            If Not Byte.TryParse(boxes(byte_index).Text, Globalization.NumberStyles.HexNumber, Nothing, byte_value) Then
                MsgBox("Byte" & Str(byte_index) & " : '" & boxes(byte_index).Text & "' is not a hex byte (00 to FF). Nothing has been written.")
                Exit Sub
            End If
            settings_bits = (settings_bits << 8) Or byte_value
        Next
        If read_forground_work_data_pump_read_light_curtain.curtain_running Then
            SyncLock UserPort1.SelectedPort
                write_general_settings_to_modbus(settings_bits)
                modbus_re_read_settings_after_user_intereaction(rs485_address_as_byte)
            End SyncLock
        Else
            write_general_settings_to_modbus(settings_bits)
        End If
    End Sub

    ''' <summary>Writes the demo's made-up scan (all beams made but a window in the middle) into the parallel, cross-down and cross-up blocks of the curtain.</summary>
    Private Sub BTN_load_test_data_to_slave_Click(sender As Object, e As EventArgs) Handles BTN_load_test_data_to_slave.Click
        Dim n_bytes As Integer = debug_page_beam_block_bytes()
        Dim test_data() As Byte = demo_raw_beam_bytes(n_bytes)
        SyncLock UserPort1.SelectedPort
            For Each block_start As UInt16 In {Modbus_table_address_for_start_of_Output_Parrel_scan_data, Modbus_table_address_for_start_of_cross_down_beam_scan_data, Modbus_table_address_for_start_of_cross_up_beam_scan_data}
                modbus_write(rs485_address_as_byte, modbus_function_type.Write_Holding_16d, block_start, CUShort(n_bytes), test_data)
            Next
        End SyncLock
    End Sub

#End Region

End Class
