' Stand-in for Microsoft.VisualBasic.PowerPacks: ShapeContainer (a control that paints its shapes), Shape,
' LineShape, RectangleShape and BackStyle, with the members the program's designers use.

Public Enum BackStyle
    Transparent = 0
    Opaque = 1
End Enum

''' <summary>A control laid over its parent that draws the shapes of its Shapes collection.</summary>
Public Class ShapeContainer
    Inherits Control

    Private ReadOnly _shapes As ShapeCollection

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or
                 ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw, True)
        BackColor = Color.Transparent
        _shapes = New ShapeCollection(Me)
    End Sub

    Public ReadOnly Property Shapes As ShapeCollection
        Get
            Return _shapes
        End Get
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        For Each s As Shape In _shapes
            s.Draw(e.Graphics)
        Next
    End Sub
End Class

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
        MyBase.InsertItem(index, item)
        item.Parent = _owner
        _owner.Invalidate()
    End Sub
End Class

''' <summary>
''' Shapes here raise no mouse or click events and cannot take focus, unlike PowerPacks shapes,
''' which do.
''' </summary>
Public MustInherit Class Shape
    Inherits System.ComponentModel.Component

    Private _borderColor As Color = SystemColors.WindowText
    Private _borderWidth As Integer = 1

    Public Property Name As String
    ''' <summary>
    ''' Setting Parent only stores the container here and neither adds the shape to its Shapes nor
    ''' repaints it, so only shapes added through the Shapes collection are drawn, unlike
    ''' PowerPacks, where setting Parent moves the shape into that container.
    ''' </summary>
    Public Property Parent As ShapeContainer

    Public Property BorderColor As Color
        Get
            Return _borderColor
        End Get
        Set(value As Color)
            _borderColor = value
            Invalidate()
        End Set
    End Property

    Public Property BorderWidth As Integer
        Get
            Return _borderWidth
        End Get
        Set(value As Integer)
            _borderWidth = value
            Invalidate()
        End Set
    End Property

    Public Sub Invalidate()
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
            _x1 = value
            Invalidate()
        End Set
    End Property

    Public Property Y1 As Integer
        Get
            Return _y1
        End Get
        Set(value As Integer)
            _y1 = value
            Invalidate()
        End Set
    End Property

    Public Property X2 As Integer
        Get
            Return _x2
        End Get
        Set(value As Integer)
            _x2 = value
            Invalidate()
        End Set
    End Property

    Public Property Y2 As Integer
        Get
            Return _y2
        End Get
        Set(value As Integer)
            _y2 = value
            Invalidate()
        End Set
    End Property

    Friend Overrides Sub Draw(g As Graphics)
        Using p As New Pen(BorderColor, BorderWidth)
            g.DrawLine(p, _x1, _y1, _x2, _y2)
        End Using
    End Sub
End Class

Public Class RectangleShape
    Inherits Shape

    Private _location As Point
    Private _size As Size = New Size(75, 23)
    Private _backColor As Color = SystemColors.Control
    Private _backStyle As BackStyle = BackStyle.Transparent

    Public Property Location As Point
        Get
            Return _location
        End Get
        Set(value As Point)
            _location = value
            Invalidate()
        End Set
    End Property

    Public Property Size As Size
        Get
            Return _size
        End Get
        Set(value As Size)
            _size = value
            Invalidate()
        End Set
    End Property

    Public Property BackColor As Color
        Get
            Return _backColor
        End Get
        Set(value As Color)
            _backColor = value
            Invalidate()
        End Set
    End Property

    Public Property BackStyle As BackStyle
        Get
            Return _backStyle
        End Get
        Set(value As BackStyle)
            _backStyle = value
            Invalidate()
        End Set
    End Property

    Friend Overrides Sub Draw(g As Graphics)
        Dim r As New Rectangle(_location, _size)
        If _backStyle = BackStyle.Opaque Then
            Using b As New SolidBrush(_backColor)
                g.FillRectangle(b, r)
            End Using
        End If
        Using p As New Pen(BorderColor, BorderWidth)
            g.DrawRectangle(p, r)
        End Using
    End Sub
End Class
