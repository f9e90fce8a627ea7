Public Class FrmLiberacaoChave
    Protected objLiberacaoChave As New dbLiberacaoChave

    Private Sub FrmLiberacaoChave_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' TxtInicio is a hidden flag; "S" makes closing the form end the whole application.
        If TxtInicio.Text = "S" Then
            End
        End If
    End Sub

    Private Sub FrmLiberacaoChave_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        TxtCod_Empresa.Text = objLiberacaoChave.BuscaCodigoEmpresa
    End Sub

    ''' <summary>
    ''' Runs whenever the key box loses focus; an empty box keeps any earlier expiry, while a key of
    ''' any length other than 8 clears it so saving is refused.
    ''' </summary>
    Private Sub TxtChave_LostFocus(sender As Object, e As System.EventArgs) Handles TxtChave.LostFocus

        Dim vSenha As String = ""

        If TxtChave.Text <> "" Then
            If Len(TxtChave.Text) = 8 Then
                ' An empty result from GeradorSenha marks the key invalid and is still copied,
                ' clearing the expiry box.
                vSenha = CadSis.GeradorSenha(TxtCod_Empresa.Text, TxtChave.Text)
                If vSenha = "" Then
                    MsgBox("Erro na chave de acesso!")
                End If
                TxtLiberado_Ate.Text = vSenha
            Else
                TxtLiberado_Ate.Text = ""
                MsgBox("Erro na chave de acesso!")
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If TxtLiberado_Ate.Text = "" Then
            MsgBox("Chave Inválida para Gravação!")
            Exit Sub
        End If

        ' CDate parses the displayed expiry with the current culture and throws if it is not a
        ' date.
        objLiberacaoChave.Gravar(TxtCod_Empresa.Text, TxtChave.Text, CDate(TxtLiberado_Ate.Text))

        MsgBox("Gravação Realizada com Sucesso!")

        If TxtInicio.Text = "S" Then
            End
        End If
    End Sub

End Class
