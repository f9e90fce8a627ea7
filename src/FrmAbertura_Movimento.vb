''' <summary>
''' Opens a new movement. On load it clears the data object and shows the movement value it returns.
''' On click it refuses late access-key dates and already-open movements, then saves the opening,
''' sets the shared movement date and main-window bar, and closes.
''' </summary>
Public Class FrmAbertura_Movimento
    Protected objAbertura_Movimento As New dbAbertura_Movimento

    Private Sub FrmAbertura_Movimento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objAbertura_Movimento.Limpar()

        TxtMovimento.Text = objAbertura_Movimento.BuscaMovimento

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim WkMov As Integer

        ' Dates after CadSis.WkLiberado are refused before anything is written.
        If TxtData_Abertura.Value.Date > CadSis.WkLiberado Then
            MsgBox("Chave de Acesso com vencimento atrasado!")
            Exit Sub
        End If

        WkMov = objAbertura_Movimento.VerificaAberturaDuplicada
        ' Any positive result from the duplicate check blocks saving.
        If WkMov > 0 Then
            MsgBox("Erro - Movimento consta em aberto!")
            Exit Sub
        End If

        objAbertura_Movimento.Gravar(TxtMovimento.Text, TxtData_Abertura.Text, CadSis.WkCodUsuario)
        CadSis.WkMovimento = CDate(TxtData_Abertura.Text)

        MdiPrincipal.BarraMovimento.Text = CadSis.WkMovimento

        MsgBox("Movimento Aberto com Sucesso!")

        Me.Close()
    End Sub

End Class
