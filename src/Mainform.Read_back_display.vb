' Moves light-curtain data read over Modbus onto the form and keeps the state it shares with the
' background reader. Each *_Marshal method wraps its arguments in an Object array and calls
' Me.Invoke, so the matching handler runs on the form's UI thread while the caller blocks until it
' returns. The blanking, output status and settings handlers keep the last read in form fields and
' compare each new read's bytes with it, redrawing only on a difference or when no good read is
' stored yet. Beam count, scan mode and run flags live in
' background_work_data_pump_read_light_curtain, which the accessor methods read and write under
' SyncLock on that object. That object must exist before any of these locks run, because SyncLock
' on Nothing throws.
Imports System.IO.Ports
Imports System.Runtime.InteropServices

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unpacks the parallel, down and up scan bytes into one Boolean per beam and draws them. A bad
    ''' read instead reports the packet and asks the background reader to shut down.
    ''' </summary>
    Public Sub draw_data_plot_cross_scan_update(read_data As cross_beam_data_class.cross_beam_data_struc)
        Dim modbus_crc As New Modbus_CRC16M
        Dim beam_index As Integer = 0
        Dim parrel_bits, down_bits, up_bits As BitArray
        Dim bit_index As Integer = 0
        ' The beam count is read here without the lock, so a concurrent change through
        ' Number_of_Physical_straight_beams_in_system_value_accepted can land between these two
        ' uses.
        Dim number_of_bytes As Integer = util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)
        Dim display_data As New cross_beam_data_class.display_data_struc(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)
        Dim error_message As String = ""
        Dim byte_index As Integer = 0
        ' And binds tighter than Or, so demo mode passes on its own and skips both the length
        ' checks and the Modbus success flag.
        If (read_data.parrel_scan_data_in_bytes.Length >= number_of_bytes) And (read_data.down_scan_data_in_bytes.Length >= number_of_bytes) And (read_data.up_scan_data_in_bytes.Length >= number_of_bytes) And (read_data.Modbus_read_data_successful = True) Or (project_demo_no_comms = True) Then
            beam_index = 0
            ' Each byte supplies up to eight beams. With 20 beams over three bytes, byte 0 fills
            ' beams 0-7, byte 1 fills 8-15, and byte 2 fills 16-19 before beam_index reaches 20
            ' and the inner loop stops.
            For byte_index = 0 To number_of_bytes - 1
                ' Each scan byte first goes through sequential_lookup_to_byte and is then split
                ' into a bit array. Bit 0 of that array becomes the lowest beam index taken from
                ' this byte.
                parrel_bits = byte8_to_boolean_array_MSB_last_bit(sequential_lookup_to_byte(read_data.parrel_scan_data_in_bytes(byte_index)))
                down_bits = byte8_to_boolean_array_MSB_last_bit(sequential_lookup_to_byte(read_data.down_scan_data_in_bytes(byte_index)))
                up_bits = byte8_to_boolean_array_MSB_last_bit(sequential_lookup_to_byte(read_data.up_scan_data_in_bytes(byte_index)))
                bit_index = 0
                ' The test sits at the loop's foot, so the body runs at least once per byte, even
                ' when the beam limit was already reached by the previous byte.
                Do
                    display_data.parrel_scan_data_in_bits(beam_index) = parrel_bits(bit_index)
                    display_data.down_scan_data_in_bits(beam_index) = down_bits(bit_index)
                    display_data.up_scan_data_in_bits(beam_index) = up_bits(bit_index)
                    beam_index = beam_index + 1
                    bit_index = bit_index + 1
                Loop While (beam_index < background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain) And (bit_index < 8)
            Next byte_index
            ' Drawing happens only after all bytes are unpacked, so the plot always receives a
            ' complete per-beam array.
            draw_cross_beam_data_plot(display_data)
        Else
            ' Only the parallel-scan packet and its length go into the message, even when the down
            ' or up array was the short one.
            error_message = "Connection error " & Chr(10) & Chr(10) & " Background worker read returned the following error cross beam data result packet" & Chr(10) & modbus_crc.byte_packet_to_string(read_data.parrel_scan_data_in_bytes) & Chr(10)
            error_message = error_message & " MODBUS status approval " & Str(read_data.Modbus_read_data_successful) & Chr(10)
            error_message = error_message & " Modbus Packet size  " & Str(read_data.parrel_scan_data_in_bytes.Length) & Chr(10)
            ' MsgBox blocks the thread this runs on until the user closes it, and only then is the
            ' log written and the shutdown requested.
            MsgBox(error_message, MsgBoxStyle.OkOnly)
            Console.WriteLine(error_message)
            ' Sets the shared shut_down flag under the lock, which the background reader sees
            ' through its snapshot read.
            write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.shut_down, True)
        End If
    End Sub

