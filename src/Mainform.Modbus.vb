Imports System.Threading

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Length in bytes of the settings block read from Modbus_table_index_from_address_0000_for_settings.
    ''' Set by modbus_automatic_connection_run from the firmware version (102 bytes before v1.10, 138
    ''' from v1.10 on); 0 until a curtain has been connected.
    ''' </summary>
    Public settings_offset_index_from_base_address_in_bytes As Integer

    ''' <summary>
    ''' Rest of the polling thread after each pass, so the form's message loop is free most of the
    ''' time (user input is then not handled inside a marshalled draw).
    ''' </summary>
    Private Const data_pump_rest_between_passes_in_milliseconds As Integer = 50

    ''' <summary>Modbus function 3, read holding registers.</summary>
    Private Const modbus_function_read_holding_registers As Byte = modbus_function_type.Read_Holding_3d

#Region "Start values"

    ''' <summary>
    ''' Start values of the comms, the register map, the mode flags and the drawing tools, given once
    ''' when the form loads, before anything uses them. Baud rate and bus address come later from the
    ''' language file's system rows.
    ''' </summary>
    Private Sub initialise_start_values_at_boot_up()
        ' a released program: no factory, debug, demo or project-stage modes
        factory_mode = False
        Debug_mode = False
        speed_Debug_mode = False
        timing_debug_mode = False
        project_debug_tab = False
        project_demo_no_comms = False
        project_single_scan_run = False
        project_stage_1 = False
        project_stage_2 = False
        project_stage_3 = False
        crc_Modbus_debug = False
        read_hardware_config_from_light_curtain = True

        ' Modbus time-outs (ms) and limits. The buffers must drain (wait) well inside the write
        ' time-out, and a 242-byte reply at 9600 baud (about 280 ms) must fit in the read time-out.
        MODBUS_wait_before_TX_RX_op_time_out_for_normal_operations_in_milliseconds = 50
        MODBUS_write_time_out_for_normal_operations_in_milliseconds = 200
        MODBUS_read_time_out_for_normal_operations_in_milliseconds = 400
        MODBUS_delay_between_two_modbus_commmunication_frame_sequences = 5
        MODBUS_time_out_for_search_operations_in_milliseconds = 100
        MODBUS_countinous_crc_error_count_before_closing_comm_port = 5
        crc_display_limit = 2

        ' register map (zero-based holding registers); the settings block starts at register 0
        Modbus_table_index_from_address_0000_for_settings = 0
        Modbus_table_address_for_curtain_settings_bits = 21
        Modbus_table_address_for_RS485_addresss = 25
        Modbus_table_address_for_Minimum_Coherent_area_size = 26
        Modbus_table_address_for_ZALBEFEN_ID_HASH = 27
        Modbus_table_address_for_Software_version = 35
        Modbus_table_address_for_beam_spaceing = 67
        Modbus_table_address_for_Number_of_Physical_straight_beams_in_system = 100
        Modbus_table_address_for_RX_rail_status = 101
        Modbus_table_address_for_Analogue_output_read_back_value = 103
        Modbus_table_address_for_cycle_time_measurment_read_back_value = 104
        Modbus_table_address_for_start_of_Output_Parrel_scan_data = 200
        Modbus_table_address_for_start_of_cross_down_beam_scan_data = 400
        Modbus_table_address_for_start_of_cross_up_beam_scan_data = 600
        Modbus_table_address_for_start_of_blanking_data = 800

        ' the language and settings file, shipped next to the program; hidden tab pages
        xml_number_of_supported_languages = 1
        use_xml_langauge_external_settings_file = True
        xml_setting_file_location = IO.Path.GetDirectoryName(GetType(Mainform).Assembly.Location)
        xml_setting_file_name = "GartaLio_settings.xml"
        user_allowed_to_select_which_xml_file_to_read_in = False
        hiddenPages = New List(Of TabPage)

        running_timer = New Stopwatch
        mydebugWriter = New TextWriterTraceListener(Console.Out)
        graphic_settings = New graphic_settings_class
        graphics_font_arial_7 = New Font("Arial", 7.0!)
        Version_description = My.Application.Info.Version.ToString

        pn_green_10 = New Pen(Color.Green, 10)
        pn_blue_10 = New Pen(Color.Blue, 10)
        pn_red_1 = New Pen(Color.Red, 1)
        pn_blue_1 = New Pen(Color.Blue, 1)
        pn_green_1 = New Pen(Color.Green, 1)
        pn_black_1 = New Pen(Color.Black, 1)
        pn_orange__draw = New Pen(Color.Orange, 2)
        pn_black_draw = New Pen(Color.Black, 2)
        pn_brown_draw = New Pen(Color.Brown, 2)
        pn_red_draw = New Pen(Color.Red, 2)
        pn_blue_draw = New Pen(Color.Blue, 2)
        pn_black_draw_third = New Pen(Color.Black, 1)
        pn_brown_draw_third = New Pen(Color.Brown, 1)
        pn_up_draw_third = New Pen(Color.Green, 1)
        pn_down_draw_third = New Pen(Color.Orange, 1)

        ' The time-out check touches the menus, so its Elapsed is raised on the form's thread.
        TX_RX_comms_time_out_check_timer = New System.Timers.Timer(8000)
        TX_RX_comms_time_out_check_timer.AutoReset = False
        TX_RX_comms_time_out_check_timer.SynchronizingObject = Me
        AddHandler TX_RX_comms_time_out_check_timer.Elapsed, AddressOf TX_RX_comms_time_out_check
    End Sub

#End Region

#Region "Connect, disconnect and stop"

    ''' <summary>
    ''' Connect: opens the selected port and approves the connection, so the port state shows open.
    ''' Disconnect: stops the polling thread and closes the port. The caller then runs the device
    ''' check when the port state is open.
    ''' </summary>
    Public Sub MNU_Connect_Disconnect_sub()
        If MNU_Connect_Disconnect.Text = zalbefen_langauge.ButtonTextOpenPort Then
            If Not ComPorts.comPortExists Then
                message_bar(ComPorts.noComPortsMessage, Color.Red)
                Exit Sub
            End If
            TX_RX_comms_time_out_trip = False
            Time_out_rs485_counter = 0
            UserPort1.PortOpen = UserPort1.OpenComPort()
            connection_to_serial_device_approved = UserPort1.SelectedPort.IsOpen
            If Not connection_to_serial_device_approved Then message_bar(zalbefen_langauge.comms_text_9, Color.Red)
        Else
            stop_running_process_for_menu_item_change()
            connection_to_serial_device_approved = False
            close_comm_port_no_warning_message()
        End If
        UI_DisplayCurrentSettings()
    End Sub

    ''' <summary>
    ''' Stops the polling thread before a menu action uses the port: asks it to shut down and waits,
    ''' pumping messages so its Invoke calls can finish, until it has ended or a few reads' time has
    ''' passed. Safe before the worker variables exist and on the polling thread itself.
    ''' </summary>
    Public Sub stop_running_process_for_menu_item_change()
        If background_work_data_pump_read_light_curtain Is Nothing Then Exit Sub
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.shut_down, True)
        Dim waited As Stopwatch = Stopwatch.StartNew
        Dim time_limit As Integer = MODBUS_read_time_out_for_normal_operations_in_milliseconds * (MODBUS_countinous_crc_error_count_before_closing_comm_port + 4)
        Do While setup_worker_Thread_background IsNot Nothing AndAlso setup_worker_Thread_background.IsAlive _
                AndAlso Thread.CurrentThread IsNot setup_worker_Thread_background AndAlso waited.ElapsedMilliseconds < time_limit
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.curtain_running, False)
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms, False)
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms_accepted, False)
    End Sub

    ''' <summary>
    ''' The link to the curtain is lost: the polling thread is told to stop (not waited for), the
    ''' connection shows closed and the user is asked to reconnect. Calls from other threads are
    ''' posted to the form's thread.
    ''' </summary>
    Public Sub display_closed_reconnect()
        If InvokeRequired Then
            Try
                BeginInvoke(New MethodInvoker(AddressOf display_closed_reconnect))
            Catch ex As Exception
            End Try
            Exit Sub
        End If
        If background_work_data_pump_read_light_curtain IsNot Nothing Then
            write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.shut_down, True)
        End If
        connection_to_serial_device_approved = False
        UI_DisplayCurrentSettings()
        menu_display_when_not_connected()
        message_bar(zalbefen_langauge.comms_text_15a & zalbefen_langauge.comms_text_15b, Color.Red)
    End Sub

