' Stands in for Microsoft.VisualBasic.PowerPacks (Visual Basic Power Packs): the line, oval and
' rectangle shapes and the ShapeContainer that draws them on a form.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

    ''' <summary>A shape drawn by its ShapeContainer; changing a property redraws the container.</summary>
    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component
        Private _visible As Boolean = True
        Private _border As Color = SystemColors.WindowText
        Public Property Name As String
        Public Property Parent As ShapeContainer

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Changed()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _border
            End Get
            Set(value As Color)
                _border = value : Changed()
            End Set
        End Property

        Protected Sub Changed()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

        Friend MustOverride Sub Draw(g As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape
        Private _x1, _y1, _x2, _y2 As Integer
        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(value As Integer)
                _x1 = value : Changed()
            End Set
        End Property
        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(value As Integer)
                _y1 = value : Changed()
            End Set
        End Property
        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(value As Integer)
                _x2 = value : Changed()
            End Set
        End Property
        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(value As Integer)
                _y2 = value : Changed()
            End Set
        End Property

        Friend Overrides Sub Draw(g As Graphics)
            Using pen As New Pen(BorderColor)
                g.DrawLine(pen, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

    ''' <summary>A shape with a bounding box: filled with BackColor when BackStyle is Opaque, outlined with BorderColor.</summary>
    Public MustInherit Class SimpleShape
        Inherits Shape
        Private _bounds As New Rectangle(0, 0, 75, 23)
        Private _back As Color = SystemColors.Control
        Private _style As BackStyle = BackStyle.Transparent
        ' FillColor/FillGradientColor only show with a FillStyle, which nothing here sets.
        Public Property FillColor As Color = Color.Black
        Public Property FillGradientColor As Color = Color.Black

        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                _back = value : Changed()
            End Set
        End Property

        Public Property BackStyle As BackStyle
            Get
                Return _style
            End Get
            Set(value As BackStyle)
                _style = value : Changed()
            End Set
        End Property

        Public Property Location As Point
            Get
                Return _bounds.Location
            End Get
            Set(value As Point)
                _bounds.Location = value : Changed()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _bounds.Size
            End Get
            Set(value As Size)
                _bounds.Size = value : Changed()
            End Set
        End Property

        Public Property Left As Integer
            Get
                Return _bounds.X
            End Get
            Set(value As Integer)
                Location = New Point(value, _bounds.Y)
            End Set
        End Property

        Public Property Top As Integer
            Get
                Return _bounds.Y
            End Get
            Set(value As Integer)
                Location = New Point(_bounds.X, value)
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _bounds.Width
            End Get
            Set(value As Integer)
                Size = New Size(value, _bounds.Height)
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return _bounds.Height
            End Get
            Set(value As Integer)
                Size = New Size(_bounds.Width, value)
            End Set
        End Property

        ''' <summary>
        ''' Outlines are always drawn with a solid pen one pixel wide, and only BackColor fills the
        ''' shape, whereas the Power Packs shapes also take BorderWidth, BorderStyle and FillStyle.
        ''' </summary>
        Friend Overrides Sub Draw(g As Graphics)
            Dim r As New Rectangle(_bounds.X, _bounds.Y, _bounds.Width - 1, _bounds.Height - 1)
            If _style = BackStyle.Opaque Then
                Using b As New SolidBrush(_back)
                    DrawShape(g, Nothing, b, r)
                End Using
            End If
            Using pen As New Pen(BorderColor)
                DrawShape(g, pen, Nothing, r)
            End Using
        End Sub

        ''' <summary>Fills (brush) or outlines (pen) the shape inside r.</summary>
        Protected MustOverride Sub DrawShape(g As Graphics, pen As Pen, brush As Brush, r As Rectangle)
    End Class

    Public Class OvalShape
        Inherits SimpleShape
        Protected Overrides Sub DrawShape(g As Graphics, pen As Pen, brush As Brush, r As Rectangle)
            If brush IsNot Nothing Then g.FillEllipse(brush, r) Else g.DrawEllipse(pen, r)
        End Sub
    End Class

    Public Class RectangleShape
        Inherits SimpleShape
        Protected Overrides Sub DrawShape(g As Graphics, pen As Pen, brush As Brush, r As Rectangle)
            ' Corners are always square here, whereas the Power Packs RectangleShape rounds them
            ' by its CornerRadius.
            If brush IsNot Nothing Then g.FillRectangle(brush, r) Else g.DrawRectangle(pen, r)
        End Sub
    End Class

    ''' <summary>The shapes of one container; adding a shape makes the container its Parent.</summary>
    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)
        Private ReadOnly owner As ShapeContainer

        Friend Sub New(container As ShapeContainer)
            owner = container
        End Sub

        Public Sub AddRange(shapes() As Shape)
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = owner
            owner.Invalidate()
        End Sub
    End Class

    ''' <summary>A transparent control that paints its shapes, in order, over the form's background.</summary>
    Public Class ShapeContainer
        Inherits Control

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.Transparent
        End Sub

        Public ReadOnly Property Shapes As ShapeCollection

        ''' <summary>
        ''' Shapes are only painted here and no mouse input reaches them, whereas in Power Packs the
        ''' container passes Click and the other mouse events on to the shape under the pointer.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                If s.Visible Then s.Draw(e.Graphics)
            Next
        End Sub
    End Class
End Namespace
