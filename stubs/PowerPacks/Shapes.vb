' Stand-in for the PowerPacks shapes (Microsoft.VisualBasic.PowerPacks is not to be had here): a
' ShapeContainer control that paints its OvalShape and RectangleShape items. Only the members
' that the forms and code of this program use are present.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    ''' <summary>How the inside of a shape is painted: not at all (a lamp shown off) or in FillColor.</summary>
    Public Enum FillStyle
        Transparent = 0
        Solid = 1
    End Enum

    ''' <summary>A shape drawn by the ShapeContainer it sits in; any change repaints that container.</summary>
    Public MustInherit Class Shape
        Private _parent As ShapeContainer
        Private _location As Point
        Private _size As Size = New Size(75, 23)
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Private _border_colour As Color = SystemColors.WindowText

        Public Property Name As String = ""

        ''' <summary>The container that draws the shape; setting it moves the shape into that container.</summary>
        Public Property Parent As ShapeContainer
            Get
                Return _parent
            End Get
            Set(value As ShapeContainer)
                If value Is _parent Then Return
                If value Is Nothing Then _parent.Shapes.Remove(Me) Else value.Shapes.Add(Me)
            End Set
        End Property

        Friend Sub attach_to(container As ShapeContainer)
            _parent = container
        End Sub

        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(value As Point)
                _location = value : Refresh()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                _size = value : Refresh()
            End Set
        End Property

        ''' <summary>A disabled shape is drawn with a grey border.</summary>
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value : Refresh()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Refresh()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _border_colour
            End Get
            Set(value As Color)
                _border_colour = value : Refresh()
            End Set
        End Property

        Public ReadOnly Property Bounds As Rectangle
            Get
                Return New Rectangle(_location, _size)
            End Get
        End Property

        ''' <summary>Has the container draw the shape again.</summary>
        Public Sub Refresh()
            If _parent IsNot Nothing Then _parent.Invalidate()
        End Sub

        ''' <summary>Paints the shape in container coordinates.</summary>
        Friend MustOverride Sub Draw(g As Graphics)

        Protected Function border_pen() As Pen
            Return New Pen(If(_enabled, _border_colour, SystemColors.GrayText))
        End Function
    End Class

    ''' <summary>A shape with an inside: BackColor (when not transparent) under FillColor (when FillStyle is Solid).</summary>
    Public MustInherit Class SimpleShape
        Inherits Shape
        Private _back_colour As Color = Color.Transparent
        Private _fill_colour As Color = Color.Black
        Private _fill_style As FillStyle = FillStyle.Transparent

        Public Property BackColor As Color
            Get
                Return _back_colour
            End Get
            Set(value As Color)
                _back_colour = value : Refresh()
            End Set
        End Property

        Public Property FillColor As Color
            Get
                Return _fill_colour
            End Get
            Set(value As Color)
                _fill_colour = value : Refresh()
            End Set
        End Property

        Public Property FillStyle As FillStyle
            Get
                Return _fill_style
            End Get
            Set(value As FillStyle)
                _fill_style = value : Refresh()
            End Set
        End Property

        ''' <summary>Fills the path of the shape with the outline given, then draws its border.</summary>
        Protected Sub paint_outline(g As Graphics, outline As Drawing2D.GraphicsPath)
            If _back_colour.A > 0 Then
                Using b As New SolidBrush(_back_colour)
                    g.FillPath(b, outline)
                End Using
            End If
            If _fill_style = FillStyle.Solid Then
                Using b As New SolidBrush(_fill_colour)
                    g.FillPath(b, outline)
                End Using
            End If
            Using p As Pen = border_pen()
                g.DrawPath(p, outline)
            End Using
        End Sub
    End Class

    Public Class OvalShape
        Inherits SimpleShape

        Friend Overrides Sub Draw(g As Graphics)
            Using outline As New Drawing2D.GraphicsPath()
                outline.AddEllipse(Bounds)
                paint_outline(g, outline)
            End Using
        End Sub
    End Class

    Public Class RectangleShape
        Inherits SimpleShape

        Friend Overrides Sub Draw(g As Graphics)
            Using outline As New Drawing2D.GraphicsPath()
                outline.AddRectangle(Bounds)
                paint_outline(g, outline)
            End Using
        End Sub
    End Class

    ''' <summary>The shapes of one container; adding or removing one sets its Parent and repaints.</summary>
    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)
        Private ReadOnly _owner As ShapeContainer

        Friend Sub New(owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            If item.Parent IsNot Nothing Then item.Parent.Shapes.Remove(item)
            MyBase.InsertItem(index, item)
            item.attach_to(_owner)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).attach_to(Nothing)
            MyBase.RemoveItem(index)
            _owner.Invalidate()
        End Sub
    End Class

    ''' <summary>A control on which the shapes are drawn, in the order they were added.</summary>
    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>The form's automatic scaling moves and sizes the shapes with their container, so they stay by their labels.</summary>
        Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
            MyBase.ScaleControl(factor, specified)
            For Each s As Shape In Shapes
                s.Location = New Point(CInt(s.Location.X * factor.Width), CInt(s.Location.Y * factor.Height))
                s.Size = New Size(CInt(s.Size.Width * factor.Width), CInt(s.Size.Height * factor.Height))
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For Each s As Shape In Shapes
                If s.Visible Then s.Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
