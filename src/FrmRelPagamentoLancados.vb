Imports Stimulsoft.Report

Public Class FrmRelPagamentoLancados

    ''' <summary>
    ''' Checks run in a fixed order and each failure stops the click: year, both dates, access-key
    ''' expiry against the start date, then range order. Only after all pass is the report template
    ''' loaded, so no report is built on bad input.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If TxtLancamento.Text = "" Then
            MsgBox("Exercício de Lançamento Obrigatório!")
            TxtLancamento.Focus()
            Exit Sub
        End If


        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If


        ' Only the start date is compared with WkLiberado, so a range that begins before that date
        ' passes even if its end date falls after it.
        Dim wkdataini As Date = CDate(TxtDataIni.Text)
        If wkdataini > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If

        ' The comparison is between parsed dates, not strings, so "05/01/2024" counts as later
        ' than "10/12/2023" even though it sorts first as text.
        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If


        Dim report As StiReport = New StiReport
        report.Load(wk_caminho_rel & "\rel_pagamento_lancados.mrt")

        ' Any connections stored in the template are removed and replaced by the single
        ' "fonte_dados" source built from rel_caminho, so the report always reads from the
        ' connection this program supplies.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        report.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text
        report.Dictionary.Variables("wanovar").Value = TxtLancamento.Text

        Dim Dtband1 As Stimulsoft.Report.Components.StiDataBand
        Dim Ghbanda1 As Stimulsoft.Report.Components.StiGroupHeaderBand
        Dim gffbanda1 As Stimulsoft.Report.Components.StiGroupFooterBand

        ' The report receives 1 for filtering by payment date and 2 for filtering by credit date.
        If RaPagamento.Checked = True Then
            report("tipo") = 1
        Else
            report("tipo") = 2
        End If


        ' When grouping is checked, DataBand1, GroupHeaderBand3 and GroupFooterBand1 are disabled.
        ' These changes must come before Compile so the compiled report reflects them. The filter
        ' on DataBand1 is switched off in both cases.
        Dtband1 = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dtband1.FilterOn = False
        If ChAgrupar.Checked = True Then Dtband1.Enabled = False

        Ghbanda1 = CType(report.GetComponentByName("GroupHeaderBand3"), Stimulsoft.Report.Components.StiGroupHeaderBand)
        If ChAgrupar.Checked = True Then Ghbanda1.Enabled = False

        gffbanda1 = CType(report.GetComponentByName("GroupFooterBand1"), Stimulsoft.Report.Components.StiGroupFooterBand)
        If ChAgrupar.Checked = True Then gffbanda1.Enabled = False



        ' The dates and year are passed again through the report indexer, still as raw text, in
        ' addition to the dictionary variables set above.
        report("dataini") = TxtDataIni.Text
        report("datafin") = TxtDataFin.Text
        report("wano") = TxtLancamento.Text

        report.Compile()
        report.Show()

    End Sub

    Private Sub TxtLancamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLancamento.KeyPress
        Dim my_key As Short = Asc(e.KeyChar)
        my_key = ValidaTextBox.SoNumeros(my_key)
        If my_key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDataIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub
    ''' <summary>
    ''' When the box holds 2 or 5 characters, a slash is added before the keystroke is inserted,
    ''' which builds dd/mm/yyyy within the 10-character limit. For example, typing 1, 5, 0 gives
    ''' "15/0". Key code 8 (Backspace) never adds a slash.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim my_key As Short = Asc(e.KeyChar)
        my_key = ValidaTextBox.SoNumeros(my_key)
        If my_key = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And (my_key <> 8) Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' Moving the caret to the end makes the pending character land after the added slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub
    Private Sub TxtDataFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.TextChanged
    End Sub
    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim my_key As Short = Asc(e.KeyChar)
        my_key = ValidaTextBox.SoNumeros(my_key)
        If my_key = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And (my_key <> 8) Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        Call ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub
    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        Call ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    ''' <summary>
    ''' Choosing a date in the picker copies its short-format text into the textbox, so the date is
    ''' then handled the same way as typed input.
    ''' </summary>
    Private Sub dtDataFinal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub dtDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

End Class
