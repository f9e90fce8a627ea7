' Shows the non-deleted street records in a DevExpress grid so the user can pick one, and hands
' the choice back through public fields. On load, AlimentaGrid queries the table and sets up the
' columns. Double-clicking a row copies its code, name, neighbourhood and postal code into those
' fields and closes the form, so the caller reads them after the form closes. Button1 opens the
' FrmLogradouro form as a dialog and then reloads the grid, so a newly added record appears.
Imports DevExpress.XtraGrid.Views.Grid

Public Class FrmPesquisaLogradouro

    ''' <summary>
    ''' These four fields are filled only by a double-click on a row; closing the form another way
    ''' leaves them as they were.
    ''' </summary>
    Public codContrib As String
    Public wNomeLogr As String
    Public wBairroLogr As String
    Public wCepLogr As String
    ''' <summary>
    ''' Set to "S" just before FrmLogradouro is shown from this form.
    ''' </summary>
    Public WNOVO As String = ""

    Private Sub FrmPesquisaLogradouro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaGrid(GridLogradouro, GridView1)
    End Sub

    Sub AlimentaGrid(ByVal [grid] As DevExpress.XtraGrid.GridControl, ByVal [grid1] As GridView)

        Try

            Dim ds As New DataSet
            ' Rows with a dt_exclusao value are left out. The column order here is the order the
            ' index-based column setup below relies on.
            Dim Sql As String = "SELECT codigo,nome,tipo,bairro,cep " & _
                                "from tb_logradouro " & _
                                "where dt_exclusao is null " & _
                                "order by nome"

            Dim da As SqlClient.SqlCommand = New SqlClient.SqlCommand(Sql, conn)

            Try

                ' The shared connection is opened only if it is closed, and it is closed again in
                ' Finally either way.
                If conn.State = ConnectionState.Closed Then

                    conn.Open()

                End If

                Dim adp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(da)

                ds.EnforceConstraints = False
                adp.Fill(ds)

            Catch ex As OleDb.OleDbException

                Throw New Exception("Erro BD : " & ex.Message)

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                da.Dispose()
            End Try


            [grid].DataSource = ds
            ' Binds to the first table the adapter filled. If the fill failed, there is no table,
            ' this line throws, and the outer Catch ends the method quietly.
            [grid].DataMember = ds.Tables(0).ToString

            [grid1].ClearColumnsFilter()

            [grid1].FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            [grid1].OptionsFind.ClearFindOnClose = True
            [grid1].OptionsView.ColumnAutoWidth = False

            ' Columns are set up by position (0 to 4 match codigo, nome, tipo, bairro, cep), so
            ' reordering the SELECT would mislabel them.
            [grid1].Columns(0).Caption = "Código"
            [grid1].Columns(0).Width = 60
            [grid1].Columns(0).Visible = True
            [grid1].Columns(0).OptionsColumn.AllowEdit = False

            [grid1].Columns(1).Caption = "Nome"
            [grid1].Columns(1).Width = 400
            [grid1].Columns(1).Visible = True
            [grid1].Columns(1).OptionsColumn.AllowEdit = False

            [grid1].Columns(2).Caption = "Tipo"
            [grid1].Columns(2).Width = 30
            [grid1].Columns(2).Visible = True
            [grid1].Columns(2).OptionsColumn.AllowEdit = False

            [grid1].Columns(3).Caption = "Bairro"
            [grid1].Columns(3).Width = 100
            [grid1].Columns(3).Visible = True
            [grid1].Columns(3).OptionsColumn.AllowEdit = False

            [grid1].Columns(4).Caption = "Cep"
            [grid1].Columns(4).Width = 80
            [grid1].Columns(4).Visible = True
            [grid1].Columns(4).OptionsColumn.AllowEdit = False


        Catch ex As Exception

        End Try


    End Sub


    Private Sub GridLogradouro_Click(sender As Object, e As EventArgs) Handles GridLogradouro.Click

    End Sub

    Private Sub GridLogradouro_DoubleClick(sender As Object, e As EventArgs) Handles GridLogradouro.DoubleClick
        Try

            If GridView1.RowCount > 0 Then

                ' A cell holding DBNull is skipped, so that field keeps its earlier value rather
                ' than becoming empty.
                If Not IsDBNull(GridView1.GetFocusedRowCellValue("codigo")) Then codContrib = CStr(GridView1.GetFocusedRowCellValue("codigo"))

                If Not IsDBNull(GridView1.GetFocusedRowCellValue("nome")) Then wNomeLogr = CStr(GridView1.GetFocusedRowCellValue("nome"))
                If Not IsDBNull(GridView1.GetFocusedRowCellValue("bairro")) Then wBairroLogr = CStr(GridView1.GetFocusedRowCellValue("bairro"))
                If Not IsDBNull(GridView1.GetFocusedRowCellValue("cep")) Then wCepLogr = CStr(GridView1.GetFocusedRowCellValue("cep"))

                Me.Close()

            End If

        Catch ex As Exception

            MsgBox("Erro ao selecionar Logradouro!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)

        End Try
    End Sub

    Private Sub GridLogradouro_KeyDown(sender As Object, e As KeyEventArgs) Handles GridLogradouro.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            ' Enter closes the form just like Escape, without copying the focused row into the
            ' fields.
            Case Keys.Enter
                Me.Close()
            Case Keys.Down
                Me.GridLogradouro.Select()

        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        WNOVO = "S"
        FrmLogradouro.ShowDialog()
        ' Reloads after the dialog closes so that records added there show up in the grid.
        AlimentaGrid(GridLogradouro, GridView1)
    End Sub
End Class
