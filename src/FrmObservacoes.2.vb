''' <summary>
''' TxtSistema and TxtCadastro must hold numbers before the form loads. They are converted
''' implicitly to Integer and Double, and non-numeric text throws InvalidCastException.
''' </summary>
Public Class FrmObservacoes

    Protected objObservacoes As New dbObservacoes
    ''' <summary>
    ''' Set to "S" by BtIncluir after saving, and back to "" by any edit of TxtObservacoes.
    ''' BtDeletar asks to save only while this is "".
    ''' </summary>
    Protected wSalvar As String = ""

    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click
        '-------------------------------------------------------------------------
        '   Sair com salvar
        '---------------------------------------------------------------------

        If wSalvar = "" And TxtObservacoes.Text <> "" Then
            ' The prompt appears only when there are edits since the last explicit save and the
            ' text is not empty. A cleared box closes without asking.
            If MsgBox("Deseja Salvar as Alterações registrada?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objObservacoes.Gravar(TxtSistema.Text, TxtCadastro.Text, TxtObservacoes.Text)
                MsgBox("Alterações Salva com Sucesso!")
                Me.Close()
            Else
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub BtIncluir_Click(sender As Object, e As EventArgs) Handles BtIncluir.Click
        wSalvar = "S"
        objObservacoes.Gravar(TxtSistema.Text, TxtCadastro.Text, TxtObservacoes.Text)
        MsgBox("Alterações Salva com Sucesso!")
    End Sub

    Private Sub TxtObservacoes_TextChanged(sender As Object, e As EventArgs) Handles TxtObservacoes.TextChanged
        ' Any change, including one made by code, marks the text as unsaved again.
        wSalvar = ""
    End Sub

    Private Sub FrmObservacoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loads the record for the system and record numbers already in the two text boxes.
        objObservacoes.Carregar(TxtSistema.Text, TxtCadastro.Text)
    End Sub
End Class
