Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class FrmRelLogradouros

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both codes or neither: one filled box alone stops the print, and two empty boxes print
        ' every street.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!") : Exit Sub
            Else
                ' The comparison uses Val, so the codes are taken as numbers: 9 to 10 is accepted,
                ' 20 to 5 is refused.
                If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                    MsgBox("Código Inicial deve ser menor que o Código Final!") : Exit Sub
                End If
            End If
        End If

        Dim report As New StiReport
        report.Load(wk_caminho_rel & "\rel_logradouro.mrt")
        ' The layout's own connections are cleared and fonte_dados is added from rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' ordenacao gets 1 when Nome is checked and 0 for Código, the default choice.
        If RaNome.Checked Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If
        ' A full range goes to the layout as text; otherwise DataBand1 has its filter turned off
        ' and lists every row.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text
        Else
            Dim band As StiDataBand = report.GetComponentByName("DataBand1")
            band.FilterOn = False
        End If
        ' Compile follows the last variable and filter change, and Show opens the report.
        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtCodigoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim KeyAscii As Short

        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' Keys that SoNumeros turns into zero are marked handled and never reach the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim KeyAscii As Short

        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' Same key rule as the initial code box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
