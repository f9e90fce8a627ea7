''' <summary>
''' Form that reverses a period closing through a dbExtornar_Movimento helper: on load the helper
''' clears the fields and looks up the current closing, and the button requires both a closing and a
''' reason before recording the reversal.
''' </summary>
Public Class FrmExtornar_Movimento
    Protected objExtornar_Movimento As New dbExtornar_Movimento
    Private Sub FrmExtornar_Movimento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objExtornar_Movimento.limpar()
        objExtornar_Movimento.BuscaFechamento()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtFechamento.Text = "" Then
            MsgBox("Fechamento não encontrado para estornar!")
        Else
            If TxtMotivo.Text = "" Then
                MsgBox("Motivo Obrigatório para Estornar Fechamento!")
            Else
                objExtornar_Movimento.Gravar(TxtMovimento.Text, TxtMotivo.Text)
                ' Re-reads the closing date after the reversal, so the shared CadSis value and the
                ' main window's status bar show the new state.
                CadSis.WkEncerrado = CadSis.BuscaDataFechamento
                MdiPrincipal.BarraEncerrado.Text = CadSis.WkEncerrado.Value
                MsgBox("Operação Concluida!")
            End If
        End If
    End Sub
End Class
