Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Outcome of one RS485 send and receive. RX_buffer_upper_index is the last index of RX_buffer_bytes (0 when
    ''' nothing came back); RX_read_time_in_milliseconds is kept as the text it is given.
    ''' </summary>
    Public Class RS485_SendReceiveResult
        Public RX_buffer_bytes() As Byte
        Public RX_buffer_upper_index As Integer
        Public TX_failure As Boolean
        Public RX_time_out As Boolean
        Public exit_due_to_general_error As Boolean
        Public RX_data_received_full_length As Boolean
        Public RX_read_time_in_milliseconds As String
        ''' <summary>n is the upper index of the receive buffer.</summary>
        Public Sub New(ByVal n As Integer)
            ReDim RX_buffer_bytes(n)
        End Sub
    End Class

    ''' <summary>The three kinds of beam that the plot colours.</summary>
    Public Enum beam_type
        Beams_made
        beams_broken
        Beams_blanked
    End Enum

    ''' <summary>The colours offered for the plot (return_colours_value gives the Color).</summary>
    Public Enum display_colours
        Red
        Orange
        Yellow
        Green
        Blue
        Black
        Brown
    End Enum

    ' Delegates for Invoke/BeginInvoke from other threads; each matches the method it is made from.
    Private Delegate Sub AccessFormMarshalDelegate(action As String, formText As String, textColor As System.Drawing.Color)
    Private Delegate Sub RX_buffer_MarshalDelegate(TX_RX_results As RS485_SendReceiveResult)
    Private Delegate Sub close_comm_port_no_warning_message_MarshalDelegate()
    Private Delegate Sub draw_data_plot_buffer_Parrel_scan_MarshalDelegate(plot_data As util_Modbus_read_data_structure)
    Private Delegate Sub draw_data_plot_buffer_cross_scan_MarshalDelegate(plot_data As cross_beam_data_class.cross_beam_data_struc)
    Private Delegate Sub blanking_data_MarshalDelegate(blanking_data As util_Modbus_read_data_structure)
    Private Delegate Sub RX_rail_status_buffer_MarshalDelegate(Output_status As util_Modbus_read_data_structure)
    Private Delegate Sub Zalbefen_hash_id_MarshalDelegate(Zalbefen_hash_id As util_Modbus_read_data_structure)
    Private Delegate Sub RS485_addresss_registers_MarshalDelegate(RS485_addresss_registers As util_Modbus_read_data_structure)
    Private Delegate Sub light_curtain_settings_MarshalDelegate(light_curtain_settings As util_Modbus_read_data_structure, graphic_debug_op As Boolean)
    Private Delegate Sub cycle_time_measurment_read_back_value_MarshalDelegate(value As Integer)
    Private Delegate Sub pause_modbus_rs485_comms_in_backaground_process_accepted_MarshalDelegate(pause_yes As Boolean)
    Private Delegate Sub Analogue_output_read_back_value_MarshalDelegate(value As Integer)
    Private Delegate Sub Number_of_Physical_straight_beams_in_system_MarshalDelegate(value As Integer)
    Private Delegate Sub TX_RX_comms_time_out_delegate()
    Private Delegate Sub Display_update_delegate()
    Private Delegate Sub TABControlMainFormtabmenuDelegate()
    Private Delegate Sub debug_text_MarshalDelegate(Text As String)
    Private Delegate Sub set_debug_output_callback(color As System.Drawing.Color, text As String)
    Private Delegate Sub set_debug_output_forced_callback(color As System.Drawing.Color, text As String)
    Private Delegate Sub report_modbuss_error_callback(color As System.Drawing.Color, text As String)
    Private Delegate Function get_variable_from_another_thread_callback(variable As Object) As Object

End Class
