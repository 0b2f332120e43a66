Partial Public Class Mainform
    Inherits Form



#Region "Commands to write back to the curtain"
    ' Top level functions to write a command change is to call the modbus - update function and this takes care of running the 
    ' foreground or background depending on the need to pause or do otherwise.
    ' again we want as many functions as possible to be thread safe and not effected by the GUI.
    'http://www.bestprog.net/en/2020/02/11/vb-net-class-multithreaded-programming-task-library-task-class-examples/
    'option 1  CURTAIN SETTING - by 88 bytes with all light curtain settings . The designistaion given in the test is CURTAIN SETTING.
    'option 2 SETTING UP A NEW CURTAIN BLANKING ZONE by 243 bytes of data to the modbus table to re-configure the bean blanking . This is more complex
    ' but does use the 243 bytes of table space that we used to compress (in a complex way) the beam blanking settings.
    'Slected the user needs to be able to select a range of small numbers of beams to be  blanked and use this for : muting , masking, and detection zones.
    '------------------------------------------------------------------------------------------------------
    ' Calling these funtions within the 'foreground' work order can cause problems. This is called from within the background worker and we run into 
    ' problems about throughput and time of execution.
    ' rules are the call the function in a the foreground and just write the setting to the modbus directly.
    ' but if we do this then the motor polling needs to be suspend in the backgound and this is controlled by a flag.
    '-----------------------------------------------------------------------------------------------------


    ' Curtain setting all 88 bytes 30 words - background processing matter this on needs to be run in the foreground or the backgound
    ' general update function - on need for the backgound to restart this ieth others do it by themselvs
    Private Sub update_general_settings_not_supported(ByVal change_ref As String, ByVal value As UInt16)
        ' MsgBox is modal and blocks the calling thread until the user closes it. Str puts a
        ' leading space before a non-negative number.
        Dim message_str As String = ""
        message_str = message_str + vbLf + " The function 'modbus_update_general_settings' does not support " & vbLf
        message_str = message_str + vbLf + " setting of : " & change_ref & vbLf
        message_str = message_str + vbLf + " with the value of : " & Str(value) & vbLf
        Trace.WriteLine(message_str)
        MsgBox(message_str)
    End Sub