#End Region

#Region "Readers"

    ''' <summary>
    ''' Reads n_bytes (even, at most 242) from start_register through modbus_read. data_array holds
    ''' the data bytes from index 0 plus one spare byte, like the stores initialised at start; it is
    ''' all zero and Modbus_read_data_successful False when the read fails.
    ''' </summary>
    Private Function modbus_read_registers(ByVal address As Byte, ByVal start_register As UInt16, ByVal n_bytes As Integer) As util_Modbus_read_data_structure
        Dim result As New util_Modbus_read_data_structure(n_bytes)
        Dim reply As modbus_comms_output
        result.offset_index = CUShort(n_bytes)
        result.start_address = start_register
        result.Modbus_read_data_successful = False
        If n_bytes < 1 Then Return result
        reply = modbus_read(address, modbus_function_read_holding_registers, start_register, CUShort(n_bytes))
        ' reply: address, function, byte count, data, 2 CRC bytes
        If reply.CRC_approved And Not reply.error_ AndAlso reply.packet.Length >= n_bytes + 5 AndAlso reply.packet(2) = n_bytes Then
            Array.Copy(reply.packet, 3, result.data_array, 0, n_bytes)
            result.Modbus_read_data_successful = True
        End If
        Return result
    End Function

    ''' <summary>One 16-bit register (high byte first), or -1 when the read fails.</summary>
    Private Function modbus_read_one_register_value(ByVal address As Byte, ByVal register As UInt16) As Integer
        Dim register_data As util_Modbus_read_data_structure = modbus_read_registers(address, register, 2)
        If Not register_data.Modbus_read_data_successful Then Return -1
        Return CInt(register_data.data_array(0)) * 256 + register_data.data_array(1)
    End Function

    ''' <summary>
    ''' Device check (not a licence): reads the 8 registers of the hash id. The curtain identifies
    ''' itself when the read succeeds and the 16 bytes hold a programmed id, not all 00h and not all FFh.
    ''' </summary>
    Public Function util_Is_light_curtain_Zalbefen_HASH_ID_valid(ByVal address As Byte) As Boolean
        Dim all_zero As Boolean = True
        Dim all_ff As Boolean = True
        Zalbefen_hash_id_registers = modbus_read_registers(address, Modbus_table_address_for_ZALBEFEN_ID_HASH, 16)
        If Not Zalbefen_hash_id_registers.Modbus_read_data_successful Then Return False
        For index As Integer = 0 To 15
            If Zalbefen_hash_id_registers.data_array(index) <> 0 Then all_zero = False
            If Zalbefen_hash_id_registers.data_array(index) <> &HFF Then all_ff = False
        Next
        Return Not (all_zero Or all_ff)
    End Function

    ''' <summary>The 16-byte firmware text ("v1.10" style, zero padded) of the curtain.</summary>
    Public Function modbus_Read_light_curtain_Software_version(ByVal address As Byte) As util_Modbus_read_data_structure
        Software_version_registers = modbus_read_registers(address, Modbus_table_address_for_Software_version, 16)
        Return Software_version_registers
    End Function

    ''' <summary>
    ''' The number of straight beams, 0 on failure. A count read is also kept in the worker variables,
    ''' so the arrays sized next follow this curtain.
    ''' </summary>
    Public Function modbus_Read_Number_of_Physical_straight_beams_in_system(ByVal address As Byte) As Integer
        Dim number_of_beams As Integer = modbus_read_one_register_value(address, Modbus_table_address_for_Number_of_Physical_straight_beams_in_system)
        If number_of_beams < 1 Then Return 0
        SyncLock background_work_data_pump_read_light_curtain
            background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain = number_of_beams
        End SyncLock
        Return number_of_beams
    End Function

    ''' <summary>
    ''' The hardware configuration byte: the low byte of the configuration type register. Bits 0-5
    ''' tell which analogue and digital hardware is fitted; 0 when the read fails.
    ''' </summary>
    Public Function modbus_read_hw_configuration_byte(ByVal address As Byte) As Byte
        Dim configuration As util_Modbus_read_data_structure = modbus_read_registers(address, Modbus_table_index_from_address_0000_for_settings + light_curtain_settings_processed.My_configuration_type.MODBUS_address, 2)
        Return configuration.data_array(1)
    End Function

    ''' <summary>One bit a beam, 8 beams a byte, from start_register (n_bytes even).</summary>
    Public Function modbus_Read_light_curtain_beam_data(ByVal address As Byte, ByVal start_register As UInt16, ByVal n_bytes As Integer) As util_Modbus_read_data_structure
        Return modbus_read_registers(address, start_register, n_bytes)
    End Function

    ''' <summary>The parallel, cross-down and cross-up beam blocks of one cross scan; successful only when all three reads are.</summary>
    Public Function modbus_Read_light_curtain_cross_beam_scan_data(ByVal address As Byte, ByVal n_bytes As Integer) As cross_beam_data_class.cross_beam_data_struc
        Dim scan As New cross_beam_data_class.cross_beam_data_struc(n_bytes)
        Dim parrel_scan As util_Modbus_read_data_structure = modbus_read_registers(address, Modbus_table_address_for_start_of_Output_Parrel_scan_data, n_bytes)
        Dim down_scan As util_Modbus_read_data_structure = modbus_read_registers(address, Modbus_table_address_for_start_of_cross_down_beam_scan_data, n_bytes)
        Dim up_scan As util_Modbus_read_data_structure = modbus_read_registers(address, Modbus_table_address_for_start_of_cross_up_beam_scan_data, n_bytes)
        scan.parrel_scan_data_in_bytes = parrel_scan.data_array
        scan.down_scan_data_in_bytes = down_scan.data_array
        scan.up_scan_data_in_bytes = up_scan.data_array
        scan.Modbus_read_data_successful = parrel_scan.Modbus_read_data_successful And down_scan.Modbus_read_data_successful And up_scan.Modbus_read_data_successful
        SyncLock background_work_data_pump_read_light_curtain
            scan.number_of_beam_on_light_curtain = background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain
        End SyncLock
        Return scan
    End Function

#End Region

#Region "Re-reads after the user changed the curtain"

    ''' <summary>
    ''' Reads the settings block back after a user change and shows it, then lets a paused polling
    ''' thread go on. Callers hold the port lock while the curtain runs.
    ''' </summary>
    Public Sub modbus_re_read_settings_after_user_intereaction(ByVal address As Byte)
        light_curtain_settings_buffer_Marshal(modbus_read_registers(address, Modbus_table_index_from_address_0000_for_settings, settings_offset_index_from_base_address_in_bytes), False)
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms, False)
    End Sub

    ''' <summary>
    ''' After the blanking or the plot colours changed: waits delay_ms for the curtain to store the
    ''' blanking, reads blanking and settings back and makes the next plot redraw. Reads nothing while
    ''' the curtain is not running.
    ''' </summary>
    Public Sub re_read_settings_after_blanking_update_process(ByVal address As Byte, ByVal delay_ms As Integer)
        If background_work_data_pump_read_light_curtain Is Nothing OrElse Not read_forground_work_data_pump_read_light_curtain().curtain_running Then Exit Sub
        wait(delay_ms)
        SyncLock UserPort1.SelectedPort
            blanking_data_buffer_Marshal(modbus_read_registers(address, Modbus_table_address_for_start_of_blanking_data, util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)))
            modbus_re_read_settings_after_user_intereaction(address)
        End SyncLock
        SyncLock background_work_data_pump_read_light_curtain
            background_work_data_pump_read_light_curtain.blanking_data_updated = True
        End SyncLock
    End Sub

