''' <summary>
''' The analogue output and the four digital outputs: the forced analogue value, the analogue
''' output's enable pair, forced box and lists, each output's mode lists and enable and forced
''' high/low radio pairs, the value, speed limit and delay boxes, and the output status write and
''' read of the debug page.
''' </summary>
Partial Public Class Mainform

#Region "Analogue output"

    ''' <summary>Writes TB_analog_op_level (0 - 65535) to the forced analogue value register.</summary>
    Private Sub BTN_wrt_analogue_op_val_Click(sender As Object, e As EventArgs) Handles BTN_wrt_analogue_op_val.Click
        Dim value As Integer
        If Not Integer.TryParse(TB_analog_op_level.Text, value) OrElse value < 0 OrElse value > UInt16.MaxValue Then
            MsgBox(LB_AN_3.Text & " : " & LB_AN_4.Text & " " & LB_AN_5.Text)
            Exit Sub
        End If
        modbus_update_general_settings(util_bit_setting_description.Analogue_output_forced_value, CUShort(value))
    End Sub

    Private Sub RB_AN_op_yes_CheckedChanged(sender As Object, e As EventArgs) Handles RB_AN_op_yes.CheckedChanged, RB_AN_op_no.CheckedChanged
        output_radio_pair_changed(sender, RB_AN_op_yes, util_bit_setting_description.Analogue_output_enabled)
    End Sub

    Private Sub CB_AN_OP_Debug_EN_CheckedChanged(sender As Object, e As EventArgs) Handles CB_AN_OP_Debug_EN.CheckedChanged
        setting_box_changed(CB_AN_OP_Debug_EN, util_bit_setting_description.Analogue_output_forced_to_a_set_value)
    End Sub

    ' The lists write what the user chose (SelectionChangeCommitted), not what the program sets.
    ''' <summary>Voltage (index 0) or current (index 1) mode of the analogue output.</summary>
    Private Sub CB_AN_VI_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CB_AN_VI.SelectionChangeCommitted
        modbus_update_general_settings(util_bit_setting_description.Analogue_output_voltage_mode_0_or_current_mode_1, CUShort(CB_AN_VI.SelectedIndex))
    End Sub

    ''' <summary>The analogue output's function: the high list in the high byte, the low list in the low byte.</summary>
    Private Sub CBOX_AN_ip_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CBOX_AN_ip_high.SelectionChangeCommitted, CBOX_AN_ip_low.SelectionChangeCommitted
        modbus_update_general_settings(util_bit_setting_description.Analogue_output_mode_value_16_bit, CUShort(Math.Max(0, CBOX_AN_ip_high.SelectedIndex) * 256 + Math.Max(0, CBOX_AN_ip_low.SelectedIndex)))
    End Sub

    Private Sub BTN_wrt_zero_AN_op_Click(sender As Object, e As EventArgs) Handles BTN_wrt_zero_AN_op.Click
        modbus_update_general_settings(util_bit_setting_description.Analogue_output_forced_value, 0)
    End Sub

#End Region

#Region "Digital outputs"

    ''' <summary>An output's mode: its left list (function) in the high byte, its right list in the low byte.</summary>
    Private Sub CBOX_Digital_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CBOX_Digital_1_L.SelectionChangeCommitted, CBOX_Digital_1_R.SelectionChangeCommitted,
            CBOX_Digital_2_L.SelectionChangeCommitted, CBOX_Digital_2_R.SelectionChangeCommitted, CBOX_Digital_3_L.SelectionChangeCommitted, CBOX_Digital_3_R.SelectionChangeCommitted,
            CBOX_Digital_4_L.SelectionChangeCommitted, CBOX_Digital_4_R.SelectionChangeCommitted
        Dim lists(,) As ComboBox = {{CBOX_Digital_1_L, CBOX_Digital_1_R}, {CBOX_Digital_2_L, CBOX_Digital_2_R}, {CBOX_Digital_3_L, CBOX_Digital_3_R}, {CBOX_Digital_4_L, CBOX_Digital_4_R}}
        Dim modes() As util_bit_setting_description = {util_bit_setting_description.Digital_op_ch_1_Mode, util_bit_setting_description.Digital_op_ch_2_Mode, util_bit_setting_description.Digital_op_ch_3_Mode, util_bit_setting_description.Digital_op_ch_4_Mode}
        For channel As Integer = 0 To 3
            If sender Is lists(channel, 0) Or sender Is lists(channel, 1) Then
                modbus_update_general_settings(modes(channel), CUShort(Math.Max(0, lists(channel, 0).SelectedIndex) * 256 + Math.Max(0, lists(channel, 1).SelectedIndex)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' One radio pair of an output: the button that became checked writes the pair's bit (set when
    ''' on_button is the checked one). The button that lost its check, and the program setting the
    ''' buttons from a settings read-back, write nothing.
    ''' </summary>
    Private Sub output_radio_pair_changed(sender As Object, on_button As RadioButton, bit As util_bit_setting_description)
        If general_setup_button_pressed_update_in_progress OrElse Not DirectCast(sender, RadioButton).Checked Then Exit Sub
        modbus_update_general_settings(bit, If(sender Is on_button, 1US, 0US))
    End Sub

    Private Sub RB_DIG_1_EN_CheckedChanged(sender As Object, e As EventArgs) Handles RB_DIG_1_EN.CheckedChanged, RB_DIG_1_DIS_EN.CheckedChanged
        output_radio_pair_changed(sender, RB_DIG_1_EN, util_bit_setting_description.Output_1_processing_enabled)
    End Sub

    Private Sub RB_DIG_1_OP_F_H_CheckedChanged(sender As Object, e As EventArgs) Handles RB_DIG_1_OP_F_H.CheckedChanged, RB_DIG_1_OP_F_L.CheckedChanged
        output_radio_pair_changed(sender, RB_DIG_1_OP_F_H, util_bit_setting_description.Output_1_forced_high_low)
    End Sub

    Private Sub RB_DIG_2_EN_CheckedChanged(sender As Object, e As EventArgs) Handles RB_DIG_2_EN.CheckedChanged, RB_DIG_2_DIS_EN.CheckedChanged
        output_radio_pair_changed(sender, RB_DIG_2_EN, util_bit_setting_description.Output_2_processing_enabled)
    End Sub

    Private Sub RB_DIG_2_OP_F_H_CheckedChanged(sender As Object, e As EventArgs) Handles RB_DIG_2_OP_F_H.CheckedChanged, RB_DIG_2_OP_F_L.CheckedChanged
        output_radio_pair_changed(sender, RB_DIG_2_OP_F_H, util_bit_setting_description.Output_2_forced_high_low)
    End Sub

    Private Sub RB_DIG_3_EN_CheckedChanged(sender As Object, e As EventArgs) Handles RB_DIG_3_EN.CheckedChanged, RB_DIG_3_DIS_EN.CheckedChanged
        output_radio_pair_changed(sender, RB_DIG_3_EN, util_bit_setting_description.Output_3_processing_enabled)
    End Sub

    Private Sub RB_DIG_3_OP_F_H_CheckedChanged(sender As Object, e As EventArgs) Handles RB_DIG_3_OP_F_H.CheckedChanged, RB_DIG_3_OP_F_L.CheckedChanged
        output_radio_pair_changed(sender, RB_DIG_3_OP_F_H, util_bit_setting_description.Output_3_forced_high_low)
    End Sub

    Private Sub RB_DIG_4_EN_CheckedChanged(sender As Object, e As EventArgs) Handles RB_DIG_4_EN.CheckedChanged, RB_DIG_4_DIS_EN.CheckedChanged
        output_radio_pair_changed(sender, RB_DIG_4_EN, util_bit_setting_description.Output_4_processing_enabled)
    End Sub

    Private Sub RB_DIG_4_OP_F_H_CheckedChanged(sender As Object, e As EventArgs) Handles RB_DIG_4_OP_F_H.CheckedChanged, RB_DIG_4_OP_F_L.CheckedChanged
        output_radio_pair_changed(sender, RB_DIG_4_OP_F_H, util_bit_setting_description.Output_4_forced_high_low)
    End Sub

#End Region

#Region "Value, speed limit and delay boxes"

    ''' <summary>
    ''' Enter in a value, speed limit or delay box of the output pages writes the typed number,
    ''' scaled back as the read-back shows it, through the box's setting. A text that is no number
    ''' or lies outside the setting's range writes nothing and is refused with a message. Either way
    ''' the box then shows the curtain's value again, through the settings read-back of the setting.
    ''' </summary>
    Private Sub TB_output_setting_KeyDown(sender As Object, e As KeyEventArgs) Handles TB_AN_IN_LOW_SPEED_LOW.KeyDown, TB_AN_IN_LOW_SPEED_HIGH.KeyDown,
            TB_AN_IN_HIGH_SPEED_LOW.KeyDown, TB_AN_IN_HIGH_SPEED_HIGH.KeyDown, TB_AN_Running_Average_Value.KeyDown,
            TB_DIG_1_OP_F_Val.KeyDown, TB_DIG_1_OP_F_Val1.KeyDown, TB_DIG_1_OP_F_Val2.KeyDown, TB_DIG_1_On_Delay.KeyDown, TB_DIG_1_Off_Delay.KeyDown,
            TB_DIG_2_OP_F_Val.KeyDown, TB_DIG_2_OP_F_Val1.KeyDown, TB_DIG_2_OP_F_Val2.KeyDown, TB_DIG_2_On_Delay.KeyDown, TB_DIG_2_Off_Delay.KeyDown,
            TB_DIG_3_OP_F_Val.KeyDown, TB_DIG_3_OP_F_Val1.KeyDown, TB_DIG_3_OP_F_Val2.KeyDown, TB_DIG_3_On_Delay.KeyDown, TB_DIG_3_Off_Delay.KeyDown,
            TB_DIG_4_OP_F_Val.KeyDown, TB_DIG_4_OP_F_Val1.KeyDown, TB_DIG_4_OP_F_Val2.KeyDown, TB_DIG_4_On_Delay.KeyDown, TB_DIG_4_Off_Delay.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.SuppressKeyPress = True
        ' box -> setting, scale (hundredths, whole number, tenths) and range of the register value
        Dim table As New Dictionary(Of Object, (setting As util_bit_setting_description, scale As Integer, min As Integer, max As Integer)) From {
            {TB_AN_IN_LOW_SPEED_LOW, (util_bit_setting_description.Analogue_output_control_low_speed_low, 100, Short.MinValue, Short.MaxValue)},
            {TB_AN_IN_LOW_SPEED_HIGH, (util_bit_setting_description.Analogue_output_control_low_speed_high, 100, Short.MinValue, Short.MaxValue)},
            {TB_AN_IN_HIGH_SPEED_LOW, (util_bit_setting_description.Analogue_output_control_high_speed_low, 100, Short.MinValue, Short.MaxValue)},
            {TB_AN_IN_HIGH_SPEED_HIGH, (util_bit_setting_description.Analogue_output_control_high_speed_high, 100, Short.MinValue, Short.MaxValue)},
            {TB_AN_Running_Average_Value, (util_bit_setting_description.Analogue_output_moving_average_timeconst_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_1_OP_F_Val, (util_bit_setting_description.Digital_op_ch_1_mode_value_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_1_OP_F_Val1, (util_bit_setting_description.Digital_op_ch_1_mode_value1_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_1_OP_F_Val2, (util_bit_setting_description.Digital_op_ch_1_mode_value2_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_1_On_Delay, (util_bit_setting_description.Digital_op_ch_1_on_delay_8_bit, 10, 0, Byte.MaxValue)},
            {TB_DIG_1_Off_Delay, (util_bit_setting_description.Digital_op_ch_1_off_delay_8_bit, 10, 0, Byte.MaxValue)},
            {TB_DIG_2_OP_F_Val, (util_bit_setting_description.Digital_op_ch_2_mode_value_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_2_OP_F_Val1, (util_bit_setting_description.Digital_op_ch_2_mode_value1_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_2_OP_F_Val2, (util_bit_setting_description.Digital_op_ch_2_mode_value2_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_2_On_Delay, (util_bit_setting_description.Digital_op_ch_2_on_delay_8_bit, 10, 0, Byte.MaxValue)},
            {TB_DIG_2_Off_Delay, (util_bit_setting_description.Digital_op_ch_2_off_delay_8_bit, 10, 0, Byte.MaxValue)},
            {TB_DIG_3_OP_F_Val, (util_bit_setting_description.Digital_op_ch_3_mode_value_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_3_OP_F_Val1, (util_bit_setting_description.Digital_op_ch_3_mode_value1_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_3_OP_F_Val2, (util_bit_setting_description.Digital_op_ch_3_mode_value2_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_3_On_Delay, (util_bit_setting_description.Digital_op_ch_3_on_delay_8_bit, 10, 0, Byte.MaxValue)},
            {TB_DIG_3_Off_Delay, (util_bit_setting_description.Digital_op_ch_3_off_delay_8_bit, 10, 0, Byte.MaxValue)},
            {TB_DIG_4_OP_F_Val, (util_bit_setting_description.Digital_op_ch_4_mode_value_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_4_OP_F_Val1, (util_bit_setting_description.Digital_op_ch_4_mode_value1_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_4_OP_F_Val2, (util_bit_setting_description.Digital_op_ch_4_mode_value2_16_bit, 1, 0, UShort.MaxValue)},
            {TB_DIG_4_On_Delay, (util_bit_setting_description.Digital_op_ch_4_on_delay_8_bit, 10, 0, Byte.MaxValue)},
            {TB_DIG_4_Off_Delay, (util_bit_setting_description.Digital_op_ch_4_off_delay_8_bit, 10, 0, Byte.MaxValue)}}
        Dim row = table(sender)
        Dim typed As Double
        Dim value As Double = If(Double.TryParse(DirectCast(sender, TextBox).Text, typed), Math.Round(typed * row.scale), Double.NaN)
        If value >= row.min AndAlso value <= row.max Then
            modbus_update_general_settings(row.setting, CUShort(CInt(value) And &HFFFF))
        Else
            MsgBox(LB_AN_4.Text & " (" & row.min / row.scale & " - " & row.max / row.scale & ")")
        End If
        case_selection_for_update(light_curtain_settings_array_data.First(Function(entry) entry.update_case_number = row.setting), light_curtain_settings_registers_read, light_curtain_settings_registers_read, False, False)
    End Sub

#End Region

#Region "Output status (debug page)"

    ''' <summary>
    ''' Sets the outputs as the output pages show them: each output's forced bit (CB_DIG_n_DEBUG_EN)
    ''' and forced high/low bit (RB_DIG_n_OP_F_H) in one write of the general settings word.
    ''' </summary>
    Private Sub BTN_write_output_status_Click(sender As Object, e As EventArgs) Handles BTN_write_output_status.Click
        If light_curtain_settings_registers_read.data_array Is Nothing Then Exit Sub
        Dim forced_boxes() As CheckBox = {CB_DIG_1_DEBUG_EN, CB_DIG_2_DEBUG_EN, CB_DIG_3_DEBUG_EN, CB_DIG_4_DEBUG_EN}
        Dim forced_high_buttons() As RadioButton = {RB_DIG_1_OP_F_H, RB_DIG_2_OP_F_H, RB_DIG_3_OP_F_H, RB_DIG_4_OP_F_H}
        Dim forced_bits() As util_bit_setting_description = {util_bit_setting_description.Output_1_forced, util_bit_setting_description.Output_2_forced, util_bit_setting_description.Output_3_forced, util_bit_setting_description.Output_4_forced}
        Dim high_low_bits() As util_bit_setting_description = {util_bit_setting_description.Output_1_forced_high_low, util_bit_setting_description.Output_2_forced_high_low, util_bit_setting_description.Output_3_forced_high_low, util_bit_setting_description.Output_4_forced_high_low}
        Dim bits(7) As multiple_bit_setting_to_update_structure
        For output As Integer = 0 To 3
            bits(2 * output) = New multiple_bit_setting_to_update_structure With {.function_to_update = forced_bits(output), .new_bit_value = forced_boxes(output).Checked}
            bits(2 * output + 1) = New multiple_bit_setting_to_update_structure With {.function_to_update = high_low_bits(output), .new_bit_value = forced_high_buttons(output).Checked}
        Next
        direct_write_multiple_bit_settings(light_curtain_settings_registers_read, bits)
    End Sub

    ''' <summary>Reads the output status block once and shows it on the I/O lamps.</summary>
    Private Sub BTN_rad_output_status_Click(sender As Object, e As EventArgs) Handles BTN_rad_output_status.Click
        Dim output_status As util_Modbus_read_data_structure
        SyncLock UserPort1.SelectedPort
            output_status = modbus_read_registers(rs485_address_as_byte, Modbus_table_address_for_RX_rail_status, 4)
        End SyncLock
        Output_status_display_update(output_status)
    End Sub

#End Region

End Class
