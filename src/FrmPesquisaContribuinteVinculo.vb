Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class FrmPesquisaContribuinteVinculo

    ''' <summary>
    ''' Holds the "cadastro" value of the row picked by double-click, for the caller to read once
    ''' the form closes. Only the double-click handler sets it, so closing with Escape or Enter
    ''' leaves the value it already had.
    ''' </summary>
    Public codContrib As String
    ''' <summary>
    ''' Loads every row from the chosen query into the grid. Columns are then set up by position, so
    ''' both queries must keep returning the same eight columns in the same order.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As GridView)

        Try
            Dim ds As New DataSet

            Dim Qlcontrib As String
            ' The query is chosen from the label text at load time, so the caller must set
            ' LblOrigem before the form loads. Any text other than "AGUA" takes the second branch.
            If LblOrigem.Text = "AGUA" Then
                Qlcontrib = "SELECT dbo.tb_cadastro_iptu.cadastro, dbo.tb_cadastro_iptu.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome, dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.bairro, dbo.tb_cadastro_iptu.complemento FROM dbo.tb_contribuinte INNER JOIN dbo.tb_cadastro_iptu ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo WHERE tb_cadastro_iptu.exercicio = @exercicio"
            Else
                Qlcontrib = "SELECT dbo.tb_cadlig_agua.cadastro, dbo.tb_cadlig_agua.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_cadlig_agua.cod_logradouro, dbo.tb_logradouro.nome, dbo.tb_cadlig_agua.numero, dbo.tb_cadlig_agua.bairro, dbo.tb_cadlig_agua.complemento FROM dbo.tb_contribuinte INNER JOIN dbo.tb_cadlig_agua ON dbo.tb_cadlig_agua.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo"
            End If
            Dim cmd As SqlCommand = New SqlCommand(Qlcontrib, conn)
            ' Only the first query has the @exercicio placeholder, so this test must stay the same
            ' as the one above.
            If LblOrigem.Text = "AGUA" Then
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If

            Try
                '# Abre o banco de dados

                If conn.State = ConnectionState.Closed Then conn.Open()

                ' Atribui o DataAdapter com a instrução e conexão ao BD
                Dim da As New SqlDataAdapter(cmd)

                ' With constraints off, Fill does not enforce key or uniqueness rules on the
                ' loaded rows. Both queries select a column called nome twice, and ADO.NET renames
                ' the second one nome1.
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As SqlException
                ' When the general catch below handles an error, it shows the message and
                ' execution goes on with a DataSet that has no table. Item(0) then throws, the
                ' outer catch shows that message, and the grid is left unbound.
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs on success and on failure, so the connection is closed after every load,
                ' even if it was already open before the call.
                conn.Close() : cmd.Dispose()
            End Try

            grid.DataSource = ds
            ' Fill names its first table "Table", so binding to Tables(0) by name shows the single
            ' result set.
            grid.DataMember = ds.Tables.Item(0).ToString

            ' Removes any column filter left from an earlier load before the new data is shown.
            grid1.ClearColumnsFilter()

            ' Desativa a borda tracejada que aparece ao clicar na célula do grid
            grid1.FocusRectStyle = DrawFocusRectStyle.None

            'limpar o filtro ao fechar o form
            grid1.OptionsFind.ClearFindOnClose = True
            'não ajusta as colunas
            grid1.OptionsView.ColumnAutoWidth = False
            'formata o Grid

            grid1.Columns(0).Caption = "Cadastro"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Contr."
            grid1.Columns(1).Width = 60
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Nome"
            grid1.Columns(2).Width = 150
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Lograd."
            grid1.Columns(3).Width = 80
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            ' Column 4 is the street name from tb_logradouro and gets a blank caption next to the
            ' street code in column 3.
            grid1.Columns(4).Caption = " "
            grid1.Columns(4).Width = 150
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Número"
            grid1.Columns(5).Width = 50
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Bairro"
            grid1.Columns(6).Width = 90
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Complemento"
            grid1.Columns(7).Width = 100
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub GridContribuinte_DoubleClick(sender As Object, e As EventArgs) Handles GridContribuinte.DoubleClick
        Try
            ' Guards an empty result. Without a row, GetFocusedRowCellValue has nothing to return.
            If GridView1.RowCount > 0 Then
                ' Reads the cell by field name, not by position, and converts the returned Object
                ' to String implicitly.
                codContrib = GridView1.GetFocusedRowCellValue("cadastro")
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("Erro ao selecionar Contribuinte!", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub GridContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles GridContribuinte.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Enter
                Me.Close()
            ' Pressing Down gives focus back to the grid control itself.
            Case Keys.Down
                GridContribuinte.Select()
        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

        FrmContribuinte.ShowDialog()
        AlimentaGrid(GridContribuinte, GridView1)

    End Sub

    ''' <summary>
    ''' Fills the grid once, when the form is first shown; later changes to LblOrigem have no effect
    ''' until AlimentaGrid runs again.
    ''' </summary>
    Private Sub FrmPesquisaContribuinteVinculo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaGrid(GridContribuinte, GridView1)
    End Sub

    Private Sub GridContribuinte_Click(sender As Object, e As EventArgs) Handles GridContribuinte.Click

    End Sub

End Class