#End Region

#Region "Polling thread"

    ''' <summary>
    ''' Starts the polling thread for the curtain at address, which reads number_of_bytes_beam_data
    ''' bytes of each beam block. Any earlier polling thread is stopped first.
    ''' </summary>
    Public Sub background_work_start_data_pump_read_light_curtain(ByVal address As Byte, ByVal number_of_bytes_beam_data As Integer)
        stop_running_process_for_menu_item_change()
        SyncLock background_work_data_pump_read_light_curtain
            background_work_data_pump_read_light_curtain.address = address
            background_work_data_pump_read_light_curtain.shut_down = False
            background_work_data_pump_read_light_curtain.shut_down_error_code = 0
            background_work_data_pump_read_light_curtain.pause_for_rs485_comms = False
            background_work_data_pump_read_light_curtain.pause_for_rs485_comms_accepted = False
            background_work_data_pump_read_light_curtain.curtain_running = True
        End SyncLock
        setup_worker_Thread_background = New Thread(Sub() background_work_data_pump_read_light_curtain_loop(address, number_of_bytes_beam_data))
        setup_worker_Thread_background.Name = "background_work_data_pump_read_light_curtain"
        setup_worker_Thread_background.IsBackground = True
        setup_worker_Thread_background.Start()
    End Sub

    ''' <summary>
    ''' The polling loop: each pass reads settings, blanking, the beams of the scan type in use,
    ''' output status, analogue read-back and cycle time, and hands each to its _Marshal sub. The port
    ''' is locked around each read only, never around an Invoke. A pause request is accepted between
    ''' passes; shut_down or a closed port ends the loop, and the LEDs and plot are then cleared.
    ''' </summary>
    Private Sub background_work_data_pump_read_light_curtain_loop(ByVal address As Byte, ByVal number_of_bytes_beam_data As Integer)
        Dim read_data As util_Modbus_read_data_structure
        Dim cross_scan As cross_beam_data_class.cross_beam_data_struc
        Dim scan_mode As backgroundworker_varables_for_light_curtain_class.scan_type
        Dim first_pass As Boolean = True
        Try
            Do While data_pump_keeps_running()
                If data_pump_pause_requested() Then
                    data_pump_pause_handshake()
                    Continue Do
                End If
                If first_pass Then
                    If Not data_pump_read(address, Modbus_table_address_for_ZALBEFEN_ID_HASH, 16, read_data) Then Exit Do
                    Zalbefen_hash_id_buffer_Marshal(read_data)
                    If Not data_pump_read(address, Modbus_table_address_for_RS485_addresss, 2, read_data) Then Exit Do
                    RS485_addresss_registers_buffer_Marshal(read_data)
                    first_pass = False
                End If
                If Not data_pump_read(address, Modbus_table_index_from_address_0000_for_settings, settings_offset_index_from_base_address_in_bytes, read_data) Then Exit Do
                light_curtain_settings_buffer_Marshal(read_data, False)
                If Not data_pump_read(address, Modbus_table_address_for_start_of_blanking_data, number_of_bytes_beam_data, read_data) Then Exit Do
                blanking_data_buffer_Marshal(read_data)

                ' the settings just shown may have changed the scan type
                SyncLock background_work_data_pump_read_light_curtain
                    scan_mode = background_work_data_pump_read_light_curtain.beam_scan_mode
                End SyncLock
                If scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.cross_beam Then
                    If Not data_pump_keeps_running() Then Exit Do
                    SyncLock UserPort1.SelectedPort
                        cross_scan = modbus_Read_light_curtain_cross_beam_scan_data(address, number_of_bytes_beam_data)
                    End SyncLock
                    draw_data_plot_buffer_cross_scan_Marshal(cross_scan)
                Else
                    If Not data_pump_read(address, Modbus_table_address_for_start_of_Output_Parrel_scan_data, number_of_bytes_beam_data, read_data) Then Exit Do
                    draw_data_plot_buffer_parrel_scan_Marshal(read_data)
                End If

                If Not data_pump_read(address, Modbus_table_address_for_RX_rail_status, 4, read_data) Then Exit Do
                RX_rail_status_buffer_Marshal(read_data)
                If Not data_pump_read(address, Modbus_table_address_for_Analogue_output_read_back_value, 2, read_data) Then Exit Do
                If read_data.Modbus_read_data_successful Then Analogue_output_read_back_value_Marshal(CInt(read_data.data_array(0)) * 256 + read_data.data_array(1))
                If Not data_pump_read(address, Modbus_table_address_for_cycle_time_measurment_read_back_value, 2, read_data) Then Exit Do
                If read_data.Modbus_read_data_successful Then cycle_time_measurment_read_back_value_Marshal(CInt(read_data.data_array(0)) * 256 + read_data.data_array(1))
                Thread.Sleep(data_pump_rest_between_passes_in_milliseconds)
            Loop
        Catch ex As Exception
            Trace.WriteLine("background_work_data_pump_read_light_curtain stopped by : " & ex.Message)
        End Try
        ' a thread that a newer polling thread has replaced leaves that thread's state alone
        If Thread.CurrentThread IsNot setup_worker_Thread_background Then Exit Sub
        SyncLock background_work_data_pump_read_light_curtain
            background_work_data_pump_read_light_curtain.curtain_running = False
            background_work_data_pump_read_light_curtain.pause_for_rs485_comms_accepted = False
        End SyncLock
        clear_led_indicators_Marshal()
        clear_graphic_display_Marshal()
    End Sub

    ''' <summary>
    ''' False once shut_down is set or the port is closed, and for a thread that a newer polling thread
    ''' has replaced (one that did not stop in time, e.g. held in a marshalled call, while the poll
    ''' was restarted, perhaps at another bus address).
    ''' </summary>
    Private Function data_pump_keeps_running() As Boolean
        Dim shut_down As Boolean
        SyncLock background_work_data_pump_read_light_curtain
            shut_down = background_work_data_pump_read_light_curtain.shut_down
        End SyncLock
        Return Not shut_down AndAlso UserPort1.SelectedPort.IsOpen AndAlso Thread.CurrentThread Is setup_worker_Thread_background
    End Function

    ''' <summary>One read under the port lock; False (and no read) when the pump must stop.</summary>
    Private Function data_pump_read(ByVal address As Byte, ByVal start_register As UInt16, ByVal n_bytes As Integer, ByRef read_data As util_Modbus_read_data_structure) As Boolean
        If Not data_pump_keeps_running() Then Return False
        SyncLock UserPort1.SelectedPort
            read_data = modbus_read_registers(address, start_register, n_bytes)
        End SyncLock
        Return True
    End Function

    Private Function data_pump_pause_requested() As Boolean
        SyncLock background_work_data_pump_read_light_curtain
            Return background_work_data_pump_read_light_curtain.pause_for_rs485_comms
        End SyncLock
    End Function

    ''' <summary>
    ''' Accepts a pause: reports it, stays off the port until the pause is lifted (or the pump must
    ''' stop) and reports the end of it.
    ''' </summary>
    Private Sub data_pump_pause_handshake()
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms_accepted, True)
        pause_modbus_rs485_comms_in_backaground_process_accepted_Marshal(True)
        Do While data_pump_pause_requested() AndAlso data_pump_keeps_running()
            Thread.Sleep(20)
        Loop
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms_accepted, False)
        pause_modbus_rs485_comms_in_backaground_process_accepted_Marshal(False)
    End Sub

