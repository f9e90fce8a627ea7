Public Class FrmImportaLeitura

    ''' <summary>
    ''' One instance serves the whole form, so the Load setup and every import click go through the
    ''' same object.
    ''' </summary>
    Protected objImportaLeituraAndroid As New dbImportaLeitura

    ''' <summary>
    ''' Prepares the object before any import: AlimentaLeiturista runs first, then Limpar.
    ''' </summary>
    Private Sub FrmImportaLeitura_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objImportaLeituraAndroid.AlimentaLeiturista()
        objImportaLeituraAndroid.Limpar()
    End Sub

    ''' <summary>
    ''' Fills TxtCaminho from the file dialog; cancelling clears it, so the import button then stops
    ''' at its empty-path check.
    ''' </summary>
    Private Sub BtLocalizar_Click(sender As System.Object, e As System.EventArgs) Handles BtLocalizar.Click
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Title = "Selecionar Banco de Dados"
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        OpenFileDialog1.Filter = "(*.sql)|*.sql"
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.ShowReadOnly = True
        Dim DialogResult As DialogResult = OpenFileDialog1.ShowDialog()

        If DialogResult = Windows.Forms.DialogResult.OK Then
            TxtCaminho.Text = OpenFileDialog1.FileName
        Else
            TxtCaminho.Text = ""
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order: reader chosen, path set, user confirms, then a second confirmation if
    ''' readings already exist for the period.
    ''' </summary>
    Private Sub BtGerarDisco_Click(sender As System.Object, e As System.EventArgs) Handles BtGerarDisco.Click
        Dim ret As String = ""

        If CmbCodigo_Leiturista.Text = "" Then
            MsgBox("Favor Selecionar um Leiturista!")
            Exit Sub
        End If


        If TxtCaminho.Text = "" Then
            MsgBox("Caminho não encontrado para importação!")
            Exit Sub
        End If

        Dim nExercicio As Integer
        Dim nMes As Integer
        If Not Integer.TryParse(TxtExercicio.Text, nExercicio) OrElse Not Integer.TryParse(TxtMes.Text, nMes) Then
            MsgBox("Favor Informar Exercicio e Mês válidos!")
            Exit Sub
        End If

        ' DefaultButton2 makes No the default, so pressing Enter cancels.
        If MsgBox("Confirma Importação de Leitura referente ao Exercicio: " + TxtExercicio.Text + " Mês: " + TxtMes.Text + "", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbYes Then
            'Conta Leitura ja Existente para o Exercicio e Mês
            If objImportaLeituraAndroid.Conta(nExercicio, nMes) > 0 Then
                If MsgBox("Consta Leitura digitada para o Exercicio\Mês Referente, Deseja Continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then
                    MsgBox("Operação Cancelada!")
                    Exit Sub
                End If
            End If

            ' Refresh paints the loading image right away, because Importar runs on the UI thread
            ' and no repaint happens until it returns.
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            ret = objImportaLeituraAndroid.Importar(nExercicio, nMes, TxtCaminho.Text, CInt(CmbCodigo_Leiturista.SelectedValue))

            PictureCarregando.Visible = False
            PictureCarregando.Refresh()

            ' An empty string from Importar means success; any other text counts as an error.
            If ret = "" Then
                MsgBox("Importação com Sucesso!")
            Else
                MsgBox("Erro na Importação!")
            End If

            ' Runs after success and failure alike, passing ret along so the attempt and its
            ' outcome are recorded.
            objImportaLeituraAndroid.Grava(nExercicio, nMes, CInt(CmbCodigo_Leiturista.SelectedValue), TxtCaminho.Text, ret)

        Else
            MsgBox("Operação Cancelada!")
            Exit Sub
        End If

    End Sub

End Class
