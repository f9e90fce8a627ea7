' Stand-in for DevExpress.XtraEditors (XtraForm, SimpleButton, ComboBoxEdit, CalendarControl) and
' its Controls, Calendar and Repository namespaces: editors on their Windows Forms counterparts and
' the repository items that the grid uses as column editors.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace XtraEditors
    Public Class XtraForm
        Inherits Form
    End Class

    Public Class SimpleButtonImageOptions
        Private ReadOnly m_owner As ButtonBase
        Friend Sub New(owner As ButtonBase)
            m_owner = owner
        End Sub
        Public Property Image As Image
            Get
                Return m_owner.Image
            End Get
            Set(value As Image)
                m_owner.Image = value
            End Set
        End Property
    End Class

    ''' <summary>A Button; its tool tip shows through the ToolTipController given.</summary>
    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property ImageOptions As New SimpleButtonImageOptions(Me)
        Public Property ButtonStyle As BorderStyles = BorderStyles.Default
        Private m_tip As String = "", m_title As String = "", m_controller As Utils.ToolTipController
        Public Property ToolTip As String
            Get
                Return m_tip
            End Get
            Set(value As String)
                m_tip = value : ApplyTip()
            End Set
        End Property
        Public Property ToolTipTitle As String
            Get
                Return m_title
            End Get
            Set(value As String)
                m_title = value : ApplyTip()
            End Set
        End Property
        Public Property ToolTipController As Utils.ToolTipController
            Get
                Return m_controller
            End Get
            Set(value As Utils.ToolTipController)
                m_controller = value : ApplyTip()
            End Set
        End Property
        Private Sub ApplyTip()
            ' With no controller given, this stub keeps the tip text but never shows it.
            ' DevExpress falls back to its default tool tip controller.
            If m_controller Is Nothing Then Return
            m_controller.Tip.SetToolTip(Me, m_tip)
            ' This stub sets the title on the controller's single ToolTip, so it applies to every
            ' control that controller serves, and the last button set wins. DevExpress keeps the
            ' title per button.
            m_controller.Tip.ToolTipTitle = m_title
        End Sub
    End Class

    ''' <summary>A ComboBox whose Properties.Items are the box's items.</summary>
    Public Class ComboBoxEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As RepositoryItemComboBox
        Public Sub New()
            Properties = New RepositoryItemComboBox(Me)
        End Sub
    End Class
End Namespace