#End Region

#Region "Settings display"

    ''' <summary>
    ''' Shows the 64-bit general settings word (8 bytes, most significant first) on the settings
    ''' pages; each flag is the bit numbered by its util_bit_setting_description value. Every flag is
    ''' shown on each call, since the caller only calls on a change or on the first run.
    ''' </summary>
    Public Sub general_bit_setting_update(ByVal setting_data_array() As Byte, ByVal previous_setting As util_Modbus_read_data_structure, ByVal first_run As Boolean, ByVal current_setting As util_Modbus_read_data_structure)
        Dim settings_bits As UInt64 = 0
        For byte_index As Integer = 0 To 7
            settings_bits = (settings_bits << 8) Or setting_data_array(byte_index)
        Next
        Dim bit_set = Function(bit As util_bit_setting_description) test_if_bit_in_number_word_is_true(settings_bits, CInt(bit))
        ' the buttons set below are the read-back: their handlers must not write it back
        Dim controls_already_being_set As Boolean = general_setup_button_pressed_update_in_progress
        general_setup_button_pressed_update_in_progress = True

        If Not first_run AndAlso previous_setting.data_array IsNot Nothing AndAlso previous_setting.data_array.Length = current_setting.data_array.Length Then
            Trace.WriteLine(" General settings bits changed : " & Hex(settings_bits Xor util_get_settings_bits(previous_setting)) & "h")
        End If

        RB_light_mode.Checked = bit_set(util_bit_setting_description.Dark_mode_or_light_mode)
        RB_dark_mode.Checked = Not RB_light_mode.Checked
        CB_Hole_detect.Checked = bit_set(util_bit_setting_description.Hole_detection__Invert_beam_data)
        RB_auto_gain.Checked = bit_set(util_bit_setting_description.Gain_mode_or_Auto_gain)
        RB_manual_gain.Checked = Not RB_auto_gain.Checked

        RB_AN_op_yes.Checked = bit_set(util_bit_setting_description.Analogue_output_enabled)
        RB_AN_op_no.Checked = Not RB_AN_op_yes.Checked
        Dim current_mode As Boolean = bit_set(util_bit_setting_description.Analogue_output_voltage_mode_0_or_current_mode_1)
        If Not Analog_output_fixed_in_current_mode AndAlso CB_AN_VI.Items.Count > 1 Then CB_AN_VI.SelectedIndex = If(current_mode, 1, 0)
        SyncLock background_work_data_pump_read_light_curtain
            background_work_data_pump_read_light_curtain.analogue_port_mode = If(current_mode, backgroundworker_varables_for_light_curtain_class.port_mode.current, backgroundworker_varables_for_light_curtain_class.port_mode.Voltage)
        End SyncLock
        CB_AN_OP_Debug_EN.Checked = bit_set(util_bit_setting_description.Analogue_output_forced_to_a_set_value)

        Dim enabled_buttons() As RadioButton = {RB_DIG_1_EN, RB_DIG_2_EN, RB_DIG_3_EN, RB_DIG_4_EN}
        Dim disabled_buttons() As RadioButton = {RB_DIG_1_DIS_EN, RB_DIG_2_DIS_EN, RB_DIG_3_DIS_EN, RB_DIG_4_DIS_EN}
        Dim forced_boxes() As CheckBox = {CB_DIG_1_DEBUG_EN, CB_DIG_2_DEBUG_EN, CB_DIG_3_DEBUG_EN, CB_DIG_4_DEBUG_EN}
        Dim forced_high_buttons() As RadioButton = {RB_DIG_1_OP_F_H, RB_DIG_2_OP_F_H, RB_DIG_3_OP_F_H, RB_DIG_4_OP_F_H}
        Dim forced_low_buttons() As RadioButton = {RB_DIG_1_OP_F_L, RB_DIG_2_OP_F_L, RB_DIG_3_OP_F_L, RB_DIG_4_OP_F_L}
        Dim enabled_bits() As util_bit_setting_description = {util_bit_setting_description.Output_1_processing_enabled, util_bit_setting_description.Output_2_processing_enabled, util_bit_setting_description.Output_3_processing_enabled, util_bit_setting_description.Output_4_processing_enabled}
        Dim forced_bits() As util_bit_setting_description = {util_bit_setting_description.Output_1_forced, util_bit_setting_description.Output_2_forced, util_bit_setting_description.Output_3_forced, util_bit_setting_description.Output_4_forced}
        Dim high_low_bits() As util_bit_setting_description = {util_bit_setting_description.Output_1_forced_high_low, util_bit_setting_description.Output_2_forced_high_low, util_bit_setting_description.Output_3_forced_high_low, util_bit_setting_description.Output_4_forced_high_low}
        For channel As Integer = 0 To 3
            enabled_buttons(channel).Checked = bit_set(enabled_bits(channel))
            disabled_buttons(channel).Checked = Not enabled_buttons(channel).Checked
            forced_boxes(channel).Checked = bit_set(forced_bits(channel))
            forced_high_buttons(channel).Checked = bit_set(high_low_bits(channel))
            forced_low_buttons(channel).Checked = Not forced_high_buttons(channel).Checked
        Next

        Dim inversed As Boolean = bit_set(util_bit_setting_description.Inversed_display_format)
        CB_display_inverse.Checked = inversed
        If display_size.display_inversed <> inversed Then display_inverse(inversed)
        CB_Save_to_EEPROM.Checked = bit_set(util_bit_setting_description.Dont_save_to_eeprom) Xor dont_save_to_eeprom_obsolete_version
        general_setup_button_pressed_update_in_progress = controls_already_being_set
    End Sub

    ''' <summary>
    ''' Run once after the first settings read. Firmware before v1.10 keeps the old sense of the
    ''' Dont_save_to_eeprom bit (set = do not save); from v1.10 the bit is set when the curtain saves.
    ''' The EEPROM check box is then shown in the sense of this curtain.
    ''' </summary>
    Private Sub get_dont_save_to_eeprom_compatibility()
        dont_save_to_eeprom_obsolete_version = (light_curtain_firmwareVersionNumber < 110)
        If light_curtain_settings_registers_read.data_array Is Nothing OrElse light_curtain_settings_registers_read.data_array.Length < light_curtain_settings_processed.general_settings.byte_index_from_settings_base_address + 8 Then Exit Sub
        Dim controls_already_being_set As Boolean = general_setup_button_pressed_update_in_progress
        general_setup_button_pressed_update_in_progress = True ' a read-back: the box's handler must not write it
        CB_Save_to_EEPROM.Checked = test_if_bit_in_number_word_is_true(util_get_settings_bits(light_curtain_settings_registers_read), util_bit_setting_description.Dont_save_to_eeprom) Xor dont_save_to_eeprom_obsolete_version
        general_setup_button_pressed_update_in_progress = controls_already_being_set
    End Sub

    ''' <summary>
    ''' A setting read from the curtain that the settings pages cannot show: reported in the status
    ''' messages with its bytes, nothing is changed.
    ''' </summary>
    Private Sub case_selection_for_update_not_supported(ByVal change_ref As String, ByVal setting_bytes As String)
        Dim message_str As String = " The function 'case_selection_for_update' does not support :" & change_ref & " with the data : " & setting_bytes
        Trace.WriteLine(message_str)
        report_modbuss_error(Color.Red, DateTime.Now.ToString & message_str)
    End Sub

