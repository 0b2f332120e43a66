Imports System.Reflection

''' <summary>
''' The general set-up page (gain and hysteresis bars, minimum coherent area size, blanking, save to
''' EEPROM), the settings reads and blanking write of the debug page and the plot's zoom, position
''' and clear controls, through the controls against the light curtain stand-in.
''' </summary>
Public Class General_setup_Tests

    Private ReadOnly form As GartaLio.Mainform = Main_form()

    ''' <summary>Moves a bar as the user does: the new value, then the bar's Scroll event.</summary>
    Private Sub Move_bar(bar As Control, value As Integer)
        ' OnScroll is protected, so both branches raise the Scroll event by reflection, as a drag
        ' by the user would; a TrackBar gets its new Value first, while a ScrollBar's event
        ' arguments are built while Value still holds the old position (ThumbPosition, old value,
        ' new value), and only then is Value set, so a handler that reads e.NewValue sees the
        ' target.
        On_ui(Sub()
                  If TypeOf bar Is TrackBar Then
                      DirectCast(bar, TrackBar).Value = value
                      ' Assigning TrackBar.Value alone raises ValueChanged but not Scroll, so the
                      ' program's Scroll handler runs only through this call.
                      GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, {EventArgs.Empty})
                  Else
                      Dim scroll_bar As ScrollBar = DirectCast(bar, ScrollBar)
                      ' scroll_bar.Value is read here before it changes, which makes it the
                      ' event's old value; the value passed in becomes NewValue.
                      GetType(ScrollBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, {New ScrollEventArgs(ScrollEventType.ThumbPosition, scroll_bar.Value, value)})
                      scroll_bar.Value = value
                  End If
              End Sub)
    End Sub

    ''' <summary>The beams (from 1) blanked in the device: block 800, the lowest beam of a register in its bit 15.</summary>
    Private Function Device_blanked_beams() As List(Of Integer)
        ' Register 100 gives the beam count, and each register holds 16 beams, so (beams + 15) \
        ' 16 registers are read from block 800: 378 beams give 393 \ 16 = 24 registers.
        Dim beams As Integer = Device_registers(100, 1)(0)
        Dim registers() As UShort = Device_registers(800, (beams + 15) \ 16)
        ' Beam b (from 1) sits in register (b - 1) \ 16 at bit 15 - (b - 1) Mod 16: beam 1 is bit
        ' 15 of register 0, and beam 20 is bit 12 of register 1; the result lists the set beams in
        ' rising order.
        Return Enumerable.Range(1, beams).Where(Function(beam) ((registers((beam - 1) \ 16) >> (15 - (beam - 1) Mod 16)) And 1) = 1).ToList()
    End Function

    ''' <summary>The colour the plot shows at a beam (from 1), on the middle of its line (on the form's thread).</summary>
    Private Function Plot_colour_of_beam(beam As Integer) As Integer
        ' The beams run down the picture, so this follows the plot's own geometry: the length
        ' between the two offsets, divided by the count of shown steps, gives the pixels per beam.
        Dim size = form.display_size
        Dim first As Integer = form.graphic_settings.min_display_value
        ' The step divides by max_display_value - min_display_value - 1, the same spacing the plot
        ' uses between its first and last shown beam.
        Dim step_ As Single = CSng(size.size_x_axis_physical - size.x_axis_offset - size.x_axis_top_offset) / (form.graphic_settings.max_display_value - first - 1)
        ' Beam numbers here count from 1, while min_display_value counts from 0, hence beam - 1 -
        ' first; the offset moves the result past the axis margin.
        Dim y As Single = step_ * (beam - 1 - first) + size.x_axis_offset
        ' When the display is not inversed, the position is measured from the far end of the axis
        ' instead.
        If Not size.display_inversed Then y = size.size_x_axis_physical - y
        ' The sample is taken at half of size_Y_axis, the horizontal middle of the plot, where
        ' each beam line is drawn.
        Return DirectCast(form.PICTBOX_graph_draw_area.Image, Bitmap).GetPixel(size.size_Y_axis \ 2, CInt(y)).ToArgb()
    End Function

    ''' <summary>How many pixels down the middle of the plot have a beam colour (on the form's thread).</summary>
    Private Function Beam_pixels() As Integer
        ' Only the middle column is scanned, and a pixel counts when its colour is one of the
        ' three beam colours, so background and axis pixels are left out; zoom tests compare this
        ' count against the picture's height.
        Dim image As Bitmap = DirectCast(form.PICTBOX_graph_draw_area.Image, Bitmap)
        Dim beam_colours() As Integer = {form.pn_colour_beam_made.ToArgb(), form.pn_colour_beam_blocked.ToArgb(), form.pn_colour_blanked_beams.ToArgb()}
        ' Colours are compared as ARGB integers because Color values with the same components but
        ' other origins (named or not) do not compare equal.
        Return Enumerable.Range(0, image.Height).Count(Function(y) beam_colours.Contains(image.GetPixel(image.Width \ 2, y).ToArgb()))
    End Function

    ''' <summary>
    ''' Each row names a bar, its register, whether its setting is that register's high byte, the
    ''' value moved to, the box that shows the read back and the text expected there; manual and
    ''' auto gain share register 4, high and low byte.
    ''' </summary>
    <Theory>
    <InlineData("TBAR_manual_gain", 4, True, 200, "TB_manual_gain_level", " 78")>
    <InlineData("TBAR_auto_gain", 4, False, 200, "TB_auto_gain_level", " 8.2")>
    <InlineData("TBAR_hystersis_level", 20, True, 200, "TB_hystersis_level", " 27")>
    Public Sub A_gain_or_hysteresis_bar_writes_its_byte_and_the_box_shows_the_read_back(bar As String, register As Integer, high_byte As Boolean, value As Integer, box As String, shown As String)
        Connect()
        ' The whole register is read before the move so the test can check that the byte the bar
        ' does not own survives the write.
        Dim before As Integer = Device_registers(CUShort(register), 1)(0)
        ' For a high-byte setting the low byte is kept, otherwise the high byte: before = &H1234
        ' with high_byte keeps &H34, and moving to 200 must leave &HC834.
        Dim other_byte As Integer = before And If(high_byte, &HFF, &HFF00)
        Move_bar(form.Controls.Find(bar, True)(0), value)
        ' The expected register is the bar's byte put in its place, ORed with the untouched other
        ' byte.
        Assert.Equal(If(high_byte, value << 8, value) Or other_byte, CInt(Device_registers(CUShort(register), 1)(0)))
        Assert.True(Wait_until(Function() form.Controls.Find(box, True)(0).Text = shown))
        ' The bar is moved back to its old byte (before >> 8, or before And &HFF), which writes
        ' the register as it was.
        Move_bar(form.Controls.Find(bar, True)(0), If(high_byte, before >> 8, before And &HFF)) ' back as it was (other tests read the gain of device.txt)
        ' and read back into the settings the next write of the register's other byte starts from
        Assert.True(Wait_until(Function() form.light_curtain_settings_registers_read.data_array(register * 2) * 256 + form.light_curtain_settings_registers_read.data_array(register * 2 + 1) = before))
    End Sub

    <Fact>
    Public Sub The_light_and_dark_mode_pair_and_hole_detection_write_their_settings_bits()
        ' Light and dark mode are a pair of radio buttons on one settings bit, 0: dark clears it
        ' and light sets it.
        Connect()
        On_ui(Sub()
                  Show_page(form.TB_gen_setup)
                  form.RB_dark_mode.PerformClick()
              End Sub)
        Assert.False(Settings_bit(0))
        On_ui(Sub() form.RB_light_mode.PerformClick())
        Assert.True(Settings_bit(0))
        ' The current hole detection bit is kept so the box can be set to the opposite, checked on
        ' the device and then set back.
        Dim hole_detection As Boolean = Settings_bit(1)
        On_ui(Sub() form.CB_Hole_detect.Checked = Not hole_detection)
        Assert.Equal(Not hole_detection, Settings_bit(1))
        On_ui(Sub() form.CB_Hole_detect.Checked = hole_detection)
    End Sub

    <Fact>
    Public Sub The_scan_type_pair_writes_the_scan_type_byte()
        Connect()
        ' Register 20 holds the hysteresis in its high byte and the scan type in its low byte; the
        ' high byte is kept so the test can check that a scan-type write leaves it alone.
        Dim hysteresis As Integer = Device_registers(20, 1)(0) >> 8
        On_ui(Sub()
                  Show_page(form.TB_gen_setup)
                  form.RB_cross_scan.PerformClick()
              End Sub)
        ' Cross scan writes 2 and parallel scan 1 into the low byte: a hysteresis of 27 gives 27 *
        ' 256 + 2 = 6914 after the cross-scan click.
        Assert.Equal(hysteresis * 256 + 2, CInt(Device_registers(20, 1)(0)))
        On_ui(Sub() form.RB_par_scan.PerformClick())
        Assert.Equal(hysteresis * 256 + 1, CInt(Device_registers(20, 1)(0)))
    End Sub

    <Fact>
    Public Sub Inverse_display_is_stored_in_the_curtain_and_its_read_back_turns_the_plot()
        Connect()
        ' The box writes bit 31 to the device at once; display_inversed changes only once the
        ' settings are read back, hence the wait rather than a direct check.
        On_ui(Sub() form.CB_display_inverse.Checked = True)
        Assert.True(Settings_bit(31))
        Assert.True(Wait_until(Function() form.display_size.display_inversed))
        On_ui(Sub() form.CB_display_inverse.Checked = False)
        Assert.False(Settings_bit(31))
        Assert.True(Wait_until(Function() Not form.display_size.display_inversed))
    End Sub

    <Fact>
    Public Sub MSCA_read_asks_the_curtain_to_measure_and_shows_its_size()
        Connect()
        On_ui(Sub()
                  Show_page(form.TB_gen_setup)
                  ' The box is emptied first, so a size already shown cannot pass the wait below.
                  form.TB_MSCA.Text = ""
                  form.BTN_read_MSCA.PerformClick()
              End Sub)
        ' Asking the curtain to measure sets bit 29 of the settings word; the measured size then
        ' arrives in register 26 and is shown after the read back.
        Assert.True(Settings_bit(29))
        Dim size As String = CStr(Device_registers(26, 1)(0))
        Assert.True(Wait_until(Function() form.TB_MSCA.Text = size))
    End Sub

    <Fact>
    Public Sub MSCA_write_stores_the_size_in_register_26()
        Connect()
        ' A size that differs from the stored one is chosen (7, or 9 when 7 is already stored), so
        ' a write that did nothing would fail.
        Dim size As UShort = If(Device_registers(26, 1)(0) = 7US, 9US, 7US)
        On_ui(Sub()
                  Show_page(form.TB_gen_setup)
                  form.TB_MSCA.Text = CStr(size)
                  form.BTN_MSCA_WRT.PerformClick()
              End Sub)
        Assert.Equal(size, Device_registers(26, 1)(0))
        Assert.True(Wait_until(Function() form.TB_MSCA.Text = CStr(size)))
    End Sub

    <Fact>
    Public Sub MSCA_write_refuses_a_size_that_is_not_a_beam_count_with_a_message()
        Connect()
        Dim size As UShort = Device_registers(26, 1)(0)
        On_ui(Sub() Show_page(form.TB_gen_setup))
        ' 379 is one more than the 378 beams, -1 is negative and "4x" is not a number; each must
        ' bring a message naming the setting and leave register 26 as it was.
        For Each refused As String In {"379", "-1", "4x"}
            Dim message As String = Message_box_of(Sub()
                                                       form.TB_MSCA.Text = refused
                                                       form.BTN_MSCA_WRT.PerformClick()
                                                   End Sub)
            Assert.Contains("Minimum_Coherent_area_size", message)
            Assert.Equal(size, Device_registers(26, 1)(0))
        Next
    End Sub

    <Fact>
    Public Sub Blanking_read_shows_the_curtains_blanking()
        Connect()
        Dim blanked As List(Of Integer) = Device_blanked_beams()
        ' Each run of blanked beams starts at a beam whose predecessor is not blanked and grows
        ' while the next beam is blanked; runs are joined by commas, so {3, 4, 5, 9} gives
        ' "3-5,9", and no blanked beams give "".
        Dim expected As String = String.Join(",", blanked.Where(Function(beam) Not blanked.Contains(beam - 1)).Select(Function(first)
                                                                                                                   Dim last As Integer = first
                                                                                                                   Do While blanked.Contains(last + 1) : last += 1 : Loop
                                                                                                                   Return If(last > first, first & "-" & last, CStr(first))
                                                                                                               End Function))
        On_ui(Sub()
                  Show_page(form.TB_gen_setup)
                  ' An incomplete "1-" is put in first, so the wait below can only succeed once
                  ' the read has rewritten the box.
                  form.RTB_blanking.Text = "1-"
                  form.BTN_read_blanking_DT.PerformClick()
              End Sub)
        Assert.True(Wait_until(Function() form.RTB_blanking.Text = expected))
    End Sub

    ''' <summary>
    ''' One button is on the general set-up page and one on the debug page; their offsets blank
    ''' different runs, so each row has to change what the device holds.
    ''' </summary>
    <Theory>
    <InlineData("BTN_write_blanking_DT", -5)>
    <InlineData("BTN_wrt_blank_DT", -4)>
    Public Sub Blanking_write_stores_the_text_and_the_plot_draws_the_blanked_beams_in_their_colour(button As String, offset As Integer)
        Connect()
        ' a run of 11 beams about the middle of the beams the plot shows
        Dim middle As Integer = On_ui(Function() (form.graphic_settings.min_display_value + form.graphic_settings.max_display_value) \ 2 + 1)
        Dim text As String = (middle + offset) & "-" & (middle + offset + 10)
        On_ui(Sub()
                  Show_page(If(button = "BTN_wrt_blank_DT", form.TB_DEBUG, form.TB_gen_setup))
                  form.RTB_blanking.Text = text
                  DirectCast(form.Controls.Find(button, True)(0), Button).PerformClick()
              End Sub)
        ' The device must hold exactly these 11 beams, so a write replaces the blanking stored
        ' before instead of adding to it.
        Assert.Equal(Enumerable.Range(middle + offset, 11), Device_blanked_beams())
        Assert.True(Wait_until(Function() form.RTB_blanking.Text = text))
        Dim blanked_colour As Integer = On_ui(Function() form.pn_colour_blanked_beams.ToArgb())
        ' Beam +5 is inside the run and must turn the blanked colour once the plot redraws; beam
        ' +20 lies past the run's end at +10 and must not.
        Assert.True(Wait_until(Function() Plot_colour_of_beam(middle + offset + 5) = blanked_colour))
        Assert.NotEqual(blanked_colour, On_ui(Function() Plot_colour_of_beam(middle + offset + 20)))
    End Sub

    <Fact>
    Public Sub Blanking_write_refuses_a_text_with_illegal_characters_or_a_wrong_format()
        Connect()
        Dim blanked As List(Of Integer) = Device_blanked_beams()
        On_ui(Sub() Show_page(form.TB_gen_setup))
        ' "5;7" holds a character the blanking text does not take, and "5-" is a range with no
        ' end; each case has its own message text.
        For Each refused As String In {"5;7", "5-"}
            Dim message As String = Message_box_of(Sub()
                                                       form.RTB_blanking.Text = refused
                                                       form.BTN_write_blanking_DT.PerformClick()
                                                   End Sub)
            Assert.Contains(If(refused = "5-", GartaLio.Mainform.zalbefen_langauge.comms_text_8A, GartaLio.Mainform.zalbefen_langauge.comms_text_10a), message)
            ' After a refused text the device's blanking must be the same list as before.
            Assert.Equal(blanked, Device_blanked_beams())
        Next
    End Sub

    <Fact>
    Public Sub A_blanking_text_being_edited_is_not_overwritten_by_the_polling()
        Connect()
        ' The box is left incomplete for about 1.5 s of polling, and its text must survive the
        ' settings reads in that time.
        On_ui(Sub() form.RTB_blanking.Text = "1-")
        Threading.Thread.Sleep(1500)
        Assert.Equal("1-", On_ui(Function() form.RTB_blanking.Text))
    End Sub

    <Fact>
    Public Sub Save_to_EEPROM_sets_the_flag_in_the_sense_of_the_firmware()
        Connect()
        ' The bit's new sense, set means save, holds only from firmware 110 on, so the test first
        ' checks the version read from the curtain.
        Assert.True(On_ui(Function() form.light_curtain_firmwareVersionNumber) >= 110) ' from v1.10 the bit is set when the curtain saves
        For Each save As Boolean In {True, False}
            On_ui(Sub() form.CB_Save_to_EEPROM.Checked = save)
            ' Bit 32 must equal the box right after the change, and the box must stay so once the
            ' program reads the settings back.
            Assert.Equal(save, Settings_bit(32))
            Assert.True(Wait_until(Function() form.CB_Save_to_EEPROM.Checked = save))
        Next
    End Sub

    <Fact>
    Public Sub Before_firmware_v1_10_the_EEPROM_box_sets_the_flag_in_the_old_sense()
        Connect()
        On_ui(Sub() form.CB_Save_to_EEPROM.Checked = False)
        ' The private field selects the old sense of bit 32, and it is set by reflection because
        ' the device reports a newer firmware.
        Dim obsolete_version As FieldInfo = GetType(GartaLio.Mainform).GetField("dont_save_to_eeprom_obsolete_version", BindingFlags.NonPublic Or BindingFlags.Instance)
        Try
            On_ui(Sub() obsolete_version.SetValue(form, True)) ' as get_dont_save_to_eeprom_compatibility finds for v1.08
            For Each save As Boolean In {True, False}
                On_ui(Sub() form.CB_Save_to_EEPROM.Checked = save)
                Assert.Equal(Not save, Settings_bit(32)) ' set = do not save
            Next
        Finally
            ' The box ends this loop unchecked, and setting False again would raise no
            ' CheckedChanged; the True and False pair makes the program write bit 32 in the new
            ' sense once more.
            On_ui(Sub()
                      obsolete_version.SetValue(form, False)
                      form.CB_Save_to_EEPROM.Checked = True
                      form.CB_Save_to_EEPROM.Checked = False
                  End Sub)
        End Try
        Assert.False(Settings_bit(32))
    End Sub

    <Theory>
    <InlineData("BTN_fast_read_settings")>
    <InlineData("BTn_read_start_up_settings")>
    Public Sub A_settings_read_button_reloads_the_settings_into_the_page(button As String)
        Connect()
        ' The gain (high byte of register 4) and the minimum coherent area size (register 26) are
        ' kept to compare with what the reload shows.
        Dim gain_and_size() As UShort = {Device_registers(4, 1)(0), Device_registers(26, 1)(0)}
        On_ui(Sub()
                  Show_page(form.TB_DEBUG)
                  ' The bar is put on a value other than the device's (1 when the gain is 0, else
                  ' 0) and the boxes are emptied, so only a real reload can meet the wait.
                  form.TBAR_manual_gain.Value = If(gain_and_size(0) >> 8 = 0, 1, 0)
                  form.TB_manual_gain_level.Text = ""
                  form.TB_MSCA.Text = ""
                  DirectCast(form.Controls.Find(button, True)(0), Button).PerformClick()
              End Sub)
        Assert.True(Wait_until(Function() form.TBAR_manual_gain.Value = gain_and_size(0) >> 8 AndAlso form.TB_manual_gain_level.Text <> "" AndAlso form.TB_MSCA.Text = CStr(gain_and_size(1))))
        ' A read button must not write register 4: the device still holds the gain it had.
        Assert.Equal(gain_and_size(0), Device_registers(4, 1)(0))
    End Sub

    <Fact>
    Public Sub The_zoom_bar_sets_how_many_beams_the_plot_shows()
        Connect()
        ' The position is the middle of the shown range: position 189 with size 40 gives 169 to
        ' 209.
        Move_bar(form.VSB_Position, 189)
        Move_bar(form.VSB_SIZE, 40)
        Assert.Equal({169, 209}, On_ui(Function() {form.graphic_settings.min_display_value, form.graphic_settings.max_display_value}))
        ' The labels show the first shown beam counting from 1 (min + 1 = 170) and the last one
        ' (209).
        Assert.Equal({" 170", " 209"}, On_ui(Function() {form.LB_minv.Text, form.LB_maxv.Text}))
        ' 40 beam lines 4 pixels wide leave gaps between them: about 160 pixels of beam colour instead of the whole height
        Assert.True(Wait_until(Function() Beam_pixels() < 200))
        Move_bar(form.VSB_SIZE, 378)
        ' At the full 378 beams the lines fill the middle column, so more than 400 pixels carry a
        ' beam colour, and the range is 0 to 378 again.
        Assert.True(Wait_until(Function() Beam_pixels() > 400))
        Assert.Equal({0, 378}, On_ui(Function() {form.graphic_settings.min_display_value, form.graphic_settings.max_display_value}))
    End Sub

    <Fact>
    Public Sub The_position_bar_moves_the_beams_the_plot_shows()
        Connect()
        Move_bar(form.VSB_SIZE, 20)
        Move_bar(form.VSB_Position, 100)
        ' Size 20 around position 100 gives 90 to 110; around 375 the range would pass 378, so it
        ' is held at 358 to 378.
        Assert.Equal({90, 110}, On_ui(Function() {form.graphic_settings.min_display_value, form.graphic_settings.max_display_value}))
        Move_bar(form.VSB_Position, 375)
        Assert.Equal({358, 378}, On_ui(Function() {form.graphic_settings.min_display_value, form.graphic_settings.max_display_value}))
        Assert.Equal({" 359", " 378"}, On_ui(Function() {form.LB_minv.Text, form.LB_maxv.Text}))
        ' The full zoom is put back for the other tests.
        Move_bar(form.VSB_SIZE, 378)
    End Sub

    <Fact>
    Public Sub Clear_display_empties_the_plot()
        Connect()
        ' The plot has to show beams before the clear, or an empty count would prove nothing.
        Assert.True(Wait_until(Function() Beam_pixels() > 0))
        ' the polling thread is held off the port (and so from drawing) while the plot is cleared
        SyncLock form.UserPort1.SelectedPort
            Threading.Thread.Sleep(300)
            On_ui(Sub() Show_page(form.TB_DEBUG))
            ' The click and the count run in one call on the form's thread, so no redraw can come
            ' between them.
            Assert.True(On_ui(Function()
                                  form.BTN_clr_disp.PerformClick()
                                  Return Beam_pixels() = 0
                              End Function))
        End SyncLock
    End Sub

End Class
