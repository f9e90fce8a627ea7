Imports Stimulsoft.Report
''' <summary>
''' Prints the registered-messages report on screen. The print click checks the optional code range,
''' loads the template and points it at the application's data source. It then sets the user, sort
''' order and range or filter, and compiles and shows the report. Key handlers keep both range boxes
''' to keys that SoNumeros accepts.
''' </summary>
Public Class FrmRelMensagens

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The range is optional. Validation runs only if either box has text, so both must be
        ' filled or both left empty.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then

            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If

            ' Val compares the codes as numbers. With "9" and "10", 9 is less than 10, so the
            ' range is accepted, though a text comparison would reject it.
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If

        End If


        Dim report As New StiReport
        report.Load(wk_caminho_rel & "\rel_mensagens.mrt")

        ' Replaces the template's connections with one named "fonte_dados" built from rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' The sort variable is "1" for name and "0" for code, which is checked by default.
        If RaNome.Checked Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If

        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text
        Else
            ' Both boxes are empty here, so the band's filter is switched off instead of receiving
            ' range values.
            Dim Banda As Stimulsoft.Report.Components.StiDataBand
            Banda = report.GetComponentByName("DataBand1")
            Banda.FilterOn = False
        End If

        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtCodigoIni_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A zero from SoNumeros rejects the key, and setting Handled keeps it out of the box.
    ''' </summary>
    Private Sub TxtCodigoFin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
