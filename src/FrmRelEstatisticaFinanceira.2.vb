''' <summary>
''' Builds and shows a Stimulsoft report from a template when the print button is clicked. It
''' requires a typed Exercício value, rebinds the report's data source, and passes the Exercício
''' value and the cmbSistema choice as report items. The form's load handler calls AlimentaSistema
''' on the shared dbEstatistica_Financeira object, and a key filter limits txtExercicio input.
''' </summary>
Public Class FrmRelEstatisticaFinanceira
    Public objCadastroFinanceiro As New dbEstatistica_Financeira

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        ' Only an exactly empty box is rejected, so spaces still pass.
        If txtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim Relatorio As New Stimulsoft.Report.StiReport

        Relatorio.Load(wk_caminho_rel + "\rel_estatistica_financeira.mrt")
        ' Clearing first leaves fonte_dados, connected through rel_caminho, as the report's only
        ' database.
        Relatorio.Dictionary.Databases.Clear()
        Relatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        Relatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        Relatorio.Item("exercicio") = txtExercicio.Text
        ' Filtering gets SelectedValue, while VarSistema later gets the visible Text.
        Relatorio.Item("sistema") = cmbSistema.SelectedValue

        Relatorio.Compile()

        ' These items are set after Compile, unlike exercicio and sistema.
        Relatorio.Item("VarExercicio") = txtExercicio.Text
        Relatorio.Item("VarSistema") = cmbSistema.Text
        Relatorio.Show()

    End Sub

    Private Sub FrmRelCadastro_Financeiro_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        objCadastroFinanceiro.AlimentaSistema()

    End Sub

    Private Sub txtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim digitado As Int16
        digitado = Asc(e.KeyChar)
        digitado = ValidaTextBox.SoNumeros(digitado)

        ' A zero from SoNumeros rejects the key, and Handled discards it.
        If (digitado = 0) Then
            e.Handled = True
        End If
    End Sub

End Class
