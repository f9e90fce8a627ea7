''' <summary>
''' Validates the levy year and date range on the form, then loads a Stimulsoft report template,
''' points it at a SQL connection, passes it the user, dates, year and filter type, and shows it.
''' Each date box is filled either by typing, which adds slashes as digits arrive, or by its small
''' picker, whose ValueChanged copies the picker's text into the box. ValidaData runs when a box
''' loses focus. On print, the checks run in order: year present, both dates present, start date not
''' after WkLiberado, end date not before start date.
''' </summary>
Public Class FrmRelPagamentoDesconto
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

        If CDate(TxtDataIni.Text) > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If

        ' Equal dates pass, so a single-day range is accepted.
        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If

        Dim report As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport()
        report.Load(wk_caminho_rel & "\rel_pagamento_desconto.mrt")

        ' Clearing the template's stored connections first means the report runs only against
        ' CadSis.rel_caminho, under the name "fonte_dados" that the template's data sources use.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        ' The same values are set both as dictionary variables and as report items, so the
        ' template can read either set.
        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables.Item("wdataini").Value = TxtDataIni.Text
        report.Dictionary.Variables.Item("wdatafin").Value = TxtDataFin.Text
        report.Dictionary.Variables.Item("wanovar").Value = TxtLancamento.Text

        ' RaPagamento starts checked, so tipo is 1 (payment date) unless the user picks credit
        ' date (2).
        If RaPagamento.Checked = True Then
            report.Item("tipo") = 1
        Else
            report.Item("tipo") = 2
        End If
        report.Item("dataini") = TxtDataIni.Text
        report.Item("datafin") = TxtDataFin.Text
        report.Item("wano") = TxtLancamento.Text
        report.Compile()
        report.Show()
    End Sub
    Private Sub TxtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLancamento.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key, and setting Handled drops that keystroke.
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
        ' When the text already holds "12", the next digit first gets "/" appended, giving "12/3".
        ' Backspace (8) skips this.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And Tecla <> 8 And Tecla <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And Tecla <> 8 And Tecla <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If

    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus

        ValidaData(TxtDataFin, TxtDataFin.Text)

    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus

        ValidaData(TxtDataIni, TxtDataIni.Text)

    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' Copying the picker's text means a picked date goes through the same CDate checks as a
        ' typed one.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub
End Class