#Region "Blanking data display"

    ''' <summary>
    ''' Moves a blanking register read onto the UI thread. The delegate is rebuilt on each call and
    ''' stored in a form field.
    ''' </summary>
    Public Sub blanking_data_buffer_Marshal(blanking_data As util_Modbus_read_data_structure)
        blanking_data_buffer_Marshal1 = New blanking_data_MarshalDelegate(AddressOf blanking_data_buffer_process)
        Dim myArgs1(0) As Object
        myArgs1(0) = blanking_data
        Try
            ' Invoke runs blanking_data_buffer_process synchronously. Any exception from the call
            ' or the handler is discarded, so that update is simply dropped.
            Me.Invoke(blanking_data_buffer_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Keeps a two-deep history of blanking reads and refreshes the blanking display only when the
    ''' newest read differs from the one before it.
    ''' </summary>
    Public Sub blanking_data_buffer_process(blanking_data As util_Modbus_read_data_structure)
        Dim arrays_identical As Boolean = False
        Dim error_array_retrys_index As Integer = 0
        ' A failed read leaves both stored copies untouched, so the next good read is compared
        ' with the last good one.
        If blanking_data.Modbus_read_data_successful = True Then
            light_curtain_blanking_registers_previous_read = light_curtain_blanking_registers
            light_curtain_blanking_registers = blanking_data
            ' shown only when it changed (False = not identical), so the polling does not overwrite a
            ' blanking text the user is editing in RTB_blanking
            arrays_identical = check_data_arrays_identical(light_curtain_blanking_registers, light_curtain_blanking_registers_previous_read, "blanking_data_buffer_process")
            If arrays_identical = False Then light_curtain_blanking_settings_buffer_update(light_curtain_blanking_registers)
        End If
    End Sub

#End Region

#Region "Output status data display"


    ''' <summary>
    ''' Moves an output status read onto the UI thread, using the same Invoke pattern and swallowed
    ''' exceptions as the other marshal methods.
    ''' </summary>
    Public Sub RX_rail_status_buffer_Marshal(Output_stautus As util_Modbus_read_data_structure)
        RX_rail_status_buffer_Marshal1 = New RX_rail_status_buffer_MarshalDelegate(AddressOf Output_status_buffer_process)
        Dim myArgs1(0) As Object
        myArgs1(0) = Output_stautus
        Try
            Me.Invoke(RX_rail_status_buffer_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows output status only when it changes, except on the first pass, which always draws.
    ''' </summary>
    Public Sub Output_status_buffer_process(Output_status As util_Modbus_read_data_structure)
        Dim arrays_identical As Boolean = False
        ' While the stored previous read carries a failed-read flag, every incoming read takes
        ' this branch and is drawn. This includes reads that failed themselves, since they keep
        ' the flag False.
        If Output_status_registers_previous_read.Modbus_read_data_successful = False Then
            Output_status_registers_previous_read = Output_status
            Output_status_registers = Output_status
            Output_status_display_update(Output_status_registers)
        Else
            ' The incoming read is compared with the stored one and drawn when it differs,
            ' because True here means identical.
            arrays_identical = check_data_arrays_identical(Output_status, Output_status_registers, "Output_status_buffer_process")
            ' The history shifts only after the comparison, so the compare uses the read stored on
            ' the last call.
            Output_status_registers_previous_read = Output_status_registers
            Output_status_registers = Output_status
            If arrays_identical = False Then
                Output_status_display_update(Output_status_registers)
            End If
        End If
    End Sub

    Public Sub Output_status_display_update(Output_status As util_Modbus_read_data_structure)
        Display_status_message(Output_status)
    End Sub

#End Region

#Region "Zalbefen hash ID  data display"

    ''' <summary>
    ''' Moves a Zalbefen hash ID read onto the UI thread, with the same delegate, Invoke and
    ''' discarded-exception pattern.
    ''' </summary>
    Public Sub Zalbefen_hash_id_buffer_Marshal(Zalbefen_hash_id As util_Modbus_read_data_structure)
        Zalbefen_hash_id_buffer_Marshal1 = New Zalbefen_hash_id_MarshalDelegate(AddressOf Zalbefen_hash_id_buffer_process)
        Dim myArgs1(0) As Object
        myArgs1(0) = Zalbefen_hash_id
        Try
            Me.Invoke(Zalbefen_hash_id_buffer_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Zalbefen_hash_id_buffer_process(Zalbefen_hash_id As util_Modbus_read_data_structure)
    End Sub
#End Region

#Region "RS485 addresss registers display"
    ''' <summary>
    ''' Moves the RS485 address registers read onto the UI thread.
    ''' </summary>
    Public Sub RS485_addresss_registers_buffer_Marshal(RS485_addresss_registers As util_Modbus_read_data_structure)
        RS485_addresss_registers_buffer_Marshal1 = New RS485_addresss_registers_MarshalDelegate(AddressOf RS485_addresss_registers_buffer_process)
        Dim myArgs1(0) As Object
        myArgs1(0) = RS485_addresss_registers
        Try
            Me.Invoke(RS485_addresss_registers_buffer_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub RS485_addresss_registers_buffer_process(RS485_addresss_registers As util_Modbus_read_data_structure)
        ' The address is two bytes, high byte first. For example, data_array(0)=1 and
        ' data_array(1)=2 show 258. A failed read leaves the text box as it was.
        If RS485_addresss_registers.Modbus_read_data_successful Then TB_RS485_ADDRESS.Text = CStr(RS485_addresss_registers.data_array(0) * 256 + RS485_addresss_registers.data_array(1))
    End Sub

#End Region

#Region "Settings display"

    ''' <summary>
    ''' Carries two values to the UI thread: the settings read and the graphic debug option passed
    ''' on to the update routines.
    ''' </summary>
    Public Sub light_curtain_settings_buffer_Marshal(light_curtain_settings As util_Modbus_read_data_structure, graphic_debug_op As Boolean)
        light_curtain_settings_buffer_Marshal1 = New light_curtain_settings_MarshalDelegate(AddressOf light_curtain_settings_buffer_process)
        ' Two slots are needed because the target handler takes two parameters, in this order.
        Dim myArgs1(1) As Object
        myArgs1(0) = light_curtain_settings
        myArgs1(1) = graphic_debug_op
        Try
            Me.Invoke(light_curtain_settings_buffer_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Updates the settings display from a read. The first good read goes entry by entry through a
    ''' 52-entry table. Later reads update only when bytes differ from the stored previous read.
    ''' </summary>
    Public Sub light_curtain_settings_buffer_process(light_curtain_settings As util_Modbus_read_data_structure, graphic_debug_op As Boolean)
        Dim arrays_identical As Boolean = False
        Dim debug_on As Boolean = False
        Dim first_run_scan As Boolean
        ' The shared first_scan flag is consulted only until the first-run pass has completed.
        ' After that, first_run_scan is always False.
        If first_run_scan_complete = False Then first_run_scan = read_background_work_data_pump_read_light_curtain().first_scan Else first_run_scan = False
        ' The shared flag is cleared before the read result is checked. A failed first read
        ' therefore sends later calls to the non-first-run branches, because they now see
        ' first_scan False.
        If first_run_scan = True Then write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.first_run, False)
        ' Nothing is stored or drawn for a failed read, so the previous-read history keeps the
        ' last good settings.
        If light_curtain_settings.Modbus_read_data_successful = True Then
            ' debug_on is a local set to False, so every Trace branch in this method stays silent
            ' unless that line is edited.
            If (first_run_scan = True) And (first_run_scan_complete = False) Then
                Trace.WriteLine("Checking new light_curtain_settings for changes : First Run -fast method : " & Str(change_check_counter))
                light_curtain_settings_registers_read = light_curtain_settings
                ' The previous-read buffer is set up from the settings offset before the per-entry
                ' loop reads it through light_curtain_settings_registers_previous_read_read.
                initialise_light_curtain_settings_registers_previous_read(settings_offset_index_from_base_address_in_bytes)
                Dim i As Integer
                ' Indices 0 through 51 are 52 entries of light_curtain_settings_array_data. Each
                ' entry's address, byte count and update case number drive
                ' case_selection_for_update.
                For i = 0 To 51    ' Adjust to you wanted to check range.
                    If debug_on = True Then Trace.WriteLine("F-RUN: index : " & Str(i) & " address : " & Str(light_curtain_settings_array_data(i).address) & " Num bytes : " & Str(light_curtain_settings_array_data(i).number_of_bytes) & " case number : " & light_curtain_settings_array_data(i).update_case_number.ToString)
                    case_selection_for_update(light_curtain_settings_array_data(i), light_curtain_settings, light_curtain_settings_registers_previous_read_read(), first_run_scan, graphic_debug_op)
                Next i
                ' The new read becomes the stored previous read only after every entry has been
                ' compared against the old one.
                light_curtain_settings_registers_previous_read_write(light_curtain_settings)
                If first_run_scan = True Then
                    If debug_on = True Then Trace.WriteLine("  first_run_scan_complete  ")
                    ' Setting this flag keeps later calls out of the first-run path, even if the
                    ' shared first_scan flag is set True again.
                    first_run_scan_complete = True
                    Call get_dont_save_to_eeprom_compatibility()
                End If
            Else
                ' This is reached when no good settings read has been stored yet as previous. The
                ' read is stored first and then drawn in full, with True passed as the third
                ' argument.
                If light_curtain_settings_registers_previous_read.Modbus_read_data_successful = False Then
                    light_curtain_settings_registers_read = light_curtain_settings
                    ' The previous read is written before the update, so both data arguments given
                    ' to light_curtain_settings_buffer_update below hold the same read.
                    light_curtain_settings_registers_previous_read_write(light_curtain_settings)
                    Application.DoEvents()
                    If debug_on = True Then
                        change_check_counter = 0
                        Trace.WriteLine("Checking new light_curtain_settings for changes : First Run old method : " & Str(change_check_counter))
                        Trace.WriteLine("Number of elements in read data . Current array : " & Str(light_curtain_settings_registers_read.data_array.Length) & " Previous array : " & Str(light_curtain_settings_registers_previous_read.data_array.Length))
                    End If
                    ' Here the third argument is True. The change-driven call further down passes
                    ' False.
                    light_curtain_settings_buffer_update(light_curtain_settings_registers_read, light_curtain_settings_registers_previous_read_read(), True, graphic_debug_op)
                Else
                    light_curtain_settings_registers_read = light_curtain_settings
                    ' Compares the new read with the stored previous one, using the accessor
                    ' rather than the field.
                    arrays_identical = check_data_arrays_identical(light_curtain_settings_registers_read, light_curtain_settings_registers_previous_read_read(), "light_curtain_settings_buffer_process")
                    If arrays_identical = False Then
                        If debug_on = True Then
                            change_check_counter = change_check_counter + 1
                            Trace.WriteLine("Checking new light_curtain_settings for changes : Changes Found" & Str(change_check_counter))
                        End If
                        light_curtain_settings_buffer_update(light_curtain_settings_registers_read, light_curtain_settings_registers_previous_read_read(), False, graphic_debug_op)
                    Else
                        If debug_on = True Then
                            change_check_counter = change_check_counter + 1
                            Trace.WriteLine("Checking new light_curtain_settings for changes : No Changes Found" & Str(change_check_counter))
                        End If
                    End If
                    ' The new read is stored as previous whether or not it changed, so the next
                    ' call compares against it.
                    light_curtain_settings_registers_previous_read_write(light_curtain_settings_registers_read)
                End If
            End If
        End If
    End Sub

#End Region


#Region "Comms Pause control"
    ''' <summary>
    ''' Carries the pause-accepted flag onto the UI thread, with exceptions from Invoke discarded.
    ''' </summary>
    Public Sub pause_modbus_rs485_comms_in_backaground_process_accepted_Marshal(pause_yes As Boolean)
        pause_modbus_rs485_comms_in_backaground_process_accepted_Marshal1 = New pause_modbus_rs485_comms_in_backaground_process_accepted_MarshalDelegate(AddressOf pause_modbus_rs485_comms_in_backaground_process_accepted)
        Dim myArgs1(0) As Object
        myArgs1(0) = pause_yes
        Try
            Me.Invoke(pause_modbus_rs485_comms_in_backaground_process_accepted_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub pause_modbus_rs485_comms_in_backaground_process_accepted(pause_yes As Boolean)
        ' The backgroundwork has paused. all values used for settings changes or commands can be used since the main form will not be trying to access the serial port
    End Sub


#End Region

#Region "Analogue output value update display "
    ''' <summary>
    ''' Moves an analogue output read-back value onto the UI thread.
    ''' </summary>
    Public Sub Analogue_output_read_back_value_Marshal(value As Integer)
        Analogue_output_read_back_value_Marshal1 = New Analogue_output_read_back_value_MarshalDelegate(AddressOf Analogue_output_read_back_value_accepted)
        Dim myArgs1(0) As Object
        myArgs1(0) = value
        Try
            Me.Invoke(Analogue_output_read_back_value_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the analogue output as a raw value plus its voltage or current, scaled by the beam
    ''' count and scan mode. The label shows NA when the analogue option is off.
    ''' </summary>
    Public Sub Analogue_output_read_back_value_accepted(value As Integer)
        Dim analogue_max As Integer
        Dim fraction_of_full_scale As Single
        ' The value is clamped to 1150 before any scaling. The clamped value is also the number
        ' printed in the label.
        If value > 1150 Then value = 1150
        If RB_AN_op_yes.Checked = True Then
            analogue_max = 0
            fraction_of_full_scale = 0
            ' The lock keeps the beam count, scan mode and port mode consistent while they are
            ' read together.
            SyncLock background_work_data_pump_read_light_curtain
                analogue_max = background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain
                ' Cross-beam mode spreads full scale over 2n-1 steps, while parallel mode uses n.
                ' With 16 beams, cross-beam full scale is 31, so value 31 gives 1.0. In parallel
                ' mode, 15 gives 0.9375.
                If background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.cross_beam Then
                    ' The / operator does floating division on these integers. A zero beam count
                    ' therefore yields Infinity or NaN in the label rather than an exception.
                    fraction_of_full_scale = (value / ((analogue_max * 2) - 1))
                Else
                    fraction_of_full_scale = value / (analogue_max)
                End If

                ' Voltage maps 0-1 to 0-10 V, and current maps 0-1 to 4-20 mA. For 0.9375 the
                ' label shows 9.375 Volts or 19.000 mA. Any other port mode leaves the label text
                ' unchanged.
                Select Case background_work_data_pump_read_light_curtain.analogue_port_mode
                    Case backgroundworker_varables_for_light_curtain_class.port_mode.Voltage
                        LB_analogue_op.Text = " " & Str(value) & " " & zalbefen_langauge.comms_text_77 & " : " & (10 * fraction_of_full_scale).ToString("N3") & " Volts "
                    Case backgroundworker_varables_for_light_curtain_class.port_mode.current
                        LB_analogue_op.Text = " " & Str(value) & " " & zalbefen_langauge.comms_text_77 & " : " & ((16 * fraction_of_full_scale) + 4).ToString("N3") & " mA "
                End Select

            End SyncLock

        Else
            ' With the analogue option unchecked, the value is ignored entirely.
            LB_analogue_op.Text = "NA"
        End If
        ' Processes pending window messages so the label repaints before Invoke returns to the
        ' caller.
        Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Moves a cycle-time measurement value onto the UI thread.
    ''' </summary>
    Public Sub cycle_time_measurment_read_back_value_Marshal(value As Integer)
        cycle_time_measurment_read_back_value_Marshal1 = New cycle_time_measurment_read_back_value_MarshalDelegate(AddressOf cycle_time_measurment_read_back_value_accepted)
        Dim myArgs1(0) As Object
        myArgs1(0) = value
        Try
            Me.Invoke(cycle_time_measurment_read_back_value_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the cycle time in milliseconds for positive values, clamped to 1150. Zero or a
    ''' negative value greys the labels out.
    ''' </summary>
    Public Sub cycle_time_measurment_read_back_value_accepted(value As Integer)
        If value > 1150 Then value = 1150
        SyncLock background_work_data_pump_read_light_curtain
            ' A positive value re-enables both labels if they were disabled, then rewrites the
            ' text on every call.
            If value > 0 Then
                If Label_CTM.Enabled = False Then
                    Label_CTM.Enabled = True
                    LB_CTM.Enabled = True
                End If
                LB_CTM.Text = " " & Str(value) & " mS "
                Label_CTM.Text = zalbefen_langauge.cycle_time_text
            Else
                ' The NA text and disabling are applied only on the change from enabled, so
                ' repeated zero readings do nothing.
                If Label_CTM.Enabled = True Then
                    LB_CTM.Text = "NA "
                    Label_CTM.Text = zalbefen_langauge.cycle_time_text
                    Label_CTM.Enabled = False
                    LB_CTM.Enabled = False
                End If

            End If
        End SyncLock
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Moves the physical straight-beam count onto the UI thread.
    ''' </summary>
    Public Sub Number_of_Physical_straight_beams_in_system_Marshal(value As Integer)
        Number_of_Physical_straight_beams_in_system_Marshal1 = New Number_of_Physical_straight_beams_in_system_MarshalDelegate(AddressOf Number_of_Physical_straight_beams_in_system_value_accepted)
        Dim myArgs1(0) As Object
        myArgs1(0) = value
        Try
            Me.Invoke(Number_of_Physical_straight_beams_in_system_Marshal1, myArgs1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the beam count in the shared state. The scan unpacking and the analogue scaling in
    ''' this class both use it.
    ''' </summary>
    Public Sub Number_of_Physical_straight_beams_in_system_value_accepted(value As Integer)
        SyncLock background_work_data_pump_read_light_curtain
            ' Written under the lock so the analogue handler never sees it change mid-calculation.
            background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain = value
        End SyncLock
        Application.DoEvents()
    End Sub

#End Region

#Region "Dump of Buffer data into Strings"

    ''' <summary>
    ''' This returns True when the two arrays are equal. It returns False when
    ''' any byte differs or the lengths differ. Callers treat False as "settings changed".
    ''' </summary>
    Private Function check_data_arrays_identical(current_array As util_Modbus_read_data_structure, previous_array As util_Modbus_read_data_structure, case_type As String) As Boolean
        ' trace_comparison is a local set to False, so the hex dump is built and written only if
        ' that line is edited.
        Dim trace_comparison As Boolean = False
        Dim data_arrays_identical As Boolean = False
        Dim byte_count As Integer = 0
        Dim debug_dump As String = Chr(10) & " check_data_array_for_change_in_settings : 10 bytes in hex per line : Current--Green ! Previous-red ||" & Chr(10)
        If trace_comparison = True Then
            debug_dump = debug_dump & " Current array of data contains : " & Str(current_array.data_array.Length) & " of bytes " & Chr(10)
            debug_dump = debug_dump & " Previous array of data contains : " & Str(previous_array.data_array.Length) & " of bytes " & Chr(10)
        End If
        ' Different lengths count as not identical before any byte is compared.
        If current_array.data_array.Length = previous_array.data_array.Length Then
            For byte_count = 0 To current_array.data_array.Length - 1
                If trace_comparison = True Then
                    If byte_count = 0 Then debug_dump = debug_dump & " Byte count : " & "0" & " * "
                    If (byte_count Mod 10 = 0) And (byte_count > 0) Then If byte_count > 9 Then debug_dump = debug_dump & "#" & Chr(10) & " Byte count : " & Str(byte_count) & " * "
                    debug_dump = debug_dump & " : " & Hex2digit(current_array.data_array(byte_count))
                    debug_dump = debug_dump & "!" & Hex2digit(previous_array.data_array(byte_count)) & "||"
                End If
                ' The result follows the last byte compared and stops at the first mismatch. Two
                ' equal-length empty arrays never enter the loop, so the result stays False and
                ' callers treat them as changed.
                If current_array.data_array(byte_count) = previous_array.data_array(byte_count) Then
                    data_arrays_identical = True
                Else
                    ' This text is appended even with tracing off, but it is only written out when
                    ' tracing is on.
                    debug_dump = debug_dump & Chr(10) & Chr(10) & " Bytes : " & Str(byte_count) & " No not match" & Chr(10)
                    data_arrays_identical = False
                    Exit For
                End If
            Next byte_count
            If trace_comparison = True Then
                If case_type = "light_curtain_settings_buffer_process" And data_arrays_identical = False Then Trace.WriteLine(debug_dump & Chr(10) & "Comparison result" & Str(data_arrays_identical))
            End If
            ' Only settings comparisons that find a difference are traced; the other callers'
            ' results are never written out.
            Return data_arrays_identical
        Else
            If trace_comparison = True Then
                debug_dump = debug_dump & "Current array and previous array not the same lenght " & Chr(10)
                Trace.WriteLine(debug_dump)
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a hex dump of the stored previous settings read, ten bytes to a line, each new line
    ''' prefixed by its starting byte index.
    ''' </summary>
    Private Function light_curtain_settings_registers_previous_read_dump_data() As String
        Dim trace_comparison As Boolean = False
        Dim byte_count As Integer = 0
        Dim setting_data_temp As util_Modbus_read_data_structure
        Dim debug_dump As String = Chr(10) & " check_data_array_for_change_in_settings : 10 bytes in hex per line : Current--Green ! Previous-red ||" & Chr(10)
        ' The data comes from the accessor, so the dump shows what
        ' light_curtain_settings_registers_previous_read_read returns at this moment.
        setting_data_temp = light_curtain_settings_registers_previous_read_read()
        debug_dump = debug_dump & " Current array of data contains : " & Str(setting_data_temp.data_array.Length) & " of bytes " & Chr(10)
        For byte_count = 0 To setting_data_temp.data_array.Length - 1
            If byte_count = 0 Then debug_dump = debug_dump & " Byte count : " & "0" & " * "
            ' A line break and index header are added before bytes 10, 20, 30 and so on. Byte 0
            ' gets its header from the line above.
            If (byte_count Mod 10 = 0) And (byte_count > 0) Then If byte_count > 9 Then debug_dump = debug_dump & "#" & Chr(10) & " Byte count : " & Str(byte_count) & " * "
            debug_dump = debug_dump & " : " & Hex2digit(setting_data_temp.data_array(byte_count))
        Next byte_count
        debug_dump = debug_dump & Chr(10)
        Return debug_dump
    End Function

    ''' <summary>
    ''' Returns True when two beam arrays match byte for byte, the same sense as
    ''' check_data_arrays_identical. Because the result starts as True, two empty arrays of equal
    ''' length return True.
    ''' </summary>
    Private Function check_beam_array_for_change_in_settings(current_array As util_light_curtain_beam_data_array_structure, previous_array As util_light_curtain_beam_data_array_structure) As Boolean
        Dim trace_comparison As Boolean = False
        Dim data_arrays_identical As Boolean = True
        Dim byte_count As Integer
        Dim debug_dump As String = Chr(10) & " check_data_array_for_change_in_settings : 5 bytes in hex per line : Current--Green : Previous-red" & Chr(10) & Chr(10)
        If trace_comparison = True Then
            ' The trace path opens the debug results form and streams each current byte in green
            ' and each previous byte in red.
            Debug_results_form.Show()
            debug_dump = debug_dump & " Current array of data contains : " & Str(current_array.data_array.Length) & " of bytes "
        End If
        If current_array.data_array.Length = previous_array.data_array.Length Then
            If trace_comparison = True Then
                debug_dump = debug_dump & " Byte count : " & Str(byte_count) & " * "
                debug_output_pushed_no_new_line(Color.Green, debug_dump)
                Application.DoEvents()
                debug_dump = ""
            End If
            For byte_count = 0 To current_array.data_array.Length - 1
                If trace_comparison = True Then
                    If (byte_count Mod 10 = 0) And (byte_count > 1) Then
                        debug_output_pushed_no_new_line(Color.Green, Chr(10))
                        debug_dump = debug_dump & " Byte count : " & Str(byte_count) & " * "
                    End If
                    debug_dump = debug_dump & " : " & Hex2digit(CInt(current_array.data_array(byte_count)))
                    debug_output_pushed_no_new_line(Color.Green, debug_dump)
                    Application.DoEvents()
                    debug_dump = " : " & Hex2digit(CInt(previous_array.data_array(byte_count)))
                    debug_output_pushed_no_new_line(Color.Red, debug_dump)
                    debug_dump = ""
                    Application.DoEvents()
                End If
                If current_array.data_array(byte_count) = previous_array.data_array(byte_count) Then
                    data_arrays_identical = True
                Else
                    data_arrays_identical = False
                    Exit For
                End If
            Next byte_count
            If trace_comparison = True Then
                debug_output_pushed(Color.DarkRed, Chr(10) & "Comparison result" & Str(data_arrays_identical) & Chr(10) & Chr(10))
                ' With tracing on, a mismatch stops in an attached debugger.
                If data_arrays_identical = False Then Debugger.Break()
            End If
            ' This result holds the value set by the last byte compared, because the loop exits at
            ' the first difference.
            Return data_arrays_identical
        Else
            If trace_comparison = True Then
                debug_dump = debug_dump & "Current array and previous array not the same lenght " & Chr(10)
                debug_output_pushed(Color.Green, debug_dump)
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' This returns the opposite sense to check_data_arrays_identical: True means
    ''' the cross beam data changed or a length differs, and False means all three scans match.
    ''' </summary>
    Private Function check_data_array_for_change_in_cross_beam_settings(current_array As cross_beam_data_class.cross_beam_data_struc, previous_array As cross_beam_data_class.cross_beam_data_struc, case_type As String) As Boolean
        ' Tracing switches on only when the caller passes the settings case name.
        Dim trace_comparison As Boolean = False
        Dim data_arrays_identical As Boolean = False
        If case_type = "light_curtain_settings_buffer_process" Then trace_comparison = True
        Dim byte_count As Integer = 0
        Dim debug_dump As String = Chr(10) & " check_data_array_for_change_in_settings : 10 bytes in hex per line : Current--Green ! Previous-red ||" & Chr(10)
        If trace_comparison = True Then
            debug_dump = debug_dump & " Current array of data contains : " & Str(current_array.parrel_scan_data_in_bytes.Length) & " of bytes " & Chr(10)
            debug_dump = debug_dump & " Previous array of data contains : " & Str(previous_array.parrel_scan_data_in_bytes.Length) & " of bytes " & Chr(10)
        End If
        ' All three scan pairs must match in length. Any length difference returns True, meaning
        ' changed, before any byte is read.
        If current_array.parrel_scan_data_in_bytes.Length = previous_array.parrel_scan_data_in_bytes.Length Then
            If current_array.down_scan_data_in_bytes.Length = previous_array.down_scan_data_in_bytes.Length Then
                If current_array.up_scan_data_in_bytes.Length = previous_array.up_scan_data_in_bytes.Length Then
                    ' Starting from True means three empty arrays of equal length skip the loop
                    ' and return False, meaning unchanged.
                    data_arrays_identical = True
                    If trace_comparison = True Then Trace.WriteLine(debug_dump)
                    ' The index runs over the parallel-scan length and is used for the down and up
                    ' arrays at the same position. The first differing byte in any of the three
                    ' scans ends the loop.
                    For byte_count = 0 To current_array.parrel_scan_data_in_bytes.Length - 1
                        If current_array.parrel_scan_data_in_bytes(byte_count) = previous_array.parrel_scan_data_in_bytes(byte_count) Then
                            data_arrays_identical = True
                        Else
                            If trace_comparison = True Then Trace.WriteLine("Beam : " & Str(byte_count + 1) & " : Parrell Scan Do not match")
                            data_arrays_identical = False
                            Exit For
                        End If
                        If current_array.down_scan_data_in_bytes(byte_count) = previous_array.down_scan_data_in_bytes(byte_count) Then
                            data_arrays_identical = True
                        Else
                            If trace_comparison = True Then Trace.WriteLine("Beam : " & Str(byte_count + 1) & " : Down Scan Do not match")
                            data_arrays_identical = False
                            Exit For
                        End If
                        If current_array.up_scan_data_in_bytes(byte_count) = previous_array.up_scan_data_in_bytes(byte_count) Then
                            data_arrays_identical = True
                        Else
                            If trace_comparison = True Then Trace.WriteLine("Beam : " & Str(byte_count + 1) & " : UP Scan Do not match")
                            data_arrays_identical = False
                            Exit For
                        End If
                    Next byte_count
                    ' Inverted so that True reports a change. For example, a difference in up-scan
                    ' byte 2 ends the loop with False, and the function returns True.
                    Return Not (data_arrays_identical)
                Else
                    If trace_comparison = True Then
                        debug_dump = debug_dump & "Current  and previous up_scan_data_in_bytes arrays are not the same length " & Chr(10)
                        Trace.WriteLine(debug_dump)
                    End If
                    Return True
                End If
            Else
                If trace_comparison = True Then
                    debug_dump = debug_dump & "Current  and previous down_scan_data_in_bytes arrays are not the same length " & Chr(10)
                    Trace.WriteLine(debug_dump)
                End If
                Return True
            End If
        Else
            If trace_comparison = True Then
                debug_dump = debug_dump & "Current  and previous parrel_scan_data_in_bytes arrays are not the same length " & Chr(10)
                Trace.WriteLine(debug_dump)
            End If
            Return True
        End If
    End Function


#End Region

#Region "Background worker variable handling"

    ''' <summary>
    ''' Resets the shared reader state to a stopped, unpaused, parallel-scan start with first_scan
    ''' set. The object is created first if it does not yet exist, so later SyncLock calls on it
    ''' have an object to lock.
    ''' </summary>
    Private Sub backgroundworker_varables_for_light_curtain_initialise()
        If background_work_data_pump_read_light_curtain Is Nothing Then background_work_data_pump_read_light_curtain = New backgroundworker_varables_for_light_curtain_class
        background_work_data_pump_read_light_curtain.curtain_running = False
        background_work_data_pump_read_light_curtain.shut_down = False
        background_work_data_pump_read_light_curtain.pause_for_rs485_comms = False
        background_work_data_pump_read_light_curtain.pause_for_rs485_comms_accepted = False
        background_work_data_pump_read_light_curtain.shut_down_error_code = 0
        ' The RS485 address is copied once here, so a later change to rs485_address_as_byte is not
        ' seen until this runs again.
        background_work_data_pump_read_light_curtain.address = rs485_address_as_byte
        background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.parralel
        ' first_scan True is what lets light_curtain_settings_buffer_process take its one-time
        ' full pass on the first good settings read.
        background_work_data_pump_read_light_curtain.first_scan = True
        background_work_data_pump_read_light_curtain.cross_beam_scan_change_detected_update_display = False
    End Sub


    ''' <summary>
    ''' Returns a snapshot copy of the run flags and scan mode, taken under the lock. Later changes
    ''' to the shared object do not show in the returned instance.
    ''' </summary>
    Public Function read_forground_work_data_pump_read_light_curtain() As backgroundworker_varables_for_light_curtain_class
        Dim functions_varables_for_light_curtain_read_instance As New backgroundworker_varables_for_light_curtain_class
        ' Only these seven fields are copied. Others, such as address, beam count and analogue
        ' port mode, hold whatever a new instance starts with.
        SyncLock background_work_data_pump_read_light_curtain
            functions_varables_for_light_curtain_read_instance.curtain_running = background_work_data_pump_read_light_curtain.curtain_running
            functions_varables_for_light_curtain_read_instance.shut_down = background_work_data_pump_read_light_curtain.shut_down
            functions_varables_for_light_curtain_read_instance.shut_down_error_code = background_work_data_pump_read_light_curtain.shut_down_error_code
            functions_varables_for_light_curtain_read_instance.pause_for_rs485_comms = background_work_data_pump_read_light_curtain.pause_for_rs485_comms
            functions_varables_for_light_curtain_read_instance.pause_for_rs485_comms_accepted = background_work_data_pump_read_light_curtain.pause_for_rs485_comms_accepted
            functions_varables_for_light_curtain_read_instance.first_scan = background_work_data_pump_read_light_curtain.first_scan
            functions_varables_for_light_curtain_read_instance.beam_scan_mode = background_work_data_pump_read_light_curtain.beam_scan_mode
            If functions_varables_for_light_curtain_read_instance.pause_for_rs485_comms = True Then Trace.WriteLine(DateTime.Now.ToString & " read forground : accepted : pause_for_rs485_comms  ")
            If functions_varables_for_light_curtain_read_instance.pause_for_rs485_comms_accepted = True Then Trace.WriteLine(DateTime.Now.ToString & " read forground : accepted : pause_for_rs485_comms_accepted  ")
        End SyncLock
        Return functions_varables_for_light_curtain_read_instance
    End Function

    ''' <summary>
    ''' Copies the same seven fields as read_forground_work_data_pump_read_light_curtain. The only
    ''' difference is that pause states are logged to the debug output in red instead of to Trace.
    ''' </summary>
    Public Function read_background_work_data_pump_read_light_curtain() As backgroundworker_varables_for_light_curtain_class
        Dim functions_varables_for_light_curtain_read_instance As New backgroundworker_varables_for_light_curtain_class
        SyncLock background_work_data_pump_read_light_curtain
            functions_varables_for_light_curtain_read_instance.curtain_running = background_work_data_pump_read_light_curtain.curtain_running
            functions_varables_for_light_curtain_read_instance.shut_down = background_work_data_pump_read_light_curtain.shut_down
            functions_varables_for_light_curtain_read_instance.shut_down_error_code = background_work_data_pump_read_light_curtain.shut_down_error_code
            functions_varables_for_light_curtain_read_instance.pause_for_rs485_comms = background_work_data_pump_read_light_curtain.pause_for_rs485_comms
            functions_varables_for_light_curtain_read_instance.pause_for_rs485_comms_accepted = background_work_data_pump_read_light_curtain.pause_for_rs485_comms_accepted
            functions_varables_for_light_curtain_read_instance.first_scan = background_work_data_pump_read_light_curtain.first_scan
            functions_varables_for_light_curtain_read_instance.beam_scan_mode = background_work_data_pump_read_light_curtain.beam_scan_mode
            ' The log call runs while the lock is still held.
            If functions_varables_for_light_curtain_read_instance.pause_for_rs485_comms = True Then debug_output_pushed(Color.Red, DateTime.Now.ToString & " read background : accepted : pause_for_rs485_comms  ")
            If functions_varables_for_light_curtain_read_instance.pause_for_rs485_comms_accepted = True Then debug_output_pushed(Color.Red, DateTime.Now.ToString & " read background : accepted : pause_for_rs485_comms_accepted  ")
        End SyncLock
        Return functions_varables_for_light_curtain_read_instance
    End Function


    ''' <summary>
    ''' Sets one shared field, chosen by function_type, under the lock. Function types with no Case
    ''' here are silently ignored.
    ''' </summary>
    Public Sub write_variable_to_background_work_data_pump_read_light_curtain(function_type As backgroundworker_varables_types_for_light_curtain, value As Object)
        SyncLock background_work_data_pump_read_light_curtain
            Select Case function_type
                Case backgroundworker_varables_types_for_light_curtain.curtain_running
                    ' value is an Object, so it is converted implicitly to each field's type, and
                    ' a value that cannot convert throws at this assignment.
                    background_work_data_pump_read_light_curtain.curtain_running = value
                Case backgroundworker_varables_types_for_light_curtain.shut_down
                    background_work_data_pump_read_light_curtain.shut_down = value
                Case backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms
                    background_work_data_pump_read_light_curtain.pause_for_rs485_comms = value
                Case backgroundworker_varables_types_for_light_curtain.first_run
                    background_work_data_pump_read_light_curtain.first_scan = value
                Case backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms_accepted
                    background_work_data_pump_read_light_curtain.pause_for_rs485_comms_accepted = value
                Case backgroundworker_varables_types_for_light_curtain.shut_down_error_code
                    background_work_data_pump_read_light_curtain.shut_down_error_code = value
                Case backgroundworker_varables_types_for_light_curtain.beam_scan_mode
                    ' The byte value is matched against scan_type and mapped onto the class's own
                    ' scan_type. A value matching neither leaves the mode unchanged.
                    If CByte(value) = scan_type.parralel Then background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.parralel
                    If CByte(value) = scan_type.cross_beam Then background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.cross_beam
            End Select
        End SyncLock
    End Sub

#End Region

End Class
