Public Class FrmFiscalResponsavelAlvara

    Protected objFiscalResponsavelAlvara As New dbFiscalResponsavelAlvara
    Private Status As String = ""

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        'Validar antes de salvar

        Try

            ' Only the main official is required; the other five fields may be left empty, and
            ' text holding only spaces still passes this check.
            If (TxtResponsavel.Text = "") Then
                MsgBox("Informe o responsável", MsgBoxStyle.Critical)
                TxtResponsavel.Focus()
                Exit Sub
            End If

            ' The fixed key "alvara" goes first, then the six fields in order: name, title, name
            ' 1, title 1, name 2, title 2.
            objFiscalResponsavelAlvara.Gravar("alvara", TxtResponsavel.Text, TxtCargo.Text, TxtResponsavel1.Text, TxtCargo1.Text, TxtResponsavel2.Text, TxtCargo2.Text)
            MsgBox("Gravação Realizada com Sucesso!", MsgBoxStyle.Information)
        Catch ex As Exception
            ' Any exception thrown by Gravar ends here, and the typed entries stay on screen.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

    Public Sub Carregar()
        Try

            ' A failure only shows a message, so the form still opens.
            objFiscalResponsavelAlvara.Carregar()
        Catch ex As Exception
            MsgBox("Erro ao Iniciar, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub FrmFiscalResponsavelAlvara_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Carregar()
        TxtResponsavel.Focus()
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Status is cleared before limpar and BotaoInicio run on the same shared object and
        ' controls.
        Status = ""
        objFiscalResponsavelAlvara.limpar()
        BotaoInicio(ToolBotoes, Frame)

    End Sub
End Class
