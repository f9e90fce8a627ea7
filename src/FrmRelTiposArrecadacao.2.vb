' Prints the collection-types report. The click handler validates an optional numeric code range,
' loads the report template and points its data source at the configured connection. It then
' passes the user, sort order and range to the report, compiles it and shows it. The two key
' handlers limit both code boxes to keystrokes that ValidaTextBox.SoNumeros accepts.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components

Public Class FrmRelTiposArrecadacao
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Both codes blank means no range, but once either is filled, both are required.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If

            ' The codes are compared with Val, so a range from "9" to "10" passes, while "10" to
            ' "5" is rejected.
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If

        Dim relatorio As New StiReport()
        relatorio.Load(wk_caminho_rel & "\rel_tipos_arrecadacao.mrt")

        ' The template's saved connections are replaced by fonte_dados, built from rel_caminho.
        relatorio.Dictionary.Databases.Clear()
        relatorio.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        relatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        If RaNome.Checked = True Then ' ordenacao por nome
            relatorio("ordenacao") = "1"
        Else
            relatorio("ordenacao") = "0"
        End If


        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            relatorio("Codigo_Inicial") = TxtCodigoIni.Text
            relatorio("Codigo_Final") = TxtCodigoFin.Text
        Else
            ' With no range given, the band's filter is switched off so that every record prints.
            Dim banda As StiDataBand = CType(relatorio.GetComponentByName("DataBand1"), StiDataBand)
            banda.FilterOn = False
        End If

        relatorio.Compile()
        relatorio.Show()
    End Sub

    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub
End Class
