' Prints a term report for a taxpayer chosen by CPF/CNPJ, and keeps a numeric-only text box and a
' fiscal-registration combo box in step. On load, the form fills the combo through the data
' object. If the password form is open, it preselects that form's CPF/CNPJ. Printing checks the
' inputs and looks up a password by a web or local path chosen by the global version setting. It
' then loads the matching layout, rebinds its data source, sets the user variable and the cpf_cnpj
' parameter, compiles the report and shows it.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class FrmNotaEletronica_Termo

    ''' <summary>
    ''' One data-access object shared by all handlers here for filling, clearing and lookups.
    ''' </summary>
    Protected objNotaEletronica_Termo As New dbNotaEletronica_Termo

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim wkSenha As String = ""
        ' Both the typed text and a combo selection are required; Or evaluates both sides.
        If TxtCpfCnpj.Text = "" Or CmbCadFiscal.SelectedIndex = -1 Then
            MsgBox("Campo CPF/CNPJ Obrigatório!")
            Exit Sub
        End If

        ' The "web" value selects both this password lookup and the layout file below; any other
        ' value uses the local variants.
        If CadSis.GlVersaoNotaEletronica = "web" Then
            wkSenha = objNotaEletronica_Termo.BuscaSenha(TxtCpfCnpj.Text)
        Else
            wkSenha = objNotaEletronica_Termo.BuscaSenhaLocal(TxtCpfCnpj.Text)
        End If


        If wkSenha <> "" Then
            MsgBox("Favor Cadastrar uma Senha para o Prestador!")
            Exit Sub
        End If


        Dim report As New StiReport()
        If CadSis.GlVersaoNotaEletronica = "web" Then
            report.Load(CadSis.wk_caminho_rel & "\rel_nota_eletronica_termo.mrt")
        Else
            report.Load(CadSis.wk_caminho_rel & "\rel_nota_eletronica_termo_local.mrt")

        End If

        ' Drops the connections stored in the layout, so the report reads only from the one built
        ' next from CadSis.rel_caminho.
        report.Dictionary.Databases.Clear()


        Dim database As New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False)


        report.Dictionary.Databases.Add(database)

        ''variaveis calculadas

        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ''parametros
        report("cpf_cnpj") = CmbCadFiscal.SelectedValue

        ' The variable and the parameter are set before compiling.
        report.Compile()

        report.Show()
    End Sub

    Private Sub txtCPF_CNPJ_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim tam As Int16
        ' The key's character code goes through ValidaTextBox.SoNumeros; a result of 0 marks the
        ' key handled, so the text box discards it.
        tam = Asc(e.KeyChar)
        tam = ValidaTextBox.SoNumeros(tam)
        If tam = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmNotaEletronica_Termo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objNotaEletronica_Termo.AlimentaCadastroFiscal()
        objNotaEletronica_Termo.Limpar()
        Dim wkCount As Integer = 0
        ' Counts open instances of the password form; when any exists, its text box value selects
        ' the matching combo entry.
        wkCount = Application.OpenForms.OfType(Of FrmNotaEletronica_Senha_Prestador).Count
        If wkCount > 0 Then
            CmbCadFiscal.SelectedValue = FrmNotaEletronica_Senha_Prestador.TxtCpfCnpj.Text
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus

        If TxtCpfCnpj.Text <> "" Then
            ' An empty lookup result selects the typed value in the combo; any other result shows
            ' the not-found message, clears the box and returns focus.
            Dim WkNumcadastro As String = objNotaEletronica_Termo.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If WkNumcadastro = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            ' Clearing the text also resets the combo's value.
            CmbCadFiscal.SelectedValue = -1

        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Copies the chosen value back into the text box; any exception from the assignment is
            ' swallowed.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Does the same copy as the selection handler, so text edits in the combo also update
            ' the text box.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
