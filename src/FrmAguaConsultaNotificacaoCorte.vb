''' <summary>
''' Água > Controle de Corte > Consulta Notificações: the cut notices generated in a period, for one
''' connection or all (cadastro empty), with their status; the focused notice can be printed again
''' or excluded with a reason (dbAgua_ControleCorte).
''' </summary>
Public Class FrmAguaConsultaNotificacaoCorte
    Protected objAgua_ControleCorte As New dbAgua_ControleCorte

    Private Sub BtConsultar_Click(sender As Object, e As EventArgs) Handles BtConsultar.Click
        If TxtDataIni.Value.Date > TxtDataFin.Value.Date Then
            MsgBox("Erro - Data Inicial Maior que Data Final!")
            Exit Sub
        End If
        Dim dados = objAgua_ControleCorte.ConsultarNotificacao(Val(TxtCadastro.Text), TxtDataIni.Value.Date, TxtDataFin.Value.Date)
        If TypeOf dados Is DataTable Then DtGrid.DataSource = dados
    End Sub

    ''' <summary>
    ''' The id of the focused notice, or 0 when the grid has none.
    ''' </summary>
    Private Function NotificacaoAtual() As Integer
        If DtGrid.CurrentRow Is Nothing Then Return 0
        Return CInt(DtGrid.CurrentRow.Cells("num_notificacao").Value)
    End Function

    Private Sub BtReimprimir_Click(sender As Object, e As EventArgs) Handles BtReimprimir.Click
        Dim id As Integer = NotificacaoAtual()
        If id = 0 Then
            MsgBox("Nenhuma Notificação Selecionada!")
            Exit Sub
        End If
        objAgua_ControleCorte.ReimprimirNotificacao(id, id)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        Dim id As Integer = NotificacaoAtual()
        If id = 0 Then
            MsgBox("Nenhuma Notificação Selecionada!")
            Exit Sub
        End If
        If DtGrid.CurrentRow.Cells("STATUS").Value.ToString = "EXCLUIDA" Then
            MsgBox("Notificação já Excluída!")
            Exit Sub
        End If
        Dim motivo As String = InputBox("Motivo da Exclusão da Notificação " & id, "Exclusão")
        If motivo = "" Then
            MsgBox("Motivo da Exclusão Obrigatório!")
            Exit Sub
        End If
        If objAgua_ControleCorte.DeletarNotificacao(id, motivo, Now) = 0 Then
            MsgBox("Erro na Exclusão!")
        Else
            BtConsultar.PerformClick()
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        If ValidaTextBox.SoNumeros(CShort(Asc(e.KeyChar))) = 0 Then e.Handled = True
    End Sub

End Class
