' Lets the user pick a period and, optionally, one taxpayer by CPF/CNPJ, then shows a Stimulsoft
' report read from the web MySQL database. The CPF/CNPJ box and the combo are kept in step,
' because the combo's value is the CPF/CNPJ itself. Typing a number that the data class finds
' selects it in the combo, and clearing the box deselects the combo. Printing first checks the
' date order and the connection string from VerConexao, and only then loads the template.
Imports Stimulsoft.Report

''' <summary>
''' Report of the bookkeeping entries made on the web portal (escrituracao, in the web database)
''' in a period, of one taxpayer or of all. Its data class fills the default instance, so that is
''' the one opened.
''' </summary>
Public Class frmRelEscrituracaoFiscal
    Protected objRelEscrituracaoFiscal As New dbRelEscrituracaoFiscal

    Private Sub frmRelEscrituracaoFiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objRelEscrituracaoFiscal.AlimentaCadastroFiscal()
        objRelEscrituracaoFiscal.Limpar()
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        If dtDataInicial.Value.Date > dtDataFinal.Value.Date Then
            MsgBox("Data inicial não pode ser maior que a data final!")
            dtDataInicial.Focus()
            Exit Sub
        End If

        ' "" or "Erro" when the web database could not be reached (VerConexao says why).
        Dim conexao As String = objRelEscrituracaoFiscal.VerConexao()
        ' The check uses Or, not OrElse, so both comparisons always run. That is harmless here
        ' because both only compare strings.
        If conexao = "" Or conexao = "Erro" Then
            MsgBox("Não foi possível conectar ao banco de dados web!")
            Exit Sub
        End If

        Dim report As New StiReport()
        report.Load(CadSis.wk_caminho_rel & "\rel_escrituracao_fiscal.mrt")
        ' Removes whatever database the .mrt template carries, then adds one named fonte_dados
        ' built from the connection string just checked, so the report reads from the web
        ' database.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Dictionary.StiMySqlDatabase("fonte_dados", "fonte_dados", conexao, False))
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        report("DataInicial") = dtDataInicial.Value.Date
        report("DataFinal") = dtDataFinal.Value.Date
        ' Empty when no taxpayer was typed or chosen. What the report does with an empty value is
        ' decided inside the template.
        report("CpfCnpj") = TxtCpfCnpj.Text
        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects. Marking the event handled then keeps that
        ' character out of the box.
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            ' An empty result from BuscaCadastroFiscal means the CPF/CNPJ was found, so the combo
            ' is pointed at it. Any other text counts as not found and clears the box.
            If objRelEscrituracaoFiscal.BuscaCadastroFiscal(TxtCpfCnpj.Text) = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged
        ' Clearing the text deselects the combo, so an earlier taxpayer is not left chosen.
        If TxtCpfCnpj.Text = "" Then CmbCadFiscal.SelectedIndex = -1
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then CmbCadFiscal.SelectedIndex = -1
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' After the index is reset to -1, SelectedValue is Nothing. The Try keeps a failed
            ' assignment from raising out of the event handler.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

End Class
