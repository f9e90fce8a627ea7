' Shows a Stimulsoft report filtered by the exercicio value typed in TxtExercicio: the button
' handler loads the .mrt layout from CadSis's report folder, replaces its data connection, sets
' the user and exercicio values, then compiles and displays it, while the keypress handler filters
' what can be typed into that box.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class frmRelTipoConstrucaoIPTU

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If
        Dim relatorio As New StiReport
        relatorio.Load(CadSis.wk_caminho_rel & "\rel_tipoconstrucao_iptu.mrt")
        ' Clearing first leaves the report with only the "fonte_dados" connection built from
        ' CadSis.rel_caminho, rather than any connection saved in the layout.
        relatorio.Dictionary.Databases.Clear()
        relatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        relatorio.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario


        relatorio("exercicio") = TxtExercicio.Text
        relatorio.Compile()
        relatorio.Show()
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' A zero from SoNumeros marks the key as rejected, so marking it handled keeps the
        ' character out of the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
