Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class FrmRelBancos

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The code range is optional, but once either box has text both must be filled; with both
        ' boxes empty the checks are skipped and every bank is listed.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!") : Exit Sub
            Else
                ' Val compares the codes as numbers, so 9 to 10 passes; an initial code of 20 with
                ' a final of 5 is refused.
                If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                    MsgBox("Código Inicial deve ser menor que o Código Final!") : Exit Sub
                End If
            End If
        End If

        Dim report As New StiReport
        report.Load(wk_caminho_rel & "\rel_banco.mrt")
        ' The connections saved in the layout are dropped and replaced by one named fonte_dados
        ' built from rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The choice goes to the layout as text: 1 for order by name, 0 for order by code.
        If RaNome.Checked Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text
        Else
            ' Without a range the filter on DataBand1 is switched off, so no code limits the rows.
            Dim band As StiDataBand = report.GetComponentByName("DataBand1")
            band.FilterOn = False
        End If
        ' Compile runs after every variable and filter change and just before Show.
        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtCodigoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim KeyAscii As Short

        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' A zero back from SoNumeros marks the key as handled, so that key is not typed into the
        ' box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim KeyAscii As Short

        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' Same rule as the initial code box, so both limits take the same keys.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
