''' <summary>
''' Edits the alvara signatories: loading calls objFiscalResponsavelAlvara.Carregar, Salvar passes
''' three responsible/role pairs to Gravar under the "alvara" key, and Cancela calls the object's
''' limpar and resets the toolbar via CadSis.BotaoInicio. Load and save errors are shown in message
''' boxes, not raised.
''' </summary>
Public Class FrmFiscalResponsavelAlvara
    Protected objFiscalResponsavelAlvara As dbFiscalResponsavelAlvara = New dbFiscalResponsavelAlvara
    Private Status As String = ""

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try

            ' Only the first responsible is required; the other two pairs and every role may be
            ' saved empty.
            If TxtResponsavel.Text = "" Then
                MsgBox("Informe o responsável", vbCritical)
                TxtResponsavel.Focus()
                Exit Sub
            End If

            Call objFiscalResponsavelAlvara.Gravar("alvara", TxtResponsavel.Text, TxtCargo.Text, TxtResponsavel1.Text, TxtCargo1.Text, TxtResponsavel2.Text, TxtCargo2.Text)
            MsgBox("Gravação Realizada com Sucesso!", vbInformation)
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub
    Sub Carregar()
        Try
            ' A failure here is only reported, so the form still opens.
            Call objFiscalResponsavelAlvara.Carregar()
        Catch EX As Exception
            MsgBox("Erro ao Iniciar, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub FrmFiscalResponsavelAlvara_Load(sender As Object, e As EventArgs) Handles Me.Load
        Carregar()
        TxtResponsavel.Focus()
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""

        Call objFiscalResponsavelAlvara.limpar()


        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub
End Class
