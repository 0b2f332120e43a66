' Holds part of the main form's display logic: a copy-in/copy-out pair for the stored Modbus
' register snapshot, a reset of the analogue read-back value, and the routines that blank the LED
' indicators and redraw the beam plot. The clear routines can be called from any thread, because
' each wraps its work in a delegate and runs it on the form's UI thread through Me.Invoke.
' draw_data_plot reads the scan mode under one lock and the display range under another, then
' renders one horizontal line per beam onto a fresh copy of the background bitmap. It swaps that
' bitmap into the picture box only once the whole picture is drawn. The plot is drawn in the
' opposite direction when display_size.display_inversed is set, and the clear routine uses the
' matching background for that case.
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Security.Cryptography
Imports System.Net.NetworkInformation


Partial Public Class Mainform
    Inherits Form



    '************************
    '* light_curtain_settings_registers_previous_read.read
    '************************
    Public Function light_curtain_settings_registers_previous_read_read() As util_Modbus_read_data_structure

        ' Builds a snapshot of light_curtain_settings_registers_previous_read by copying its four
        ' fields one by one into a new value that is handed back to the caller.
        Dim util As util_Modbus_read_data_structure

        ' Only the array reference is copied, not its elements, so the returned snapshot and the
        ' stored field share one data array. Changing an element through either one is seen by
        ' both.
        util.data_array = light_curtain_settings_registers_previous_read.data_array
        util.Modbus_read_data_successful = light_curtain_settings_registers_previous_read.Modbus_read_data_successful
        util.offset_index = light_curtain_settings_registers_previous_read.offset_index
        util.start_address = light_curtain_settings_registers_previous_read.start_address

        Return util

    End Function

    '************************
    '* light_curtain_settings_registers_previous_read.write
    '************************
    Public Sub light_curtain_settings_registers_previous_read_write(ByVal wr As util_Modbus_read_data_structure)

        ' Mirror of the read function: overwrites all four stored fields from the caller's value.
        ' data_array is taken by reference, so the caller's array becomes the stored array.
        light_curtain_settings_registers_previous_read.data_array = wr.data_array
        light_curtain_settings_registers_previous_read.Modbus_read_data_successful = wr.Modbus_read_data_successful
        light_curtain_settings_registers_previous_read.offset_index = wr.offset_index
        light_curtain_settings_registers_previous_read.start_address = wr.start_address

    End Sub


    ''' <summary>
    ''' Resets the read-back value to a UINT16 zero, so that later readers see a defined type and
    ''' value before any real read-back has arrived.
    ''' </summary>
    Public Sub initialise_Analogue_output_read_back_value()
        Analogue_output_read_back_value.data_type = data_type.UINT16
        Analogue_output_read_back_value.value = 0
    End Sub


    '*************************
    '* Marshal the clearing of the led state display
    '*************************
    Public Sub clear_led_indicators()
        ' Always goes through the marshalling routine, so callers on a background thread never
        ' touch the indicator controls directly.
        clear_led_indicators_Marshal()
    End Sub


    Private Delegate Sub clear_led_indicators_MarshalDelegate()
    Public Sub clear_led_indicators_Marshal()

        ' The delegate is rebuilt on every call and points at clear_led_indicators_process, which
        ' does the actual control updates.
        clear_led_indicators_Marshal1 = New clear_led_indicators_MarshalDelegate(AddressOf clear_led_indicators_process)

        ' Dim args(-1) creates a zero-length argument array, which matches the delegate's empty
        ' parameter list.
        Dim args(-1) As Object
        Try
            ' Invoke blocks until the UI thread has run the delegate. It throws if the form has no
            ' window handle or has been disposed, and the empty Catch turns that into a silent
            ' no-op.
            Me.Invoke(clear_led_indicators_Marshal1, args)
        Catch ex As Exception
        End Try

    End Sub


    '************************
    '* clear_led_indicators
    '************************
    Private Sub clear_led_indicators_process()

        ' A transparent fill shows each indicator as off. Every output LED, the signal LED and the
        ' digital input LED are reset together.
        Me.Digital_output_LED_1.FillStyle = FillStyle.Transparent
        Me.Digital_output_LED_2.FillStyle = FillStyle.Transparent
        Me.Digital_output_LED_3.FillStyle = FillStyle.Transparent
        Me.Digital_output_LED_4.FillStyle = FillStyle.Transparent

        Me.LED_SIGNALOK.FillStyle = FillStyle.Transparent
        Me.Digital_input_LED_1.FillStyle = FillStyle.Transparent

        ' Read-outs show NA, and the cycle-time caption is restored from the language texts, so
        ' zalbefen_langauge must be assigned first.
        Me.LB_analogue_op.Text = "NA"
        Me.Label_CTM.Text = zalbefen_langauge.cycle_time_text
        Me.LB_CTM.Text = "NA"
        ' Pumps pending window messages so that the cleared indicators and labels repaint at once,
        ' instead of waiting for the caller to return control.
        Application.DoEvents()

    End Sub


    '************************
    '* Draw the flatline for the data plot on the screen
    '*  - "marshalls" the call to the correct thread
    '************************
    Private Sub draw_data_plot_clean()
        ' Delegates straight to the marshalling routine, so the plot is only ever reset on the UI
        ' thread.
        clear_graphic_display_Marshal()
    End Sub


    Private Delegate Sub clear_graphic_display_MarshalDelegate()
    Public Sub clear_graphic_display_Marshal()
        ' Same pattern as the LED marshaller: a fresh delegate with no arguments is run through
        ' Invoke, and any exception from Invoke is swallowed.
        clear_graphic_display_Marshal1 = New clear_graphic_display_MarshalDelegate(AddressOf draw_data_plot_clean_process)
        Dim args(-1) As Object
        Try
            Me.Invoke(clear_graphic_display_Marshal1, args)
        Catch ex As Exception

        End Try
    End Sub


    '*************************
    '* Draw the flatline for the data plot on the screen
    '*************************
    Private Sub draw_data_plot_clean_process()

        Dim picture_image As Image

        Try

            ' Chooses the background resource that matches the plot direction. The down image is
            ' used for normal orientation and the up image for the inversed one, the same choice
            ' draw_data_plot makes, so a cleared plot and a drawn plot line up.
            If display_size.display_inversed = False Then
                'create instance of image object
                picture_image = New Bitmap(My.Resources.Plot_background_V1_down)
                'create instance of graphics object
                Dim Graphics_draw1 As Graphics = Graphics.FromImage(picture_image)

                ' The bitmap is shown exactly as loaded, so the cleared plot is only the bare
                ' background. The Graphics object is created and then disposed without drawing
                ' anything.
                Me.PICTBOX_graph_draw_area.Image = picture_image
                ' AutoSize makes the picture box take the bitmap's own size, so the control
                ' follows the dimensions of the resource image.
                Me.PICTBOX_graph_draw_area.SizeMode = PictureBoxSizeMode.AutoSize
                Me.PICTBOX_graph_draw_area.Refresh()
                Graphics_draw1.Dispose()
            Else
                'create instance of image object
                picture_image = New Bitmap(My.Resources.Plot_background_V1_up)
                'create instance of graphics object
                Dim Graphics_draw1 As Graphics = Graphics.FromImage(picture_image)

                Me.PICTBOX_graph_draw_area.Image = picture_image
                Me.PICTBOX_graph_draw_area.SizeMode = PictureBoxSizeMode.AutoSize
                Me.PICTBOX_graph_draw_area.Refresh()
                Graphics_draw1.Dispose()
            End If
            Application.DoEvents()

        Catch ex As Exception
            ' Any failure while loading or assigning the background leaves the previous picture in
            ' place, and the exception goes no further.
            Exit Sub
        End Try

    End Sub


    '*************************
    '* Draw data plot
    '*************************
    Private Sub draw_data_plot(ByVal plot_array() As Boolean)

        ' Hard-wired off, so none of the diagnostic Trace blocks guarded by this flag run unless
        ' the value is changed here.
        Dim local_trace_enable As Boolean = False

        ' The shared scan-mode field is read and set under its own lock. A cross-beam scan leaves
        ' the plot untouched, and any other mode is forced to parallel before drawing.
        SyncLock background_work_data_pump_read_light_curtain
            If background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.cross_beam Then
                Exit Sub
            End If
            background_work_data_pump_read_light_curtain.beam_scan_mode = backgroundworker_varables_for_light_curtain_class.scan_type.parralel
        End SyncLock
        ' Set before any drawing starts and left set on every exit path below.
        draw_data_plot_auto_draw_active = True

        ' The geometry is copied into locals once, so the whole plot uses one consistent set of
        ' sizes even if display_size changes while the plot is drawn.
        Dim size_x_axis_physical As Integer = display_size.size_x_axis_physical
        Dim size_x_axis As Integer = display_size.size_x_axis 'X axis size
        Dim x_axis_offset As Single = display_size.x_axis_offset 'X offset
        Dim x_axis_top_offset As Integer = display_size.x_axis_top_offset

        Dim size_Y_axis As Integer = display_size.size_Y_axis
        Dim y_axis_line_stop As Integer = display_size.y_axis_line_stop
        Dim y_axis_offset As Integer = display_size.y_axis_offset
        Dim y_axis_line_start As Integer = display_size.y_axis_line_start


        Dim number_of_beams As Integer = 0
        Dim max_display_value As Integer = 0  ' Max value on the analogue output
        Dim min_display_value As Integer = 0  ' Min value on the analogue output

        ' The range limits are copied together under the graphic_settings lock, so min and max
        ' always come from the same update.
        SyncLock graphic_settings
            number_of_beams = graphic_settings.number_of_beams
            max_display_value = graphic_settings.max_display_value
            min_display_value = graphic_settings.min_display_value

            Trace.WriteLine("-----------------------------------------------------------------------------------------------")
            Trace.WriteLine(" Parrel scan . plotting function ")
            Trace.WriteLine(" Max value : " & Str(max_display_value) & " Min value : " & Str(min_display_value))
            Trace.WriteLine("-----------------------------------------------------------------------------------------------")
        End SyncLock

        Dim x_position_increment As Single
        Dim x_axis_pos_int As Integer
        Dim y_axis_pos_int As Integer
        Dim beam_index As Integer = 0
        Dim plot_array_len As Integer
        Dim line_pen_beam_blocked As Pen


        plot_array_len = plot_array.Length
        ' Beams min_display_value through max_display_value - 1 are drawn, which is max minus min
        ' beams. For example, min 4 and max 20 give 16 beams, numbered 5 to 20 on the labels.
        Dim number_of_beams_shown As Integer = max_display_value - min_display_value
        Dim pen_resize_coef As Single = 2
        Dim picture_image As Image = Nothing
        Dim Graphics_draw1 As Graphics = Nothing

        ' Each plot starts from a fresh copy of the background resource, so lines from the
        ' previous plot never build up.
        If display_size.display_inversed = False Then
            picture_image = New Bitmap(My.Resources.Plot_background_V1_down)
            Graphics_draw1 = Graphics.FromImage(picture_image)
        Else
            picture_image = New Bitmap(My.Resources.Plot_background_V1_up)
            Graphics_draw1 = Graphics.FromImage(picture_image)
        End If

        ' The line width depends on the array length, not on the number of beams shown. A length
        ' of 64 keeps width 2, 120 gives 1, and 200 gives 4. A length of exactly 98 stays at 2.
        If plot_array.Length > 98 And plot_array.Length < 180 Then
            pen_resize_coef = 1
        End If
        If plot_array.Length > 179 Then
            pen_resize_coef = 4
        End If

        If local_trace_enable = True Then
            Trace.WriteLine(" xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Trace.WriteLine(" Plot array length = " & Str(number_of_beams_shown))
            Trace.WriteLine(" Pen_size before correction= " & Str(pen_resize_coef))
        End If

        ' From here the physical axis size takes the place of the logical one, so positions are
        ' measured in actual bitmap pixels.
        size_x_axis = size_x_axis_physical
        line_pen_beam_blocked = New Pen(pn_colour_beam_blocked, pen_resize_coef)
        Dim line_pen_beam_made As Pen = New Pen(pn_colour_beam_made, pen_resize_coef)
        Dim line_pen_blanked_beams As Pen = New Pen(pn_colour_blanked_beams, pen_resize_coef)
        ' The line end is worked out again from the axis size and offset, which overrides the
        ' value read from display_size.
        y_axis_line_stop = size_Y_axis - y_axis_offset


        'Plot
        ' graphics_font_arial_7 must be set before the first draw, because the bold label font
        ' takes its size from it.
        Dim graphics_font_arial_7_temp_bold As Font = New Font("Microsoft Sans Serif", graphics_font_arial_7.Size, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))


        ' Draw Rx text on each side of display 
        Graphics_draw1.DrawString("RX", graphics_font_arial_7_temp_bold, Brushes.White, New Point(5, display_size.x_pos_for_rx_tx_text))
        ' The RX label sits at the left edge and the TX label 26 pixels in from the right. Both
        ' use the same height from display_size.
        Graphics_draw1.DrawString("TX", graphics_font_arial_7_temp_bold, Brushes.White, New Point(size_Y_axis - 26, display_size.x_pos_for_rx_tx_text))

        'draw cable end text if reqquired
        Graphics_draw1.DrawString(zalbefen_langauge.cable_end_text, graphics_font_arial_7_temp_bold, Brushes.Black, New Point(display_size.x_pos_for_cable_end_notice, display_size.y_pos_for_cable_end_notice))

        Dim count_start As Integer
        Dim count_stop As Integer
        Dim direction_plot As Integer
        ' In normal orientation the loop runs upward from the first shown beam. When inversed it
        ' runs from the last shown beam down to the first, with step -1.
        count_start = min_display_value
        count_stop = max_display_value - 1
        direction_plot = 1
        Dim cnt As Integer = 0
        If display_size.display_inversed = True Then
            count_start = max_display_value - 1
            count_stop = min_display_value
            direction_plot = -1
        End If
        ' An empty or reversed range (max not above min) draws nothing. The half-built bitmap is
        ' dropped and the current picture stays on screen.
        If number_of_beams_shown < 1 Then
            Graphics_draw1.Dispose() : picture_image.Dispose()
            Exit Sub
        End If
        ' Example: a physical size of 600, offsets of 20 and 20, and 17 beams shown give 560 / 16
        ' = 35 pixels between beam lines. One beam shown sits at the first position.
        x_position_increment = (size_x_axis - x_axis_offset - x_axis_top_offset) / Math.Max(number_of_beams_shown - 1, 1)
        ' Position values are kept as Single until they are converted, so fractional spacing does
        ' not add up to rounding drift along the axis.
        Dim x_axis_pos_normal As Single = 0
        Dim x_axis_pos_inversed As Single = 0
        If local_trace_enable Then
            Trace.WriteLine(" Plotting with black lines between beams ")
            Trace.WriteLine(" size_Y_axis = " & Str(size_Y_axis))
            Trace.WriteLine(" size_X_axis = " & Str(size_x_axis))
            Trace.WriteLine(" x_axis_offset " & Str(x_axis_offset))
            Trace.WriteLine(" x_axis_top_offset " & Str(x_axis_top_offset))
            Trace.WriteLine(" X_step_size = " & Str(x_position_increment))
            Trace.WriteLine(" y_axis_line_stop  = " & Str(y_axis_line_stop))
            Trace.WriteLine(" y_axis_line_start = " & Str(y_axis_line_start))
            Trace.WriteLine(" Plot array length = " & Str(number_of_beams_shown))
            Trace.WriteLine(" count_start = " & Str(count_start))
            Trace.WriteLine(" count_stop = " & Str(count_stop))
        End If


        ' beam_index is an absolute beam number. Both plot_array and blanking_data_straight_beam
        ' are indexed with it directly, so both must cover indices up to max_display_value - 1.
        For beam_index = count_start To count_stop Step direction_plot
            If display_size.display_inversed = True Then
                Try
                    ' Inversed orientation counts from the top edge. With an increment of 35, an
                    ' offset of 20 and min 4, beam index 6 lands at 35 × 2 + 20 = 90 pixels.
                    x_axis_pos_inversed = (x_position_increment * (beam_index - min_display_value) + x_axis_offset)
                    ' CType throws when the Single falls outside the Integer range. The Catch then
                    ' abandons the whole plot and leaves the old picture showing.
                    x_axis_pos_int = CType((x_axis_pos_inversed), Integer)
                Catch
                    Graphics_draw1.Dispose() : picture_image.Dispose()
                    Exit Sub
                End Try
            Else
                Try
                    ' Normal orientation mirrors the same distance from the far edge. With a
                    ' physical size of 600 and the numbers above, beam index 6 lands at 600 − 90 =
                    ' 510, so the first shown beam sits nearest the bottom of the image.
                    x_axis_pos_normal = size_x_axis - (x_position_increment * (beam_index - min_display_value) + x_axis_offset)
                    x_axis_pos_int = CType((x_axis_pos_normal), Integer)
                Catch
                    Graphics_draw1.Dispose() : picture_image.Dispose()
                    Exit Sub
                End Try
            End If

            ' Both ends of each beam line use the same vertical position, so every beam is drawn
            ' as a horizontal line across the plot.
            y_axis_pos_int = x_axis_pos_int
            If local_trace_enable Then
                Trace.WriteLine("Beam plots > Beam No:X pos val" & Str(beam_index) & " : " & Str(x_axis_pos_int))
            End If
            ' Labels are 1-based (beam_index + 1) and drawn on both sides, 6 pixels above the
            ' line. With 32 or fewer beams shown, every beam gets a label. Str puts a leading
            ' space before positive numbers.
            If number_of_beams_shown < 33 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            ' As the number of beams grows, labels are thinned to multiples of a step. For 33 to
            ' 64 beams the step is 2, for 65 to 96 it is 4, for 97 to 160 it is 5, for 161 to 320
            ' it is 10, and for 321 to 384 it is 20. Above 384 beams no labels are drawn. For
            ' example, 50 beams show labels 2, 4, 6 and so on.
            If number_of_beams_shown > 32 And number_of_beams_shown < 65 And (beam_index + 1) Mod 2 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 64 And number_of_beams_shown < 97 And (beam_index + 1) Mod 4 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 96 And number_of_beams_shown < 129 And (beam_index + 1) Mod 5 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 128 And number_of_beams_shown < 161 And (beam_index + 1) Mod 5 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 160 And number_of_beams_shown < 193 And (beam_index + 1) Mod 10 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 192 And number_of_beams_shown < 225 And (beam_index + 1) Mod 10 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 224 And number_of_beams_shown < 257 And (beam_index + 1) Mod 10 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 256 And number_of_beams_shown < 289 And (beam_index + 1) Mod 10 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 288 And number_of_beams_shown < 321 And (beam_index + 1) Mod 10 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 320 And number_of_beams_shown < 353 And (beam_index + 1) Mod 20 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            If number_of_beams_shown > 352 And number_of_beams_shown < 385 And (beam_index + 1) Mod 20 = 0 Then
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(0, x_axis_pos_int - 6))
                Graphics_draw1.DrawString(Str(beam_index + 1), graphics_font_arial_7, Brushes.White, New Point(size_Y_axis - 28, y_axis_pos_int - 6))
            End If
            'blanked beams are drawn with their own pen colour

            If blanking_data_holder.blanking_data_straight_beam(beam_index) = False Then
                ' An unblanked beam is drawn in the made colour when its entry is True and in the
                ' blocked colour otherwise. Blanked beams always use the blanked colour, whatever
                ' their state.
                If plot_array(beam_index) = True And beam_index >= 0 Then
                    Graphics_draw1.DrawLine(line_pen_beam_made, y_axis_line_start, x_axis_pos_int, y_axis_line_stop, y_axis_pos_int)
                Else
                    Graphics_draw1.DrawLine(line_pen_beam_blocked, y_axis_line_start, x_axis_pos_int, y_axis_line_stop, y_axis_pos_int)
                End If

            Else
                If local_trace_enable Then
                    Trace.WriteLine(" Beam " & Str(beam_index + 1) & " is blanked")
                End If
                Graphics_draw1.DrawLine(line_pen_blanked_beams, y_axis_line_start, x_axis_pos_int, y_axis_line_stop, y_axis_pos_int)
            End If

        Next

        If local_trace_enable = True Then
            Trace.WriteLine(" xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
        End If
        ' The new image is put in place before the old one is disposed, so the picture box never
        ' holds a disposed image while it paints.
        Dim old_image As Image = Me.PICTBOX_graph_draw_area.Image
        Me.PICTBOX_graph_draw_area.Image = picture_image
        If old_image IsNot Nothing Then old_image.Dispose()
        Me.PICTBOX_graph_draw_area.Refresh()

        ' The Graphics object, the three pens and the bold font are released only on this
        ' full-success path, after the bitmap has been handed to the picture box.
        Graphics_draw1.Dispose()
        line_pen_beam_blocked.Dispose() : line_pen_beam_made.Dispose() : line_pen_blanked_beams.Dispose() : graphics_font_arial_7_temp_bold.Dispose()

        ' Pumps the message queue several times so the new plot is painted before control returns
        ' to the caller.
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()


    End Sub



End Class