#End Region

#Region "Demo mode"

    ''' <summary>
    ''' Demo mode without comms: one cross scan of made-up raw bytes (all beams made except a broken
    ''' window in the middle of the curtain) is drawn as if read from a curtain.
    ''' </summary>
    Private Sub load_up_raw_X_byte_data_pump_data_demo()
        Dim number_of_beams As Integer = background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain
        Dim n_bytes As Integer = util_number_of_bytes_beam_to_read(number_of_beams)
        Dim demo_scan As New cross_beam_data_class.cross_beam_data_struc(n_bytes)
        Dim raw_bytes() As Byte = demo_raw_beam_bytes(n_bytes)
        raw_bytes.CopyTo(demo_scan.parrel_scan_data_in_bytes, 0)
        raw_bytes.CopyTo(demo_scan.down_scan_data_in_bytes, 0)
        raw_bytes.CopyTo(demo_scan.up_scan_data_in_bytes, 0)
        demo_scan.Modbus_read_data_successful = True
        demo_scan.number_of_beam_on_light_curtain = number_of_beams
        SyncLock graphic_settings
            graphic_settings.number_of_beams = number_of_beams
            graphic_settings.max_display_value = number_of_beams
            graphic_settings.min_display_value = 0
        End SyncLock
        SyncLock background_work_data_pump_read_light_curtain
            background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.cross_beam
            background_work_data_pump_read_light_curtain.first_scan = True
        End SyncLock
        menu_display_when_connected()
        draw_data_plot_buffer_cross_scan_Marshal(demo_scan)
    End Sub

    ''' <summary>
    ''' The made-up raw bytes of one beam block as the curtain sends them (the lowest beam of a byte in
    ''' bit 7): all beams made except a broken window of four beams in the middle byte. The demo draws
    ''' them and the debug page's test data button writes them into the curtain.
    ''' </summary>
    Private Function demo_raw_beam_bytes(ByVal n_bytes As Integer) As Byte()
        Dim raw_bytes(n_bytes - 1) As Byte
        For byte_index As Integer = 0 To n_bytes - 1
            raw_bytes(byte_index) = String_functions.byte_to_sequential_lookup(If(byte_index = n_bytes \ 2, CByte(&HF), CByte(&HFF)))
        Next
        Return raw_bytes
    End Function

    ''' <summary>Leaves demo mode: parallel scan again and the not-connected display.</summary>
    Private Sub load_up_raw_X_byte_data_pump_data_demo_disconnect()
        SyncLock background_work_data_pump_read_light_curtain
            background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.parralel
            background_work_data_pump_read_light_curtain.first_scan = False
        End SyncLock
        cross_beam_data.previous.Modbus_read_data_successful = False
        menu_display_when_not_connected()
    End Sub

#End Region

End Class
