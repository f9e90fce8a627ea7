''' <summary>
''' A Windows form that lists protest log records for a chosen procedure type, lets the user tick
''' rows, and prints a report for the ticked rows. On load, the type combo is filled and all
''' selections are cleared. Consultar fetches rows through objProtesto and builds each grid row by
''' hand, with a checkbox as its first cell. Cell edits are committed as soon as they become dirty,
''' so each tick triggers ContaSelecionado, which keeps txtQtdeSelecionada and the select-all box
''' ch_sel in step. ImprimirRelatorio builds its SQL filter from the ticked ids and that count, and
''' Limpar then resets the form.
''' </summary>
Public Class FrmProtestoLog
    ''' <summary>
    ''' Data-access object shared by the type list and the log query.
    ''' </summary>
    Protected objProtesto As New dbProtesto

    Private Sub FrmProtestoLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AlimentaComboTipo()
        DesmarcaTodos()
    End Sub

#Region "DADOS GRID"
    Private Sub CmbTipo_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbTipo.KeyDown
        ' Delete clears the chosen type, so the next query runs with no type selected.
        If e.KeyCode = Keys.Delete Then
            CmbTipo.SelectedIndex = -1
        End If
    End Sub

    Private Sub btConsultar_Click(sender As Object, e As EventArgs) Handles btConsultar.Click
        ' The button stays disabled while the query and grid fill run, and Finally re-enables it
        ' even if either one throws.
        btConsultar.Enabled = False
        Try
            Dim dt As DataTable = objProtesto.BuscarLog(CStr(CmbTipo.SelectedValue))
            AlimentaGrid(dt, GridItens)
            ContaSelecionado()
        Finally
            btConsultar.Enabled = True
        End Try
    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' Any error from the recount is ignored, so the cell edit itself still stands.
            Me.ContaSelecionado()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            ' A checkbox cell raises CellValueChanged only after a commit, so committing here
            ' updates the count on the click rather than when focus leaves the cell.
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        ' The state is read first because DesmarcaTodos ends in ContaSelecionado, which unchecks
        ' ch_sel when nothing is ticked and would lose the user's click.
        Dim marcar As Boolean = ch_sel.Checked
        DesmarcaTodos()
        MarcarTodos(marcar)
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        If GridItens.Rows.Count > 0 Then
            ' Keeps only the rows whose checkbox is ticked, using a late-bound comparison with
            ' True.
            Dim teste = From row As DataGridViewRow In Me.GridItens.Rows
                 Where row.Cells("seleciona").Value = True Select row
            If (teste.Count > 0) Then
                Call Me.ImprimirRelatorio()
                ' The form is cleared after the report is shown, so another print needs a new
                ' query.
                Call Limpar()
            Else
                MsgBox("Por favor, selecione ao menos 1 registro.", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Não há registros listados. Por favor, clique em consultar.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub btLimpar_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        Call Limpar()
    End Sub

    Private Sub AlimentaComboTipo()
        Dim dt As DataTable = objProtesto.BuscarTiposArquivos()

        CmbTipo.DataSource = dt.DefaultView
        CmbTipo.DisplayMember = "tipo_procedimento"
        CmbTipo.ValueMember = "tipo_procedimento"
        CmbTipo.SelectedValue = -1
    End Sub

    Private Sub AlimentaGrid(ByVal dt As DataTable, ByVal GridItens As DataGridView)

        ' Rows are cleared first, so each query replaces the list instead of appending to it.
        ' Cells are added in a fixed order, and the checkbox comes first because other methods
        ' read it by the name "seleciona" and the id by "id".
        GridItens.Rows.Clear()
        Dim linha As DataRow
        Dim row As DataGridViewRow
        Dim check As DataGridViewCheckBoxCell
        Dim ColId, ColData, ColNomeArquivo, ColUsuario, ColTipoProcedimento As DataGridViewCell

        For Each linha In dt.Rows

            row = New DataGridViewRow()
            check = New DataGridViewCheckBoxCell()
            check.Value = False
            row.Cells.Add(check)

            ColId = New DataGridViewTextBoxCell()
            ColId.Value = linha("id").ToString()
            row.Cells.Add(ColId)

            ColData = New DataGridViewTextBoxCell()
            ColData.Value = linha("data").ToString()
            row.Cells.Add(ColData)

            ColNomeArquivo = New DataGridViewTextBoxCell()
            ColNomeArquivo.Value = linha("nome_arquivo").ToString()
            row.Cells.Add(ColNomeArquivo)

            ColUsuario = New DataGridViewTextBoxCell()
            ColUsuario.Value = linha("usuario").ToString()
            row.Cells.Add(ColUsuario)

            ColTipoProcedimento = New DataGridViewTextBoxCell()
            ColTipoProcedimento.Value = linha("tipo_procedimento").ToString()
            row.Cells.Add(ColTipoProcedimento)

            GridItens.Rows.Add(row)
            ' Lets the window repaint between rows during a long load, while the disabled button
            ' blocks a second Consultar.
            My.Application.DoEvents()
            row = Nothing
        Next
    End Sub

    ''' <summary>
    ''' ch_sel ends checked only if the last ticked row brings the count up to the total. For
    ''' example, with 3 rows all ticked, cont reaches 3 and the box is checked. With only rows 1 and
    ''' 2 ticked, the final assignment happens at cont=2, so the box is unchecked.
    ''' </summary>
    Public Sub ContaSelecionado()
        Dim cont As Integer = 0

        For Each row As DataGridViewRow In Me.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                cont += 1
                If cont = GridItens.Rows.Count Then
                    ch_sel.Checked = True
                Else
                    ch_sel.Checked = False
                End If
            End If
        Next

        If cont = 0 Then
            ch_sel.Checked = False
        End If

        ' ImprimirRelatorio reads this text back as the number of ticked rows.
        Me.txtQtdeSelecionada.Text = cont
    End Sub

    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each row As DataGridViewRow In Me.GridItens.Rows
            If opcao = True Then
                row.Cells("seleciona").Value = True
            Else
                row.Cells("seleciona").Value = False
            End If
        Next
        ContaSelecionado()
    End Sub

    Public Sub DesmarcaTodos()
        For Each row As DataGridViewRow In Me.GridItens.Rows
            row.Cells("seleciona").Value = False
        Next
        ContaSelecionado()
    End Sub

#End Region

    Private Sub ImprimirRelatorio()
        Dim report As New Stimulsoft.Report.StiReport()
        Dim sSQL As String = ""
        Dim dataBand1 As Stimulsoft.Report.Components.StiDataBand
        Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource
        Dim count As Integer = 1

        ' Loads the template from the configured report folder, then replaces its connections with
        ' a single "fonte_dados" database built from CadSis.rel_caminho.
        report.Load(CadSis.wk_caminho_rel & "\rel_protesto_log.mrt")

        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        'SOLUÇÃO DE ONTEM PASSAR O USER POR PARAMETRO
        report.Dictionary.Variables("usuario").Value = CStr(CadSis.WkCodUsuario) & "-" & CadSis.WkUsuario

        ' DataBand1's source is treated as a SQL source, and its command is replaced completely
        ' below.
        dataBand1 = report.GetComponentByName("DataBand1")

        sqlSource = dataBand1.DataSource
        sSQL = "SELECT d.id, " & _
               "p.id AS id_log, " & _
               "d.exercicio, " & _
               "d.certidao, " & _
               "c.nome AS contribuinte, " & _
               "pd.sistema, " & _
               "pd.cadastro, " & _
               "d.valor_titulo AS valor, " & _
               "d.numero_protocolo, " & _
               "d.data_protocolo, " & _
               "d.importado, " & _
               "d.codigo_irregularidade, " & _
               "s.descricao AS status, " & _
               "d.data_log, " & _
               "d.log, " & _
               "p.data, " & _
               "p.nome_arquivo, " & _
               "p.tipo_procedimento " & _
               "FROM [dbo].[tb_protesto_log] p " & _
               "INNER JOIN [dbo].[tb_protesto_log_detalhes] d " & _
               "ON p.id = d.id_log " & _
               "LEFT JOIN [dbo].[tb_protesto_detalhe] pd " & _
               "ON d.id_protesto_detalhe = pd.id " & _
               "LEFT JOIN [dbo].[tb_execucao_debitos] ed " & _
               "ON d.exercicio = ed.certidao_exercicio " & _
               "AND d.certidao = ed.certidao_numero " & _
               "LEFT JOIN [dbo].[tb_contribuinte] c " & _
               "ON ed.contribuinte = c.codigo " & _
               "LEFT JOIN [dbo].[tb_protesto_status] s " & _
               "ON d.status = s.id " & _
               "WHERE "
        ' Each ticked id adds "p.id = n", with " OR " placed between terms while count is below
        ' the selected quantity. For example, ticked ids 5, 8 and 9 with a quantity of 3 give
        ' "p.id = 5 OR p.id = 8 OR p.id = 9". Printing is only reached with at least one ticked
        ' row, so the WHERE clause is never left empty.
        For Each row As DataGridViewRow In Me.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                sSQL = sSQL & (" p.id = " & CLng(Val(row.Cells("id").Value)))
                If count < Me.txtQtdeSelecionada.Text Then
                    sSQL = sSQL & " OR "
                End If
                count = count + 1
            End If
        Next

        sqlSource.SqlCommand = sSQL
        ' The report is compiled after SqlCommand is set, so the new query is the one used when
        ' Show runs.
        report.Compile()
        report.Show()
    End Sub


    Private Sub Limpar()
        ' Resets the filter, the grid, the selected count and the select-all box together.
        CmbTipo.SelectedIndex = -1
        GridItens.Rows.Clear()
        txtQtdeSelecionada.Text = 0
        ch_sel.Checked = False
    End Sub
End Class
