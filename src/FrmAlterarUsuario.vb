''' <summary>
''' The signed-in user changes his own record (Utilitários > Alterar Usuário; FrmLogin hides the
''' item for administrators, who use FrmUsuario): user name, password, name, post, document and
''' signature, through dbAlterarUsuario, which fills and reads this form's default instance.
''' </summary>
Public Class FrmAlterarUsuario
    Protected objAlterarUsuario As New dbAlterarUsuario

    Private Sub FrmAlterarUsuario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            objAlterarUsuario.Carregar(WkUsuario)
        Catch ex As Exception
            MsgBox("Usuário não encontrado!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If Trim(txt_Usuario.Text) = "" Or txt_Senha.Text = "" Then
            MsgBox("Usuário e Senha Obrigatórios!", MsgBoxStyle.Critical)
            txt_Usuario.Focus()
            Exit Sub
        End If
        ' A new user name must not belong to another user.
        If Not String.Equals(txt_Usuario.Text, WkUsuario, StringComparison.OrdinalIgnoreCase) AndAlso New dbUsuario().VerificaChave(txt_Usuario.Text) > 0 Then
            MsgBox("Usuário já cadastrado!")
            txt_Usuario.Focus()
            Exit Sub
        End If
        Try
            objAlterarUsuario.Gravar(WkCodUsuario, Trim(txt_Usuario.Text), txt_Senha.Text, txt_Nome.Text, txt_Cargo.Text, txt_Documento.Text)
            WkUsuario = Trim(txt_Usuario.Text)
            MsgBox("Usuário gravado com sucesso!", MsgBoxStyle.Information)
        Catch ex As Exception
            conn.Close()
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim open As New OpenFileDialog
        open.Filter = "All Jpg files|*.jpg"
        open.Title = "Abrir Arq. Jpg"
        If open.ShowDialog = Windows.Forms.DialogResult.OK Then
            PBAssinatura.Image = Image.FromFile(open.FileName)
            PBAssinatura.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

    Private Sub BtSair_Click(sender As Object, e As EventArgs) Handles BtSair.Click
        Close()
    End Sub

End Class
