''' <summary>
''' Asks for a module and a year, then builds and shows the conference report from a template, with
''' its data source and variables set at runtime. Load selects the first module, so an index is set
''' when the button is clicked.
''' </summary>
Public Class FrmRelConferenciaISSTX
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If
        Dim Report As New Stimulsoft.Report.StiReport
        Report.Load(wk_caminho_rel & "\rel_conferencia_isstx.mrt")

        ' Clearing first means the report reads only from the connection added next, not the
        ' template's own.
        Report.Dictionary.Databases.Clear()
        Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' The module's position in the list is passed, not its text.
        Report("sistema") = CmbModulo.SelectedIndex
        Report("exercicio") = TxtExercicio.Text

        Report.Compile()
        Report.Show()
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A zero result means the key is refused and never reaches the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmRelConferenciaISSTX_Load(sender As Object, e As EventArgs) Handles Me.Load
        CmbModulo.SelectedIndex = 0
    End Sub
End Class
