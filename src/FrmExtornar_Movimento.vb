Public Class FrmExtornar_Movimento
    Protected objExtornar_Movimento As New dbExtornar_Movimento

    ''' <summary>
    ''' Calls limpar before BuscaFechamento on the same data object, so the reset always runs before
    ''' the lookup each time the screen opens.
    ''' </summary>
    Private Sub FrmExtornar_Movimento_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objExtornar_Movimento.limpar()
        objExtornar_Movimento.BuscaFechamento()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' The closing and the reason are both required, and each blank field stops with its own
        ' message. Once Gravar runs with the ID and reason, WkEncerrado is read again and shown on
        ' the main window's bar.
        If TxtFechamento.Text = "" Then
            MsgBox("Fechamento não encontrado para estornar!")
            Exit Sub
        End If
        If TxtMotivo.Text = "" Then
            MsgBox("Motivo Obrigatório para Estornar Fechamento!")
            Exit Sub
        End If

        objExtornar_Movimento.Gravar(TxtMovimento.Text, TxtMotivo.Text)
        WkEncerrado = BuscaDataFechamento()
        If WkEncerrado Is Nothing Then MdiPrincipal.BarraEncerrado.Text = "" Else MdiPrincipal.BarraEncerrado.Text = CStr(WkEncerrado.Value)

        MsgBox("Operação Concluida!")
    End Sub
End Class
