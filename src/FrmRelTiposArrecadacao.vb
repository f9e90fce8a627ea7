Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

''' <summary>
''' Prints the collection-types report: the click handler validates the optional code range, loads
''' the template, swaps in the program's connection, sets user, sort order and either the range or
''' an unfiltered band, then compiles and shows it. Both code boxes discard keystrokes for which
''' SoNumeros returns 0.
''' </summary>
Public Class FrmRelTiposArrecadacao

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The range is all or nothing: one filled box without the other is rejected.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If

            ' Compared as numbers, so 9 to 10 passes even though "9" sorts after "10" as text.
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If

        Dim report As StiReport = New StiReport()
        report.Load(wk_caminho_rel & "\rel_tipos_arrecadacao.mrt")

        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' "1" sorts by name, "0" by code, which is the designer default.
        If RaNome.Checked = True Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If

        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text
        Else
            ' With no range, DataBand1's filter is turned off so it does not restrict the rows.
            Dim band As StiDataBand = report.GetComponentByName("DataBand1")
            band.FilterOn = False
        End If

        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtCodigoIni_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub
End Class