#Region "Single Bit Functions"

    ' This is the bit by bit set and clear bit function. This works on the 'All light curtail settings' and therefore needs to be blocked by the main thread/form for interactions with the modbus.
    Private Function general_settings_with_bit_value(ByVal light_curtain_settings_to_update As util_Modbus_read_data_structure, ByVal function_to_update As util_bit_setting_description, ByVal new_bit_value As Boolean) As UInt64
        Dim general_settings As UInt64 = 0
        Dim byte_index_from_settings_base_address = light_curtain_settings_processed.general_settings.byte_index_from_settings_base_address
        Dim Bit_trace As Boolean = False
        Dim trace_str As String = ""

        ' Define my general settings bit value as a UINT64 
        '------------------------------------------------

        general_settings = CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 0) * (256 ^ 7))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 1) * (256 ^ 6))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 2) * (256 ^ 5))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 3) * (256 ^ 4))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 4) * (256 ^ 3))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 5) * (256 ^ 2))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 6) * (256 ^ 1))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 7))

        '  Commet Blocks : The necessary inverse of the bit set / clear requirement
        '--------------------------------------------------------------------------
        If Bit_trace Then
            If new_bit_value Then
                trace_str = trace_str + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                trace_str = trace_str + "  Set Bit no : " + Str(CInt(function_to_update)) + " Set to 1 : Bit description > " + function_to_update.ToString
                trace_str = trace_str + vbLf + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
            Else
                trace_str = trace_str + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                trace_str = trace_str + "  Set Bit no : " + Str(CInt(function_to_update)) + " Set to 0 : Bit description > " + function_to_update.ToString
                trace_str = trace_str + vbLf + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
            End If
            Trace.WriteLine(trace_str)
        End If

        ' main logic
        '-------------
        If new_bit_value Then
            ' This only computes the new 64-bit value from the passed buffer. Nothing is sent to
            ' the curtain, and the buffer's data_array is left unchanged.
            general_settings = String_functions.SetBit_bit_in_UInt64(general_settings, CByte(function_to_update))

        Else
            general_settings = String_functions.Clear_bit_in_UINT64(general_settings, CByte(function_to_update))
        End If

        ' finished 
        '----------
        Application.DoEvents()
        Application.DoEvents()
        Return general_settings

    End Function

    ' Builds the full 88 byte or 21 UInt32 word low level data table and 
    ' write to the Curtain
    Private Sub direct_write_multiple_bit_settings(ByVal light_curtain_settings_to_update As util_Modbus_read_data_structure, ByVal functions_to_update() As multiple_bit_setting_to_update_structure)
        Dim general_settings As UInt64 = 0
        Dim byte_index_from_settings_base_address = light_curtain_settings_processed.general_settings.byte_index_from_settings_base_address
        Dim Bit_trace As Boolean = False
        Dim trace_str As String = ""
        Dim i As Integer = 0
        Dim Max_bit_setting As Integer = functions_to_update.Length - 1
        ' Define my general settings bit value as a UINT64 
        '------------------------------------------------

        general_settings = CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 0) * (256 ^ 7))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 1) * (256 ^ 6))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 2) * (256 ^ 5))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 3) * (256 ^ 4))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 4) * (256 ^ 3))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 5) * (256 ^ 2))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 6) * (256 ^ 1))
        general_settings = general_settings + CULng(light_curtain_settings_to_update.data_array(byte_index_from_settings_base_address + 7))

        ' The running state is read once, before any bits change. It decides whether the write
        ' pauses the background poller and re-reads afterwards.
        Dim Curtain_might_be_running As Boolean = False
        Curtain_might_be_running = read_forground_work_data_pump_read_light_curtain.curtain_running

        ' An empty array skips the loop, but the unchanged settings are still written back.
        ' No_action entries leave the value alone. If one bit appears twice, the later entry wins.
        For i = 0 To Max_bit_setting
            '  Commet Blocks : The necessary inverse of the bit set / clear requirement
            '--------------------------------------------------------------------------
            If Bit_trace Then
                If functions_to_update(i).new_bit_value Then
                    trace_str = trace_str + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                    trace_str = trace_str + "M Write (" + Str(i) + ")  Set Bit no : " + Str(CInt(functions_to_update(i).function_to_update)) + " Set to 1 : Bit description > " + functions_to_update(i).function_to_update.ToString
                    trace_str = trace_str + vbLf + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                Else
                    trace_str = trace_str + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                    trace_str = trace_str + "M Write (" + Str(i) + ")  Set Bit no : " + Str(CInt(functions_to_update(i).function_to_update)) + " Set to 0 : Bit description > " + functions_to_update(i).function_to_update.ToString
                    trace_str = trace_str + vbLf + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbLf
                End If
                Trace.WriteLine(trace_str)
            End If
            ' main logic
            '-------------
            If functions_to_update(i).function_to_update = util_bit_setting_description.No_action Then
                '  nothing needs to be done here
            Else
                If functions_to_update(i).new_bit_value Then
                    ' The enum's numeric value is used as the bit number. CByte throws
                    ' OverflowException for values above 255.
                    general_settings = String_functions.SetBit_bit_in_UInt64(general_settings, CByte(functions_to_update(i).function_to_update))
                Else
                    general_settings = String_functions.Clear_bit_in_UINT64(general_settings, CByte(functions_to_update(i).function_to_update))
                End If

            End If

        Next

        If Curtain_might_be_running Then
            ' The pause flag is raised before the port lock is taken. The write and the re-read
            ' then both happen inside one lock, so no other holder of the same lock can use the
            ' port between them.
            Call write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms, True)
            SyncLock UserPort1.SelectedPort
                ' write_general_settings_to_modbus takes this same lock again. SyncLock is
                ' re-entrant on the same thread, so the nested lock does not block.
                Call write_general_settings_to_modbus(general_settings)
                Call modbus_re_read_settings_after_user_intereaction(rs485_address_as_byte)

            End SyncLock

        Else
            ' When the curtain is not running, the write goes out without a pause and the settings
            ' are not read back.
            Call write_general_settings_to_modbus(general_settings)

        End If


        ' finished 
        '----------
        Application.DoEvents()
        ' DoEvents runs queued UI messages, including user clicks, before this method returns. A
        ' handler that starts another write can therefore run at this point.
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
    End Sub

    ' General settings function - need to pause the rs485 work done in the background work pump read light curtain
    ' Sends a 88 - 30 word command out to the curtain register
    Private Sub write_general_settings_to_modbus(ByVal general_settings_values As UInt64)
        Dim res As modbus_comms_output
        Dim byte_counter As Integer = 0
        Dim op_str As String = ""
        Dim write_bytes_as_string_to_mailform_window_enable As Boolean = False
        Dim register_data_array() As Byte

        ' The bytes are listed from index 7 down to 0. This order must stay the mirror of the
        ' big-endian read, where the first table byte is the most significant.
        register_data_array = {String_functions.Select_byte_from_UInt64(general_settings_values, 7), _
                               String_functions.Select_byte_from_UInt64(general_settings_values, 6), _
                               String_functions.Select_byte_from_UInt64(general_settings_values, 5), _
                               String_functions.Select_byte_from_UInt64(general_settings_values, 4), _
                               String_functions.Select_byte_from_UInt64(general_settings_values, 3), _
                               String_functions.Select_byte_from_UInt64(general_settings_values, 2), _
                               String_functions.Select_byte_from_UInt64(general_settings_values, 1), _
                               String_functions.Select_byte_from_UInt64(general_settings_values, 0)}

        If write_bytes_as_string_to_mailform_window_enable Then
            op_str = op_str + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" + vbLf
            op_str = op_str + " Light curtain bits settings written to curtain : Table byte address 0x" + String_functions.Hex4digitblock(Hex(light_curtain_settings_processed.general_settings.register_index_from_settings_base_address)) + vbLf + " 2 bytes in hex per line" + vbLf
            op_str = op_str + " Byte count : 0x" + String_functions.Hex_2digit_block(Hex(byte_counter)) + " * "

            For byte_counter = 1 To register_data_array.Length - 1
                op_str = op_str + " : " + String_functions.Hex_2digit_block(Hex(register_data_array(byte_counter)))
            Next byte_counter
            op_str = op_str + vbLf + "+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++" + vbLf
            Trace.WriteLine(op_str)
        End If

        SyncLock UserPort1.SelectedPort

            ' Only the eight setting bytes are written, starting at
            ' Modbus_table_address_for_curtain_settings_bits. The count 8 matches the array
            ' length, just as the single-register write passes 2 for two bytes.
            res = modbus_write(rs485_address_as_byte, modbus_function_type.Write_Holding_16d, Modbus_table_address_for_curtain_settings_bits, 8, register_data_array)

        End SyncLock
    End Sub

    ' Writes one register (two bytes) to the given modbus table address
    Private Sub write_one_register_to_the_modbus(ByVal table_address As UInt16, ByVal high_byte As Byte, ByVal low_byte As Byte)
        Dim res As modbus_comms_output
        Dim write_trace_enabled As Boolean = False

        If write_trace_enabled Then
            Trace.WriteLine("Register writen to modbus : Table Address : 0x" + String_functions.fulltrim(String_functions.Hex_2digit_block(Hex(table_address))) + " Data  : 0x" + String_functions.fulltrim(String_functions.Hex_2digit_block(Hex(high_byte)) + String_functions.Hex_2digit_block(Hex(low_byte))))
        End If

        SyncLock UserPort1.SelectedPort
            ' Modbus sends register data high byte first. The count 2 is the number of bytes in
            ' the array.
            res = modbus_write(rs485_address_as_byte, modbus_function_type.Write_Holding_16d, table_address, 2, {high_byte, low_byte})
        End SyncLock
    End Sub

