' Form that shows statistics on parcelled debts for a date range, a reference date and an optional
' law, then prints them as a Stimulsoft report. Load fills the law list and clears the fields. The
' query button hands the inputs to the shared dbParcelamentoEstatistica object and reads two of
' the result boxes back to work out a delinquency rate. Printing needs a prior query: it refuses
' while TxtOrigem still shows 0,00, and it passes the box texts as report variables alongside its
' own SQL. Date boxes take digits only and gain slashes as the user types; result boxes reject
' typing so only code fills them.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Public Class FrmParcelamentoEstatistica
    ''' <summary>
    ''' Shared by Load, the query and, indirectly, printing, since it fills the boxes that printing
    ''' later reads.
    ''' </summary>
    Protected objParcelamentoEstatistica As New dbParcelamentoEstatistica


    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click


        ' Both dates are required. Focus goes to the first empty box, so with both empty the user
        ' starts at the initial date.
        If TxtDataInicial.Text = "" Or TxtDataFinal.Text = "" Then

            If TxtDataInicial.Text = "" Then
                TxtDataInicial.Focus()
            Else
                TxtDataFinal.Focus()
            End If
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If
        ' Limpar1 runs before the query so no totals from an earlier run stay on screen. Refresh
        ' paints the wait panel at once, because the query runs on the UI thread and the form
        ' would not repaint until it returns.
        objParcelamentoEstatistica.Limpar1()
        painelaguarde.Visible = True
        painelaguarde.Refresh()
        btnConsultar.Enabled = False
        btnImpirmir.Enabled = False
        ' CDate parses the three boxes with the current culture, matching the dd/mm/yyyy text that
        ' the KeyPress handlers build.
        objParcelamentoEstatistica.Consultar(CDate(TxtDataInicial.Text), CDate(TxtDataFinal.Text), CDate(TxtReferencia.Text), CmbLei.Text)

        ' Rate of overdue over receivable, as a percentage rounded to 2 places: 1500,00 overdue of
        ' 6000,00 receivable gives 25%. The values are parsed back from the boxes Consultar just
        ' filled, using the current culture. A zero TxtReceber shows 0%.
        If CDec(TxtReceber.Text) = 0 Then
            lblInadimplencia.Text = "0%"
        Else
            lblInadimplencia.Text = Math.Round(CDec(TxtValorNaoPagas.Text) * 100 / CDec(TxtReceber.Text), 2) & "%"
        End If

        ' The panel is hidden and both buttons re-enabled only after Consultar and the rate have
        ' both completed.
        painelaguarde.Visible = False
        btnConsultar.Enabled = True
        btnImpirmir.Enabled = True
        painelaguarde.Refresh()

    End Sub

    Private Sub TxtDataInicial_TextChanged(sender As Object, e As EventArgs) Handles TxtDataInicial.TextChanged

    End Sub

    ''' <summary>
    ''' ValidaTextBox.SoNumeros gives back 0 for a key to reject, and that key is then swallowed.
    ''' When the text is 2 or 5 characters long and the key is neither backspace (8) nor rejected, a
    ''' slash is appended before the character lands. With "12" typed, pressing 3 gives "12/3". The
    ''' caret moves to the end so the digit goes after the slash.
    ''' </summary>
    Private Sub TxtDataInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataInicial.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
        If (Len(TxtDataInicial.Text) = 2 Or Len(TxtDataInicial.Text) = 5) And Tecla <> 8 And Tecla <> 0 Then
            TxtDataInicial.Text = TxtDataInicial.Text & "/"
            TxtDataInicial.SelectionStart = Len(TxtDataInicial.Text) + 1
        End If

    End Sub

    ''' <summary>
    ''' The date is checked only on leaving the box, using IsDate in the current culture. An invalid
    ''' value is wiped and focus returned, while an empty box is left for the query's required
    ''' check.
    ''' </summary>
    Private Sub TxtDataInicial_LostFocus(sender As Object, e As EventArgs) Handles TxtDataInicial.LostFocus
        If TxtDataInicial.Text <> "" Then
            If Not IsDate(TxtDataInicial.Text) Then
                MsgBox("Data Inválida!")

                TxtDataInicial.Text = ""
                TxtDataInicial.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDataFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFinal.TextChanged

    End Sub

    ''' <summary>
    ''' Same digit filter and automatic slashes as the initial date box.
    ''' </summary>
    Private Sub TxtDataFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFinal.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
        If (Len(TxtDataFinal.Text) = 2 Or Len(TxtDataFinal.Text) = 5) And Tecla <> 8 And Tecla <> 0 Then
            TxtDataFinal.Text = TxtDataFinal.Text & "/"
            TxtDataFinal.SelectionStart = Len(TxtDataFinal.Text) + 1
        End If

    End Sub

    ''' <summary>
    ''' Same leave-time check as the initial date.
    ''' </summary>
    Private Sub TxtDataFinal_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFinal.LostFocus

        If TxtDataFinal.Text <> "" Then
            If Not IsDate(TxtDataFinal.Text) Then
                MsgBox("Data Inválida!")
                TxtDataFinal.Text = ""
                TxtDataFinal.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' AlimentaLei fills the law list before Limpar resets the fields, so the form opens with the
    ''' list ready and the totals cleared.
    ''' </summary>
    Private Sub FrmParcelamentoEstatistica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objParcelamentoEstatistica.AlimentaLei()
        objParcelamentoEstatistica.Limpar()
    End Sub


    ''' <summary>
    ''' Clicking each caption label shows a short help text for the total beside it; these handlers
    ''' only display messages.
    ''' </summary>
    Private Sub Label40_Click(sender As Object, e As EventArgs) Handles Label40.Click
        MsgBox("Valor original dos débitos parcelados no período digitado!", vbInformation)
    End Sub

    Private Sub Label13_Click(sender As Object, e As EventArgs) Handles Label13.Click
        MsgBox("Valor Total do(s) Parcelamento(s) Atualizado!", vbInformation)
    End Sub

    Private Sub Label14_Click(sender As Object, e As EventArgs) Handles Label14.Click
        MsgBox("Valor Total das parcelas a vencer dos parcelamentos!", vbInformation)

    End Sub

    Private Sub Label15_Click(sender As Object, e As EventArgs) Handles Label15.Click
        MsgBox("Valor Total das parcelas vencidas em débito até a data de referência!", vbInformation)
    End Sub

    Private Sub Label16_Click(sender As Object, e As EventArgs) Handles Label16.Click
        MsgBox("Parcela(s) do Parcelamento Cancelada(s) ou Reparcelada(s)!", vbInformation)
    End Sub

    Private Sub Label17_Click(sender As Object, e As EventArgs) Handles Label17.Click
        MsgBox("Valor Total à receber até a data de referência!", vbInformation)
    End Sub

    Private Sub Label18_Click(sender As Object, e As EventArgs) Handles Label18.Click
        MsgBox("Montante pago das parcelas com vencimento maior que a data de referência!", vbInformation)
    End Sub

    Private Sub Label19_Click(sender As Object, e As EventArgs) Handles Label19.Click
        MsgBox("Valor pago do montante à receber até a data de referência!", vbInformation)
    End Sub

    Private Sub Label20_Click(sender As Object, e As EventArgs) Handles Label20.Click
        MsgBox("Valor recebido até a data de Referência correspondente a multa/juros/correção das parcelas paga fora do vencimento!", vbInformation)
    End Sub


    Private Sub btnImpirmir_Click(sender As Object, e As EventArgs) Handles btnImpirmir.Click

        ' "0,00" is the cleared value of the original total, so this text means no query has been
        ' run since the form opened.
        If TxtOrigem.Text = "0,00" Then
            MsgBox("Favor Consultar Parcelamentos!")
            Exit Sub
        End If

        Dim report As New StiReport

        ' The template is loaded from the report folder held in CadSis.wk_caminho_rel.
        report.Load(CadSis.wk_caminho_rel + "\rel_parcelamento_estatistica.mrt")

        ' The band's SQL source is taken before printing so its command can be replaced below.
        Dim band As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim sqlSource = CType(band.DataSource, StiSqlSource)

        ' Any connection saved in the template is dropped, and a connection with the same name,
        ' "fonte_dados", is added using CadSis.rel_caminho. The band's source then runs against
        ' this program's database.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        ' Variables receive the boxes' display text as shown, commas included, so the template
        ' prints them without formatting them again.
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        report.Dictionary.Variables("dt_referencia").Value = CStr(TxtReferencia.Value)
        report.Dictionary.Variables("periodo_ini").Value = TxtDataInicial.Text
        report.Dictionary.Variables("periodo_fin").Value = TxtDataFinal.Text
        report.Dictionary.Variables("ValorParcelado").Value = TxtOrigem.Text
        report.Dictionary.Variables("ValorAtualizado").Value = TxtValorAtualizado.Text
        report.Dictionary.Variables("aVencer").Value = TxtValorVencer.Text
        report.Dictionary.Variables("ValorAReceber").Value = TxtReceber.Text
        report.Dictionary.Variables("ValorPago").Value = TxtValorPago.Text
        report.Dictionary.Variables("vencidas").Value = TxtValorNaoPagas.Text
        report.Dictionary.Variables("Inadimplencia").Value = lblInadimplencia.Text
        report.Dictionary.Variables("Qtd").Value = TxtQuantidade.Text

        report.Dictionary.Variables("lei").Value = CmbLei.Text


        Dim strSql As String

        strSql = ""
        ' Sums the unpaid financial entries of non-deleted parcelled debts by due year and month,
        ' for agreements dated inside the period. Mid turns dd/mm/yyyy into yyyy-mm-dd: characters
        ' 7 to 10 give the year, 4 to 5 the month, and 1 to 2 the day. This relies on the fixed
        ' layout the KeyPress handlers produce.
        strSql = "SELECT year(finan.vencimento) as ano,month(finan.vencimento) as mes,sum(finan.valor) as valor " +
            "from tb_cadastro_financeiro as finan " +
            "inner join tb_parcelamento as parc on " +
            "finan.sistema=parc.sistema and " +
            "finan.seqsistema=parc.cadastro and " +
            "finan.cddivida=parc.cddivida_parc and " +
            "finan.cdsubdivida=parc.cdsubdivida_parc " +
            "where parc.data_exclusao is null and parc.data_parcelamento BETWEEN '" & SqlTexto(Mid(TxtDataInicial.Text, 7, 4)) & "-" + SqlTexto(Mid(TxtDataInicial.Text, 4, 2)) + "-" + SqlTexto(Mid(TxtDataInicial.Text, 1, 2)) & "' AND '" + SqlTexto(Mid(TxtDataFinal.Text, 7, 4)) & "-" + SqlTexto(Mid(TxtDataFinal.Text, 4, 2)) + "-" + SqlTexto(Mid(TxtDataFinal.Text, 1, 2)) & "' and finan.pagamento is null "


        ' The law filter is added only when a law is chosen; an empty combo covers every law.
        If Not CmbLei.Text = "" Then
            strSql += " and parc.lei= '" & SqlTexto(CmbLei.Text) & "'"
        End If


        ' Rows come out in date order, one per due year and month.
        strSql += " group by year(finan.vencimento),month(finan.vencimento) order by year(finan.vencimento),month(finan.vencimento)"

        ' The built SQL replaces the band's command, and only after that is the report compiled
        ' and shown.
        sqlSource.SqlCommand = strSql

        report.Compile()
        report.Show()

    End Sub

    ''' <summary>
    ''' Escapes a value placed inside a quoted SQL literal: each backslash is doubled first, then
    ''' each single quote. So O'Neil becomes O''Neil and a\b becomes a\\b. Running the steps in the
    ''' other order would give the same result, since neither step adds the other's character.
    ''' </summary>
    Private Function SqlTexto(valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    Private Sub TxtValorAtualizado_TextChanged(sender As Object, e As EventArgs) Handles TxtValorAtualizado.TextChanged

    End Sub


    Private Sub TxtOrigem_TextChanged(sender As Object, e As EventArgs) Handles TxtOrigem.TextChanged

    End Sub

    ''' <summary>
    ''' Marking the key handled blocks typing, and every result box below does the same, so only
    ''' code writes these values.
    ''' </summary>
    Private Sub TxtOrigem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtOrigem.KeyPress
        e.Handled = True
    End Sub


    Private Sub TxtValorAtualizado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorAtualizado.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtValorVencer_TextChanged(sender As Object, e As EventArgs) Handles TxtValorVencer.TextChanged

    End Sub


    Private Sub TxtValorVencer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorVencer.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtValorNaoPagas_TextChanged(sender As Object, e As EventArgs) Handles TxtValorNaoPagas.TextChanged

    End Sub


    Private Sub TxtValorNaoPagas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorNaoPagas.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCanceladoReparcelado_TextChanged(sender As Object, e As EventArgs) Handles TxtCanceladoReparcelado.TextChanged

    End Sub


    Private Sub TxtCanceladoReparcelado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCanceladoReparcelado.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtReceber_TextChanged(sender As Object, e As EventArgs) Handles TxtReceber.TextChanged

    End Sub


    Private Sub TxtReceber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtReceber.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAntecipada_TextChanged(sender As Object, e As EventArgs) Handles TxtAntecipada.TextChanged

    End Sub


    Private Sub TxtAntecipada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAntecipada.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtValorPago_TextChanged(sender As Object, e As EventArgs) Handles TxtValorPago.TextChanged

    End Sub


    Private Sub TxtValorPago_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorPago.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtMultaJuros_TextChanged(sender As Object, e As EventArgs) Handles TxtMultaJuros.TextChanged

    End Sub


    Private Sub TxtMultaJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMultaJuros.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtQuantidade_TextChanged(sender As Object, e As EventArgs) Handles TxtQuantidade.TextChanged

    End Sub


    Private Sub TxtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        e.Handled = True
    End Sub

    Private Sub CmbLei_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLei.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete clears the selection, which empties CmbLei.Text, so the next query and report run
    ''' without a law filter.
    ''' </summary>
    Private Sub CmbLei_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbLei.KeyUp

        If e.KeyCode = Keys.Delete Then
            CmbLei.SelectedIndex = -1
        End If

    End Sub
End Class
