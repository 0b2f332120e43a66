Imports System.Management
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class Mainform
    Inherits Form


    'sub routine to draw the graphic plot of the data

    ''' <summary>
    ''' Draws one frame of straight and crossed beams from the three bit arrays of plot_data onto a
    ''' fresh copy of the background. The frame then replaces the picture box image.
    ''' </summary>
    Private Sub draw_cross_beam_data_plot(ByVal plot_data As cross_beam_data_class.display_data_struc)
        Trace.WriteLine("-----------------------------------------------------------------------------------------------")
        Trace.WriteLine(" cross scan ")
        Trace.WriteLine("-----------------------------------------------------------------------------------------------")
        ' rotates the light curtain data plot so that it is vertical
        ' Makes the plot larger and it is easier to see how blockage is with the light curtain

        ' will be usible with cable reels that wind sideways the way that the cable is on the winch pick up . 
        'And it will be ideal for luge mounted light Curtain.

        Dim debug_display_running As Boolean = False

        '***************************************************************
        'data x, y postions size settings etc...

        draw_data_plot_auto_draw_active = True


        Dim plot_data_x_pos_tx_stop As Integer
        Dim plot_data_x_pos_rx_stop As Integer


        ' The plot is rotated, so the picture box height (stored as size_x_axis_physical) sets the
        ' beam spacing. The width (size_Y_axis) sets the span between the RX and TX columns.
        Dim size_x_axis_physical As Integer = display_size.size_x_axis_physical                '   This is the displayed size of the window on screen
        Dim size_x_axis As Integer = display_size.size_x_axis
        Dim x_axis_offset As Single = display_size.x_axis_offset                   '   indents the display
        Dim x_axis_top_offset As Integer = display_size.x_axis_top_offset
        Dim size_Y_axis As Integer = display_size.size_Y_axis
        Dim y_axis_line_stop As Integer = display_size.y_axis_line_stop
        Dim y_axis_offset As Integer = display_size.y_axis_offset
        Dim y_axis_line_start As Integer = display_size.y_axis_line_start

        Dim beam_number As Integer = 0

        Dim beam As Integer = 0
        Dim array_pos_rx As Integer
        Dim array_pos_tx As Integer


        Dim next_beam_pos As Integer

        Dim previous_beam_pos As Integer

        Dim step_size As Double


        Dim number_of_beams As Integer = 0
        Dim max_display_value As Integer = 0
        Dim min_display_value As Integer = 0
        '/////////////////////////////////////////////////////////////////////////////////////

        SyncLock graphic_settings
            number_of_beams = graphic_settings.number_of_beams
            max_display_value = graphic_settings.max_display_value
            min_display_value = graphic_settings.min_display_value
        End SyncLock

        ' Create a bitmap and load it with the image.
        Dim bm As Image = Nothing
        Dim g_image As Graphics = Nothing

        ' New Bitmap copies the resource image, so the drawing never changes the shared
        ' background. Each orientation has its own background.
        If display_size.display_inversed = False Then
            bm = New Bitmap(My.Resources.Plot_background_V1_down)
            g_image = Graphics.FromImage(bm)
        Else
            bm = New Bitmap(My.Resources.Plot_background_V1_up)
            g_image = Graphics.FromImage(bm)
        End If


        '***************************************************************
        ' pen size is scaled to work on a range of screen resolutions.

        Dim pen_size As Single = 2
        ' Pen width follows the number of beams shown: 2 pixels up to 98 beams, 1 pixel from 99 to
        ' 179, and 4 pixels from 180 upwards.
        Dim number_of_beams_shown As Integer = max_display_value - min_display_value
        If (number_of_beams_shown > 98 And number_of_beams_shown < 180) Then pen_size = 1
        If (number_of_beams_shown > 179) Then pen_size = 4

        Dim Pen_blocked = New Pen(pn_colour_beam_blocked, pen_size)
        Dim Pen_made = New Pen(pn_colour_beam_made, pen_size)
        Dim Pen_blanked = New Pen(pn_colour_blanked_beams, pen_size)

        Dim font_arial_bold As New Font("Microsoft Sans Serif", graphics_font_arial_7.Size, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        g_image.DrawString("RX", font_arial_bold, Brushes.White, New PointF(5, display_size.x_pos_for_rx_tx_text))
        g_image.DrawString("TX", font_arial_bold, Brushes.White, New PointF(size_Y_axis - 26, display_size.x_pos_for_rx_tx_text))
        g_image.DrawString(zalbefen_langauge.cable_end_text, font_arial_bold, Brushes.Black, New PointF(display_size.x_pos_for_cable_end_notice, display_size.y_pos_for_cable_end_notice))

        ' When inverted, the loop runs from max_display_value - 1 down to min_display_value. The
        ' positions still come from (beam_number - min_display_value), so only the drawing order
        ' reverses. The flip comes from the formula chosen inside the loop.
        Dim count_start As Integer = min_display_value
        Dim count_stop As Integer = max_display_value - 1             ' processor time consuming loop which takes less time when e.g: 38 - 4 = 34 - 1 as the compiler does not evaluate loop conditional statemint until the loop is run and checks  beam = beam + 1
        Dim count_step As Integer = 1                                   ' so temp variables to store count_start and count_stop make the loop run faster.. Therefore reducing time for each sample to be displayed.

        'this reverses the range of data that is plotted so TX becomes at the top of the window and the RX is at the bottom . 
        'The code digitaly reverses the data from the arrays of beam values
        If display_size.display_inversed = True Then
            count_start = max_display_value - 1
            count_stop = min_display_value
            count_step = -1
        End If


        If number_of_beams_shown < 1 Then
            g_image.Dispose() : bm.Dispose() : Pen_blocked.Dispose() : Pen_made.Dispose() : Pen_blanked.Dispose() : font_arial_bold.Dispose()
            Exit Sub
        End If

        ' This overrides the stored y_axis_line_stop on every draw. With width 300 and offset 30,
        ' beams run from x = 32 (y_axis_line_start) to x = 270.
        y_axis_line_stop = size_Y_axis - y_axis_offset   ' 8
        size_x_axis = size_x_axis_physical
        ' This is the spacing in pixels between neighbouring beams along the picture height. With
        ' height 600, offsets 25 and 30 and number_of_beams_shown 32, it is (600-25-30)/31, about 17.58 pixels.
        step_size = (size_x_axis - x_axis_offset - x_axis_top_offset) / Math.Max(number_of_beams_shown - 1, 1)

        If debug_display_running Then
            Trace.WriteLine(" xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Trace.WriteLine(" Plot array length = " & Str(number_of_beams_shown))
            Trace.WriteLine(" Pen_size before correction= " & Str(pen_size))
            Trace.WriteLine(" Plotting with black lines between beams ")


            Trace.WriteLine(" size_Y_axis = " & Str(size_Y_axis))           '' fixed on form mainform creating MainForm_Resize()  The borader is not affected by the code if the form is resized.
            Trace.WriteLine(" size_X_axis = " & Str(size_x_axis))
            Trace.WriteLine(" Pen_size = " & Str(pen_size))                       '  offsets the main y axis. The sub routine MainForm_Resize(). 
            Trace.WriteLine(" Pen_size = " & Str(pen_size))    ' this is the width of the frame boarder thickness that is setin the windows form
            Trace.WriteLine(" Plot array length = " & Str(number_of_beams_shown))            ' number of pixles distance to the first 
            Trace.WriteLine(" Plotting with black lines between beams ")  ' number of pixles distance to step to th next light curtain beam
            Trace.WriteLine(" x_axis_offset " & Str(x_axis_offset))   ' sets 
            Trace.WriteLine(" x_axis_top_offset " & Str(x_axis_top_offset))
            Trace.WriteLine(" X_step_size = " & Str(step_size))
            Trace.WriteLine(" y_axis_line_stop  = " & Str(y_axis_line_stop))
            Trace.WriteLine(" y_axis_line_start = " & Str(y_axis_line_start))
            Trace.WriteLine(" Plot array length = " & Str(number_of_beams_shown))
            Trace.WriteLine(" count_start = " & Str(count_start))
            Trace.WriteLine(" count_stop = " & Str(count_stop))
        End If

        '/////////////////////////////////////////////////////////////////////////////////////
        '***************************************************************


        For beam_number = count_start To count_stop Step count_step
            If display_size.display_inversed = True Then
                Try
                    ' Positions are computed in Double and rounded into Integer, ties to even.
                    ' A conversion that throws leaves the sub through the Catch before the
                    ' picture box is given a new image.
                    array_pos_tx = step_size * (beam_number - min_display_value) + x_axis_offset        ' X's are the direct conversion of whatever the data is TX up or TX down. x_a and x_b are just a translation between the up and down on the display. 
                    array_pos_rx = array_pos_tx
                    ' In this orientation beam n sits at step_size*(n-min)+x_axis_offset pixels
                    ' from the top. The up beam runs from one step further on the RX side back to
                    ' this beam's TX. plot_data_x_pos_rx_stop comes back to the same place as
                    ' array_pos_tx, give or take one pixel of rounding. So the two crossed beams
                    ' form an X between beam n and beam n+1.
                    next_beam_pos = step_size * (beam_number - min_display_value) + x_axis_offset + step_size
                    previous_beam_pos = step_size * (beam_number - min_display_value) + x_axis_offset - step_size
                    plot_data_x_pos_rx_stop = previous_beam_pos + step_size
                    plot_data_x_pos_tx_stop = array_pos_tx + step_size
                Catch
                    g_image.Dispose() : bm.Dispose()
                    Exit Sub
                End Try


            Else

                Try

                    ' The same positions mirrored from the bottom edge (size_x_axis), so beam
                    ' numbers grow upwards. The crossed beams here reach one step upwards, towards
                    ' smaller y.
                    array_pos_tx = size_x_axis - (step_size * (beam_number - min_display_value) + x_axis_offset)
                    array_pos_rx = array_pos_tx

                    next_beam_pos = size_x_axis - (step_size * (beam_number - min_display_value) + x_axis_offset + step_size)

                    previous_beam_pos = size_x_axis - (step_size * (beam_number - min_display_value) + x_axis_offset - step_size)

                    plot_data_x_pos_rx_stop = previous_beam_pos - step_size

                    plot_data_x_pos_tx_stop = array_pos_tx - step_size

                Catch
                    g_image.Dispose() : bm.Dispose()
                    Exit Sub
                End Try

            End If


            If debug_display_running Then Trace.WriteLine("Beam plots : Beam : Xstart : Xup : Xdown : xa_down : Xb_down  ||| " & Str(beam_number + 1) & " : " & Str(array_pos_tx) & " : " & Str(next_beam_pos) & " : " & Str(previous_beam_pos) & " : " & Str(plot_data_x_pos_rx_stop) & " : " & Str(plot_data_x_pos_tx_stop))

            If debug_display_running Then Trace.WriteLine("Beam plots > Beam No:X pos val" & Str(beam_number) & " : " & Str(array_pos_tx))

            ' Beam 0 is always labelled 1. The thinning tests below use (beam_number + 1) Mod k,
            ' which would skip it.
            If beam_number = 0 Then

                ' The y position is moved up 6 pixels so the 7 point text sits centred on the beam
                ' line. One label goes at the RX edge and one 28 pixels inside the TX edge.
                g_image.DrawString(Str(1), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                g_image.DrawString(Str(1), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
            Else
                ' Labels read beam_number*2+1, so beam 5 shows 11. Below 33 beams every beam is
                ' labelled. From 33 to 64 every 2nd beam, from 65 to 96 every 4th, from 97 to 160
                ' every 5th, from 161 to 320 every 10th, and from 321 to 384 every 20th. Above 384
                ' only beam 0 is labelled. The test uses the absolute beam number, not the offset
                ' from min_display_value.
                If number_of_beams_shown < 33 Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 32 And number_of_beams_shown < 65 And ((beam_number + 1) Mod 2 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 64 And number_of_beams_shown < 97 And ((beam_number + 1) Mod 4 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 96 And number_of_beams_shown < 129 And ((beam_number + 1) Mod 5 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 128 And number_of_beams_shown < 161 And ((beam_number + 1) Mod 5 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 160 And number_of_beams_shown < 193 And ((beam_number + 1) Mod 10 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 192 And number_of_beams_shown < 225 And ((beam_number + 1) Mod 10 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 224 And number_of_beams_shown < 257 And ((beam_number + 1) Mod 10 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 256 And number_of_beams_shown < 289 And ((beam_number + 1) Mod 10 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If

                If number_of_beams_shown > 288 And number_of_beams_shown < 321 And ((beam_number + 1) Mod 10 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 320 And number_of_beams_shown < 353 And ((beam_number + 1) Mod 20 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If
                If number_of_beams_shown > 352 And number_of_beams_shown < 385 And ((beam_number + 1) Mod 20 = 0) Then
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(0, array_pos_tx - 6))
                    g_image.DrawString(Str((beam_number * 2 + 1)), graphics_font_arial_7, Brushes.White, New PointF(size_Y_axis - 28, array_pos_rx - 6))
                End If

            End If

            ' Crossed beams are drawn only when both this beam and the next are not blanked. So
            ' blanking_data_straight_beam must hold at least max_display_value + 1 entries,
            ' because index beam_number + 1 reaches max_display_value.
            If blanking_data_holder.blanking_data_straight_beam(beam_number) = False Then
                If blanking_data_holder.blanking_data_straight_beam(beam_number + 1) = False Then

                    'down scan is offset along the tx or rx pair to try and improve the beam scanning accuracy
                    If plot_data.down_scan_data_in_bits(beam_number) = True And beam_number >= 0 And beam_number < (number_of_beams - 1) Then g_image.DrawLine(Pen_made, y_axis_line_stop, plot_data_x_pos_rx_stop, y_axis_line_start, plot_data_x_pos_tx_stop)
                    If plot_data.down_scan_data_in_bits(beam_number) = False And beam_number >= 0 And beam_number < (number_of_beams - 1) Then g_image.DrawLine(Pen_blocked, y_axis_line_stop, plot_data_x_pos_rx_stop, y_axis_line_start, plot_data_x_pos_tx_stop)

                    If plot_data.up_scan_data_in_bits(beam_number) = True And beam_number >= 0 And beam_number < (number_of_beams - 1) Then g_image.DrawLine(Pen_made, y_axis_line_stop, next_beam_pos, y_axis_line_start, array_pos_tx)
                    If plot_data.up_scan_data_in_bits(beam_number) = False And beam_number >= 0 And beam_number < (number_of_beams - 1) Then g_image.DrawLine(Pen_blocked, y_axis_line_stop, next_beam_pos, y_axis_line_start, array_pos_tx)

                End If
                ' The straight beam is drawn after the crossed beams so that it lies on top of
                ' them where they meet at the columns.
                If plot_data.parrel_scan_data_in_bits(beam_number) = True And beam_number >= 0 Then g_image.DrawLine(Pen_made, y_axis_line_start, array_pos_tx, y_axis_line_stop, array_pos_rx)
                If plot_data.parrel_scan_data_in_bits(beam_number) = False And beam_number >= 0 Then g_image.DrawLine(Pen_blocked, y_axis_line_start, array_pos_tx, y_axis_line_stop, array_pos_rx)

                If cross_beam_debug_running = True Then
                    If plot_data.down_scan_data_in_bits(beam_number) = False And beam_number >= 0 And beam_number < number_of_beams Then debug_output_pushed(Color.Red, "Beam Path Up TX : " & Str(beam_number + 1) & " To RX : " & Str(beam_number + 2) & " Blocked")
                    If plot_data.up_scan_data_in_bits(beam_number) = False And beam_number > 0 And beam_number < (number_of_beams - 1) Then debug_output_pushed(Color.Red, "Beam Path down  TX : " & Str(beam_number + 2) & " To RX : " & Str(beam_number + 1) & " Blocked")
                    If plot_data.parrel_scan_data_in_bits(beam_number) = False And beam_number >= 0 Then debug_output_pushed(Color.Red, "Beam parrel : " & Str(beam_number + 1) & " Blocked" & Chr(10) & Chr(10))
                End If
            Else
                If debug_display_running Then Trace.WriteLine(" Beam " & Str((beam_number + 1)) & " is blanked")
                ' A blanked beam gets only its straight line, in the blanked colour. Its crossed
                ' beams are not drawn at all.
                g_image.DrawLine(Pen_blanked, y_axis_line_start, array_pos_tx, y_axis_line_stop, array_pos_rx)
            End If

        Next
        If debug_display_running Then Trace.WriteLine(" xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")

        Dim old_image As Image = PICTBOX_graph_draw_area.Image
        PICTBOX_graph_draw_area.Image = bm
        If old_image IsNot Nothing Then old_image.Dispose()
        ''  http://www.dreamincode.net/forums/topic/194014-basic-steps-for-drawing-and-saving-an-image-using-graphics/
        PICTBOX_graph_draw_area.Refresh()
        ' Disposing the Graphics leaves the bitmap alone, and the picture box keeps showing it.
        ' Refresh has already painted it before this point.
        g_image.Dispose()
        Pen_blocked.Dispose() : Pen_made.Dispose() : Pen_blanked.Dispose() : font_arial_bold.Dispose()
        '  http://www.dreamincode.net/forums/topic/194014-basic-steps-for-drawing-and-saving-an-image-using-graphics/
        Application.DoEvents()
    End Sub
    Public Sub display_inverse(ByVal inverse_display As Boolean)
        'code to invert the plot to show TX at the top 
        '      that can be toggled on mouse click


        ' The two orientations differ only in x_axis_offset (25 or 30), the RX/TX label row and
        ' the cable end notice row. When inverted, the label row is height - 30 + 15, so 585 for a
        ' 600 pixel box.
        If inverse_display = False Then

            display_size.xmin = 0 '                                                ' ' stes up data for drawing the rectangular border within which the data is plotted
            display_size.ymin = 0
            display_size.ymin = 0
            display_size.xmax = 0
            display_size.ymax = 0
            ' Sizes are read from the picture box at the time of this call. A later resize is not
            ' picked up until this or display_inverse_initialise runs again.
            display_size.size_x_axis_physical = PICTBOX_graph_draw_area.ClientSize.Height                   '   This is the displayed size of the window on screen
            display_size.size_x_axis = display_size.size_x_axis_physical
            display_size.x_axis_offset = 25                  '   indents the display
            display_size.x_axis_top_offset = 30
            display_size.size_Y_axis = PICTBOX_graph_draw_area.ClientSize.Width
            display_size.display_inversed = inverse_display
            display_size.x_pos_for_rx_tx_text = 6
            display_size.y_pos_for_cable_end_notice = 580


        Else
            display_size.xmin = 0  '                                 ' ' stes up data for drawing the rectangular border within which the data is plotted
            display_size.ymin = 0
            display_size.ymin = 0
            display_size.xmax = 0
            display_size.ymax = 0
            display_size.size_x_axis_physical = PICTBOX_graph_draw_area.ClientSize.Height                   '   This is the displayed size of the window on screen
            display_size.size_x_axis = display_size.size_x_axis_physical
            display_size.x_axis_offset = 30                  '   indents the display
            display_size.x_axis_top_offset = 30
            display_size.size_Y_axis = PICTBOX_graph_draw_area.ClientSize.Width
            display_size.display_inversed = inverse_display
            display_size.x_pos_for_rx_tx_text = display_size.size_x_axis_physical - display_size.x_axis_top_offset + 15
            display_size.y_pos_for_cable_end_notice = 12

        End If

        ' Setting this flag under the worker's lock forces the next data pass to redraw, even when
        ' the beam data has not changed. That is how a flip becomes visible.
        SyncLock background_work_data_pump_read_light_curtain
            background_work_data_pump_read_light_curtain.blanking_data_updated = True
        End SyncLock

    End Sub
    Public Sub display_inverse_initialise()
        'code to invert the plot to show TX at the top 
        '      that can be toggled on mouse click

        display_size.xmin = 0 '                                                ' ' stes up data for drawing the rectangular border within which the data is plotted
        display_size.ymin = 0
        display_size.ymin = 0
        display_size.xmax = 0
        display_size.ymax = 0
        display_size.size_x_axis_physical = PICTBOX_graph_draw_area.ClientSize.Height                   '   This is the displayed size of the window on screen
        display_size.size_x_axis = display_size.size_x_axis_physical
        display_size.x_axis_offset = 25                  '   indents the display
        display_size.x_axis_top_offset = 30
        display_size.size_Y_axis = PICTBOX_graph_draw_area.ClientSize.Width
        ' This stored value is replaced during each draw by size_Y_axis - y_axis_offset.
        display_size.y_axis_line_stop = 0
        display_size.y_axis_offset = 30
        display_size.y_axis_line_start = 32

        display_size.x_pos_for_rx_tx_text = 6

        ' The plot always starts with RX at the bottom. x_pos_for_cable_end_notice is set only
        ' here, and flipping does not move it.
        display_size.display_inversed = False

        display_size.x_pos_for_cable_end_notice = 150                   ' soon to be adjustable   zeroing offset due to damaged cable end and lenght of cable from winch . If using winch system not core barel and zeroing offset due to damaged cable end.
        display_size.y_pos_for_cable_end_notice = 580
        'syncronised subroutines
    End Sub


    Public Sub draw_data_plot_buffer_parrel_scan_Marshal(ByVal plot_data As util_Modbus_read_data_structure)
        'For plotting . For information from a background worker thread is required to plot information on a form and as Visual basic crashe if one thread tries to accesses another threads function emough to plot the data directly. it does nor allow cross thread operation,
        'a background worker needs to use the UI threads  form controls to be able to print the information but an error occurs as
        'MSDN background worker page exsample "UpdateUI" cannot be called from a different thread
        'This sub routine is used to market the data from one thread to another  so that a Background worker thread cann send information using a marshalled call to the sub routine.

        ' This is an MSDN Sanctioned method of passing data to the forms control
        draw_data_plot_buffer_Parrel_scan_Marshal1 = New draw_data_plot_buffer_Parrel_scan_MarshalDelegate(AddressOf draw_data_plot_process_parrel_scan)
        ' Invoke expects its arguments in an object array, one element per delegate parameter.
        Dim o(0) As Object
        o(0) = plot_data
        Try
            ' Invoke blocks the worker until the UI thread has finished drawing. It also rethrows
            ' any exception from the draw on this thread. The empty Catch drops those exceptions
            ' as well as failures from a closing form, so the worker keeps running.
            Invoke(draw_data_plot_buffer_Parrel_scan_Marshal1, o)
            'we have to call the Invoke ourselves due to threading issues
        Catch ex As Exception
        End Try
    End Sub
    Public Sub draw_data_plot_process_parrel_scan(ByVal plot_data As util_Modbus_read_data_structure) ' local variable that are to be saved between calls to this sub . (not overwritten)
        Application.DoEvents()

        Dim arrays_identical As Boolean = False
        ' The first successful pass has no earlier read to compare against, so it stores the data
        ' and draws it unconditionally.
        If light_curtain_beam_data_registers_previous_read.Modbus_read_data_successful = False Then
            light_curtain_beam_data_registers = plot_data  '               ' saves the current data plotted in a form that uses is global and accesible
            light_curtain_beam_data_registers_previous_read = plot_data
            draw_data_plot_parrel_scan_update(light_curtain_beam_data_registers)
            background_work_data_pump_read_light_curtain.blanking_data_updated = False
        Else
            If background_work_data_pump_read_light_curtain.blanking_data_updated = False Then  'look at this to ensure it is doing what is intilded
                ' false equals the data change blank is not being made and slecion and diplay needs checking

                arrays_identical = check_data_arrays_identical(light_curtain_beam_data_registers, light_curtain_beam_data_registers_previous_read, "draw_data_plot_process")

                light_curtain_beam_data_registers_previous_read = light_curtain_beam_data_registers
                light_curtain_beam_data_registers = plot_data  '                      ' saves the current data plotted in a form that uses is global and accesible
                If arrays_identical = False Then draw_data_plot_parrel_scan_update(light_curtain_beam_data_registers)
            End If
            ' When the settings flag is set, both held reads move on and the plot is redrawn
            ' without a comparison. The flag is then cleared.
            If background_work_data_pump_read_light_curtain.blanking_data_updated = True Then
                'blanking updated = true signels that new settings need to be loaded prior to processing the plot data.
                light_curtain_beam_data_registers_previous_read = light_curtain_beam_data_registers
                light_curtain_beam_data_registers = plot_data  '                      ' saves the current data plotted in a form that uses is global and accesible
                ' this updates the blanking as members of the structure group zalbefen_blanking_data_array.types(0).zalbefen_beam... and so on.

                draw_data_plot_parrel_scan_update(light_curtain_beam_data_registers)
                background_work_data_pump_read_light_curtain.blanking_data_updated = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unpacks the register bytes into one boolean per beam and plots them. Any failure in the read
    ''' stops the worker.
    ''' </summary>
    Public Sub draw_data_plot_parrel_scan_update(ByVal read_data As util_Modbus_read_data_structure) ' local variable that are to be saved between calls to this sub . (not overwritten)
        '//*****************************************************************************************
        ' checks data array changes and load new settings before plotting the data. 
        ' It is not the best way to do it due to MODBUS TCP transmissions only allow 1024 values in 8 bit (bit registers) or up to 128 bytes.
        ' each beam is stored in a single bit rembmber  from 1-8 (byte[1]) 9-16 (byte[2]) 17-24 (byte) 25-32 (byte[4]) and so on.

        ' please Note if the number of beams set is less than a multiole of 16 than the spare bits 
        '*****************
        Dim debug As Boolean = False

        ' Used here only to format packets as text for the messages.
        Dim Modbus_CRC_Check As New Modbus_CRC16M

        Dim i As Integer = 0  ' loop counter
        Dim byte_to_Bool_array As BitArray
        Dim bits_debug_text As String = ""

        Dim bit_index As Integer = 0
        Dim byte_array_length As Integer = 0
        '*************rectifing changed to a 16 channel at a time data transfer ******************

        byte_array_length = System.Math.Ceiling(background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain / 8)  ' type conversion datatype needs to maitch
        ' save all changes together as one single array element
        byte_array_length = byte_array_length + byte_array_length Mod 2

        Dim plot_beam_data_array As New util_light_curtain_beam_data_array_structure(byte_array_length * 8 - 1)

        Dim message_text As String = ""

        Dim byte_index As Integer = 0 ' counts the bytes converted from the read data array
        If debug Then Trace.WriteLine(" number of beams = " & Str(plot_beam_data_array.data_array.Length))
        ' A short packet or a failed read goes to the error path instead of being partly decoded.
        If (read_data.data_array.Length >= byte_array_length And read_data.Modbus_read_data_successful) Then  ' readbyte Array is the byte read value arrya the data array is the bollean value array.

            ' byte to boolean array conversion

            i = 0
            For byte_index = 0 To (byte_array_length - 1)  ' this is the loop for translation read_byte is the incoming byte from the comms port
                byte_to_Bool_array = byte8_to_boolean_array_MSB_last_bit(sequential_lookup_to_byte(read_data.data_array(byte_index))) 'convert byte value to set 8 boolean values in an array boolean_array. 

                bit_index = 0 ' reset bollean_array_inc so that the new boolean data can go directly alongside, it enables it to follow on from the values set 
                If debug Then Trace.Write(Str(read_data.data_array(byte_index)) & " , ")
                ' Do...Loop Until tests after the body, so each byte after the last beam still
                ' copies one bit. The index still stays below byte_array_length*8.
                Do
                    plot_beam_data_array.data_array(i) = byte_to_Bool_array(bit_index)

                    If debug Then bits_debug_text = bits_debug_text & " " & Str(plot_beam_data_array.data_array(i))
                    i = i + 1
                    bit_index = bit_index + 1
                Loop Until i >= background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain Or bit_index >= 8

                If debug Then
                    message_text = "Position i = " & Str(byte_index) & " Data byte " & Str(read_data.data_array(byte_index)) & " Position in byte read_byte_i = " & Str(bit_index)
                    message_text = message_text & " Beam array Index = " & Str(i) & " Beam " & bits_debug_text
                    Trace.WriteLine(message_text)
                    bits_debug_text = ""
                End If
            Next

            ' end of conversion of byte values to boolean values.

            If debug Then Trace.WriteLine("data plotted on screen " & Chr(10) & Modbus_CRC_Check.byte_packet_to_string(read_data.data_array) & Chr(10) & Chr(10))

            '''' used for light curtain data plot. 
            ' load light curtain array variable that is used ain tight curtains to hold the lates information read from the beam data arrays comparision.
            ' This is not an ideal solution to sharing data between threads.
            light_curtain_beam_data_array = plot_beam_data_array
            ''''

            If plot_beam_data_array.data_array.Length > 3 Then
                draw_data_plot(plot_beam_data_array.data_array)
            Else
                MsgBox("Error trying to plot light curtain data which contains less than 4 beams" & Chr(10) & " Application will now shutdown") '
                close_down_application_safely_subroutine()
            End If
        Else

            message_text = "Connection error " & Chr(10) & Chr(10)
            message_text = message_text & " Background worker read returned the following error beam data result packet" & Chr(10) & Modbus_CRC_Check.byte_packet_to_string(read_data.data_array) & Chr(10)
            message_text = message_text & " MODBUS status approval " & Str(read_data.Modbus_read_data_successful) & Chr(10)
            message_text = message_text & " Modbus Packet size  " & Str(read_data.data_array.Length) & Chr(10)

            If debug = True Then
                Trace.WriteLine(message_text)
            Else
                ' MsgBox is modal on the UI thread, so no plotting happens until it is closed. The
                ' worker is then asked to shut down.
                MsgBox(message_text)
            End If

            'event raised to display the above message to the display to the user .
            write_variable_to_background_work_data_pump_read_light_curtain(backgroundworker_varables_types_for_light_curtain.shut_down, True)
        End If
        plot_beam_data_array = Nothing

        Exit Sub
    End Sub

    Public Sub draw_data_plot_buffer_cross_scan_Marshal(ByVal plot_data As cross_beam_data_class.cross_beam_data_struc)
        'For plotting . For information from a background worker thread is required to plot information on a form and as Visual basic crashe if one thread tries to accesses another threads function emough to plot the data directly. it does nor allow cross thread operation,
        'a background worker needs to use the UI threads  form controls to be able to print the information but an error occurs as
        'MSDN background worker page exsample "UpdateUI" cannot be called from a different thread
        'This sub routine is used to market the data from one thread to another  so that a Background worker thread cann send information using a marshalled call to the sub routine.

        ' This is an MSDN Sanctioned method of passing data to the forms control
        draw_data_plot_buffer_cross_scan_Marshal1 = New draw_data_plot_buffer_cross_scan_MarshalDelegate(AddressOf draw_data_plot_process_cross_scan)
        Dim o(0) As Object
        o(0) = plot_data
        Try
            Invoke(draw_data_plot_buffer_cross_scan_Marshal1, o)
            'we have to call the Invoke ourselves due to threading issues
        Catch ex As Exception
        End Try
    End Sub
    Public Sub draw_data_plot_process_cross_scan(ByVal plot_data As cross_beam_data_class.cross_beam_data_struc)
        Application.DoEvents()
        Dim plot_data_changed As Boolean = False
        SyncLock cross_beam_data
            ' A previous read that was not successful means there is nothing valid to compare
            ' against, so a redraw is forced.
            If cross_beam_data.previous.Modbus_read_data_successful = False Then plot_data_changed = True

        End SyncLock
        SyncLock background_work_data_pump_read_light_curtain
            ' The flags are cleared before drawing and under the worker's lock. A flag set again
            ' while drawing then forces the next pass to redraw.
            If background_work_data_pump_read_light_curtain.blanking_data_updated = True Or background_work_data_pump_read_light_curtain.first_scan = True Then
                plot_data_changed = True
                background_work_data_pump_read_light_curtain.blanking_data_updated = False
                background_work_data_pump_read_light_curtain.first_scan = False
            End If
        End SyncLock

        If plot_data_changed Then
            draw_data_plot_cross_scan_update(plot_data)
        Else
            ' In demo mode only forced redraws happen, and changes in the data alone never trigger
            ' a draw.
            If project_demo_no_comms = False Then
                ' ignored when screen capture enabled 
                ' checks data array changes and load new settings before plotting the data. 
                ' It is not the best way to do it due to MODBUS TCP transmissions only allow 1024 values in 8 bit (bit registers) or up to 128 bytes.
                ' each beam is stored in a single bit rembmber  from 1-8 (byte[1]) 9-16 (byte[2]) 17-24 (byte) 25-32 (byte[4]) and so on.
                SyncLock cross_beam_data
                    ' Unlike the parallel path, this compares the incoming data directly with the
                    ' last stored read.
                    plot_data_changed = check_data_array_for_change_in_cross_beam_settings(plot_data, cross_beam_data.previous, "draw_data_plot_process_cross_scan")
                End SyncLock
                If plot_data_changed Then
                    draw_data_plot_cross_scan_update(plot_data)
                Else

                End If
            End If
        End If
        ''''''''''''''''' Send to the updater for saving to the structures '''''''''''''''''''''''''
        SyncLock cross_beam_data
            ' The previous read is always replaced by the latest one, even when nothing was drawn.
            cross_beam_data.previous = plot_data
        End SyncLock
    End Sub


End Class
