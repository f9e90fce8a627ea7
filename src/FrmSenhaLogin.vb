''' <summary>
''' Password confirmation asked before a duplicate CPF/CNPJ is let through (FrmContribuinte,
''' FrmCadastro_Fiscal). The user, the logged one by default, types a password that dbSenhaLogin
''' checks in tb_usuario; the hidden TxtResultado holds "True" or "False" for the caller.
''' </summary>
Public Class FrmSenhaLogin
    Private objSenha As New dbSenhaLogin

    Private Sub FrmSenhaLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtResultado.Text = "False"
        TxtUsuario.Text = objSenha.CarregaNomeUser()
        If TxtUsuario.Text <> "" Then TxtSenha.Select()
    End Sub

    Private Sub BtConfirmar_Click(sender As Object, e As EventArgs) Handles BtConfirmar.Click
        TxtResultado.Text = CStr(objSenha.VerificaLogin(TxtUsuario.Text, TxtSenha.Text))
        DialogResult = If(TxtResultado.Text = "True", DialogResult.OK, DialogResult.Cancel)
    End Sub
End Class
