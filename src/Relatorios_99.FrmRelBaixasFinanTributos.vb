''' <summary>
''' Form that takes a date range and a payment-or-other choice, checks it, and opens a Stimulsoft
''' report loaded from a template file. The button handler builds the report from the two date boxes
''' and the radio button. Key handlers insert slashes as digits are typed, date pickers overwrite
''' the boxes, and leaving a box runs ValidaData on it.
''' </summary>
Public Class FrmRelBaixasFinanTributos

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Only empty text is caught here; an unparseable date makes CDate throw below.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If


        ' A start date later than WkLiberado stops the report.
        If CDate(TxtDataIni.Text) > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If

        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If

        Dim report = New Stimulsoft.Report.StiReport()
        report.Load(wk_caminho_rel & "\rel_baixas_financeiro_tributos.mrt")

        ' Removing the template's saved connections leaves only the "fonte_dados" connection built
        ' from rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables.Item("usuario").Value = CStr(WkCodUsuario) + "-" + WkUsuario
        report.Dictionary.Variables.Item("wdataini").Value = CStr(TxtDataIni.Text)
        report.Dictionary.Variables.Item("wdatafin").Value = CStr(TxtDataFin.Text)


        ' The report parameter gets 1 for the payment option and 2 for anything else.
        If RaPagamento.Checked Then
            report("tipo") = 1
        Else
            report("tipo") = 2
        End If

        ' The dates go in as raw text, both as variables above and as these parameters.
        report("dataini") = TxtDataIni.Text
        report("datafin") = TxtDataFin.Text

        report.Compile()
        report.Show()

    End Sub


    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        ' SoNumeros returns 0 for keys it rejects, and those keys are then discarded.
        Dim Codigo As Short = Asc(e.KeyChar)
        Codigo = SoNumeros(Codigo)
        If Codigo = 0 Then
            e.Handled = True
        End If

        ' Code 8 is backspace. With "12" typed, the next key first makes it "12/", and the caret
        ' moves to the end so the digit follows the slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And Not Codigo = 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim Codigo As Short = Asc(e.KeyChar)
        Codigo = SoNumeros(Codigo)
        If Codigo = 0 Then
            e.Handled = True
        End If

        ' Same slash masking as the start date box.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And Not Codigo = 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        Call ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        Call ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' The picker's displayed text replaces whatever was typed.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub
End Class
