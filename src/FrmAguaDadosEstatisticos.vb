''' <summary>
''' Água > Dados Estatístico: for one year, the connections by category and by situation, the
''' consumption measured by situation and the consumption billed by category, each grid with its
''' total (dbAguaDadosEstatisticos). A category code narrows the last three.
''' </summary>
Public Class FrmAguaDadosEstatisticos
    Protected objAguaDadosEstatisticos As New dbAguaDadosEstatisticos

    Private Sub FrmAguaDadosEstatisticos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtExercicio.Text = WkExercicio
    End Sub

    Private Sub BtConsultar_Click(sender As Object, e As EventArgs) Handles BtConsultar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Informe o Exercício!", vbCritical)
            TxtExercicio.Focus()
            Exit Sub
        End If
        Dim ano As Integer = CInt(TxtExercicio.Text)
        With objAguaDadosEstatisticos
            .ConsultaLigacoes(DtGrid, ano)
            .ConsultaSituacoes(DtGridSituacoes, ano, TxtCategoria.Text)
            .ConsultaMicroMedido(DtGridMicroMedido, ano, TxtCategoria.Text)
            .ConsultaFaturado(DtGridFaturado, ano, TxtCategoria.Text)
        End With
    End Sub

    Private Sub SoNumeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress, TxtCategoria.KeyPress
        If ValidaTextBox.SoNumeros(CShort(Asc(e.KeyChar))) = 0 Then e.Handled = True
    End Sub

End Class
