' Stand-in for BlueActivity.Controls (AlphaGradientPanel, ColorWithAlpha, Corner, ImagePosition): a panel that
' holds its child controls and paints its background from its colours (gradient or plain, with alpha),
' rounded corners, a border and a translucent image, as the program's designers set them.

<Flags>
Public Enum Corner
    TopLeft = 1
    TopRight = 2
    BottomLeft = 4
    BottomRight = 8
    Top = TopLeft Or TopRight
    Left = TopLeft Or BottomLeft
    All = TopLeft Or TopRight Or BottomLeft Or BottomRight
    Rounded = All
End Enum

Public Enum ImagePosition
    Center = 0
    Left = 1
    Right = 2
    TopRight = 3
    BottomRight = 4
    BottomLeft = 5
    RightBottom = BottomRight
End Enum

''' <summary>One colour of a panel's background, with its opacity (0 to 255).</summary>
Public Class ColorWithAlpha
    Private _color As Color = Color.White
    Private _alpha As Integer = 255

    Public Property Parent As AlphaGradientPanel

    Public Property Color As Color
        Get
            Return _color
        End Get
        Set(value As Color)
            _color = value
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Set
    End Property

    Public Property Alpha As Integer
        Get
            Return _alpha
        End Get
        Set(value As Integer)
            _alpha = Math.Max(0, Math.Min(255, value))
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Set
    End Property

    Friend Function ToColor(gray As Boolean) As Color
        Dim c As Color = _color
        If gray Then
            Dim l As Integer = CInt(c.R * 0.3 + c.G * 0.59 + c.B * 0.11)
            c = Color.FromArgb(l, l, l)
        End If
        Return Color.FromArgb(_alpha * c.A \ 255, c)
    End Function
End Class

Public Class AlphaGradientPanel
    Inherits Panel

    Private ReadOnly _colors As New List(Of ColorWithAlpha)

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or
                 ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property Colors As List(Of ColorWithAlpha)
        Get
            Return _colors
        End Get
    End Property

    Public Property Border As Boolean
    Public Property BorderColor As Color = Color.Black
    Public Property Rounded As Boolean
    Public Property Corners As Corner = Corner.All
    Public Property CornerRadius As Integer = 10
    Public Property Gradient As Boolean = True
    Public Property GradientMode As LinearGradientMode = LinearGradientMode.Vertical
    ''' <summary>Share of the panel (1 = all of it) the gradient runs over; beyond it the gradient wraps.</summary>
    Public Property GradientOffset As Single = 1.0!
    ''' <summary>Size of the gradient's rectangle; empty means the panel's own size.</summary>
    Public Property GradientSize As Size
    Public Property GradientWrapMode As WrapMode = WrapMode.Tile
    Public Property Grayscale As Boolean
    Public Property Image As Image
    ''' <summary>Opacity of the image, 0 to 255.</summary>
    Public Property ImageAlpha As Integer = 255
    Public Property ImagePadding As Padding
    Public Property ImagePosition As ImagePosition = ImagePosition.BottomRight
    ''' <summary>Size the image is drawn at; empty means its own size.</summary>
    Public Property ImageSize As Size

    ''' <summary>Space between the panel's edge and docked child controls.</summary>
    Public Property ContentPadding As Padding
        Get
            Return Padding
        End Get
        Set(value As Padding)
            Padding = value
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        Dim g As Graphics = e.Graphics
        Dim r As New Rectangle(0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
        If r.Width <= 0 OrElse r.Height <= 0 Then Return
        g.SmoothingMode = SmoothingMode.AntiAlias
        Using path As GraphicsPath = Outline(r)
            FillColors(g, path, r)
            DrawImage(g, path)
            If Border Then
                Using p As New Pen(If(Grayscale, Color.Gray, BorderColor))
                    g.DrawPath(p, path)
                End Using
            End If
        End Using
    End Sub

    Private Function Outline(r As Rectangle) As GraphicsPath
        Dim path As New GraphicsPath()
        Dim d As Integer = Math.Min(CornerRadius * 2, Math.Min(r.Width, r.Height))
        If Not Rounded OrElse d <= 0 Then
            path.AddRectangle(r)
            Return path
        End If
        If (Corners And Corner.TopLeft) <> 0 Then path.AddArc(r.X, r.Y, d, d, 180, 90) Else path.AddLine(r.X, r.Y, r.X, r.Y)
        If (Corners And Corner.TopRight) <> 0 Then path.AddArc(r.Right - d, r.Y, d, d, 270, 90) Else path.AddLine(r.Right, r.Y, r.Right, r.Y)
        If (Corners And Corner.BottomRight) <> 0 Then path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90) Else path.AddLine(r.Right, r.Bottom, r.Right, r.Bottom)
        If (Corners And Corner.BottomLeft) <> 0 Then path.AddArc(r.X, r.Bottom - d, d, d, 90, 90) Else path.AddLine(r.X, r.Bottom, r.X, r.Bottom)
        path.CloseFigure()
        Return path
    End Function

    Private Sub FillColors(g As Graphics, path As GraphicsPath, r As Rectangle)
        If _colors.Count = 0 Then Return
        If Not Gradient OrElse _colors.Count = 1 Then
            Using b As New SolidBrush(_colors(0).ToColor(Grayscale))
                g.FillPath(b, path)
            End Using
            Return
        End If
        Dim gr As New Rectangle(r.Location, If(GradientSize.IsEmpty, r.Size, GradientSize))
        Dim f As Single = If(GradientOffset > 0, GradientOffset, 1.0!)
        gr.Width = Math.Max(1, CInt(gr.Width * f))
        gr.Height = Math.Max(1, CInt(gr.Height * f))
        Dim blend As New ColorBlend(_colors.Count)
        For i As Integer = 0 To _colors.Count - 1
            blend.Colors(i) = _colors(i).ToColor(Grayscale)
            blend.Positions(i) = CSng(i / (_colors.Count - 1))
        Next
        Using b As New LinearGradientBrush(gr, blend.Colors(0), blend.Colors(_colors.Count - 1), GradientMode)
            b.InterpolationColors = blend
            If GradientWrapMode <> WrapMode.Clamp Then b.WrapMode = GradientWrapMode
            g.FillPath(b, path)
        End Using
    End Sub

    Private Sub DrawImage(g As Graphics, path As GraphicsPath)
        If Image Is Nothing OrElse ImageAlpha <= 0 Then Return
        Dim sz As Size = If(ImageSize.IsEmpty, Image.Size, ImageSize)
        Dim p As Padding = ImagePadding
        Dim w As Integer = ClientSize.Width, h As Integer = ClientSize.Height
        Dim x As Integer, y As Integer
        Select Case ImagePosition
            Case ImagePosition.Left
                x = p.Left : y = (h - sz.Height) \ 2
            Case ImagePosition.Right
                x = w - sz.Width - p.Right : y = (h - sz.Height) \ 2
            Case ImagePosition.TopRight
                x = w - sz.Width - p.Right : y = p.Top
            Case ImagePosition.BottomRight
                x = w - sz.Width - p.Right : y = h - sz.Height - p.Bottom
            Case ImagePosition.BottomLeft
                x = p.Left : y = h - sz.Height - p.Bottom
            Case Else
                x = (w - sz.Width) \ 2 : y = (h - sz.Height) \ 2
        End Select
        Dim m As New Imaging.ColorMatrix()
        If Grayscale Then
            m.Matrix00 = 0.3! : m.Matrix01 = 0.3! : m.Matrix02 = 0.3!
            m.Matrix10 = 0.59! : m.Matrix11 = 0.59! : m.Matrix12 = 0.59!
            m.Matrix20 = 0.11! : m.Matrix21 = 0.11! : m.Matrix22 = 0.11!
        End If
        m.Matrix33 = Math.Min(255, ImageAlpha) / 255.0!
        Using attr As New Imaging.ImageAttributes()
            attr.SetColorMatrix(m)
            Dim clip As Region = g.Clip
            g.SetClip(path, CombineMode.Intersect)
            g.DrawImage(Image, New Rectangle(x, y, sz.Width, sz.Height), 0, 0, Image.Width, Image.Height, GraphicsUnit.Pixel, attr)
            g.Clip = clip
        End Using
    End Sub
End Class
