''' <summary>
''' Lets the user choose one of seven fixed colours for each of three kinds of beam: made, broken
''' and blanked. Each radio button's change handler sends its beam kind and colour to
''' Mainform.set_grpahic_display_colours, so Mainform holds the chosen colour rather than this form.
''' In the other direction, the three public set methods take a System.Drawing.Color and tick the
''' matching button in one group. Ticking that button raises its change event, which sends the
''' colour on to Mainform. The defaults button reuses those set methods.
''' </summary>
Public Class Set_graphics_colours


    ''' <summary>
    ''' CheckedChanged is raised whenever Checked changes, both when this button is ticked and when
    ''' another button in its group clears it. The handler does not read Checked, so it passes Red
    ''' in either case. Every handler in this form follows the same pattern.
    ''' </summary>
    Private Sub RB_BM_red_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_red.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_made, Mainform.display_colours.Red)

    End Sub

    Private Sub RB_BM_Orange_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_Orange.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_made, Mainform.display_colours.Orange)

    End Sub

    Private Sub RB_BM_yellow_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_yellow.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_made, Mainform.display_colours.Yellow)

    End Sub

    Private Sub RB_BM_green_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_green.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_made, Mainform.display_colours.Green)
    End Sub

    Private Sub RB_BM_blue_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_blue.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_made, Mainform.display_colours.Blue)

    End Sub

    Private Sub RB_BM_black_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_black.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_made, Mainform.display_colours.Black)

    End Sub

    Private Sub RB_BM_brown_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_brown.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_made, Mainform.display_colours.Brown)

    End Sub

    ''' <summary>
    ''' Ticks the made-beams button whose colour equals Colour_to_set. Color equality also compares
    ''' whether a colour is a named known colour. So Color.FromArgb(255, 0, 0) does not match
    ''' Color.Red and falls through to Case Else.
    ''' </summary>
    Public Sub RB_BM_set(ByVal Colour_to_set As System.Drawing.Color)
        Trace.WriteLine("Window open set : Radio buttons for Beams made colours")
        ' The lock on the group's panel only serialises this block with other code that locks the
        ' same panel object. It does not stop the UI thread from handling events.
        SyncLock TableLayoutPanel2
            Select Case Colour_to_set
                Case System.Drawing.Color.Red
                    ' Setting Checked to True raises CheckedChanged only if the button was not
                    ' already checked. In that case the handler above sends the colour to
                    ' Mainform. A call with the colour already selected therefore sends nothing.
                    RB_BM_red.Checked = True

                Case System.Drawing.Color.Orange
                    RB_BM_Orange.Checked = True
                Case System.Drawing.Color.Yellow
                    RB_BM_yellow.Checked = True

                Case System.Drawing.Color.Green
                    RB_BM_green.Checked = True

                Case System.Drawing.Color.Blue
                    RB_BM_blue.Checked = True

                Case System.Drawing.Color.Black

                    RB_BM_black.Checked = True
                Case System.Drawing.Color.Brown
                    RB_BM_brown.Checked = True
                ' Any colour other than these seven leaves the group's current selection
                ' unchanged.
                Case Else
            End Select
        End SyncLock
        ' DoEvents runs after the lock is released. It processes pending window messages, such as
        ' the repaint of the newly ticked button, before control returns to the caller.
        Application.DoEvents()


    End Sub
    ''' <summary>
    ''' Broken-beams group: the handlers pass beams_broken with their colour, following the same
    ''' pattern as the made-beams handlers.
    ''' </summary>
    Private Sub RB_BM_BR_RED_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_BR_RED.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.beams_broken, Mainform.display_colours.Red)

    End Sub

    Private Sub RB_BM_BR_Orange_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_BR_Orange.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.beams_broken, Mainform.display_colours.Orange)

    End Sub

    Private Sub RB_BM_BR_Yellow_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_BR_Yellow.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.beams_broken, Mainform.display_colours.Yellow)

    End Sub

    Private Sub RB_BM_BR_Green_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_BR_Green.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.beams_broken, Mainform.display_colours.Green)

    End Sub

    Private Sub RB_BM_BR_Blue_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_BR_Blue.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.beams_broken, Mainform.display_colours.Blue)


    End Sub

    Private Sub RB_BM_BR_Black_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_BR_Black.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.beams_broken, Mainform.display_colours.Black)

    End Sub

    Private Sub RB_BM_BR_brown_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_BR_brown.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.beams_broken, Mainform.display_colours.Brown)

    End Sub


    ''' <summary>
    ''' Works like RB_BM_set but ticks buttons in the broken-beams group and locks TableLayoutPanel3
    ''' instead.
    ''' </summary>
    Public Sub RB_BM_BR_set(ByVal Colour_to_set As System.Drawing.Color)
        Trace.WriteLine("Window open set : Radio buttons for Beams Broken Colours")
        SyncLock TableLayoutPanel3
            Select Case Colour_to_set

                ' Example: a call with Color.Red ticks RB_BM_BR_RED. If it was not already ticked,
                ' its handler sends beams_broken with Red to Mainform.
                Case System.Drawing.Color.Red
                    RB_BM_BR_RED.Checked = True

                Case System.Drawing.Color.Orange
                    RB_BM_BR_Orange.Checked = True
                Case System.Drawing.Color.Yellow
                    RB_BM_BR_Yellow.Checked = True

                Case System.Drawing.Color.Green
                    RB_BM_BR_Green.Checked = True


                Case System.Drawing.Color.Blue
                    RB_BM_BR_Blue.Checked = True

                Case System.Drawing.Color.Black
                    RB_BM_BR_Black.Checked = True
                Case System.Drawing.Color.Brown
                    RB_BM_BR_brown.Checked = True
                Case Else
            End Select
        End SyncLock
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Blanked-beams group: the handlers pass Beams_blanked with their colour.
    ''' </summary>
    Private Sub RB_BM_Blk_red_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_Blk_red.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_blanked, Mainform.display_colours.Red)

    End Sub

    Private Sub RB_BM_Blk_orange_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_Blk_orange.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_blanked, Mainform.display_colours.Orange)

    End Sub

    Private Sub RB_BM_Blk_yellow_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_Blk_yellow.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_blanked, Mainform.display_colours.Yellow)

    End Sub

    Private Sub RB_BM_Blk_green_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_Blk_green.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_blanked, Mainform.display_colours.Green)

    End Sub

    Private Sub RB_BM_Blk_blue_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_Blk_blue.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_blanked, Mainform.display_colours.Blue)

    End Sub

    Private Sub RB_BM_Blk_black_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_Blk_black.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_blanked, Mainform.display_colours.Black)

    End Sub

    Private Sub RB_BM_Blk_brown_CheckedChanged(sender As Object, e As EventArgs) Handles RB_BM_Blk_brown.CheckedChanged
        Mainform.set_grpahic_display_colours(Mainform.beam_type.Beams_blanked, Mainform.display_colours.Brown)


    End Sub
    ''' <summary>
    ''' Matches the other two set methods, except that the trace line is written while the lock is
    ''' held.
    ''' </summary>
    Public Sub RB_BM_Blk_set(ByVal Colour_to_set As System.Drawing.Color)
        SyncLock TableLayoutPanel4
            Trace.WriteLine("Window open set : Radio Buttons for beams blanked colours")
            Select Case Colour_to_set

                Case System.Drawing.Color.Red


                    RB_BM_Blk_red.Checked = True

                Case System.Drawing.Color.Orange

                    RB_BM_Blk_orange.Checked = True
                Case System.Drawing.Color.Yellow

                    RB_BM_Blk_yellow.Checked = True

                Case System.Drawing.Color.Green

                    RB_BM_Blk_green.Checked = True

                Case System.Drawing.Color.Blue

                    RB_BM_Blk_blue.Checked = True

                Case System.Drawing.Color.Black

                    RB_BM_Blk_black.Checked = True

                Case System.Drawing.Color.Brown
                    RB_BM_Blk_brown.Checked = True
                Case Else
            End Select
        End SyncLock
        Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Closing the form does not undo any colour already sent to Mainform, because each choice was
    ''' forwarded as soon as its button changed.
    ''' </summary>
    Private Sub BTN_set_colour_close_form_Click(sender As Object, e As EventArgs) Handles BTN_set_colour_close_form.Click
        Me.Close()
    End Sub

    Private Sub form_closed_by_user(sender As Object, e As System.EventArgs) Handles MyBase.FormClosed
        Me.Close()
    End Sub


    ''' <summary>
    ''' Restores the defaults: made green, broken red, blanked blue. The change events raised by
    ''' ticking the buttons send these colours to Mainform. A group that already shows its default
    ''' raises no event, so nothing is sent for that group.
    ''' </summary>
    Private Sub BTN_default_colours_Click(sender As Object, e As EventArgs) Handles BTN_default_colours.Click
        ' Color.Green here is the named known colour, so it matches Case Color.Green in RB_BM_set.
        RB_BM_set(Color.Green)
        RB_BM_BR_set(Color.Red)
        RB_BM_Blk_set(Color.Blue)

    End Sub
End Class
