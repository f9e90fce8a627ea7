Public Class FrmImpressao_AguaArq
    ''' <summary>
    ''' Every handler below works through this one instance, so whatever state it keeps carries over
    ''' between generating a batch, saving it to disk and loading an earlier batch from the grid.
    ''' </summary>
    Protected objImpressao_AguaArq As New dbImpressao_AguaArq
    Private Sub FrmImpressao_AguaArq_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objImpressao_AguaArq.AlimentaTipoArrecadacao()
        objImpressao_AguaArq.Limpar()
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects; marking the event handled then drops that
        ' character, so only accepted keys reach the box.
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtRequerimento_Click(sender As Object, e As EventArgs) Handles BtRequerimento.Click
        ' CmbArrecadacao is a drop-down list, so its Text is empty only while nothing is selected.
        If TxtExercicio.Text = "" Or TxtMes.Text = "" Or CmbArrecadacao.Text = "" Then
            MsgBox("Exercício, Mês e Tipo de Arrecadação Obrigatório!", vbOKOnly)
            Exit Sub
        End If
        ' The batch number is fetched before generation and shown in the disabled TxtLote, which
        ' the user cannot edit; Button1 refuses to run while TxtLote is empty, so this call or
        ' Carregar must come first.
        TxtLote.Text = objImpressao_AguaArq.BuscaLote
        PictureCarregando.Visible = True
        ' GerarArquivo runs on the UI thread and blocks painting, so Refresh forces the loading
        ' image to appear before the work starts.
        PictureCarregando.Refresh()
        Dim cRetorno As String = objImpressao_AguaArq.GerarArquivo(TxtExercicio.Text, TxtMes.Text, "S", TxtLote.Text, CmbArrecadacao.SelectedValue, TxtMensagem1.Text, TxtMensagem2.Text, TxtMensagem3.Text, TxtMensagem4.Text)
        PictureCarregando.Visible = False
        ' An empty return from GerarArquivo means success; any other text is treated as a failure.
        If cRetorno <> "" Then
            MsgBox("Erro na Geração do Arquivo, entre em contato com o suporte técnico!", vbOKOnly)
            Exit Sub
        Else
            MsgBox("Final da Geração!", vbOKOnly)
        End If

    End Sub

    Private Sub BtLimpar_Click(sender As Object, e As EventArgs) Handles BtLimpar.Click
        objImpressao_AguaArq.Limpar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cEnviar As String = ""

        If TxtLote.Text = "" Then
            MsgBox("Favor Selecionar Lote para Geração do Disco!", vbOKOnly)
            Exit Sub
        End If

        cEnviar = objImpressao_AguaArq.GerarDisco(TxtLote.Text, TxtExercicio.Text, TxtMes.Text)
        PictureCarregando.Visible = False
        ' GerarDisco's return text is shown to the user as it is, whether it reports success or an
        ' error.
        MsgBox(cEnviar, vbOKOnly)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Date drops the time of day, so both ends of the range are passed as midnight of the
        ' picked days.
        objImpressao_AguaArq.AlimentaGrid(DtGrid, TxtDataInicial.Value.Date, TxtDataFinal.Value.Date)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clearing the columns on each opening hides the previous results until Consultar is
            ' pressed again.
            DtGrid.Columns.Clear()
            ' The designer places the panel mostly beyond the form's right edge, so it is moved
            ' over the main frame before being shown.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            PainelConsulta.Visible = True
        Else
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        PainelConsulta.Visible = False
    End Sub
    Sub Carregar()
        Try
            Dim iLinha As Integer
            ' GetFirstRow returns -1 when no row is selected; Val turns a non-numeric first cell
            ' into 0.
            iLinha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If iLinha > -1 Then
                objImpressao_AguaArq.Carregar(Val(DtGrid.Rows(iLinha).Cells(0).Value))
            End If

        Catch ex As Exception
            ' Any exception from loading the batch ends up in this generic message.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
End Class
