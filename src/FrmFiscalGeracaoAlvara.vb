''' <summary>
''' Holds one dbFiscalGeracaoAlvara for the form's lifetime and hands all data work to it. Load
''' calls Limpar, each activation calls Inicio, the search button fills the grid, and the check box
''' marks or unmarks rows through Marcar. Generation runs only when VerificaMarcacao returns a
''' non-empty value and the user confirms. An empty string returned by GerarAlvaras means success.
''' </summary>
Public Class FrmFiscalGeracaoAlvara

    ''' <summary>
    ''' Shared by every handler, so loaded rows and marks persist between events.
    ''' </summary>
    Protected objFiscalGeracaoAlvara As New dbFiscalGeracaoAlvara

    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click
        objFiscalGeracaoAlvara.ALIMENTA_GRID(GridConsulta, GridView1)
    End Sub

    Private Sub FrmFiscalGeracaoAlvara_Load(sender As Object, e As EventArgs) Handles Me.Load
        'LIMPA TELA
        objFiscalGeracaoAlvara.Limpar()
    End Sub

    Private Sub ChTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChTodos.CheckedChanged
        'MARCA TODOS OS REGISTROS
        objFiscalGeracaoAlvara.Marcar(ChTodos.Checked)

    End Sub

    Private Sub TxtCodigo_Mensagem_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo_Mensagem.TextChanged
        'BUSCA MENSAGEM PADRÃO

        If TxtCodigo_Mensagem.Text <> "" Then
            Dim codigoMensagem As Integer
            ' Text that is not a number leaves the observations unchanged.
            If Integer.TryParse(TxtCodigo_Mensagem.Text, codigoMensagem) Then
                TxtObservacoes.Text = objFiscalGeracaoAlvara.BuscaMensagem(codigoMensagem)
            End If
        End If
    End Sub

    Private Sub TxtCodigo_Mensagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo_Mensagem.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a rejected key; marking it handled discards the keystroke.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Activated fires whenever the form regains focus, so Inicio runs repeatedly, not once.
    ''' </summary>
    Private Sub FrmFiscalGeracaoAlvara_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        'CONFIGURA TELA
        objFiscalGeracaoAlvara.Inicio()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'CONFIRMA GERAÇÃO

        Dim RetornoMsgs As String = ""
        If objFiscalGeracaoAlvara.VerificaMarcacao = "" Then
            MsgBox("Operação Cancelada - Nenhum Registro Selecionado para Geração!")
        Else
            If MsgBox("Confirma geração dos alvarás dos registros selecionados para vencimento " & TxtValidade.Value.Date & "?", vbYesNo) = vbYes Then
                ' CInt needs TxtExercicio to hold a number, or it throws before generation starts.
                RetornoMsgs = objFiscalGeracaoAlvara.GerarAlvaras(CInt(TxtExercicio.Text), TxtValidade.Value.Date, TxtObservacoes.Text)
                If RetornoMsgs = "" Then
                    MsgBox("Operação Concluída!")
                Else
                    MsgBox(RetornoMsgs)
                End If

            Else
                MsgBox("Operação Cancelada!")
            End If

        End If

    End Sub
End Class
