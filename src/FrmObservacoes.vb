Public Class FrmObservacoes
    Protected objObservacoes As New dbObservacoes
    ''' <summary>
    ''' Set to "S" once the save button has stored the note and cleared again by any edit; the close
    ''' button reads it to decide whether to prompt.
    ''' </summary>
    Protected wSalvar As String = ""

    Private Sub BtDeletar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDeletar.Click


        ' Prompts only when the text has not been saved since its last edit and the box has text;
        ' in every other case the form closes at once.
        If wSalvar = "" And TxtObservacoes.Text <> "" Then

            If MsgBox("Deseja Salvar as Alterações registrada?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


                objObservacoes.Gravar(CInt(TxtSistema.Text), CDbl(TxtCadastro.Text), TxtObservacoes.Text)

                MsgBox("Alterações Salva com Sucesso!")

                Me.Close()


            Else
                Me.Close()
            End If

        Else
            Me.Close()
        End If

    End Sub

    Private Sub BtIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtIncluir.Click

        wSalvar = "S"


        objObservacoes.Gravar(CInt(TxtSistema.Text), CDbl(TxtCadastro.Text), TxtObservacoes.Text)

        MsgBox("Alterações Salva com Sucesso!")



    End Sub

    Private Sub TxtObservacoes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtObservacoes.TextChanged
        wSalvar = ""
    End Sub

    ''' <summary>
    ''' TxtSistema and TxtCadastro must be filled before the form loads, since CInt and CDbl fail on
    ''' empty text.
    ''' </summary>
    Private Sub FrmObservacoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objObservacoes.Carregar(CInt(TxtSistema.Text), CDbl(TxtCadastro.Text))
    End Sub

End Class
