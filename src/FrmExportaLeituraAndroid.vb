''' <summary>
''' Lets the user pick a target .sql or .db file, then passes the bulletin ID in TxtIdBoletim and
''' the chosen path to dbExportaLeituraAndroid.exportar, showing the loading picture around the
''' call. TxtCaminho is disabled, so BtLocalizar's dialog is the only way to fill it here. An empty
''' string from exportar counts as success; anything else is reported as failure.
''' </summary>
Public Class FrmExportaLeituraAndroid

    Protected objExportaLeituraAndroid As New dbExportaLeituraAndroid
    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click

        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Title = "Selecionar Banco de Dados"
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

        OpenFileDialog1.Filter = "(*.sql)|*.sql|(*.db)|*.db"
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True

        ' FilterIndex is 1-based, so 2 preselects the *.db filter.
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.ShowReadOnly = True

        Dim openRetorno As DialogResult = OpenFileDialog1.ShowDialog()

        If openRetorno = Windows.Forms.DialogResult.OK Then
            TxtCaminho.Text = OpenFileDialog1.FileName
        Else
            ' Cancelling clears the path, so a later export stops at the empty-path check.
            TxtCaminho.Text = ""
        End If
    End Sub

    Private Sub BtGerarDisco_Click(sender As Object, e As EventArgs) Handles BtGerarDisco.Click


        Dim Retorno As String = ""

        If TxtCaminho.Text = "" Then
            MsgBox("Caminho do arquivo destino não encontrado!")

        ElseIf TxtIdBoletim.Text = "" Then
            MsgBox("ID Boletim de Leitura Inválido!")

        Else
            ' The export runs on the UI thread, so Refresh forces the picture to paint before the
            ' blocking call.
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            Try
                Retorno = CStr(objExportaLeituraAndroid.exportar(CDbl(TxtIdBoletim.Text), TxtCaminho.Text))
            Catch ex As Exception
                Retorno = "Erro: " & ex.Message
            Finally
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
            End Try

            If Retorno = "" Then
                MsgBox("Banco Carregado com Sucesso!. Inserir no dispositivo móvel!.")

            Else
                MsgBox("Erro na Geração do Arquivo, contate suporte técnico!")
            End If
        End If

    End Sub

End Class
