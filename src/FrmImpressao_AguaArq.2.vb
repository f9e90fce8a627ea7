''' <summary>
''' A form that gathers an exercise year, month, collection type and four message lines, and passes
''' each action to one shared dbImpressao_AguaArq object. "Requerimento" first fetches a batch
''' number into TxtLote and then generates the file with it. The disk button needs that batch field
''' filled. A toggled search panel lists records between two dates, and double-clicking a row loads
''' that record through the shared object.
''' </summary>
Public Class FrmImpressao_AguaArq
    ''' <summary>
    ''' Every handler works through this single instance, so whatever it holds lasts for the form's
    ''' lifetime.
    ''' </summary>
    Protected objImpressao_AguaArq As New dbImpressao_AguaArq

    Private Sub FrmImpressao_AguaArq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objImpressao_AguaArq.AlimentaTipoArrecadacao()
        objImpressao_AguaArq.Limpar()
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A return of 0 is treated as a rejected key, and setting Handled drops the keystroke.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtRequerimento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRequerimento.Click
        ' Any one of the three fields being empty blocks generation.
        If TxtExercicio.Text = "" Or TxtMes.Text = "" Or CmbArrecadacao.Text = "" Then
            MsgBox("Exercício, Mês e Tipo de Arrecadação Obrigatório!")
        Else
            ' Each click fetches a new batch number before generating and shows it in TxtLote for
            ' a later disk generation.
            TxtLote.Text = objImpressao_AguaArq.BuscaLote()
            PictureCarregando.Visible = True
            ' Refresh paints the indicator now, because the UI thread stays busy until
            ' GerarArquivo returns.
            PictureCarregando.Refresh()
            Dim erro As String
            erro = objImpressao_AguaArq.GerarArquivo(TxtExercicio.Text, TxtMes.Text, "S", TxtLote.Text, CmbArrecadacao.SelectedValue, TxtMensagem1.Text, TxtMensagem2.Text, TxtMensagem3.Text, TxtMensagem4.Text)
            PictureCarregando.Visible = False
            ' Any non-empty returned string counts as a failure.
            If erro <> "" Then
                MsgBox("Erro na Geração do Arquivo, entre em contato com o suporte técnico!")
            Else
                MsgBox("Final da Geração!")
            End If
        End If
    End Sub

    Private Sub BtLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtLimpar.Click
        objImpressao_AguaArq.Limpar()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim erro As String = ""
        If TxtLote.Text = "" Then
            MsgBox("Favor Selecionar Lote para Geração do Disco!")
        Else
            ' The returned string is shown as it is, whether it reports success or an error.
            erro = objImpressao_AguaArq.GerarDisco(TxtLote.Text, TxtExercicio.Text, TxtMes.Text)
            PictureCarregando.Visible = False
            MsgBox(erro)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Taking .Date drops the time part, so the range covers whole days.
        objImpressao_AguaArq.AlimentaGrid(DtGrid, TxtDataInicial.Value.Date, TxtDataFinal.Value.Date)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clearing the columns each time the panel opens leaves the grid empty until the next
            ' search.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            PainelConsulta.Visible = True
        Else
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        PainelConsulta.Visible = False
    End Sub

    Public Sub Carregar()
        Try
            Dim i As Integer
            ' Returns -1 when no row is selected, so nothing is loaded.
            i = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' Val turns a non-numeric first cell into 0.
                objImpressao_AguaArq.Carregar(Val(DtGrid.Rows(i).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
            Exit Sub
        End Try
    End Sub
End Class
