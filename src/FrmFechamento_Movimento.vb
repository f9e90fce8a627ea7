''' <summary>
''' Lets the user close the open period. Loading calls Limpar and then BuscaNumeroMovimento on the
''' data object. The button accepts a closing date on or after the opening date, saves it with
''' wkCodUsuario, updates the shared period values and the main window's status bar, and then
''' closes.
''' </summary>
Public Class FrmFechamento_Movimento
    Protected objFechamento_Movimento As New dbFechamento_Movimento

    Private Sub FrmFechamento_Movimento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objFechamento_Movimento.Limpar()
        objFechamento_Movimento.BuscaNumeroMovimento()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim wkDataMovimento As Date
        Dim wkDataFechamento As Date
        wkDataMovimento = TxtData_Abertura.Value
        wkDataFechamento = TxtData_Fechamento.Value
        ' Equal values pass; only an earlier closing is rejected, and then nothing is saved.
        If wkDataFechamento < wkDataMovimento Then
            MsgBox("Data do fechamento inferior a data de abertura do movimento!")
        Else
            ' CInt throws if the period code box is empty or not numeric.
            objFechamento_Movimento.Gravar(CInt(TxtMovimento.Text), TxtData_Fechamento.Value, wkCodUsuario)

            MsgBox("Fechamento concluído com sucesso!")
            ' Set before the status bar line below, which reads its Value.
            WkEncerrado = TxtData_Fechamento.Value

            WkMovimento = Nothing
            MdiPrincipal.BarraMovimento.Text = ""
            MdiPrincipal.BarraEncerrado.Text = CStr(WkEncerrado.Value)
            Me.Close()
        End If

    End Sub

End Class
