''' <summary>
''' The general set-up page (gain and hysteresis bars, minimum coherent area size, blanking, save to
''' EEPROM), the settings and blanking buttons of the debug page and the plot's zoom, position and
''' clear controls. Every write goes through modbus_update_general_settings or write_blanking_array,
''' and the page shows what is read back. Nothing is written while the program itself sets these
''' controls from a read-back (general_setup_button_pressed_update_in_progress).
''' </summary>
Partial Public Class Mainform

#Region "Gain and hysteresis"

    ''' <summary>A bar moved by the user writes its byte: manual gain, auto gain or hysteresis level.</summary>
    Private Sub TBAR_gain_and_hystersis_Scroll(sender As Object, e As EventArgs) Handles TBAR_manual_gain.Scroll, TBAR_auto_gain.Scroll, TBAR_hystersis_level.Scroll
        If general_setup_button_pressed_update_in_progress Then Exit Sub
        Dim setting As util_bit_setting_description = util_bit_setting_description.hystersis_level_changed
        If sender Is TBAR_manual_gain Then setting = util_bit_setting_description.Manual_gain_level_changed
        If sender Is TBAR_auto_gain Then setting = util_bit_setting_description.Automatic_gain_level_changed
        modbus_update_general_settings(setting, CUShort(DirectCast(sender, TrackBar).Value))
    End Sub

    ' The mode pairs and hole detection write their settings bit as the output pairs do (once per
    ' change, nothing while the program sets them from a read-back).
    Private Sub RB_light_mode_CheckedChanged(sender As Object, e As EventArgs) Handles RB_light_mode.CheckedChanged, RB_dark_mode.CheckedChanged
        output_radio_pair_changed(sender, RB_light_mode, util_bit_setting_description.Dark_mode_or_light_mode)
    End Sub

    Private Sub RB_auto_gain_CheckedChanged(sender As Object, e As EventArgs) Handles RB_auto_gain.CheckedChanged, RB_manual_gain.CheckedChanged
        output_radio_pair_changed(sender, RB_auto_gain, util_bit_setting_description.Gain_mode_or_Auto_gain)
    End Sub

    ''' <summary>The scan type pair: 1 parallel, 2 cross scan, written once per change by the user.</summary>
    Private Sub RB_par_scan_CheckedChanged(sender As Object, e As EventArgs) Handles RB_par_scan.CheckedChanged, RB_cross_scan.CheckedChanged
        If general_setup_button_pressed_update_in_progress OrElse Not DirectCast(sender, RadioButton).Checked Then Exit Sub
        modbus_update_general_settings(util_bit_setting_description.Beam_scanning_type_changed, If(sender Is RB_par_scan, 1US, 2US))
    End Sub

    ''' <summary>A check box of a settings bit, ticked by the user: writes the bit (the read-back shows it).</summary>
    Private Sub setting_box_changed(box As CheckBox, bit As util_bit_setting_description)
        If general_setup_button_pressed_update_in_progress Then Exit Sub
        modbus_update_general_settings(bit, If(box.Checked, 1US, 0US))
    End Sub

    Private Sub CB_Hole_detect_CheckedChanged(sender As Object, e As EventArgs) Handles CB_Hole_detect.CheckedChanged
        setting_box_changed(CB_Hole_detect, util_bit_setting_description.Hole_detection__Invert_beam_data)
    End Sub

    ''' <summary>The inversed plot is kept in the curtain; its read-back turns the plot (general_bit_setting_update).</summary>
    Private Sub CB_display_inverse_CheckedChanged(sender As Object, e As EventArgs) Handles CB_display_inverse.CheckedChanged
        setting_box_changed(CB_display_inverse, util_bit_setting_description.Inversed_display_format)
    End Sub

#End Region

#Region "Minimum coherent area size"

    ''' <summary>
    ''' Asks the curtain to measure its minimum coherent area size; every setting is then shown again
    ''' from the read-back, TB_MSCA with the size the curtain holds.
    ''' </summary>
    Private Sub BTN_read_MSCA_Click(sender As Object, e As EventArgs) Handles BTN_read_MSCA.Click
        initialise_light_curtain_settings_registers_previous_read(settings_offset_index_from_base_address_in_bytes)
        modbus_update_general_settings(util_bit_setting_description.Measure_size_of_minimnum_coherent_detection_area_in_beam_count, 1)
    End Sub

    ''' <summary>Writes TB_MSCA, a beam count from 0 to the curtain's number of beams.</summary>
    Private Sub BTN_MSCA_WRT_Click(sender As Object, e As EventArgs) Handles BTN_MSCA_WRT.Click
        Dim value As UInt16
        If Not UInt16.TryParse(TB_MSCA.Text.Trim, value) OrElse value > background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain Then
            update_general_settings_not_supported("util_bit_setting_description.Minimum_Coherent_area_size : " & TB_MSCA.Text, value)
            Exit Sub
        End If
        modbus_update_general_settings(util_bit_setting_description.Minimum_Coherent_area_size, value)
    End Sub

#End Region

#Region "Blanking"

    ''' <summary>
    ''' Reads the curtain's blanking (and the settings with it) and shows it in RTB_blanking, also
    ''' when it has not changed since the last read.
    ''' </summary>
    Private Sub BTN_read_blanking_DT_Click(sender As Object, e As EventArgs) Handles BTN_read_blanking_DT.Click
        re_read_settings_after_blanking_update_process(rs485_address_as_byte, 0)
        light_curtain_blanking_settings_buffer_update(light_curtain_blanking_registers)
    End Sub

    ''' <summary>
    ''' Writes the blanking text of RTB_blanking (general page and debug page buttons); after the
    ''' curtain has stored it, the blanking is read back and the plot redraws the blanked beams.
    ''' </summary>
    Private Sub BTN_write_blanking_DT_Click(sender As Object, e As EventArgs) Handles BTN_write_blanking_DT.Click, BTN_wrt_blank_DT.Click
        write_blanking_array(RTB_blanking.Text)
        re_read_settings_after_blanking_update_process(rs485_address_as_byte, 600)
    End Sub

#End Region

#Region "Save to EEPROM and settings reads"

    ''' <summary>The user's choice sets the Dont_save_to_eeprom bit in the sense of this curtain's firmware.</summary>
    Private Sub CB_Save_to_EEPROM_CheckedChanged(sender As Object, e As EventArgs) Handles CB_Save_to_EEPROM.CheckedChanged
        If general_setup_button_pressed_update_in_progress Then Exit Sub
        modbus_update_general_settings(util_bit_setting_description.Dont_save_to_eeprom, If(CB_Save_to_EEPROM.Checked, 1US, 0US))
    End Sub

    ''' <summary>Reloads every setting into the pages by the fast first-run method.</summary>
    Private Sub BTN_fast_read_settings_Click(sender As Object, e As EventArgs) Handles BTN_fast_read_settings.Click
        write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.first_run, True)
        first_run_scan_complete = False
        SyncLock UserPort1.SelectedPort
            modbus_re_read_settings_after_user_intereaction(rs485_address_as_byte)
        End SyncLock
    End Sub

    ''' <summary>Reloads every setting into the pages as after the start-up read (no previous read to compare with).</summary>
    Private Sub BTn_read_start_up_settings_Click(sender As Object, e As EventArgs) Handles BTn_read_start_up_settings.Click
        initialise_light_curtain_settings_registers_previous_read(settings_offset_index_from_base_address_in_bytes)
        SyncLock UserPort1.SelectedPort
            modbus_re_read_settings_after_user_intereaction(rs485_address_as_byte)
        End SyncLock
    End Sub

#End Region

#Region "Plot"

    ''' <summary>
    ''' Zoom (VSB_SIZE: the number of beams shown) and position (VSB_Position: the beam in the middle
    ''' of the view) set the beams the plot shows; the next pass redraws.
    ''' </summary>
    Private Sub VSB_SIZE_Position_Scroll(sender As Object, e As ScrollEventArgs) Handles VSB_SIZE.Scroll, VSB_Position.Scroll
        Dim number_of_beams As Integer
        SyncLock graphic_settings
            number_of_beams = graphic_settings.number_of_beams
        End SyncLock
        Dim shown As Integer = Math.Min(If(sender Is VSB_SIZE, e.NewValue, VSB_SIZE.Value), number_of_beams)
        Dim first_beam As Integer = Math.Max(0, Math.Min(If(sender Is VSB_Position, e.NewValue, VSB_Position.Value) - shown \ 2, number_of_beams - shown))
        SyncLock graphic_settings
            graphic_settings.min_display_value = first_beam
            graphic_settings.max_display_value = first_beam + shown
        End SyncLock
        LB_minv.Text = Str(first_beam + 1)
        LB_maxv.Text = Str(first_beam + shown)
        display_inverse(display_size.display_inversed)
    End Sub

    Private Sub BTN_clr_disp_Click(sender As Object, e As EventArgs) Handles BTN_clr_disp.Click
        draw_data_plot_clean()
    End Sub

#End Region

End Class
