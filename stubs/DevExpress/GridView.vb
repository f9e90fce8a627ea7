' Stand-in for DevExpress.XtraGrid.Views (Base and Grid): a view shows the rows of its data in a
' DataGridView inside its GridControl. Row handles are the rows' places in the shown (sorted,
' filtered) list; the view raises its events when the user clicks, edits or moves in the grid.
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace XtraGrid.Views.Base
    Public Enum ScrollVisibility
        Never
        Always
        Auto
    End Enum
    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
        ShowForFocusedRow
        ShowForFocusedCell
        ShowOnlyInEditor
    End Enum

    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String = ""
        Public Property GridControl As GridControl
        ''' <summary>
        ''' Ignored in this stub; the real view draws its border by this style.
        ''' </summary>
        Public Property BorderStyle As XtraEditors.Controls.BorderStyles
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object)
            Me.RowHandle = rowHandle : Me.Column = column : Me.Value = value
        End Sub
    End Class
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
        Public Sub New(prev As Integer, focused As Integer)
            PrevFocusedRowHandle = prev : FocusedRowHandle = focused
        End Sub
    End Class
    Public Class FocusedColumnChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedColumn As GridColumn
        Public ReadOnly Property FocusedColumn As GridColumn
        Public Sub New(prev As GridColumn, focused As GridColumn)
            PrevFocusedColumn = prev : FocusedColumn = focused
        End Sub
    End Class

    ''' <summary>The DataGridView of a view: keys reach the GridControl's KeyDown before the grid
    ''' acts on them, as they do on the grid the program was written for.</summary>
    Friend Class ViewGrid
        Inherits DataGridView
        Friend View As ColumnView
        Public Sub New()
            DoubleBuffered = True
        End Sub
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If Not IsCurrentCellInEditMode AndAlso View.GridControl IsNot Nothing Then
                Dim e As New KeyEventArgs(keyData)
                View.GridControl.RaiseKeyDown(e)
                If e.Handled OrElse IsDisposed Then Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class

    ''' <summary>The column of a look-up editor.</summary>
    Friend Class LookUpGridColumn
        Inherits DataGridViewComboBoxColumn
        Public Sub New()
            CellTemplate = New LookUpGridCell
        End Sub
    End Class

    ''' <summary>A cell of a look-up editor: it lists the editor's items, shows the DisplayMember of
    ''' the item whose ValueMember is its value, and a pick stores that item's ValueMember. Mono's
    ''' combo cells neither translate so nor take the column's list once the rows exist.</summary>
    Friend Class LookUpGridCell
        Inherits DataGridViewComboBoxCell
        Private ReadOnly Property Edit As RepositoryItemLookUpEdit
            Get
                Return TryCast(TryCast(OwningColumn?.Tag, GridColumn)?.ColumnEdit, RepositoryItemLookUpEdit)
            End Get
        End Property
        Public Overrides Property DataSource As Object
            Get
                Return If(Edit Is Nothing, MyBase.DataSource, Edit.DataSource)
            End Get
            Set(value As Object)
                MyBase.DataSource = value
            End Set
        End Property
        Public Overrides Property ValueMember As String
            Get
                Return If(Edit Is Nothing, MyBase.ValueMember, Edit.ValueMember)
            End Get
            Set(value As String)
                MyBase.ValueMember = value
            End Set
        End Property
        Public Overrides Property DisplayMember As String
            Get
                Return If(Edit Is Nothing, MyBase.DisplayMember, Edit.DisplayMember)
            End Get
            Set(value As String)
                MyBase.DisplayMember = value
            End Set
        End Property

        ''' <summary>The field result of the editor's item whose field has the text of value.</summary>
        Private Function Find(field As String, value As Object, result As String) As Object
            If Edit Is Nothing OrElse value Is Nothing OrElse IsDBNull(value) Then Return Nothing
            For Each item In DirectCast(ListBindingHelper.GetList(Edit.DataSource), IEnumerable)
                If Convert.ToString(ColumnView.FieldValue(item, field)) = Convert.ToString(value) Then Return ColumnView.FieldValue(item, result)
            Next
            Return Nothing
        End Function

        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
            Dim shown = MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            Return If(Convert.ToString(shown) = Convert.ToString(value), If(Find(ValueMember, value, DisplayMember), shown), shown)
        End Function

        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
            Return If(Find(DisplayMember, formattedValue, ValueMember), MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter))
        End Function

        ''' <summary>The editor opens at the cell's item (at none when the cell is empty); Mono's
        ''' combo opens a bound list at its first item, and from another item goes to none only by
        ''' way of the first, so the index is set twice.</summary>
        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim combo = DirectCast(DataGridView.EditingControl, ComboBox)
            combo.SelectedIndex = combo.FindStringExact(Convert.ToString(initialFormattedValue))
            combo.SelectedIndex = combo.FindStringExact(Convert.ToString(initialFormattedValue))
        End Sub
    End Class

    Public Class ColumnView
        Inherits BaseView
        Private Const Invalid As Integer = Integer.MinValue
        Friend ReadOnly Host As New Panel
        Friend ReadOnly Grid As New ViewGrid
        Private ReadOnly m_findPanel As New Panel, m_find As New TextBox, m_findLabel As New Label, m_footer As New Panel
        Friend ReadOnly VisibleOrder As New List(Of GridColumn)
        Private ReadOnly m_checked As New HashSet(Of Object)
        Private m_selector As DataGridViewCheckBoxColumn
        Private m_list As IList
        Private m_focused As Integer = Invalid
        Private m_curCol As GridColumn
        Private m_binding As Boolean
        Private m_editOld As Object, m_editCell As New Point(-1, -1), m_changing As Boolean

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter
        Public ReadOnly Property OptionsFind As New GridOptionsFind
        Public ReadOnly Property OptionsDetail As New GridOptionsDetail
        Public ReadOnly Property OptionsPrint As New GridOptionsPrint
        ''' <summary>
        ''' HeaderPanel is only stored here; the real view paints its column headers with it.
        ''' </summary>
        Public ReadOnly Property Appearance As New GridViewAppearances
        ''' <summary>
        ''' FocusRectStyle, ColumnPanelRowHeight and HorzScrollVisibility are ignored by this stub,
        ''' which leaves the focus mark, header height and scroll bars to the DataGridView; the real
        ''' view uses them to draw the focus rectangle, size the header row and show the horizontal
        ''' scroll bar.
        ''' </summary>
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Property ColumnPanelRowHeight As Integer = -1
        Public Property HorzScrollVisibility As ScrollVisibility

        Public Event RowCellClick As EventHandler(Of RowCellClickEventArgs)
        Public Event RowStyle As EventHandler(Of RowStyleEventArgs)
        Public Event RowCellStyle As EventHandler(Of RowCellStyleEventArgs)
        Public Event CellValueChanged As EventHandler(Of CellValueChangedEventArgs)
        Public Event CellValueChanging As EventHandler(Of CellValueChangedEventArgs)
        Public Event FocusedRowChanged As EventHandler(Of FocusedRowChangedEventArgs)
        Public Event FocusedColumnChanged As EventHandler(Of FocusedColumnChangedEventArgs)
        Public Event ShowingEditor As CancelEventHandler
        Public Event SelectionChanged As EventHandler(Of Data.SelectionChangedEventArgs)
        Public Event MasterRowEmpty As EventHandler(Of MasterRowEmptyEventArgs)
        Public Event MasterRowGetChildList As EventHandler(Of MasterRowGetChildListEventArgs)
        Public Event MasterRowGetRelationCount As EventHandler(Of MasterRowGetRelationCountEventArgs)
        Public Event MasterRowGetRelationName As EventHandler(Of MasterRowGetRelationNameEventArgs)

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            OptionsView.View = Me : OptionsSelection.View = Me
            Grid.View = Me
            With Grid
                .Dock = DockStyle.Fill
                .AutoGenerateColumns = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .BackgroundColor = SystemColors.Window
                .RowHeadersWidth = 24
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            End With
            m_findLabel.Dock = DockStyle.Left : m_findLabel.AutoSize = True : m_findLabel.Padding = New Padding(2, 4, 2, 0)
            m_find.Dock = DockStyle.Fill
            m_findPanel.Controls.AddRange({m_find, m_findLabel})
            m_findPanel.Dock = DockStyle.Top : m_findPanel.Height = m_find.Height + 2 : m_findPanel.Visible = False
            m_footer.Dock = DockStyle.Bottom : m_footer.Height = 20 : m_footer.Visible = False
            AddHandler m_footer.Paint, Sub(s, e) TextRenderer.DrawText(e.Graphics, FooterText(), Grid.Font, m_footer.ClientRectangle, SystemColors.ControlText, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            Host.Controls.AddRange({Grid, m_footer, m_findPanel})
            AddHandler m_find.TextChanged, Sub() ApplyFind()
            AddHandler Grid.CellFormatting, AddressOf OnCellFormatting
            AddHandler Grid.CellPainting, AddressOf OnCellPainting
            AddHandler Grid.CellMouseClick, AddressOf OnCellMouseClick
            ' Space toggles the focused check box as a click does.
            AddHandler Grid.KeyDown, Sub(s, e)
                                         If e.KeyCode <> Keys.Space OrElse Not TypeOf Grid.CurrentCell Is DataGridViewCheckBoxCell Then Return
                                         OnCellMouseClick(s, New DataGridViewCellMouseEventArgs(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, 0, 0, New MouseEventArgs(MouseButtons.None, 1, 0, 0, 0)))
                                         e.Handled = True
                                     End Sub
            AddHandler Grid.CellValueChanged, AddressOf OnCellValueChanged
            AddHandler Grid.CurrentCellDirtyStateChanged, AddressOf OnDirty
            AddHandler Grid.CurrentCellChanged, AddressOf OnCurrentCellChanged
            AddHandler Grid.CellBeginEdit, AddressOf OnCellBeginEdit
            AddHandler Grid.ColumnHeaderMouseClick, AddressOf OnHeaderClick
            AddHandler Grid.SelectionChanged, Sub()
                                                  If OptionsSelection.MultiSelect AndAlso Not IsCheckSelect AndAlso Not m_binding Then RaiseEvent SelectionChanged(Me, New Data.SelectionChangedEventArgs(CollectionChangeAction.Refresh, -1))
                                              End Sub
            AddHandler Grid.DataError, Sub(s, e) e.ThrowException = False
            AddHandler Grid.Click, Sub() GridControl?.RaiseClick()
            AddHandler Grid.DoubleClick, Sub() GridControl?.RaiseDoubleClick()
        End Sub

        ' ---- data ----

        ''' <summary>Shows the list of the source: a DataSet's table named by member (else its
        ''' first), a table, a view, or a list. Columns come from the data when the view has none.</summary>
        Friend Sub Bind(source As Object, member As String)
            m_binding = True
            Try
                If Grid.IsCurrentCellInEditMode Then Grid.CancelEdit()
                m_list = Resolve(source, member)
                m_checked.Clear()
                m_find.Text = ""
                If Columns.Count = 0 Then
                    PopulateColumns()
                Else
                    For Each c In Columns.ToList() : SyncColumn(c) : Next
                End If
                Grid.DataSource = m_list
                m_focused = If(RowCount > 0, 0, Invalid)
            Finally
                m_binding = False
            End Try
            ApplyOptions()
            UpdateFooter()
            UpdateDetail()
        End Sub

        Private Shared Function Resolve(source As Object, member As String) As IList
            Dim ds = TryCast(source, DataSet)
            If ds IsNot Nothing Then
                If ds.Tables.Count = 0 Then Return Nothing
                Return New DataView(If(member <> "" AndAlso ds.Tables.Contains(member), ds.Tables(member), ds.Tables(0)))
            End If
            If TypeOf source Is DataTable Then Return New DataView(DirectCast(source, DataTable))
            If TypeOf source Is IListSource Then Return DirectCast(source, IListSource).GetList()
            If TypeOf source Is IList Then Return DirectCast(source, IList)
            If TypeOf source Is IEnumerable AndAlso Not TypeOf source Is String Then Return New ArrayList(DirectCast(source, IEnumerable).Cast(Of Object)().ToList())
            Return Nothing
        End Function

        ''' <summary>The value of a field (a column, or a property path such as "A.B") of a row.</summary>
        Friend Shared Function FieldValue(item As Object, field As String) As Object
            If item Is Nothing OrElse String.IsNullOrEmpty(field) Then Return Nothing
            Dim drv = TryCast(item, DataRowView)
            If drv IsNot Nothing Then Return If(drv.Row.Table.Columns.Contains(field), drv(field), Nothing)
            Dim dr = TryCast(item, DataRow)
            If dr IsNot Nothing Then Return If(dr.Table.Columns.Contains(field), dr(field), Nothing)
            For Each part In field.Split("."c)
                If item Is Nothing Then Return Nothing
                Dim p = TypeDescriptor.GetProperties(item).Find(part, True)
                If p Is Nothing Then Return Nothing
                item = p.GetValue(item)
            Next
            Return item
        End Function

        Private Function FieldType(field As String) As Type
            Dim dv = TryCast(m_list, DataView)
            If dv IsNot Nothing Then Return If(dv.Table.Columns.Contains(field), dv.Table.Columns(field).DataType, Nothing)
            If m_list Is Nothing OrElse field.Contains(".") Then Return Nothing
            Return ListBindingHelper.GetListItemProperties(m_list).Find(field, True)?.PropertyType
        End Function

        Private Shared Function FieldOf(column As Object) As String
            Return If(TypeOf column Is GridColumn, DirectCast(column, GridColumn).FieldName, Convert.ToString(column))
        End Function

        Private Shared Function RowKey(item As Object) As Object
            Return If(TypeOf item Is DataRowView, DirectCast(item, DataRowView).Row, item)
        End Function

        Public ReadOnly Property DataSource As Object
            Get
                Return m_list
            End Get
        End Property
        Public ReadOnly Property RowCount As Integer
            Get
                Return If(m_list Is Nothing, 0, m_list.Count)
            End Get
        End Property
        Public ReadOnly Property DataRowCount As Integer
            Get
                Return RowCount
            End Get
        End Property
        ''' <summary>Counts the rows of the source, those the find box hides included.</summary>
        Public ReadOnly Property DataController As DataController
            Get
                ' Each read builds a new DataController, so its count is taken at that moment and
                ' does not follow later changes, unlike the real view's controller.
                Return New DataController With {.ListSourceRowCount = If(TryCast(m_list, DataView)?.Table.Rows.Count, RowCount)}
            End Get
        End Property
        Public Function GetListSourceRowCellValue(listSourceRowIndex As Integer, column As Object) As Object
            Dim dv = TryCast(m_list, DataView)
            Return If(dv Is Nothing, GetRowCellValue(listSourceRowIndex, column), dv.Table.Rows(listSourceRowIndex)(FieldOf(column)))
        End Function
        Public Function GetRow(rowHandle As Integer) As Object
            Return If(rowHandle >= 0 AndAlso rowHandle < RowCount, m_list(rowHandle), Nothing)
        End Function
        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Return TryCast(GetRow(rowHandle), DataRowView)?.Row
        End Function
        Public Function GetFocusedDataRow() As DataRow
            Return GetDataRow(m_focused)
        End Function
        Public Function GetRowCellValue(rowHandle As Integer, column As Object) As Object
            Return FieldValue(GetRow(rowHandle), FieldOf(column))
        End Function
        Public Function GetFocusedRowCellValue(column As Object) As Object
            Return GetRowCellValue(m_focused, column)
        End Function
        Public Sub SetRowCellValue(rowHandle As Integer, column As Object, value As Object)
            Dim item = GetRow(rowHandle), field = FieldOf(column)
            If item Is Nothing Then Return
            If TypeOf item Is DataRowView Then
                DirectCast(item, DataRowView).Row(field) = If(value, DBNull.Value)
            Else
                TypeDescriptor.GetProperties(item).Find(field, True)?.SetValue(item, value)
            End If
            If rowHandle < Grid.Rows.Count Then Grid.InvalidateRow(rowHandle)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, Columns(field), value))
            UpdateFooter()
        End Sub

        ''' <summary>The first row from startRowHandle whose text in the column is text; else an
        ''' invalid handle.</summary>
        Public Function LocateByDisplayText(startRowHandle As Integer, column As GridColumn, text As String) As Integer
            For i = Math.Max(0, startRowHandle) To RowCount - 1
                If Convert.ToString(column.DisplayFormat.Format(GetRowCellValue(i, column))) = text Then Return i
            Next
            Return Invalid
        End Function

        Public Sub RefreshData()
            If m_list IsNot Nothing AndAlso Not TypeOf m_list Is IBindingList Then
                m_binding = True
                Grid.DataSource = Nothing : Grid.DataSource = m_list
                m_binding = False
            End If
            ApplyOptions()
            UpdateFooter()
            Grid.Invalidate()
        End Sub

        ' ---- focus, selection, editing ----

        Public Property FocusedRowHandle As Integer
            Get
                Return m_focused
            End Get
            Set(value As Integer)
                If value = m_focused Then Return
                Dim prev = m_focused
                m_focused = value
                Dim c = If(m_curCol, VisibleOrder.FirstOrDefault())
                If value >= 0 AndAlso value < Grid.Rows.Count AndAlso c?.Col IsNot Nothing Then
                    Try
                        Grid.CurrentCell = Grid(c.Col.Index, value)
                    Catch ex As InvalidOperationException
                    End Try
                End If
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, value))
                UpdateDetail()
            End Set
        End Property

        Public Property FocusedColumn As GridColumn
            Get
                Return If(m_curCol, VisibleOrder.FirstOrDefault())
            End Get
            Set(value As GridColumn)
                If value?.Col Is Nothing OrElse Not value.Visible Then Return
                Dim r = Math.Max(m_focused, 0)
                If r < Grid.Rows.Count Then
                    Try
                        Grid.CurrentCell = Grid(value.Col.Index, r)
                    Catch ex As InvalidOperationException
                    End Try
                End If
            End Set
        End Property

        Public ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Return New List(Of GridColumn)(VisibleOrder)
            End Get
        End Property

        Private ReadOnly Property IsCheckSelect As Boolean
            Get
                Return OptionsSelection.MultiSelect AndAlso OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect
            End Get
        End Property

        ''' <summary>The checked rows (check-box selection), the selected rows (multi-select), or the
        ''' focused row.</summary>
        Public Function GetSelectedRows() As Integer()
            If IsCheckSelect Then Return Enumerable.Range(0, RowCount).Where(Function(i) m_checked.Contains(RowKey(m_list(i)))).ToArray()
            If OptionsSelection.MultiSelect Then Return Grid.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index).OrderBy(Function(i) i).ToArray()
            Return If(m_focused >= 0, {m_focused}, New Integer() {})
        End Function

        ''' <summary>
        ''' Here posting also ends edit mode, as CloseEditor does; the real PostEditor saves the
        ''' edited value but leaves the editor open.
        ''' </summary>
        Public Sub PostEditor()
            Grid.EndEdit()
        End Sub
        Public Sub CloseEditor()
            Grid.EndEdit()
        End Sub
        Public Sub ShowEditor()
            Grid.BeginEdit(True)
        End Sub
        Public Sub UpdateCurrentRow()
            Grid.EndEdit()
            TryCast(GetRow(m_focused), DataRowView)?.EndEdit()
        End Sub
        Public Function Focus() As Boolean
            Return Grid.Focus()
        End Function

        ''' <summary>Clears the text of the find box, and so the filter of the rows.</summary>
        Public Sub ClearColumnsFilter()
            m_find.Text = ""
        End Sub

        ''' <summary>
        ''' The real auto filter row has a cell per column that filters that column alone; here one
        ''' box matches its text anywhere in any visible column, and lists that are not a DataView
        ''' are never filtered.
        ''' </summary>
        Private Sub ApplyFind()
            Dim dv = TryCast(m_list, DataView)
            If dv Is Nothing Then Return
            Dim t = Regex.Replace(m_find.Text.Trim().Replace("'", "''"), "[\[\]\*%]", "[$0]")
            Dim cols = VisibleOrder.Where(Function(c) dv.Table.Columns.Contains(c.FieldName)).Select(Function(c) $"CONVERT([{c.FieldName}], 'System.String') LIKE '%{t}%'")
            dv.RowFilter = If(t = "", "", String.Join(" OR ", cols))
            If Not m_binding Then m_focused = If(RowCount > 0, 0, Invalid) : UpdateFooter()
        End Sub

        ' ---- columns ----

        Public Sub PopulateColumns()
            Columns.Clear()
            Dim names As IEnumerable(Of String)
            If TypeOf m_list Is DataView Then
                names = DirectCast(m_list, DataView).Table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)
            ElseIf m_list IsNot Nothing Then
                names = ListBindingHelper.GetListItemProperties(m_list).Cast(Of PropertyDescriptor)().Select(Function(p) p.Name)
            Else
                names = {}
            End If
            For Each n In names.ToList()
                Dim c As New GridColumn With {.Name = "col" & n}
                Columns.Add(c)
                c.FieldName = n
                c.Visible = True
            Next
        End Sub

        Public Sub BestFitColumns()
            If Not OptionsView.ColumnAutoWidth Then Grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End Sub

        Friend Sub AttachColumn(c As GridColumn, index As Integer)
            c.View = Me : c.Col = Nothing
            SyncColumn(c, index)
            If c.WantIndex >= 0 Then PlaceColumn(c, c.WantIndex)
        End Sub

        Friend Sub DetachColumn(c As GridColumn)
            VisibleOrder.Remove(c)
            If c.Col IsNot Nothing Then Grid.Columns.Remove(c.Col)
            If c Is m_curCol Then m_curCol = Nothing
            c.Col = Nothing : c.View = Nothing : c.WantIndex = -1
        End Sub

        Friend Sub PlaceColumn(c As GridColumn, index As Integer)
            VisibleOrder.Remove(c)
            If index >= 0 Then VisibleOrder.Insert(Math.Min(index, VisibleOrder.Count), c)
            ApplyVisibility()
        End Sub

        Private Sub ApplyVisibility()
            Dim order As New List(Of DataGridViewColumn)
            If m_selector IsNot Nothing Then order.Add(m_selector)
            order.AddRange(VisibleOrder.Where(Function(c) c.Col IsNot Nothing).Select(Function(c) c.Col))
            Dim shown = order.Count
            order.AddRange(Columns.Where(Function(c) c.Col IsNot Nothing AndAlso Not order.Contains(c.Col)).Select(Function(c) c.Col))
            For i = 0 To order.Count - 1
                order(i).Visible = i < shown
            Next
            ' Each column in turn goes last. Mono takes a place past the end and renumbers the
            ' columns; .NET refuses it and shifts the others when given the last place.
            If Enumerable.Range(0, order.Count).All(Function(i) order(i).DisplayIndex = i) Then Return
            For Each c In order
                Try
                    c.DisplayIndex = order.Count + 1000
                Catch ex As ArgumentOutOfRangeException
                    c.DisplayIndex = order.Count - 1
                End Try
            Next
        End Sub


        ''' <summary>Makes the grid column of c match it: a combo for combo and look-up editors, a
        ''' button for button editors, a check box for Boolean fields, a picture for images, else text.</summary>
        Friend Sub SyncColumn(c As GridColumn, Optional index As Integer = -1)
            Dim edit = c.ColumnEdit
            Dim kind As Type
            If TypeOf edit Is RepositoryItemLookUpEdit Then
                kind = GetType(LookUpGridColumn)
            ElseIf TypeOf edit Is RepositoryItemComboBox Then
                kind = GetType(DataGridViewComboBoxColumn)
            ElseIf TypeOf edit Is RepositoryItemButtonEdit Then
                kind = GetType(DataGridViewButtonColumn)
            ElseIf FieldType(c.FieldName) Is GetType(Boolean) Then
                kind = GetType(DataGridViewCheckBoxColumn)
            ElseIf GetType(Image).IsAssignableFrom(If(FieldType(c.FieldName), GetType(Object))) Then
                kind = GetType(DataGridViewImageColumn)
            Else
                kind = GetType(DataGridViewTextBoxColumn)
            End If
            ' Mono's DataGridView finds a column's field when the column is added, not when its
            ' DataPropertyName changes later: a column whose field changes is made anew.
            Dim field = If(c.FieldName.Contains("."), "", c.FieldName)
            If c.Col Is Nothing OrElse c.Col.GetType() IsNot kind OrElse c.Col.DataPropertyName <> field Then
                Dim col = DirectCast(Activator.CreateInstance(kind), DataGridViewColumn)
                col.Tag = c
                col.DataPropertyName = field
                Dim at = If(c.Col IsNot Nothing, c.Col.Index, If(index >= 0, index, Columns.IndexOf(c)))
                If c.Col IsNot Nothing Then Grid.Columns.Remove(c.Col)
                Grid.Columns.Insert(Math.Min(at, Grid.Columns.Count - If(m_selector Is Nothing, 0, 1)), col)
                c.Col = col
            End If
            With c.Col
                .HeaderText = c.HeaderText
                .Width = Math.Max(5, c.Width)
                .FillWeight = Math.Max(1, c.Width)
                .ReadOnly = Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly OrElse Not OptionsBehavior.Editable OrElse OptionsBehavior.ReadOnly
                .SortMode = If(TypeOf c.Col Is DataGridViewTextBoxColumn AndAlso OptionsCustomization.AllowSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
            End With
            If TypeOf c.Col Is DataGridViewButtonColumn Then
                DirectCast(c.Col, DataGridViewButtonColumn).Text = c.HeaderText
                DirectCast(c.Col, DataGridViewButtonColumn).UseColumnTextForButtonValue = c.FieldName = ""
            End If
            ApplyVisibility()
        End Sub

        ' ---- options ----

        Public Sub BeginUpdate()
            Grid.SuspendLayout()
        End Sub
        Public Sub EndUpdate()
            Grid.ResumeLayout()
            ApplyOptions()
            Grid.Invalidate()
        End Sub
        Public Overrides Sub EndInit()
            ApplyOptions()
        End Sub

        Friend Sub ApplyOptions()
            Grid.RowHeadersVisible = OptionsView.ShowIndicator
            Grid.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            Grid.AllowUserToResizeColumns = OptionsCustomization.AllowColumnResizing
            Grid.MultiSelect = OptionsSelection.MultiSelect AndAlso Not IsCheckSelect
            m_findPanel.Visible = OptionsView.ShowAutoFilterRow
            ' The prompt shows here as a label left of the box at all times, where the real find
            ' panel shows it inside the box while the box is empty.
            m_findLabel.Text = OptionsFind.FindNullPrompt
            m_footer.Visible = OptionsView.ShowFooter
            If IsCheckSelect AndAlso m_selector Is Nothing Then
                m_selector = New DataGridViewCheckBoxColumn With {.ReadOnly = True, .HeaderText = "", .SortMode = DataGridViewColumnSortMode.NotSortable,
                                                                  .AutoSizeMode = DataGridViewAutoSizeColumnMode.None, .Resizable = DataGridViewTriState.False}
                Grid.Columns.Add(m_selector)
            ElseIf Not IsCheckSelect AndAlso m_selector IsNot Nothing Then
                Grid.Columns.Remove(m_selector)
                m_selector = Nothing
            End If
            If m_selector IsNot Nothing Then m_selector.Width = Math.Max(20, OptionsSelection.CheckBoxSelectorColumnWidth)
            ApplyVisibility()
        End Sub

        ''' <summary>The footer: each summed column's caption and summary.</summary>
        Private Function FooterText() As String
            ' The real footer draws each summary in a cell under its own column; here all of them
            ' are joined into one right-aligned line of text.
            Dim parts As New List(Of String)
            For Each c In VisibleOrder.Where(Function(x) x.SummaryItem.SummaryType <> Data.SummaryItemType.None)
                Dim vals As New List(Of Double)
                For i = 0 To RowCount - 1
                    Dim d As Double
                    If Double.TryParse(Convert.ToString(GetRowCellValue(i, c)), d) Then vals.Add(d)
                Next
                Dim r As Double
                Select Case c.SummaryItem.SummaryType
                    Case Data.SummaryItemType.Sum : r = vals.Sum()
                    Case Data.SummaryItemType.Average : r = If(vals.Count = 0, 0, vals.Average())
                    Case Data.SummaryItemType.Count : r = RowCount
                    Case Data.SummaryItemType.Min : r = If(vals.Count = 0, 0, vals.Min())
                    Case Data.SummaryItemType.Max : r = If(vals.Count = 0, 0, vals.Max())
                End Select
                parts.Add(c.HeaderText & ": " & If(c.SummaryItem.DisplayFormat <> "", String.Format(c.SummaryItem.DisplayFormat, r), r.ToString("N2")))
            Next
            Return String.Join("     ", parts)
        End Function

        Private Sub UpdateFooter()
            m_footer.Invalidate()
        End Sub

        ' ---- master-detail ----

        ''' <summary>Shows in the detail view of this view's level the child rows of the focused row,
        ''' as the MasterRow events give them (or the row's data relation).</summary>
        Private Sub UpdateDetail()
            ' Only the focused row's children are shown, in one detail view, and the relation
            ' index passed is always 0, so only the first relation is asked about; the real grid
            ' raises these events for each relation index up to the count and lets several master
            ' rows be expanded at once.
            Dim node = GridControl?.NodeOf(Me)
            If node Is Nothing OrElse node.Nodes.Count = 0 Then Return
            Dim child = node.Nodes(0)
            Dim list As Object = Nothing
            Dim drv = TryCast(GetRow(m_focused), DataRowView)
            If m_focused >= 0 Then
                Dim cnt As New MasterRowGetRelationCountEventArgs(m_focused) With {.RelationCount = If(drv Is Nothing, 0, drv.Row.Table.ChildRelations.Count)}
                RaiseEvent MasterRowGetRelationCount(Me, cnt)
                Dim em As New MasterRowEmptyEventArgs(m_focused, 0)
                If cnt.RelationCount > 0 Then RaiseEvent MasterRowEmpty(Me, em)
                If cnt.RelationCount > 0 AndAlso Not em.IsEmpty Then
                    Dim nm As New MasterRowGetRelationNameEventArgs(m_focused, 0) With {.RelationName = child.RelationName}
                    RaiseEvent MasterRowGetRelationName(Me, nm)
                    child = If(node.Nodes.FirstOrDefault(Function(n) n.RelationName = nm.RelationName), child)
                    Dim cl As New MasterRowGetChildListEventArgs(m_focused, 0)
                    RaiseEvent MasterRowGetChildList(Me, cl)
                    list = cl.ChildList
                    If list Is Nothing AndAlso drv IsNot Nothing AndAlso drv.Row.Table.ChildRelations.Contains(nm.RelationName) Then list = drv.CreateChildView(nm.RelationName)
                End If
            End If
            TryCast(child.LevelTemplate, ColumnView)?.Bind(list, "")
        End Sub

        ' ---- grid events ----

        Private Sub OnCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= RowCount Then Return
            Dim dc = Grid.Columns(e.ColumnIndex)
            Dim c = TryCast(dc.Tag, GridColumn)
            If c IsNot Nothing Then
                If dc.DataPropertyName = "" AndAlso Not TypeOf dc Is DataGridViewButtonColumn Then e.Value = FieldValue(m_list(e.RowIndex), c.FieldName)
                Dim cb = TryCast(Grid(e.ColumnIndex, e.RowIndex), DataGridViewComboBoxCell)
                If cb IsNot Nothing AndAlso cb.DataSource Is Nothing AndAlso e.Value IsNot Nothing AndAlso Not IsDBNull(e.Value) AndAlso Not cb.Items.Contains(e.Value) Then cb.Items.Add(e.Value)
                Dim editing = Grid.IsCurrentCellInEditMode AndAlso Grid.CurrentCell.RowIndex = e.RowIndex AndAlso Grid.CurrentCell.ColumnIndex = e.ColumnIndex
                If TypeOf dc Is DataGridViewTextBoxColumn AndAlso c.DisplayFormat.FormatString <> "" AndAlso Not editing Then
                    Dim f = c.DisplayFormat.Format(e.Value)
                    If TypeOf f Is String Then e.Value = f : e.FormattingApplied = True
                End If
            End If
            Dim ap As New Utils.AppearanceObject
            ' HighPriority is ignored here and the colours go to the cell's normal style only, so
            ' a selected row still shows the selection colours; in the real grid a high-priority
            ' row style overrides the focused and selected appearance.
            RaiseEvent RowStyle(Me, New RowStyleEventArgs(e.RowIndex, ap))
            If c IsNot Nothing Then RaiseEvent RowCellStyle(Me, New RowCellStyleEventArgs(e.RowIndex, c, ap))
            If ap.BackColor <> Color.Empty Then e.CellStyle.BackColor = ap.BackColor
            If ap.ForeColor <> Color.Empty Then e.CellStyle.ForeColor = ap.ForeColor
            If ap.Font IsNot Nothing Then e.CellStyle.Font = ap.Font
        End Sub

        ''' <summary>Draws a check box ticked when its row is ticked (the selector) or its value is
        ''' True; Mono draws it from its own last click, and the selector's always empty.</summary>
        Private Sub OnCellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.RowIndex >= RowCount OrElse Not TypeOf Grid.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then Return
            Dim ticked = If(Grid.Columns(e.ColumnIndex) Is m_selector, m_checked.Contains(RowKey(m_list(e.RowIndex))), Object.Equals(e.Value, True))
            e.Paint(e.ClipBounds, e.PaintParts And Not DataGridViewPaintParts.ContentForeground)
            CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(e.CellBounds.X + (e.CellBounds.Width - 13) \ 2, e.CellBounds.Y + (e.CellBounds.Height - 13) \ 2),
                                          If(ticked, VisualStyles.CheckBoxState.CheckedNormal, VisualStyles.CheckBoxState.UncheckedNormal))
            e.Handled = True
        End Sub

        Private Sub OnCellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.RowIndex >= RowCount Then Return
            Dim dc = Grid.Columns(e.ColumnIndex)
            If dc Is m_selector Then
                Dim key = RowKey(m_list(e.RowIndex))
                Dim added = m_checked.Add(key)
                If Not added Then m_checked.Remove(key)
                Grid.InvalidateCell(dc.Index, e.RowIndex)
                RaiseEvent SelectionChanged(Me, New Data.SelectionChangedEventArgs(If(added, CollectionChangeAction.Add, CollectionChangeAction.Remove), e.RowIndex))
                Return
            End If
            Dim c = TryCast(dc.Tag, GridColumn)
            If c Is Nothing Then Return
            If TypeOf dc Is DataGridViewButtonColumn Then
                c.ColumnEdit.RaiseClick(Me)
                DirectCast(c.ColumnEdit, RepositoryItemButtonEdit).RaiseButtonClick(Me)
            End If
            If dc.ReadOnly OrElse Not OptionsBehavior.Editable OrElse OptionsBehavior.ReadOnly OrElse TypeOf dc Is DataGridViewButtonColumn Then
                RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(New MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta), e.RowIndex, c))
            ElseIf Not TypeOf dc Is DataGridViewCheckBoxColumn Then
                Grid.BeginEdit(True)
            Else
                ' A check box toggles on each click, in any row, and holds its value at once.
                Dim a As New CancelEventArgs
                RaiseEvent ShowingEditor(Me, a)
                If Not a.Cancel Then Grid(e.ColumnIndex, e.RowIndex).Value = Not Object.Equals(Grid(e.ColumnIndex, e.RowIndex).Value, True)
            End If
        End Sub

        Private Sub OnHeaderClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If m_selector Is Nothing OrElse e.ColumnIndex <> m_selector.Index Then Return
            Dim keys = Enumerable.Range(0, RowCount).Select(Function(i) RowKey(m_list(i))).ToList()
            If keys.All(Function(k) m_checked.Contains(k)) Then m_checked.Clear() Else m_checked.UnionWith(keys)
            Grid.Invalidate()
            RaiseEvent SelectionChanged(Me, New Data.SelectionChangedEventArgs(CollectionChangeAction.Refresh, -1))
        End Sub

        Private Sub OnCellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If m_binding OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim c = TryCast(Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            Dim v = Grid(e.ColumnIndex, e.RowIndex).Value
            If c Is Nothing OrElse (m_editCell = New Point(e.ColumnIndex, e.RowIndex) AndAlso Object.Equals(v, m_editOld)) Then Return
            m_editCell = New Point(-1, -1)
            If TypeOf c.Col Is DataGridViewCheckBoxColumn AndAlso Not m_changing Then RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(e.RowIndex, c, v))
            m_changing = False
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(e.RowIndex, c, v))
            UpdateFooter()
        End Sub

        Private Sub OnDirty(sender As Object, e As EventArgs)
            Dim cell = Grid.CurrentCell
            If Not Grid.IsCurrentCellDirty OrElse cell Is Nothing Then Return
            Dim c = TryCast(cell.OwningColumn.Tag, GridColumn)
            If c Is Nothing Then Return
            m_changing = True
            RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(cell.RowIndex, c, cell.EditedFormattedValue))
            If TypeOf cell Is DataGridViewCheckBoxCell AndAlso Not Grid.IsDisposed Then Grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Private Sub OnCurrentCellChanged(sender As Object, e As EventArgs)
            Dim cell = Grid.CurrentCell
            If cell Is Nothing OrElse m_binding Then Return
            Dim col = TryCast(cell.OwningColumn.Tag, GridColumn)
            If col IsNot Nothing AndAlso col IsNot m_curCol Then
                Dim prevCol = m_curCol
                m_curCol = col
                RaiseEvent FocusedColumnChanged(Me, New FocusedColumnChangedEventArgs(prevCol, col))
            End If
            If cell.RowIndex <> m_focused Then
                Dim prev = m_focused
                m_focused = cell.RowIndex
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, m_focused))
                UpdateDetail()
            End If
        End Sub

        Private Sub OnCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            ' A check box is the view's to toggle (OnCellMouseClick): Mono's edit of it would hold a
            ' click's tick apart and store it only when the cell is left.
            If TypeOf Grid(e.ColumnIndex, e.RowIndex) Is DataGridViewCheckBoxCell Then e.Cancel = True : Return
            Dim a As New CancelEventArgs
            RaiseEvent ShowingEditor(Me, a)
            If a.Cancel Then e.Cancel = True : Return
            m_editCell = New Point(e.ColumnIndex, e.RowIndex) : m_editOld = Grid(e.ColumnIndex, e.RowIndex).Value
            Dim combo = TryCast(TryCast(Grid.Columns(e.ColumnIndex).Tag, GridColumn)?.ColumnEdit, RepositoryItemComboBox)
            Dim cell = TryCast(Grid(e.ColumnIndex, e.RowIndex), DataGridViewComboBoxCell)
            If combo Is Nothing OrElse cell Is Nothing Then Return
            Dim v = cell.Value
            cell.Items.Clear()
            For Each i In combo.Items : cell.Items.Add(i) : Next
            If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso Not cell.Items.Contains(v) Then cell.Items.Add(v)
        End Sub
    End Class
    Public Class DataController
        Public Property ListSourceRowCount As Integer
    End Class
End Namespace

Namespace XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum
    Public Enum GridMultiSelectMode
        RowSelect
        CellSelect
        CheckBoxRowSelect
    End Enum
    Public Enum DetailMode
        [Default]
        Classic
        Embedded
    End Enum

    ''' <summary>A view showing its rows in a table; all of its work is done by ColumnView.</summary>
    Public Class GridView
        Inherits Base.ColumnView
    End Class

    Public Class GridOptionsView
        Friend View As Base.ColumnView
        Private m_indicator As Boolean = True, m_filterRow As Boolean, m_footer As Boolean, m_autoWidth As Boolean = True
        ''' <summary>
        ''' Ignored in this stub, which has no grouping and draws no group panel; the real view
        ''' shows that panel above the headers while this is True.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        ''' <summary>
        ''' Ignored here; the real view can raise the header row to fit wrapped captions by this
        ''' setting.
        ''' </summary>
        Public Property ColumnHeaderAutoHeight As Utils.DefaultBoolean = Utils.DefaultBoolean.Default
        Public Property ShowIndicator As Boolean
            Get
                Return m_indicator
            End Get
            Set(value As Boolean)
                m_indicator = value : View?.ApplyOptions()
            End Set
        End Property
        ''' <summary>Shows the find box above the rows.</summary>
        Public Property ShowAutoFilterRow As Boolean
            Get
                Return m_filterRow
            End Get
            Set(value As Boolean)
                m_filterRow = value : View?.ApplyOptions()
            End Set
        End Property
        Public Property ShowFooter As Boolean
            Get
                Return m_footer
            End Get
            Set(value As Boolean)
                m_footer = value : View?.ApplyOptions()
            End Set
        End Property
        Public Property ColumnAutoWidth As Boolean
            Get
                Return m_autoWidth
            End Get
            Set(value As Boolean)
                m_autoWidth = value : View?.ApplyOptions()
            End Set
        End Property
    End Class

    Public Class GridOptionsSelection
        Friend View As Base.ColumnView
        Private m_multi As Boolean, m_mode As GridMultiSelectMode
        ''' <summary>
        ''' Both are only stored: the focused cell looks like the rest of its row, no check box is
        ''' drawn in the selector's header, and a click on that header toggles all rows whatever the
        ''' second one says; the real view uses them for the focused-cell look and the header check
        ''' box.
        ''' </summary>
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property ShowCheckBoxSelectorInColumnHeader As Utils.DefaultBoolean = Utils.DefaultBoolean.Default
        Public Property CheckBoxSelectorColumnWidth As Integer
        Public Property MultiSelect As Boolean
            Get
                Return m_multi
            End Get
            Set(value As Boolean)
                m_multi = value : View?.ApplyOptions()
            End Set
        End Property
        Public Property MultiSelectMode As GridMultiSelectMode
            Get
                Return m_mode
            End Get
            Set(value As GridMultiSelectMode)
                m_mode = value : View?.ApplyOptions()
            End Set
        End Property
    End Class

    Public Class GridOptionsBehavior
        ''' <summary>False, or ReadOnly True: no cell of the view is edited.</summary>
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
        ''' <summary>
        ''' Ignored in this stub, whose DataGridView never lets the user add or delete rows; the
        ''' real view uses them to decide whether rows can be added or deleted.
        ''' </summary>
        Public Property AllowAddRows As Utils.DefaultBoolean = Utils.DefaultBoolean.Default
        Public Property AllowDeleteRows As Utils.DefaultBoolean = Utils.DefaultBoolean.Default
    End Class
    Public Class GridOptionsCustomization
        Public Property AllowColumnResizing As Boolean = True
        ''' <summary>
        ''' AllowFilter is ignored here, where headers get no filter button; AllowColumnResizing and
        ''' AllowSort do reach the grid.
        ''' </summary>
        Public Property AllowFilter As Boolean = True
        Public Property AllowSort As Boolean = True
    End Class
    Public Class GridOptionsFilter
        ''' <summary>
        ''' Ignored here, as this stub has no filter editor dialog.
        ''' </summary>
        Public Property AllowFilterEditor As Boolean = True
    End Class
    Public Class GridOptionsFind
        Public Property FindNullPrompt As String = "Enter text to search..."
        ''' <summary>
        ''' Ignored here; the real view clears the search text when the find panel closes if this is
        ''' True.
        ''' </summary>
        Public Property ClearFindOnClose As Boolean
    End Class
    Public Class GridOptionsDetail
        ''' <summary>
        ''' Both are only stored; the real grid uses them for tabs over detail views and for how
        ''' details are shown within master rows.
        ''' </summary>
        Public Property ShowDetailTabs As Boolean = True
        Public Property DetailMode As DetailMode
    End Class
    Public Class GridOptionsPrint
        ''' <summary>
        ''' Ignored, as this stub does no printing.
        ''' </summary>
        Public Property AutoWidth As Boolean = True
    End Class
    Public Class GridViewAppearances
        Public ReadOnly Property HeaderPanel As New Utils.AppearanceObject
    End Class

    Public Class RowCellClickEventArgs
        Inherits MouseEventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public Sub New(e As MouseEventArgs, rowHandle As Integer, column As GridColumn)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Me.RowHandle = rowHandle : Me.Column = column
        End Sub
    End Class
    Public Class RowStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As Utils.AppearanceObject
        Public Property HighPriority As Boolean
        Public Sub New(rowHandle As Integer, appearance As Utils.AppearanceObject)
            Me.RowHandle = rowHandle : Me.Appearance = appearance
        End Sub
    End Class
    Public Class RowCellStyleEventArgs
        Inherits RowStyleEventArgs
        Public ReadOnly Property Column As GridColumn
        Public Sub New(rowHandle As Integer, column As GridColumn, appearance As Utils.AppearanceObject)
            MyBase.New(rowHandle, appearance)
            Me.Column = column
        End Sub
    End Class
    Public Class MasterRowGetRelationCountEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public Property RelationCount As Integer
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
    End Class
    Public Class MasterRowEmptyEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property RelationIndex As Integer
        Public Property IsEmpty As Boolean
        Public Sub New(rowHandle As Integer, relationIndex As Integer)
            Me.RowHandle = rowHandle : Me.RelationIndex = relationIndex
        End Sub
    End Class
    Public Class MasterRowGetRelationNameEventArgs
        Inherits MasterRowEmptyEventArgs
        Public Property RelationName As String
        Public Sub New(rowHandle As Integer, relationIndex As Integer)
            MyBase.New(rowHandle, relationIndex)
        End Sub
    End Class
    Public Class MasterRowGetChildListEventArgs
        Inherits MasterRowEmptyEventArgs
        Public Property ChildList As IList
        Public Sub New(rowHandle As Integer, relationIndex As Integer)
            MyBase.New(rowHandle, relationIndex)
        End Sub
    End Class
End Namespace
