' Imports readings from a chosen .sql file for the year and month typed on the form, under the
' selected CmbCodigo_Leiturista entry. The form holds one dbImportaLeitura object, which the load
' handler sets up by calling AlimentaLeiturista and then Limpar. BtLocalizar fills the path box.
' BtGerarDisco checks its inputs, asks for confirmation, runs Importar and then passes the result
' to Grava.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Sql

Public Class FrmImportaLeitura
    Protected objImportaLeituraAndroid As New dbImportaLeitura
    Private Sub FrmImportaLeitura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objImportaLeituraAndroid.AlimentaLeiturista()
        objImportaLeituraAndroid.Limpar()
    End Sub

    Private Sub BtLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtLocalizar.Click
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Title = "Selecionar Banco de Dados"
        OpenFileDialog1.InitialDirectory = "Desktop"
        OpenFileDialog1.Filter = "(*.sql)|*.sql"
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.ShowReadOnly = True
        Dim strAtualizar As DialogResult
        strAtualizar = OpenFileDialog1.ShowDialog
        ' When the dialog is cancelled the path is cleared, so BtGerarDisco's empty-path check
        ' stops any later import.
        If strAtualizar = Windows.Forms.DialogResult.OK Then
            TxtCaminho.Text = OpenFileDialog1.FileName

        Else
            TxtCaminho.Text = ""
        End If
    End Sub

    Private Sub BtGerarDisco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGerarDisco.Click
        Dim Erro As String = ""
        If CmbCodigo_Leiturista.Text = "" Then
            MsgBox("Favor Selecionar um Leiturista!")

            Exit Sub
        End If
        If TxtCaminho.Text = "" Then
            MsgBox("Caminho não encontrado para importação!")
            Exit Sub
        End If
        If MsgBox("Confirma Importação de Leitura referente ao Exercicio: " & TxtExercicio.Text & " Mês: " & TxtMes.Text & "", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' A count above zero means readings already exist for this period, but the user may
            ' still choose to go on.
            If objImportaLeituraAndroid.Conta(TxtExercicio.Text, TxtMes.Text) > 0 Then
                If MsgBox("Consta Leitura digitada para o Exercicio\Mês Referente, Deseja Continuar?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    MsgBox("Operação Cancelada!")
                    Exit Sub
                End If
            End If

            PictureCarregando.Visible = True
            ' Refresh draws the loading picture right away, since Importar then blocks the UI
            ' thread until it returns.
            PictureCarregando.Refresh()
            Erro = objImportaLeituraAndroid.Importar(TxtExercicio.Text, TxtMes.Text, TxtCaminho.Text, CmbCodigo_Leiturista.SelectedValue)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            ' An empty Erro means success, and any other text counts as failure.
            If Erro = "" Then
                MsgBox("Importação com Sucesso!")
            Else
                MsgBox("Erro na Importação!")
            End If

            ' Grava is called after both success and failure and receives the Erro text either
            ' way.
            objImportaLeituraAndroid.Grava(TxtExercicio.Text, TxtMes.Text, CmbCodigo_Leiturista.SelectedValue, TxtCaminho.Text, Erro)
        Else
            MsgBox("Operação Cancelada!")
        End If
    End Sub
End Class
