''' <summary>
''' Opens the conservation-state IPTU report for the exercício typed in TxtExercicio. The button
''' loads, configures and shows the report, and the key handler limits what reaches that box.
''' </summary>
Public Class frmRelEstadoConservacaoIPTU
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
        Else
            Dim report As New Stimulsoft.Report.StiReport
            report.Load(CadSis.wk_caminho_rel & "\rel_estadoconservacao_iptu.mrt")

            ' Clearing first discards connections saved in the template, so fonte_dados reads
            ' through CadSis.rel_caminho.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

            report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

            report("exercicio") = TxtExercicio.Text

            report.Compile()
            report.Show()
        End If
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim vtecla As Short
        vtecla = Asc(e.KeyChar)
        vtecla = ValidaTextBox.SoNumeros(vtecla)
        ' A zero from SoNumeros marks the key handled, so the character never reaches the box.
        If vtecla = 0 Then e.Handled = True
    End Sub
End Class
