''' <summary>
''' Backup of the database (Utilitários > Backup Cópia de Segurança): the two folders of
''' tb_backup_caminho through dbBackup (which fills this form's default instance), and a backup
''' taken at once by the daily backup of BackupAutomatico.
''' </summary>
Public Class FrmBackup
    Protected objBackup As New dbBackup

    Private Sub FrmBackup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objBackup.Carregar()
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If Trim(txtCaminhoServidor.Text) = "" Or Trim(txtCaminhoLocal.Text) = "" Then
            MsgBox("Informe as duas pastas do backup!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        objBackup.Gravar(Trim(txtCaminhoServidor.Text), Trim(txtCaminhoLocal.Text))
        objBackup.Carregar()
        MsgBox("Caminhos gravados com sucesso!", MsgBoxStyle.Information)
    End Sub

    Private Sub BtBackup_Click(sender As Object, e As EventArgs) Handles BtBackup.Click
        If Trim(txtCaminhoServidor.Text) = "" Or Trim(txtCaminhoLocal.Text) = "" Then
            MsgBox("Informe e grave as pastas do backup!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        BackupAutomatico.BACKUP_AUTOMATICO(True)
    End Sub

    Private Sub BtServidor_Click(sender As Object, e As EventArgs) Handles BtServidor.Click
        EscolherPasta(txtCaminhoServidor)
    End Sub

    Private Sub BtLocal_Click(sender As Object, e As EventArgs) Handles BtLocal.Click
        EscolherPasta(txtCaminhoLocal)
    End Sub

    Private Sub EscolherPasta(caixa As TextBox)
        Using dlg As New FolderBrowserDialog
            dlg.SelectedPath = caixa.Text
            If dlg.ShowDialog = DialogResult.OK Then caixa.Text = dlg.SelectedPath
        End Using
    End Sub

End Class
