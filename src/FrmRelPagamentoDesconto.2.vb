' Builds and shows a report of payments or discounts, filtered by a year and a date range typed on
' this form. The date boxes accept only digits, add slashes while the user types, can be filled
' from date pickers, and are passed to ValidaData when they lose focus. The button handler checks
' the inputs. It then loads the report template and points its data source at rel_caminho. It
' passes the filters both as dictionary variables and as report parameters, then compiles and
' displays the report.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelPagamentoDesconto
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Each check shows a message and exits, so no report is built until every check passes.
        If TxtLancamento.Text = "" Then
            MsgBox("Exercício de Lançamento Obrigatório!")
            TxtLancamento.Focus()
            Exit Sub
        End If
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If
        Dim report As StiReport
        ' CDate raises an exception if the text is not a date. A start date later than WkLiberado
        ' is refused.
        If CDate(TxtDataIni.Text) > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If
        'verifica a data final
        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If
        'Carregar e exibir o relatório
        report = New StiReport()
        report.Load(wk_caminho_rel & "\rel_pagamento_desconto.mrt")
        ' Clearing the template's stored connections and adding one named "fonte_dados" makes the
        ' report read from rel_caminho rather than any connection saved in the .mrt.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        ' The same filters are set here as dictionary variables and again below as report
        ' parameters.
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        report.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text
        report.Dictionary.Variables("wanovar").Value = TxtLancamento.Text

        ' tipo is 1 when RaPagamento is checked and 2 otherwise.
        If RaPagamento.Checked = True Then
            report("tipo") = 1
        Else
            report("tipo") = 2
        End If
        report("dataini") = TxtDataIni.Text
        report("datafin") = TxtDataFin.Text
        report("wano") = TxtLancamento.Text
        ' Compile runs after every value is set and before Show.
        report.Compile()

        report.Show()
    End Sub

    Private Sub TxtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLancamento.KeyPress
        ' SoNumeros returns 0 for a rejected key, and marking the event handled drops that
        ' character.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If

        ' KeyPress runs before the typed character is inserted. With "12" in the box, the slash is
        ' added first, so typing 0 gives "12/0"; the same happens at length 5. Backspace (8) adds
        ' no slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) _
            And Not KeyAscii = 8 Then

            TxtDataIni.Text &= "/"
            ' Moves the caret to the end so the incoming character lands after the slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1

        End If

    End Sub

    Private Sub TxtDataFin_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If

        ' Same slash insertion as for the start date.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) _
            And Not KeyAscii = 8 Then

            TxtDataFin.Text &= "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1

        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        ' Passes the box to ValidaData when the user leaves it.
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' Copies the picker's displayed text into the box, which bypasses the KeyPress masking.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub
End Class
