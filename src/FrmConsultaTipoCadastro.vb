' Form that queries items by a type chosen in CmbTipoCadastro. On load it calls
' AlimentaTipoCadastro, and the search button passes the combo's SelectedValue to AlimentaGrid and
' AlimentaQuantidade. cbTodos and the combo clear each other. The print button copies the grid
' rows into a DataSet that feeds a Stimulsoft report.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports Stimulsoft.Report
Public Class FrmConsultaTipoCadastro
    Protected objConsultaTipoCadastro As New dbConsultaTipoCadastro

    Private Sub btnPesquisa_Click(sender As Object, e As EventArgs) Handles btnPesquisa.Click
        objConsultaTipoCadastro.AlimentaGrid(GridItens, CmbTipoCadastro.SelectedValue)
        objConsultaTipoCadastro.AlimentaQuantidade(CmbTipoCadastro.SelectedValue)
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles cbTodos.CheckedChanged
        If cbTodos.Checked = True Then
            ' Clearing the selection leaves SelectedValue empty for the next search; index -1 does
            ' not uncheck cbTodos, so there is no loop.
            CmbTipoCadastro.SelectedIndex = -1
        Else
            objConsultaTipoCadastro.AlimentaTipoCadastro()
        End If
    End Sub

    Private Sub FrmConsultaTipoCadastro_Load(sender As Object, e As EventArgs) Handles Me.Load
        objConsultaTipoCadastro.AlimentaTipoCadastro()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim report As StiReport = New StiReport()
        Dim i As Integer
        Dim tabela As New DataTable
        Dim linha As DataRow
        Dim Ds As New DataSet("consulta")

        report.Load(wk_caminho_rel & "\rel_consulta_tipo_cadastro.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The total is read from TxtQtdeTotal, so it matches the grid only after a search.
        report.Dictionary.Variables("total").Value = Me.TxtQtdeTotal.Text

        tabela = Ds.Tables.Add("tabela")

        'Receber dados da Grid
        tabela.Columns.Add("Codigo")
        tabela.Columns.Add("Descricao")
        tabela.Columns.Add("Observacao")


        tabela.Rows.Clear()

        '   'DADOS DOS ITENS
        For i = 0 To GridItens.Rows.Count - 1
            linha = tabela.NewRow
            For K As Integer = 0 To GridItens.Columns.Count - 1
                ' Cells are copied by position, so the grid's column order must match Codigo,
                ' Descricao, Observacao.
                linha.Item(K) = GridItens.Rows(i).Cells(K).Value
            Next
            tabela.Rows.Add(linha)
        Next

        ' The template must reference this data source name.
        report.RegData("fonte_dados_consulta", Ds)
        report.Compile()
        report.Show()
    End Sub

    Private Sub CmbTipoCadastro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoCadastro.SelectedIndexChanged
        If CmbTipoCadastro.SelectedIndex > -1 Then
            ' If cbTodos was checked, unchecking it fires CheckedChanged, which calls
            ' AlimentaTipoCadastro again.
            cbTodos.Checked = False
        End If
    End Sub
End Class
