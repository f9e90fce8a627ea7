' Stand-in for DevExpress.XtraCharts: a ChartControl that draws each series' points, read from its
' DataSource through ArgumentDataMember and ValueDataMembers, as bars (bar views) or lines.
Namespace XtraCharts
    Public Enum ViewType
        Bar
        StackedBar
        Line
    End Enum
    Public Enum ScaleType
        Qualitative
        Numerical
        DateTime
        Auto
    End Enum
    Public Enum ChartAnimationMode
        OnLoad
        OnDataChanged
        UserDefined
    End Enum

    Public Class SeriesViewBase
    End Class
    Public Class SideBySideBarSeriesView
        Inherits SeriesViewBase
    End Class
    ''' <summary>
    ''' StackedBarSeriesView derives from SideBySideBarSeriesView in this stub, so OnPaint draws a
    ''' stacked bar series as side-by-side bars, unlike DevExpress, which stacks the series of a
    ''' stacked bar view on one another.
    ''' </summary>
    Public Class StackedBarSeriesView
        Inherits SideBySideBarSeriesView
    End Class
    Public Class LineSeriesView
        Inherits SeriesViewBase
    End Class

    Public Class SeriesLabel
        Public Property TextPattern As String = "{V}"
    End Class
    Public Class ValueDataMemberCollection
        Inherits List(Of String)
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public Property DataSource As Object
        Public Property ArgumentDataMember As String = ""
        Public ReadOnly Property ValueDataMembers As New ValueDataMemberCollection
        Public Property ArgumentScaleType As ScaleType = ScaleType.Auto
        Public Property ValueScaleType As ScaleType = ScaleType.Numerical
        Public Property View As SeriesViewBase = New SideBySideBarSeriesView
        Public ReadOnly Property Label As New SeriesLabel
        Public Property LegendTextPattern As String = ""
        Public Sub New()
        End Sub
        Public Sub New(name As String, viewType As ViewType)
            Me.Name = name
            View = If(viewType = ViewType.Line, New LineSeriesView, If(viewType = ViewType.StackedBar, New StackedBarSeriesView, New SideBySideBarSeriesView))
        End Sub

        ''' <summary>The (argument, value) points of the data source's rows.</summary>
        Friend Function Points() As List(Of KeyValuePair(Of Object, Double))
            Dim res As New List(Of KeyValuePair(Of Object, Double))
            Dim rows As IEnumerable = Nothing
            If TypeOf DataSource Is DataTable Then rows = DirectCast(DataSource, DataTable).DefaultView Else rows = TryCast(DataSource, IEnumerable)
            If rows Is Nothing OrElse ValueDataMembers.Count = 0 Then Return res
            For Each r In rows
                Dim v = XtraGrid.Views.Base.ColumnView.FieldValue(r, ValueDataMembers(0))
                Dim d As Double
                If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso Double.TryParse(Convert.ToString(v), d) Then
                    res.Add(New KeyValuePair(Of Object, Double)(XtraGrid.Views.Base.ColumnView.FieldValue(r, ArgumentDataMember), d))
                End If
            Next
            Return res
        End Function
        ''' <summary>
        ''' Only {A} and {V} become format items here, and a format after a colon, as in {V:N0},
        ''' carries over. DevExpress text patterns also accept other placeholders, such as {S} for
        ''' the series name, and this stub does not map them.
        ''' </summary>
        Friend Shared Function Pattern(p As String, arg As Object, value As Double) As String
            Return String.Format(p.Replace("{A", "{0").Replace("{V", "{1"), arg, value)
        End Function
    End Class
    Public Class SeriesCollection
        Inherits List(Of Series)
    End Class

    Public Class Legend
        Public Property Name As String = ""
        Public Property Visibility As Utils.DefaultBoolean = Utils.DefaultBoolean.Default
        Public Property Font As Font
    End Class

    Public Class ChartControl
        Inherits Control
        Implements ISupportInitialize
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Legend As New Legend
        ''' <summary>
        ''' These three settings are only stored in this stub, so no animation, caching or crosshair
        ''' ever appears. In DevExpress they drive the chart's load animation, its image cache and
        ''' its crosshair cursor.
        ''' </summary>
        Public Property AnimationStartMode As ChartAnimationMode
        Public Property CacheToMemory As Boolean
        Public Property CrosshairEnabled As Utils.DefaultBoolean
        Public Shadows Property DataBindings As Object
        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub
        Public Property SeriesSerializable As Series()
            Get
                Return Series.ToArray()
            End Get
            Set(value As Series())
                Series.Clear() : Series.AddRange(value) : Invalidate()
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(BackColor)
            Dim all = Series.Select(Function(s) s.Points()).ToList()
            Dim n = If(all.Count = 0, 0, all.Max(Function(p) p.Count))
            If n = 0 Then Return
            Dim showLegend = Legend.Visibility <> Utils.DefaultBoolean.False
            Dim legendW = If(showLegend, 110, 0)
            Dim plot As New Rectangle(50, 10, Width - 60 - legendW, Height - 40)
            Dim max = Math.Max(1, all.SelectMany(Function(p) p).Max(Function(p) p.Value))
            Dim small = If(Legend.Font, Font)
            Dim colors = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Teal}
            g.DrawLine(Pens.Gray, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Gray, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            g.DrawString(max.ToString("N0"), small, Brushes.Gray, 2, plot.Top)
            Dim slot = plot.Width / n
            For si = 0 To all.Count - 1
                Dim pts = all(si), s = Series(si), bars = TypeOf s.View Is SideBySideBarSeriesView
                Dim prev As PointF = Nothing
                For i = 0 To pts.Count - 1
                    Dim h = CSng(pts(i).Value / max * plot.Height)
                    Dim x = CSng(plot.Left + i * slot)
                    Dim c = colors(If(all.Count = 1, i, si) Mod colors.Length)
                    If bars Then
                        Dim w = CSng(slot * 0.7 / all.Count)
                        Using b As New SolidBrush(c)
                            g.FillRectangle(b, x + CSng(slot * 0.15) + si * w, plot.Bottom - h, w, h)
                        End Using
                    Else
                        Dim pt As New PointF(x + CSng(slot / 2), plot.Bottom - h)
                        ' This stub draws the lines of every series with the same steel-blue pen,
                        ' unlike DevExpress, which gives each series its own palette colour.
                        If i > 0 Then g.DrawLine(Pens.SteelBlue, prev, pt)
                        prev = pt
                    End If
                    g.DrawString(XtraCharts.Series.Pattern(s.Label.TextPattern, pts(i).Key, pts(i).Value), small, Brushes.Black, x, plot.Bottom - h - small.Height)
                    If si = 0 Then g.DrawString(Convert.ToString(pts(i).Key), small, Brushes.Black, x + CSng(slot * 0.15), plot.Bottom + 2)
                Next
            Next
            If showLegend Then
                Dim y = 10
                For si = 0 To all.Count - 1
                    Dim s = Series(si)
                    Dim items = If(s.LegendTextPattern.Contains("{A") AndAlso all.Count = 1,
                                   all(si).Select(Function(p) XtraCharts.Series.Pattern(s.LegendTextPattern, p.Key, p.Value)).ToList(), New List(Of String) From {s.Name})
                    For i = 0 To items.Count - 1
                        Using b As New SolidBrush(colors(If(all.Count = 1, i, si) Mod colors.Length))
                            g.FillRectangle(b, Width - legendW, y + 2, 10, 10)
                        End Using
                        g.DrawString(items(i), small, Brushes.Black, Width - legendW + 14, y)
                        y += small.Height + 2
                    Next
                Next
            End If
        End Sub
    End Class
End Namespace