#End Region

#Region "test and Repair"

    '  Command to DETECT BLANKING SETTING - pause for RS485 then  , 1 functional bits relating to the number of breams to use in the detection zone. 1 bit the detection zone close (when there is small numbers of beams (=<8)in the zone )
    '  Command to MUTING and MASKING beam sequence (max 16 beams) - by e.g 1 bytes of  - (mask and mute sequence start beam) , 1 byte of bean sequence length and 1 function bits to sit muting and masking mode.
    '  Command to SET MUTE mode and MASK mode address and bit location  ,  functional bits are mute and mask in code .
    Private Sub write_blanking_array(ByVal blanking_string As String)
        Dim parsed_blanking As util_Modbus_read_data_structure
        Dim write_trace_enabled As Boolean = False
        ' The byte count follows the number of beams held in the background worker variables. If
        ' that number is stale, the wrong number of bytes is sent.
        Dim byte_count As Integer = util_number_of_bytes_beam_to_read(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain)
        Dim write_array() As Byte = Nothing

        ' convert the string to a low level write array for all beams
        '----------------------------------------------------------------------------------------------
        If String_functions.Does_string_have_illegal_chars(blanking_string) Then
            ' A string with illegal characters stops here, before it is parsed or anything is
            ' sent.
            MsgBox(zalbefen_langauge.comms_text_10a + vbLf + zalbefen_langauge.comms_text_10b)
            Exit Sub
        End If
        parsed_blanking = str_to_blanking_array(blanking_string)
        If Not parsed_blanking.Modbus_read_data_successful Then Exit Sub ' a wrong format (its message shown) is not sent


        ' pull out the first x bytes - where x is the number of bytes used for the assigned number of beams detected by the light curtain.
        ' In the most modern cases (most curtains) this should be 118 - but we need to send less than 243 bytes to get the protocol in  in one na go.
        ReDim write_array(byte_count - 1)

        ' byte_count must not exceed the length of the parsed data_array. A byte_count of 0 leaves
        ' write_array empty. Each byte passes through byte_to_sequential_lookup before it is sent.
        For counter As Integer = 0 To (byte_count - 1)
            write_array(counter) = String_functions.byte_to_sequential_lookup(parsed_blanking.data_array(counter))
        Next counter

        ' write out sequence x byte in to the light curtain - the x is variable and signifint to the complier that hte method is not fixed.
        '----------------------------------------------
        If read_forground_work_data_pump_read_light_curtain.curtain_running Then
            ' The blanking write pauses and locks like the settings write, but it does not read
            ' the curtain back afterwards.
            Call write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.pause_for_rs485_comms, True)
            SyncLock UserPort1.SelectedPort
                Call write_blanking_data_to_modbus(Modbus_table_address_for_start_of_blanking_data, byte_count, write_array)
            End SyncLock
        Else
            Call write_blanking_data_to_modbus(Modbus_table_address_for_start_of_blanking_data, byte_count, write_array)

        End If
    End Sub

    'sends blanking sequences to the modbus
    Private Sub write_blanking_data_to_modbus(ByVal Modbus_table_address As UInt16, ByVal number_of_bytes As UInt16, ByVal blanking_data() As Byte)
        Dim res As modbus_comms_output
        Dim byte_counter As Integer = 0
        Dim bean_counter As Integer = 0

        ' The limit is strict. At most 242 bytes go out in one write; 243 or more shows a message
        ' and sends nothing.
        If number_of_bytes < 243 Then
            SyncLock UserPort1.SelectedPort
                res = modbus_write(rs485_address_as_byte, modbus_function_type.Write_Holding_16d, Modbus_table_address, number_of_bytes, blanking_data)
            End SyncLock

        Else
            MsgBox(zalbefen_langauge.comms_text_11)
        End If

    End Sub

