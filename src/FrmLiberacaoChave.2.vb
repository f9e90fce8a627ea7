''' <summary>
''' Takes an access key for the company code loaded on startup, turns it into a release value
''' through GeradorSenha when the key field loses focus, and saves all three through
''' dbLiberacaoChave; saving is refused while that value is empty.
''' </summary>
Public Class FrmLiberacaoChave
    Protected objLiberacaoChave As New dbLiberacaoChave
    Private Sub FrmLiberacaoChave_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When TxtInicio holds "S", closing the form ends the whole application.
        If TxtInicio.Text = "S" Then
            End
        End If
    End Sub

    Private Sub FrmLiberacaoChave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtCod_Empresa.Text = objLiberacaoChave.BuscaCodigoEmpresa
    End Sub

    Private Sub TxtChave_LostFocus(sender As Object, e As System.EventArgs) Handles TxtChave.LostFocus
        Dim Senha As String = ""

        If Not TxtChave.Text = "" Then

            ' A key that is not exactly 8 characters long skips GeradorSenha and clears the
            ' release value, so an earlier result cannot be saved.
            If Len(TxtChave.Text) = 8 Then
                Senha = GeradorSenha(TxtCod_Empresa.Text, TxtChave.Text)
                If Senha = "" Then
                    MsgBox("Erro na chave de acesso!")
                End If
                TxtLiberado_Ate.Text = Senha
            Else
                TxtLiberado_Ate.Text = Senha
                MsgBox("Erro na chave de acesso!")
            End If

        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' An empty value means the last key failed or was never checked.
        If TxtLiberado_Ate.Text = "" Then
            MsgBox("Chave Inválida para Gravação!")
        Else
            objLiberacaoChave.Gravar(TxtCod_Empresa.Text, TxtChave.Text, TxtLiberado_Ate.Text)
            MsgBox("Gravação Realizada com Sucesso!")
            If TxtInicio.Text = "S" Then
                End
            End If
        End If
    End Sub

End Class
