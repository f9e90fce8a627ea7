Imports System.Data.SqlClient

''' <summary>
''' Lists active taxpayers, those with no dt_exclusao, for picking one. Load and the new-taxpayer
''' button both call AlimentaGrid, which rebinds the grid to a freshly filled DataSet. A
''' double-click copies the focused row's codigo and nome into codContrib and nomeContrib and closes
''' the form for the caller to read; Escape or Enter close it without setting them.
''' </summary>
Public Class FrmPesquisaContribuinte
    Public codContrib As String
    Public nomeContrib As String
    Public WNOVO As String = ""
    Private Sub FrmPesquisaContribuinte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaGrid(GridContribuinte, GridView1)
    End Sub
    ''' <summary>
    ''' Columns 0 to 5 and 7 are configured by position, so captions follow the SELECT order; each reload
    ''' repeats the whole setup on the newly bound table.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim tables As New DataSet
            ' The inner joins leave out taxpayers without a matching city or state. documento
            ' falls back from cpf to cnpj when cpf is null; Cidade reads like Campinas/SP.
            Dim selectSQL = "SELECT c.codigo,c.nome,CASE WHEN c.cpf IS NOT NULL THEN c.cpf ELSE c.cnpj END AS documento,c.logradouro,c.numero,c.bairro,c.complemento,cd.CidNome+'/'+e.EstadoSigla AS Cidade " +
                "FROM tb_contribuinte c " +
                "INNER JOIN tb_cidades cd ON cd.CidadeID=c.cidade " +
                "INNER JOIN tb_estados e ON e.EstadoID=c.uf " +
                "where c.dt_exclusao is null " +
                "ORDER BY c.codigo"
            Dim da As SqlClient.SqlDataAdapter
            Dim cmd2 As New SqlClient.SqlCommand(selectSQL, conn)
            Try
                ' The Finally closes conn after every load, whatever its state on entry.
                If conn.State = ConnectionState.Closed Then conn.Open()
                da = New SqlDataAdapter(cmd2)
                tables.EnforceConstraints = False
                da.Fill(tables)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd2.Dispose()
            End Try
            ' After a failed Fill, tables holds no table, so Tables(0) throws and the outer Catch
            ' stops before the columns are set.
            grid.DataSource = tables
            grid.DataMember = tables.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False
            grid1.Columns(0).Caption = "Código"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False
            grid1.Columns(1).Caption = "Nome"
            grid1.Columns(1).Width = 120
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False
            grid1.Columns(2).Caption = "Documento"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(3).Caption = "Logradouro"
            grid1.Columns(3).Width = 120
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False
            grid1.Columns(4).Caption = "Número"
            grid1.Columns(4).Width = 40
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(5).Caption = "Bairro"
            grid1.Columns(5).Width = 90
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            grid1.Columns(7).Caption = "Cidade"
            grid1.Columns(7).Width = 80
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

        Catch ex As Exception
        End Try
    End Sub
    Private Sub GridContribuinte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridContribuinte.DoubleClick
        Try
            ' An empty grid makes the double-click a no-op; the cell values arrive as Object and
            ' are converted implicitly to String.
            If GridView1.RowCount > 0 Then
                codContrib = GridView1.GetFocusedRowCellValue("codigo")
                nomeContrib = GridView1.GetFocusedRowCellValue("nome")
                Me.Close()
            End If

        Catch ex As Exception
            MsgBox("Erro ao selecionar Contribuinte!", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub GridContribuinte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridContribuinte.KeyDown
        ' Down leaves the form open and focuses the grid; the other two keys close it.
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Enter
                Me.Close()
            Case Keys.Down
                GridContribuinte.Select()
        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' WNOVO is set to "S" before the modal registration form opens and is not reset here; the
        ' grid reloads after that form closes so a newly saved taxpayer appears.
        WNOVO = "S"
        FrmContribuinte.ShowDialog()
        AlimentaGrid(GridContribuinte, GridView1)
    End Sub
End Class