#End Region

#End Region

#Region "Curtain Settings Array Stuff "
    'This function provides the print information to debug and control

    ' Light curtain settings processing
    '   this is the principal control variables that defines the real time behaviour of the light curtain
    '       -  Settings address table : register or bit index , register, data type, data format.

    ' Other control parameters stored in the settings file are:
    '       Light curtain settings table : These include Beam Blanking, Mute and Mask settings. These not directly configurable and have specific functions around them
    '       Mode : This is not directly configurable in any circumstnace this is only changed by
    '              user interaction with control panel and functions.
    '       Scan Speed : This has a function associated with it and is not directly configurable
    '       Light curtain settings table : These include all the bit based setting like knanc, auto lock detected object, out put mode what to do when a force close blanking sequence is detected.
    '------------------------------------------------------------------------------------------

    Public Sub light_curtain_settings_buffer_update_debug_output(ByVal light_curtain_settings As util_Modbus_read_data_structure)

        ' opens the results debug template
        Debug_results_form.Show()

        Dim byte_counter As Integer = 0
        Dim op_str As String = vbLf + "light_curtain_settings_buffer_update_debug_output" + vbLf + " RS485 address : 2 bytes in hex per line" + vbLf + vbLf

        '      Line 1 : comes each rs485 address 
        '      Line 2-n The rest of the array apart from byte 0  which is the RS485 address
        '------------------------------------------------------------------------------------
        op_str = op_str + " Byte count : 0x" + String_functions.Hex_2digit_block(Hex(byte_counter)) + " * "
        ' output byte 1 to byte 0 on the first loop
        For byte_counter = 0 To light_curtain_settings.data_array.Length - 2
            ' A new line starts before every even byte from byte 2 on. Bytes 0 and 1 share the
            ' first line, then 2 and 3, and so on. The check byte_counter > 1 stops a break before
            ' byte 0.
            If ((byte_counter Mod 2) = 0) And (byte_counter > 1) Then
                op_str = op_str + vbLf
                op_str = op_str + " Byte count : 0x" + String_functions.Hex_2digit_block(Hex(byte_counter)) + " * "
            End If
            op_str = op_str + " : " + String_functions.Hex_2digit_block(Hex(light_curtain_settings.data_array(byte_counter)))
        Next byte_counter

        debug_output_pushed(Color.Brown, op_str)

    End Sub


    ''' <summary>
    ''' Clear followed by AppendText replaces the whole text rather than adding to it. RTB_blanking
    ''' is a Windows Forms control, so it must be used on the thread that created it.
    ''' </summary>
    Public Sub light_curtain_blanking_settings_buffer_update(ByVal light_curtain_settings As util_Modbus_read_data_structure)
        '  clears the rich text box window in ready to recieve new data
        RTB_blanking.Clear()
        ' put the string into the window
        RTB_blanking.AppendText(blanking_array_to_str(light_curtain_settings))

    End Sub


    Public Sub light_curtain_settings_buffer_update(ByVal light_curtain_settings As util_Modbus_read_data_structure, ByVal light_curtain_settings_prev As util_Modbus_read_data_structure, ByVal first_run As Boolean, ByVal graphic_debug_op As Boolean)
        ' read in the buffer search into the processing logic and identify what needs to be updated in what way for the UI 
        ' Control information  : What change will not be reflected in the Widnows application and what change can be reflected in the user window
        '
        ' Reg address  - 0d(dec)
        ' Number of byte - 0d b(dec)
        '------------------------------------------------------------------------------------------------------------------------------

        'Attempt 1 : This was working through a branch of the curtain settings file for each event of 
        ' each of the event states : bit update, bit count update, register address update with a specfi value, register address increment or increase with specific required start value.
        ' this proved difficult as the update function for the whole sequence needs to be in order 46.33306571669  - so there are complex non linear interactions
        ' which makes single steap functions problematic.  - Not working
        ' Develope an alternaitve linear approach of working thourh the array


        Dim run_number As Integer = 0
        Dim address_profile As util_light_curtain_settings_array_data_structure
        Dim trace_index_address_enable As Boolean = False

        ' The loop handles exactly 52 entries, index 0 to 51, in table order.
        ' light_curtain_settings_array_data must hold at least 52 entries, and Do...Loop Until
        ' runs the body before the test.
        Do
            ' clear how data is stored and processed
            address_profile.address = light_curtain_settings_array_data(run_number).address
            address_profile.number_of_bytes = light_curtain_settings_array_data(run_number).number_of_bytes
            address_profile.update_case_number = light_curtain_settings_array_data(run_number).update_case_number
            address_profile.fromFirmwareVersionNumber = light_curtain_settings_array_data(run_number).fromFirmwareVersionNumber

            ' trace processing used in the development of the background workers.
            '---------------------------------------------------------------------
            If trace_index_address_enable = True Then
                Trace.WriteLine("index : " + Str(run_number) + " address : " + Str(address_profile.address) + " Num bytes : " + Str(address_profile.number_of_bytes) + " case number : " + address_profile.update_case_number.ToString)
            End If

            ' Or evaluates both sides, so item_requires_update runs even when first_run is set.
            ' With first_run set, every one of the 52 entries goes to case_selection_for_update,
            ' including entries the firmware filter would skip.
            If item_requires_update(address_profile, light_curtain_settings, light_curtain_settings_prev) Or (first_run) Then
                '--------------------
                If trace_index_address_enable = True Then
                    Dim trace_lin_count As Integer = 0
                    For trace_lin_count = 1 To 80
                        Trace.WriteLine("")
                    Next trace_lin_count

                    Trace.WriteLine("index : " + Str(run_number) + " address : " + Str(address_profile.address) + " Num bytes : " + Str(address_profile.number_of_bytes) + " case number : " + address_profile.update_case_number.ToString)
                End If
                Call case_selection_for_update(address_profile, light_curtain_settings, light_curtain_settings_prev, False, graphic_debug_op)
                '--------------------

            End If
            run_number = run_number + 1

        Loop Until run_number = 52

    End Sub

    Private Function item_requires_update(ByVal case_details As util_light_curtain_settings_array_data_structure, ByVal current_setting As util_Modbus_read_data_structure, ByVal previous_settings As util_Modbus_read_data_structure) As Boolean
        Dim result As Boolean = False
        Dim byte_counter As Integer = 0
        Dim trace_enable As Boolean = False
        Dim debug_string As String = ""

        ' curtain version number filter
        '-----------------------------------
        If light_curtain_firmwareVersionNumber < case_details.fromFirmwareVersionNumber Then
            Exit Function

        End If
        If trace_enable = True Then
            debug_string = vbLf + " Check : item_requires_update : Update present Y/N " + " . " + "Start Address : 0d" + String_functions.fulltrim(Str(case_details.address)) + " End Address : 0d" + Str(case_details.address + (case_details.number_of_bytes - 1)) + "  ** Case type : " + case_details.update_case_number.ToString + vbLf
            debug_string = debug_string + "check : bytes * "
        End If

        ' This checks bytes address through address + number_of_bytes - 1. Example: address 10
        ' with 4 bytes checks 10 to 13. If number_of_bytes is 0 the loop does not run and the
        ' result is False.
        For byte_counter = case_details.address To case_details.address + (case_details.number_of_bytes - 1)

            ' Both buffers must cover the whole range. The loop does not stop at the first
            ' difference, so the trace can list every byte.
            If (current_setting.data_array(byte_counter) <> previous_settings.data_array(byte_counter)) Then
                If trace_enable Then
                    debug_string = debug_string + String_functions.Hex_2digit_block(Hex(current_setting.data_array(byte_counter))) + " <~~> " + String_functions.Hex_2digit_block(Hex(previous_settings.data_array(byte_counter))) + " ||"
                End If
                result = True
            Else


                If trace_enable Then
                    debug_string = debug_string + String_functions.Hex_2digit_block(Hex(current_setting.data_array(byte_counter))) + " ! " + String_functions.Hex_2digit_block(Hex(previous_settings.data_array(byte_counter))) + " ||"
                End If
            End If
        Next byte_counter

        If trace_enable And result Then
            Trace.WriteLine(debug_string)
        End If

        Return result

    End Function

    Private Function util_get_settings_bits(ByVal current_setting As util_Modbus_read_data_structure) As UInt64
        ' The eight setting bytes begin at this index in data_array, so the buffer must hold at
        ' least start + 8 bytes.
        Dim start_byte_index As Integer = CInt(light_curtain_settings_processed.general_settings.byte_index_from_settings_base_address)
        Dim byte_counter As Integer = 0
        Dim byte_counter_in_uint64_read As Integer = 0
        ' An upper bound of 8 gives nine elements. Only elements 0 to 7 are filled and decoded.
        Dim settings_bytes(8) As Byte
        Dim trace_enable = False
        Dim trace_str As String = ""

        For byte_counter = start_byte_index To start_byte_index + 7
            settings_bytes(byte_counter_in_uint64_read) = current_setting.data_array(byte_counter)
            If trace_enable Then
                trace_str = trace_str + " " + String_functions.fulltrim(String_functions.Hex_2digit_block(Hex(settings_bytes(byte_counter_in_uint64_read))))
            End If

            byte_counter_in_uint64_read = byte_counter_in_uint64_read + 1

        Next byte_counter

        Dim settings_word As New UInt64
        settings_word = 0

        ' The decode is big-endian and exact, as in the write path. Example: bytes 00 00 00 00 00
        ' 00 01 2C give 300.
        settings_word = CULng(settings_bytes(0) * (256 ^ 7))
        settings_word = settings_word + CULng(settings_bytes(1) * (256 ^ 6))
        settings_word = settings_word + CULng(settings_bytes(2) * (256 ^ 5))
        settings_word = settings_word + CULng(settings_bytes(3) * (256 ^ 4))
        settings_word = settings_word + CULng(settings_bytes(4) * (256 ^ 3))
        settings_word = settings_word + CULng(settings_bytes(5) * (256 ^ 2))
        settings_word = settings_word + CULng(settings_bytes(6) * (256 ^ 1))
        settings_word = settings_word + CULng(settings_bytes(7))

        Return settings_word

    End Function


#End Region

End Class
