' Draws a horizontal bar whose filled width follows Value's position between Minimum and Maximum,
' with a two-tone border. Setting Value clamps it to the range and, when AveragingFactor exceeds
' 1, averages it with recent values kept in a ring buffer. It then invalidates only the strip
' between the old and new bar ends, so OnPaint repaints just that part. The range, colour and
' factor setters repaint the whole control. The constructor sizes the buffer, which the Value
' setter needs before it is first called.
Imports System.Drawing.Drawing2D

Public Class Custom_progressbar

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ReDim val_array(val_average_factor + 1)
        ' ReDim gives AveragingFactor+2 slots; Value only reads slots 1 to AveragingFactor.
        clear_val_array() 'set to 0

    End Sub
    Dim min As Integer = 0
    Dim max As Integer = 100
    Dim val As Integer = 0
    Dim val_array() As Integer
    Dim val_average_factor As Integer = 1
    Dim set_val As Integer = 0
    ''' <summary>
    ''' The first Value set advances this to 2, so with a factor of 3 the slots fill in the order 2,
    ''' 3, 1, 2, …
    ''' </summary>
    Dim val_array_index_pointer As Integer = 1

    Dim barColor As Color = Color.Green

    ' Redraws the control in response to a resize.
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        Invalidate()

    End Sub

    ' Paints the control.
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim value_barBrush As New SolidBrush(barColor)

        ' Integer / gives a fraction. For example, with a range of 0–100 and val 25, this is 0.25,
        ' so a 200-pixel client area fills 50 pixels.
        Dim scaleF As Decimal = (val - min) / (max - min)
        Dim scaledRect As Rectangle = Me.ClientRectangle
        scaledRect.Width = Convert.ToInt32(scaledRect.Width * scaleF)

        g.FillRectangle(value_barBrush, scaledRect)

        ' The border is drawn after the fill so the bar never covers it.
        Draw3DBorder(g)

        'clean up resources (the Graphics belongs to the paint event)
        value_barBrush.Dispose()

    End Sub

    Public Property Minimum() As Integer
        Get
            Return min
        End Get

        Set(ByVal Value As Integer)
            ' Negative minimums are floored to 0.
            If Value < 0 Then
                min = 0
            Else
                min = Value
            End If
            ' min < max
            If Value > max Then
                min = Value
                min = Value

            End If
            ' min < value
            If val < min Then
                ' Pulls the current value up into the new range before the full repaint.
                val = min

            End If
            Invalidate()

        End Set
    End Property

    Public Property AveragingFactor() As Integer
        Get
            Return val_average_factor
        End Get

        Set(ByVal Value As Integer)
            ' Resizing the buffer discards all stored history. A factor of 0 or 1 turns averaging
            ' off, because the Value setter needs more than 1.
            If Value >= 0 Then
                val_average_factor = Value
                ReDim val_array(val_average_factor + 1)
                clear_val_array()
                Invalidate()
            Else
                Value = 0
            End If

        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return max
        End Get

        Set(ByVal Value As Integer)
            ' A maximum below the current minimum drags the minimum down to the same value.
            If Value < min Then
                min = Value

            End If
            ' max > value
            max = Value
            If val > max Then
                val = max

            End If
            Invalidate()

        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return val
        End Get

        Set(ByVal Value As Integer)
            ' The previous displayed value is kept so that only the changed strip is redrawn.
            Dim old_val As Integer = val
            Dim slot_index As Integer = 0
            Dim printstring As String = ""
            Dim printstring2 As String = ""

            If Value < min Then
                val = min

            ElseIf Value > max Then
                val = max

            Else
                val = Value

            End If

            If (AveragingFactor > 1 And val > -1) Then
                'val_array index pointer update
                If val_array_index_pointer >= AveragingFactor Then
                    val_array_index_pointer = 1
                Else
                    val_array_index_pointer = val_array_index_pointer + 1
                End If
                'update value at array pointer with value
                val_array(val_array_index_pointer) = val
                set_val = 0
                'sum the present values in the array
                For slot_index = 1 To AveragingFactor
                    ' Slots not yet written still hold 0, so the average ramps up. For example,
                    ' with a factor of 4, a first value of 80 gives 80/4 = 20.
                    set_val = set_val + val_array(slot_index)
                    printstring = printstring & " : " & Str(val_array(slot_index))
                    printstring2 = printstring2 & " : " & Str(slot_index)
                Next
                'Average the present values in the array
                set_val = set_val / AveragingFactor

            Else
                set_val = val
            End If
            update_progress_bar(set_val, old_val)
            ' The averaged value replaces val, so the getter and OnPaint show the smoothed value,
            ' while the buffer keeps the clamped raw values.
            val = set_val
        End Set

    End Property

    Public Property ProgressBarColor() As Color
        Get
            Return barColor
        End Get

        Set(ByVal Value As Color)
            barColor = Value

            Invalidate()

        End Set
    End Property

    Private Sub Draw3DBorder(ByVal g As Graphics)
        ' The top and left edges are dark gray and the bottom and right edges white, giving a
        ' sunken look. The pen width is subtracted so the far lines stay inside the client area.
        Dim PenWidth As Integer = Pens.White.Width
        g.DrawLine(Pens.DarkGray, New Point(Me.ClientRectangle.Left, Me.ClientRectangle.Top), _
                    New Point(Me.ClientRectangle.Width - PenWidth, Me.ClientRectangle.Top))
        g.DrawLine(Pens.DarkGray, New Point(Me.ClientRectangle.Left, Me.ClientRectangle.Top), _
                    New Point(Me.ClientRectangle.Left, Me.ClientRectangle.Height - PenWidth))
        g.DrawLine(Pens.White, New Point(Me.ClientRectangle.Left, Me.ClientRectangle.Height - PenWidth), _
                    New Point(Me.ClientRectangle.Width - PenWidth, Me.ClientRectangle.Height - PenWidth))
        g.DrawLine(Pens.White, New Point(Me.ClientRectangle.Width - PenWidth, Me.ClientRectangle.Top), _
                    New Point(Me.ClientRectangle.Width - PenWidth, Me.ClientRectangle.Height - PenWidth))

    End Sub

    ' Update the progress bar.
    Private Sub update_progress_bar(ByVal new_value As Integer, ByVal old_value As Integer)
        ' Calculate scale factors.
        ' Calculate rectangle
        Dim scaleF As Decimal
        ' For example, with a width of 200, a range of 0–100, an old value of 20 and a new value
        ' of 50, the old bar is 40 pixels and the new one 100, so the strip starts at X 40 and is
        ' 60 wide.
        Dim scaledRect As Rectangle = Me.ClientRectangle
        Dim scaledRect_old As Rectangle = Me.ClientRectangle
        Dim scaledUpdate As New Rectangle

        ' Scale damaged rectangle.
        scaleF = (new_value - min) / (max - min)
        scaledRect.Width = Convert.ToInt32(scaledRect.Width * scaleF)

        '  Scale damaged rectangle.
        scaleF = (old_value - min) / (max - min)
        scaledRect_old.Width = Convert.ToInt32(scaledRect_old.Width * scaleF)

        ' reset convert rectangle
        scaledUpdate = Nothing

        ' When the widths are equal, the else branch runs and yields a zero-width strip.
        If scaledRect.Width > scaledRect_old.Width Then
            ' if positive value
            scaledUpdate.X = scaledRect_old.Size.Width
            scaledUpdate.Width = scaledRect.Width - scaledRect_old.Width

        Else
            ' if negative value
            scaledUpdate.X = scaledRect.Size.Width
            scaledUpdate.Width = scaledRect_old.Width - scaledRect.Width

        End If

        ' The strip covers the full control height.
        scaledUpdate.Height = Me.Height

        ' Invalidate part of the control to be redrawn.
        Me.Invalidate(scaledUpdate)
    End Sub

    ' Clear the val_array.
    Private Sub clear_val_array()
        Dim loop_index As Integer = 0
        For loop_index = 0 To AveragingFactor
            val_array(loop_index) = 0
        Next
    End Sub

End Class
