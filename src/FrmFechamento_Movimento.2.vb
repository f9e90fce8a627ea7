''' <summary>
''' Closes a movement period. Loading calls Limpar and BuscaNumeroMovimento on the data object. The
''' button rejects a closing date before the opening date, saves the closing, then updates the
''' shared movement state and the main window's status bar before the form closes.
''' </summary>
Public Class FrmFechamento_Movimento
    Protected objFechamento_Movimento As New dbFechamento_Movimento

    Private Sub FrmFechamento_Movimento_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objFechamento_Movimento.Limpar()
        objFechamento_Movimento.BuscaNumeroMovimento()

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Equal dates pass, so a movement may close on the day it opened.
        If TxtData_Abertura.Value > TxtData_Fechamento.Value Then
            MsgBox("Data do fechamento inferior a data de abertura do movimento!")
            Exit Sub
        End If

        ' CInt throws if the movement text isn't numeric.
        objFechamento_Movimento.Gravar(CInt(TxtMovimento.Text), TxtData_Fechamento.Value, WkCodUsuario)
        MsgBox("Fechamento concluído com sucesso!")
        WkEncerrado = TxtData_Fechamento.Value
        ' Clearing the movement here matches the blanked status bar on the next line.
        WkMovimento = Nothing
        MdiPrincipal.BarraMovimento.Text = ""
        MdiPrincipal.BarraEncerrado.Text = CStr(WkEncerrado.Value)
        Me.Close()
    End Sub
End Class
