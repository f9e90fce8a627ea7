''' <summary>
''' Atualização CDA: brings the entries of one certificate of active debt up to a reference date
''' (correction, fine and interest as chosen, through dbExecucao_AlteracaoDivida), and on Gravar
''' writes the new values, logs the old ones in tb_execucao_debitos_alt, and takes the entries
''' left unticked off the certificate.
''' </summary>
Public Class FrmExecucao_AlteracaoDivida

    ''' <summary>
    ''' Holds the data calls that every handler on this screen uses, so the query, the calculation
    ''' and the save all go through one instance.
    ''' </summary>
    Protected objExecucao_AlteracaoDivida As New dbExecucao_AlteracaoDivida
    ''' <summary>
    ''' Zero means no certificate is loaded. BtCalcular and Button2 refuse to work until a
    ''' successful query sets it.
    ''' </summary>
    Private id_execucao As Integer = 0
    ''' <summary>
    ''' Holds the certificate's corrected value as read at query time. Gravar passes it to every log
    ''' and exclusion call, so each entry records the total from before the update.
    ''' </summary>
    Private valor_antigo As Decimal = 0

    Private Sub FrmExecucao_AlteracaoDivida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpar()
    End Sub

    Private Sub Limpar()
        TxtExercicio.Text = WkExercicio
        TxtCda.Text = ""
        LblNomeContribuinte.Text = ""
        LblValorAtual.Text = ""
        TxtReferencia.Value = Now
        ' Resetting the id here stops a later Calcular or Gravar from acting on the previously
        ' queried certificate.
        id_execucao = 0
        GridConsulta.DataSource = Nothing
    End Sub

    Private Sub Numeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress, TxtCda.KeyPress
        ' Any key for which ValidaTextBox.SoNumeros returns 0 is swallowed. This keeps the later
        ' CInt and CDbl conversions of these boxes from receiving typed letters.
        If ValidaTextBox.SoNumeros(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Or TxtCda.Text = "" Then
            MsgBox("Exercício e Número da CDA Obrigatórios!")
            Exit Sub
        End If
        ' Both boxes were checked as non-empty above, because converting an empty string would
        ' throw.
        Dim dt As DataTable = objExecucao_AlteracaoDivida.BuscaDadosExecucao(CInt(TxtExercicio.Text), CDbl(TxtCda.Text))
        If dt.Rows.Count = 0 Then
            MsgBox("CDA não encontrada!")
            id_execucao = 0
            GridConsulta.DataSource = Nothing
            Exit Sub
        End If
        id_execucao = dt.Rows(0)("id_execucao")
        ' The stored value is read as text and its comma is turned into a dot, because Val only
        ' parses a dot. For example, "1234,56" becomes "1234.56", which gives 1234.56.
        valor_antigo = Val(dt.Rows(0)("valor_corrigido").ToString.Replace(",", "."))
        LblNomeContribuinte.Text = dt.Rows(0)("contribuinte").ToString & " - " & objExecucao_AlteracaoDivida.BuscaNomeContribuinte(Val(dt.Rows(0)("contribuinte").ToString))
        LblValorAtual.Text = valor_antigo.ToString("N2")
        ' Recalculates the loaded certificate straight away, using the reference date and the
        ' ticked options currently on screen.
        Calcular()
    End Sub

    Private Sub BtCalcular_Click(sender As Object, e As EventArgs) Handles BtCalcular.Click
        If id_execucao = 0 Then
            MsgBox("Consulte uma CDA!")
            Exit Sub
        End If
        Calcular()
    End Sub

    Private Sub Calcular()
        ' A non-empty return is treated as a failure. The reference date is passed without its
        ' time part.
        If objExecucao_AlteracaoDivida.AtualizaCertidaoDet(CInt(TxtExercicio.Text), CInt(TxtCda.Text), id_execucao, TxtReferencia.Value.Date, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, False) <> "" Then
            MsgBox("Erro no cálculo da CDA!")
        End If
    End Sub

    ''' <summary>
    ''' The certificate's total becomes the sum of the ticked entries; each ticked entry is logged
    ''' and rewritten with its taxes, each unticked one is logged, deleted and freed in
    ''' tb_cadastro_financeiro.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' TryCast yields Nothing when the grid is not bound to a DataTable, for example after a
        ' query that found nothing.
        Dim dt As DataTable = TryCast(GridConsulta.DataSource, DataTable)
        If id_execucao = 0 Or dt Is Nothing Then
            MsgBox("Consulte uma CDA!")
            Exit Sub
        End If
        ' Commits any checkbox edit still open, so that row(0) reflects the user's last tick.
        GridView1.CloseEditor()
        Dim total As Decimal = 0
        For Each row As DataRow In dt.Rows
            ' Column 0 holds the tick. For example, ticked entries of 100.00 and 50.50 give a
            ' total of 150.50, while unticked entries add nothing.
            If row(0) = True Then total += row("valor_sugerido")
        Next
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels.
        If MsgBox("Confirma a atualização da CDA " & TxtCda.Text & "/" & TxtExercicio.Text & " para " & total.ToString("N2") & "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub

        ' The timestamp is taken once, so the header, logs, rewrites and exclusions of this save
        ' all share the same time.
        Dim ano_certidao As Integer = CInt(TxtExercicio.Text), numero As Double = CDbl(TxtCda.Text), agora As Date = Now
        objExecucao_AlteracaoDivida.AlterarDebito(total, ano_certidao, numero, id_execucao)
        For Each row As DataRow In dt.Rows
            ' A missing inscription or generation date falls back to the save time.
            Dim inscricao As Date = If(IsDBNull(row("data_inscricao")), agora, row("data_inscricao"))
            Dim geracao As Date = If(IsDBNull(row("data_geracao")), agora, row("data_geracao"))
            Dim ticked As Boolean = row(0) = True
            ' Every entry is logged before it changes, whether ticked or not; the last argument
            ' marks it as updated or excluded.
            objExecucao_AlteracaoDivida.InserirDebito_Alteracao(id_execucao, ano_certidao, numero, row("contribuinte"), row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"),
                                                               row("vencimento"), row("valor"), row("correcao"), row("multa"), row("juros"), row("valor_sugerido"), inscricao, geracao, agora, WkCodUsuario, valor_antigo,
                                                               Val(row("usuario_criador").ToString), If(ticked, "ATUALIZADO", "EXCLUIDO"))
            If ticked Then
                objExecucao_AlteracaoDivida.AlterarDebitoDet(row("valor"), row("correcao"), row("multa"), row("juros"), row("valor_sugerido"), row("vencimento"), ano_certidao, numero, id_execucao,
                                                            row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), agora)
                ' Taxes are cleared only after the entry is rewritten, then recomputed to the
                ' reference date. The inscription date is passed as dd/MM/yyyy text.
                objExecucao_AlteracaoDivida.DeletaTributosCancelados(ano_certidao, numero, id_execucao, row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"))
                objExecucao_AlteracaoDivida.AtualizaTributos(row("vencimento"), TxtReferencia.Value.Date, inscricao.ToString("dd/MM/yyyy"), ano_certidao, numero, id_execucao,
                                                            row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"))
            Else
                objExecucao_AlteracaoDivida.ExluirDebito(id_execucao, ano_certidao, numero, row("contribuinte"), row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), valor_antigo, agora)
                objExecucao_AlteracaoDivida.ExluirFinanceiro(ano_certidao, numero, row("contribuinte"), row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), valor_antigo, agora)
            End If
        Next
        conn.Close()
        MsgBox("CDA Atualizada com Sucesso!")
        ' Re-running the query reloads the header and recalculates, so the screen shows the saved
        ' state.
        Button1.PerformClick()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Limpar()
    End Sub
End Class
