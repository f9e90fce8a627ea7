''' <summary>
''' Import of the bank's return of a registered-slip remittance (Importar Retorno Remessa): the
''' registered titles, with their Pix QR code, go to tb_retorno_remessa (dbRetornoRemessa, which
''' fills and reads this screen's default instance).
''' </summary>
Public Class FrmRetornoRemessa
    ''' <summary>
    ''' Every read and write of tb_usuario-like data for this screen goes through this object; the
    ''' form itself only validates and drives it.
    ''' </summary>
    Protected objRetornoRemessa As New dbRetornoRemessa
    ''' <summary>
    ''' Set only when the open dialog is confirmed; the import uses this full path to read the file.
    ''' </summary>
    Public CAMINHO_ARQUIVO As String = ""
    ''' <summary>
    ''' The bare file name, without folder, is what the duplicate check and the import both key on.
    ''' </summary>
    Public NOME_ARQUIVO As String = ""

    Private Sub FrmRetornoRemessa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objRetornoRemessa.AlimentaTipoArrecadacao()
        objRetornoRemessa.Limpar()
    End Sub

    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim openfd As New OpenFileDialog
        openfd.Filter = "Arquivo de Retorno|*.ret|All files|*.*"
        openfd.Title = "Abrir Arquivo de Retorno"
        If openfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtArquivo.Text = openfd.FileName
            CAMINHO_ARQUIVO = openfd.FileName
            NOME_ARQUIVO = openfd.SafeFileName
        Else
            TxtArquivo.Text = ""
        End If
    End Sub

    Private Sub btnImportarDaf_Click(sender As Object, e As EventArgs) Handles btnImportarDaf.Click
        If CmbBanco.Text = "" Then
            MsgBox("Tipo de Arrecadação Obrigatório!")
            Exit Sub
        End If
        If TxtArquivo.Text = "" Then
            MsgBox("Favor Selecionar um Arquivo para Importação!")
            Exit Sub
        End If
        ' The check is by name only, so a file with the same name picked from another folder is
        ' still refused as already imported.
        If objRetornoRemessa.Verificar_Arquivo(NOME_ARQUIVO) > 0 Then
            MsgBox("Arquivo já Importado!")
            Exit Sub
        End If
        ' Disabled before the import and re-enabled only when it fails, so after a success the
        ' same screen cannot start a second import.
        btnImportarDaf.Enabled = False
        Dim retorno As String = objRetornoRemessa.Importar(NOME_ARQUIVO, CAMINHO_ARQUIVO, CmbBanco.SelectedValue)
        ' Importar answers with a string: a numeric result means success, and anything else is an
        ' error text shown as is.
        If IsNumeric(retorno) Then
            MsgBox("Importação Concluída!")
        Else
            MsgBox(retorno)
            btnImportarDaf.Enabled = True
        End If
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        objRetornoRemessa.Limpar()
    End Sub

End Class
