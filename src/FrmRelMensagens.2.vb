' Builds and shows the messages report from a template, optionally limited to a code range. The
' click handler first checks the range: it accepts both boxes empty or both filled with start not
' above end, and otherwise stops with a message. It then swaps in the "fonte_dados" SQL source,
' sets the user, ordering and range variables, compiles and shows the report. Each code box's
' KeyPress handler passes the typed character to SoNumeros and discards the key when that returns
' 0.
Imports Stimulsoft.Report
Public Class FrmRelMensagens

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then

            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If

            ' Val compares numbers, not text, so "9" to "10" passes (9 < 10), while a text
            ' comparison would reject it.
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If

        End If

        Dim report As New StiReport()
        report.Load(wk_caminho_rel & "\rel_mensagens.mrt")
        ' Clearing first leaves only the "fonte_dados" connection built from rel_caminho, so the
        ' report does not use the database stored in the template.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

        If RaNome.Checked = True Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If

        ' Earlier checks allow only both-filled or both-empty here.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text

        Else
            'FILTRO A
            Dim dataBand As Stimulsoft.Report.Components.StiDataBand = DirectCast(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
            ' With no range given, turning off the band's filter lists every message.
            dataBand.FilterOn = False
        End If

        ' Compile runs after all variables are set.
        report.Compile()
        report.Show()

    End Sub

    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
