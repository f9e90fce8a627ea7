' Stand-in for DevExpress.XtraGrid: GridControl (a panel holding its views), the level tree of
' master-detail views, and GridColumn with its collection. GridView.vb holds the views.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base

Namespace XtraGrid
    ''' <summary>Shows its MainView, and below it the detail views of its LevelTree. DataSource and
    ''' DataMember go to the MainView; clicks, double-clicks and keys in any view are raised here.</summary>
    Public Class GridControl
        Inherits Panel
        Implements ISupportInitialize
        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Public Const NewItemRowHandle As Integer = Integer.MinValue + 1
        Public Const AutoFilterRowHandle As Integer = Integer.MinValue + 2
        Private m_source As Object, m_member As String = "", m_main As BaseView
        Public ReadOnly Property ViewCollection As New ViewCollection
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public ReadOnly Property LevelTree As New GridLevelNode
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel

        Public Sub New()
            Size = New Size(400, 200)
        End Sub

        Public Property MainView As BaseView
            Get
                Return m_main
            End Get
            Set(value As BaseView)
                m_main = value
                If value IsNot Nothing Then value.GridControl = Me
                ArrangeViews()
                TryCast(value, ColumnView)?.Bind(m_source, m_member)
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return m_source
            End Get
            Set(value As Object)
                m_source = value
                TryCast(m_main, ColumnView)?.Bind(m_source, m_member)
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return m_member
            End Get
            Set(value As String)
                m_member = If(value, "")
                TryCast(m_main, ColumnView)?.Bind(m_source, m_member)
            End Set
        End Property

        ''' <summary>The view holding the keyboard focus, else the main view.</summary>
        Public ReadOnly Property FocusedView As BaseView
            Get
                Return If(Shown().FirstOrDefault(Function(v) v.Host.ContainsFocus), m_main)
            End Get
        End Property

        ''' <summary>The main view, then the templates of the level tree, depth first.</summary>
        Friend Function Shown() As List(Of ColumnView)
            Dim res As New List(Of ColumnView)
            If TypeOf m_main Is ColumnView Then res.Add(m_main)
            Dim walk As Action(Of GridLevelNode) = Sub(n)
                                                       For Each c In n.Nodes
                                                           If TypeOf c.LevelTemplate Is ColumnView AndAlso Not res.Contains(c.LevelTemplate) Then res.Add(c.LevelTemplate)
                                                           walk(c)
                                                       Next
                                                   End Sub
            walk(LevelTree)
            Return res
        End Function

        ''' <summary>The level-tree node whose detail views belong to the given view.</summary>
        Friend Function NodeOf(view As BaseView) As GridLevelNode
            If view Is m_main Then Return LevelTree
            Dim find As Func(Of GridLevelNode, GridLevelNode) = Function(n)
                                                                    For Each c In n.Nodes
                                                                        If c.LevelTemplate Is view Then Return c
                                                                        Dim r = find(c)
                                                                        If r IsNot Nothing Then Return r
                                                                    Next
                                                                    Return Nothing
                                                                End Function
            Return find(LevelTree)
        End Function

        ''' <summary>
        ''' Detail views here stay stacked below the main view, each docked at the bottom with
        ''' Height \ (views + 1) pixels but at least 80 (200 high with three views gives 50, so 80);
        ''' the real grid opens a detail view inside each expanded master row instead.
        ''' </summary>
        Friend Sub ArrangeViews()
            Controls.Clear()
            Dim views = Shown()
            For i = views.Count - 1 To 1 Step -1
                views(i).Host.Dock = DockStyle.Bottom
                views(i).Host.Height = Math.Max(80, Height \ (views.Count + 1))
                Controls.Add(views(i).Host)
            Next
            If views.Count > 0 Then
                views(0).Host.Dock = DockStyle.Fill
                Controls.Add(views(0).Host)
                views(0).Host.BringToFront()
            End If
        End Sub

        Protected Overrides Sub [Select](directed As Boolean, forward As Boolean)
            MyBase.[Select](directed, forward)
            TryCast(m_main, ColumnView)?.Grid.Focus()
        End Sub

        Friend Sub RaiseClick()
            OnClick(EventArgs.Empty)
        End Sub
        Friend Sub RaiseDoubleClick()
            OnDoubleClick(EventArgs.Empty)
        End Sub
        Friend Sub RaiseKeyDown(e As KeyEventArgs)
            OnKeyDown(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ArrangeViews()
        End Sub
    End Class

    Public Class ViewCollection
        Inherits List(Of BaseView)
    End Class

    ''' <summary>A level of the master-detail tree: the view (LevelTemplate) that shows the rows of
    ''' relation RelationName.</summary>
    Public Class GridLevelNode
        Public Property RelationName As String = ""
        Public Property LevelTemplate As BaseView
        Public ReadOnly Property Nodes As New GridLevelNodeCollection
    End Class
    Public Class GridLevelNodeCollection
        Inherits List(Of GridLevelNode)
    End Class
End Namespace

Namespace XtraGrid.Columns
    Public Class OptionsColumn
        Private ReadOnly m_col As GridColumn
        Private m_edit As Boolean = True, m_ro As Boolean
        Friend Sub New(col As GridColumn)
            m_col = col
        End Sub
        Public Property AllowEdit As Boolean
            Get
                Return m_edit
            End Get
            Set(value As Boolean)
                m_edit = value : m_col.Sync()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return m_ro
            End Get
            Set(value As Boolean)
                m_ro = value : m_col.Sync()
            End Set
        End Property
        ''' <summary>
        ''' AllowMove, AllowSize and FixedWidth are only stored in this stub and change nothing on
        ''' screen; the real grid uses them to stop the user dragging or resizing the column and to
        ''' keep its width under auto width.
        ''' </summary>
        Public Property AllowMove As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property FixedWidth As Boolean
    End Class
    Public Class OptionsColumnFilter
        ''' <summary>
        ''' Both are only stored here; the real grid uses them to offer the column's cell in the
        ''' auto filter row and the filter button in its header.
        ''' </summary>
        Public Property AllowAutoFilter As Boolean = True
        Public Property AllowFilter As Boolean = True
    End Class
    Public Class GridColumnSummaryItem
        Public Property SummaryType As Data.SummaryItemType
        Public Property DisplayFormat As String = ""
    End Class

    ''' <summary>A column of a view: the field it shows, its caption, width, place and editor.</summary>
    Public Class GridColumn
        Friend View As ColumnView
        Friend Col As DataGridViewColumn
        Friend WantIndex As Integer = -1
        Private m_caption As String = "", m_field As String = "", m_width As Integer = 75, m_edit As RepositoryItem
        Public Property Name As String = ""
        Public ReadOnly Property OptionsColumn As OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
        Public ReadOnly Property DisplayFormat As New Utils.FormatInfo
        Public ReadOnly Property SummaryItem As New GridColumnSummaryItem
        Public ReadOnly Property AppearanceCell As New Utils.AppearanceObject
        ''' <summary>
        ''' ImageAlignment and ShowButtonMode are ignored by this stub, while the real grid uses
        ''' them to place the header image and to decide when editor buttons show.
        ''' </summary>
        Public Property ImageAlignment As StringAlignment
        Public Property ShowButtonMode As ShowButtonModeEnum
        Public Sub New()
            OptionsColumn = New OptionsColumn(Me)
        End Sub
        Friend Sub Sync()
            View?.SyncColumn(Me)
        End Sub
        Public Property Caption As String
            Get
                Return m_caption
            End Get
            Set(value As String)
                m_caption = value : Sync()
            End Set
        End Property
        Public Property FieldName As String
            Get
                Return m_field
            End Get
            Set(value As String)
                m_field = If(value, "") : Sync()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return m_width
            End Get
            Set(value As Integer)
                m_width = value : Sync()
            End Set
        End Property
        Public Property ColumnEdit As RepositoryItem
            Get
                Return m_edit
            End Get
            Set(value As RepositoryItem)
                m_edit = value : Sync()
            End Set
        End Property
        ''' <summary>Place among the visible columns; -1 when hidden.</summary>
        Public Property VisibleIndex As Integer
            Get
                Return If(View Is Nothing, WantIndex, View.VisibleOrder.IndexOf(Me))
            End Get
            Set(value As Integer)
                If View Is Nothing Then WantIndex = value Else View.PlaceColumn(Me, value)
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return VisibleIndex >= 0
            End Get
            Set(value As Boolean)
                If value = Visible Then Return
                VisibleIndex = If(value, Integer.MaxValue, -1)
            End Set
        End Property
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                Return If(View Is Nothing, -1, View.Columns.IndexOf(Me))
            End Get
        End Property
        Friend ReadOnly Property HeaderText As String
            Get
                Return If(m_caption <> "", m_caption, m_field)
            End Get
        End Property
    End Class

    ''' <summary>The columns of a view; a string index finds a column by its field name.</summary>
    Public Class GridColumnCollection
        Inherits ObjectModel.Collection(Of GridColumn)
        Private ReadOnly m_view As ColumnView
        Friend Sub New(view As ColumnView)
            m_view = view
        End Sub
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return If(Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)),
                          Me.FirstOrDefault(Function(c) c.Name = fieldName))
            End Get
        End Property
        Public Sub AddRange(columns As GridColumn())
            For Each c In columns : Add(c) : Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            m_view.AttachColumn(item, index)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            m_view.DetachColumn(Me(index))
            MyBase.RemoveItem(index)
        End Sub
        Protected Overrides Sub ClearItems()
            For Each c In Me.ToList() : m_view.DetachColumn(c) : Next
            MyBase.ClearItems()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As GridColumn)
            RemoveItem(index) : InsertItem(index, item)
        End Sub
    End Class
End Namespace
