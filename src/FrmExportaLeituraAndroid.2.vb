''' <summary>
''' Form that picks a .sql or .db database file and exports the reading data of a bulletin ID into
''' it through the dbExportaLeituraAndroid object. Browsing fills the path box, and the generate
''' button checks both inputs. It then shows a loading image around the export call and treats an
''' empty returned string as success.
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
        ' FilterIndex is 1-based, so the second entry, *.db, is preselected.
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.ShowReadOnly = True


        Dim DR As DialogResult = OpenFileDialog1.ShowDialog()
        If DR = Windows.Forms.DialogResult.OK Then
            TxtCaminho.Text = OpenFileDialog1.FileName
        Else
            ' Cancelling clears the path, so the generate button refuses to run until a file is
            ' chosen again.
            TxtCaminho.Text = ""
        End If
    End Sub

    Private Sub BtGerarDisco_Click(sender As Object, e As EventArgs) Handles BtGerarDisco.Click

        Dim Result As String = ""

        If TxtCaminho.Text = "" Then
            MsgBox("Caminho do arquivo destino não encontrado!")
            Exit Sub
        End If

        If TxtIdBoletim.Text = "" Then
            MsgBox("ID Boletim de Leitura Inválido!")
            Exit Sub
        End If

        PictureCarregando.Visible = True
        ' Refresh repaints the image now, because the export call below runs on the UI thread and
        ' blocks painting until it returns.
        PictureCarregando.Refresh()

        ' Only emptiness is checked above, so CDbl still needs text that converts to a number.
        Result = objExportaLeituraAndroid.exportar(CDbl(Me.TxtIdBoletim.Text), Me.TxtCaminho.Text)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        If Result = "" Then
            MsgBox("Banco Carregado com Sucesso!. Inserir no dispositivo móvel!.")
        Else
            MsgBox("Erro na Geração do Arquivo, contate suporte técnico!")
        End If


    End Sub

End Class
