''' <summary>
''' Register updates of automatic debit (records B of the bank's file): each customer the bank
''' reports is put on or taken off automatic debit (dbDebitoAuto_AtuCad, which fills this screen's
''' grid); customers the program doesn't know go back to the bank in a file of records C.
''' </summary>
Public Class FrmDebitoAuto_AtuCad
    Protected objDebitoAuto_AtuCad As New dbDebitoAuto_AtuCad
    Public CAMINHO_ARQUIVO As String = ""
    Public NOME_ARQUIVO As String = ""

    Private Sub FrmDebitoAuto_AtuCad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objDebitoAuto_AtuCad.AlimentaBanco()
        objDebitoAuto_AtuCad.Limpar()
    End Sub

    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim openfd As New OpenFileDialog
        openfd.Filter = "Arquivo Débito Automático|*.txt|All files|*.*"
        openfd.Title = "Abrir Arquivo"
        If openfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtArquivo.Text = openfd.FileName
            CAMINHO_ARQUIVO = openfd.FileName
            NOME_ARQUIVO = openfd.SafeFileName
        Else
            TxtArquivo.Text = ""
        End If
    End Sub

    Private Sub BtImportar_Click(sender As Object, e As EventArgs) Handles BtImportar.Click
        If CmbNome_Banco.Text = "" Then
            MsgBox("Banco Obrigatório!")
            Exit Sub
        End If
        If TxtArquivo.Text = "" OrElse Not objDebitoAuto_AtuCad.VerificarArquivo(CAMINHO_ARQUIVO) Then
            MsgBox("Favor Selecionar um Arquivo para Importação!")
            Exit Sub
        End If
        Dim banco As String = CmbNome_Banco.SelectedValue
        Select Case objDebitoAuto_AtuCad.Importar(CAMINHO_ARQUIVO, NOME_ARQUIVO, banco)
            Case "Erro"
                MsgBox("Erro na importação, arquivo inválido!")
            Case "Erro Banco"
                MsgBox("Arquivo não pertence ao banco selecionado!")
            Case "Ocorrencia"
                If MsgBox("Cadastro(s) não localizado(s), gerar arquivo de ocorrências para o banco?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim arquivo As String = objDebitoAuto_AtuCad.GravarArquivoOcorrencia(banco, Format(Today, "dd/MM/yyyy"), NOME_ARQUIVO)
                    If arquivo <> "Erro" AndAlso IO.File.Exists(arquivo) Then
                        ' The header written holds the agreement (3-22) and the file's sequence (74-79).
                        Dim header As String = IO.File.ReadAllLines(arquivo)(0)
                        objDebitoAuto_AtuCad.atualiza_sequencia(Trim(Mid(header, 3, 20)), banco, CDbl(Mid(header, 74, 6)))
                        MsgBox("Arquivo gerado: " & arquivo)
                    Else
                        MsgBox("Erro na geração do arquivo de ocorrências!")
                    End If
                End If
            Case Else
                MsgBox("Importação Concluída!")
        End Select
    End Sub

    Private Sub BtLimpar_Click(sender As Object, e As EventArgs) Handles BtLimpar.Click
        objDebitoAuto_AtuCad.Limpar()
        DtGrid.Rows.Clear()
        TxtArquivo.Text = ""
    End Sub

End Class