Namespace XtraEditors.Controls
    Public Enum BorderStyles
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
        [Default]
    End Enum
    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum
    Public Enum ButtonPredefines
        Ellipsis
        Glyph
        Combo
        DropDown
        OK
        Close
    End Enum
    Public Enum DateEditCalendarViewType
        MonthInfo
        YearInfo
        YearsInfo
        YearsGroupInfo
    End Enum

    Public Class EditorButtonImageOptions
        Public Property Image As Image
    End Class
    Public Class EditorButton
        Public ReadOnly Property Kind As ButtonPredefines
        Public ReadOnly Property ImageOptions As EditorButtonImageOptions
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public Sub New(imageOptions As EditorButtonImageOptions, kind As ButtonPredefines, superTip As Utils.SuperToolTip)
            ' The super tool tip argument is dropped here, so these buttons show no tip.
            ' DevExpress attaches it to the button.
            Me.Kind = kind : Me.ImageOptions = imageOptions
        End Sub
    End Class
    Public Class EditorButtonCollection
        Inherits List(Of EditorButton)
    End Class
    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As EditorButton
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
    End Class

    Public Class LookUpColumnInfo
        Public Property FieldName As String
        Public Property Caption As String
        Public Property Width As Integer = 20
        Public Sub New(fieldName As String, caption As String)
            Me.FieldName = fieldName : Me.Caption = caption
        End Sub
    End Class
    Public Class LookUpColumnInfoCollection
        Inherits List(Of LookUpColumnInfo)
        ''' <summary>The column of that field name.</summary>
        Default Public Overloads ReadOnly Property Item(fieldName As String) As LookUpColumnInfo
            Get
                Return Find(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    ''' <summary>A month of days to pick one date from (drawn here: Mono's MonthCalendar shows no
    ''' days). Dates that DisableCalendarDate disables are greyed and cannot be picked; picking any
    ''' other raises DateTimeChanged.</summary>
    Public Class CalendarControl
        Inherits Control
        Public Event DateTimeChanged As EventHandler
        Public Event DisableCalendarDate As EventHandler(Of Calendar.DisableCalendarDateEventArgs)
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit
        Private m_date As Date = Date.Today, m_month As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
        Private Const Head As Integer = 24
        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Size = New Size(230, 190)
        End Sub
        Public Property DateTime As Date
            Get
                Return m_date
            End Get
            Set(value As Date)
                m_month = New Date(value.Year, value.Month, 1)
                If value.Date <> m_date.Date Then m_date = value.Date : RaiseEvent DateTimeChanged(Me, EventArgs.Empty)
                Invalidate()
            End Set
        End Property
        Private Function Disabled(d As Date) As Boolean
            Dim a As New Calendar.DisableCalendarDateEventArgs(d, DateEditCalendarViewType.MonthInfo)
            RaiseEvent DisableCalendarDate(Me, a)
            Return a.IsDisabled
        End Function
        Private ReadOnly Property FirstShown As Date
            Get
                ' Weeks always start on Sunday in this stub, whatever the culture, unlike
                ' DevExpress's calendar, which follows its FirstDayOfWeek setting, taken from the
                ' culture by default.
                Return m_month.AddDays(-CInt(m_month.DayOfWeek))
            End Get
        End Property
        ''' <summary>Row 0 holds the day names, rows 1 to 6 the days.</summary>
        Private Function CellRect(row As Integer, col As Integer) As Rectangle
            Dim w = Width \ 7, h = (Height - Head) \ 7
            Return New Rectangle(col * w, Head + row * h, w, h)
        End Function
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(BackColor)
            Dim flags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            g.FillRectangle(SystemBrushes.Highlight, 0, 0, Width, Head)
            TextRenderer.DrawText(g, "<", Font, New Rectangle(0, 0, Head, Head), SystemColors.HighlightText, flags)
            TextRenderer.DrawText(g, ">", Font, New Rectangle(Width - Head, 0, Head, Head), SystemColors.HighlightText, flags)
            TextRenderer.DrawText(g, m_month.ToString("MMMM yyyy"), Font, New Rectangle(Head, 0, Width - 2 * Head, Head), SystemColors.HighlightText, flags)
            Dim names = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
            For i = 0 To 6
                TextRenderer.DrawText(g, names(i), Font, CellRect(0, i), Color.DimGray, flags)
            Next
            For i = 0 To 41
                Dim d = FirstShown.AddDays(i), r = CellRect(i \ 7 + 1, i Mod 7)
                Dim fore = If(Disabled(d), Color.Silver, If(d.Month = m_month.Month, ForeColor, Color.Gray))
                If d = m_date.Date Then g.FillRectangle(SystemBrushes.Highlight, r) : fore = SystemColors.HighlightText
                If d = Date.Today Then g.DrawRectangle(Pens.IndianRed, r.X, r.Y, r.Width - 1, r.Height - 1)
                TextRenderer.DrawText(g, d.Day.ToString(), Font, r, fore, flags)
            Next
        End Sub
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            ' Clicking the header here only steps a month back or forward, and the title between
            ' the arrows does nothing, so the view is always MonthInfo. In DevExpress, clicking
            ' the header switches to the year and decade views.
            If e.Y < Head Then
                If e.X < Head Then m_month = m_month.AddMonths(-1) Else If e.X > Width - Head Then m_month = m_month.AddMonths(1)
                Invalidate()
                Return
            End If
            For i = 0 To 41
                If Not CellRect(i \ 7 + 1, i Mod 7).Contains(e.Location) Then Continue For
                Dim d = FirstShown.AddDays(i)
                If Not Disabled(d) Then DateTime = d
            Next
        End Sub
    End Class
End Namespace

Namespace XtraEditors.Calendar
    Public Class DisableCalendarDateEventArgs
        Inherits EventArgs
        Public ReadOnly Property [Date] As Date
        Public ReadOnly Property View As DateEditCalendarViewType
        Public Property IsDisabled As Boolean
        Public Sub New(d As Date, view As DateEditCalendarViewType)
            Me.Date = d : Me.View = view
        End Sub
    End Class
End Namespace

Namespace XtraEditors.Repository
    ''' <summary>Settings of an editor; a grid column whose ColumnEdit is set edits through it.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        Public Property TextEditStyle As TextEditStyles
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public Event Click As EventHandler
        Friend Sub RaiseClick(sender As Object)
            RaiseEvent Click(sender, EventArgs.Empty)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItem
        Public ReadOnly Property Buttons As New EditorButtonCollection
        Public Property ButtonsStyle As BorderStyles = BorderStyles.Default
        Public Event ButtonClick As EventHandler(Of ButtonPressedEventArgs)
        Friend Sub RaiseButtonClick(sender As Object)
            ' The event always carries the first button, or Nothing when there are none, whichever
            ' was clicked. DevExpress passes the button actually pressed.
            RaiseEvent ButtonClick(sender, New ButtonPressedEventArgs(Buttons.FirstOrDefault()))
        End Sub
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
    End Class

    ''' <summary>The items of a combo: its own list, or the box's items for a ComboBoxEdit.</summary>
    Public Class ComboBoxItemCollection
        Implements IEnumerable
        Private ReadOnly m_list As IList
        Friend Sub New(list As IList)
            m_list = list
        End Sub
        Public Function Add(item As Object) As Integer
            Return m_list.Add(item)
        End Function
        Public Sub AddRange(items As Object())
            For Each i In items : m_list.Add(i) : Next
        End Sub
        Public Sub Clear()
            m_list.Clear()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return m_list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                Return m_list(index)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Private ReadOnly m_box As ComboBox
        Public ReadOnly Property Items As ComboBoxItemCollection
        Public Sub New()
            Items = New ComboBoxItemCollection(New ArrayList)
        End Sub
        Friend Sub New(box As ComboBox)
            m_box = box
            Items = New ComboBoxItemCollection(box.Items)
        End Sub
        Public Property DropDownRows As Integer
            Get
                Return If(m_box Is Nothing, 7, m_box.MaxDropDownItems)
            End Get
            Set(value As Integer)
                If m_box IsNot Nothing Then m_box.MaxDropDownItems = value
            End Set
        End Property
        Public Shadows Property TextEditStyle As TextEditStyles
            Get
                Return MyBase.TextEditStyle
            End Get
            Set(value As TextEditStyles)
                MyBase.TextEditStyle = value
                If m_box IsNot Nothing Then m_box.DropDownStyle = If(value = TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            End Set
        End Property
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit
        Public ReadOnly Property Columns As New LookUpColumnInfoCollection
        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
        Public Property NullText As String = ""
    End Class

    Public Class RepositoryItemCollection
        Inherits List(Of RepositoryItem)
    End Class
End Namespace
