Imports Arrecadacao.CadSis
Imports Stimulsoft.Report

Public Class FrmImportaDaf

    ''' <summary>
    ''' One data-access object is shared by every handler, so loading the bank list, import,
    ''' validation and credit generation all go through the same instance for the life of the form.
    ''' </summary>
    Protected objImportaDaf As New dbImportaDaf
    ''' <summary>
    ''' CAMINHO_ARQUIVO and NOME_ARQUIVO are set only by a confirmed file pick; the import button
    ''' needs both, the name for the duplicate check and both for the import itself.
    ''' </summary>
    Public CAMINHO_ARQUIVO As String
    Public NOME_ARQUIVO As String
    ''' <summary>
    ''' Zero means no successful import yet in this form; the validate button refuses to run until
    ''' the import handler stores a return id here.
    ''' </summary>
    Public ID_RETORNO As Double = 0
    ''' <summary>
    ''' The default is replaced on load by origem_daf(); the value "Contribuinte" picks the
    ''' contributor report template, and any other value picks the standard one.
    ''' </summary>
    Public daf_origem As String = "Fiscal"

    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim openfd As New OpenFileDialog
        openfd.Filter = "Arquivo de Retorno|*.ret|All files|*.*"
        openfd.Title = "Abrir Arquivo de Retorno"
        If openfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtArquivo.Text = openfd.FileName
            CAMINHO_ARQUIVO = openfd.FileName
            NOME_ARQUIVO = openfd.SafeFileName
        Else
            ' Cancelling empties the text box but keeps the previous path and name, and the import
            ' button checks only the text box, so an import cannot start after a cancel.
            TxtArquivo.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Load calls AlimentaBanco, then Limpar, then origem_daf, so daf_origem is set before any
    ''' button can be used.
    ''' </summary>
    Private Sub FrmImportaDaf_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objImportaDaf.AlimentaBanco()
        objImportaDaf.Limpar()
        daf_origem = objImportaDaf.origem_daf()

    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        objImportaDaf.Limpar()
    End Sub

    Private Sub btnImportarDaf_Click(sender As Object, e As EventArgs) Handles btnImportarDaf.Click
        Dim importacao As String = ""
        Dim id_verificar As Integer = 0
        If TxtArquivo.Text = "" Then
            MsgBox("Favor Selecionar um Arquivo para Importação!")
            Exit Sub
        End If
        ' The button stays disabled after a successful import, so the same file cannot be imported
        ' twice from this form; it is re-enabled only when the file was already validated or the
        ' import returned an error text.
        btnImportarDaf.Enabled = False

        ' Only the file name is checked, so a file with an already validated name is rejected
        ' whatever its folder.
        id_verificar = objImportaDaf.Verificar_Arquivo(NOME_ARQUIVO)

        If id_verificar > 0 Then
            MsgBox("Arquivo ja Válidado!")
            btnImportarDaf.Enabled = True
            Exit Sub

        End If

        importacao = objImportaDaf.ImportarDAF(NOME_ARQUIVO, CAMINHO_ARQUIVO, daf_origem)

        ' A numeric result is taken as the new return id, for example "15" gives ID_RETORNO 15;
        ' any other text is shown to the user as the error.
        If IsNumeric(importacao) Then
            ID_RETORNO = CDbl(importacao)
            MsgBox("Importação com sucesso, favor validar o arquivo para geração do créditos!")
            Exit Sub
        Else
            ID_RETORNO = 0
            btnImportarDaf.Enabled = True
            MsgBox(importacao)
            Exit Sub
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim qtd_incons As Integer = 0
        Dim retorno_grava As String = ""
        If CmbBanco.Text = "" Then
            MsgBox("Selecionar Banco\Agência de Crédito!")
            Exit Sub
        End If

        If ID_RETORNO = 0 Then
            MsgBox("Erro na Validação do Arquivo, contate suporte técnico!")
            Exit Sub
        End If

        ' This button is never re-enabled in this handler, so validation runs at most once per
        ' form instance.
        Button1.Enabled = False

        ' Any inconsistency stops the process here: the report is only offered, and no credits are
        ' generated.
        qtd_incons = objImportaDaf.Validar(ID_RETORNO)
        If qtd_incons > 0 Then
            If MsgBox("Arquivo com Inconsistência(s), deseja Visualizar Relatório?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim report As New StiReport
                If daf_origem = "Contribuinte" Then
                    report.Load(CadSis.wk_caminho_rel + "\rel_importacao_daf_contribuinte.mrt")
                Else
                    report.Load(CadSis.wk_caminho_rel + "\rel_importacao_daf.mrt")
                End If

                report.Dictionary.Databases.Clear()
                ' The template's data sources are replaced by one SQL source named fonte_dados
                ' built on CadSis.rel_caminho.
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                report.Compile()
                ' The return id is assigned after Compile, on the compiled report.
                report("id") = ID_RETORNO
                report.Show()

            End If
        Else

            ' An empty string from GravaCreditos counts as success, and any other text shows the
            ' generic error.
            retorno_grava = objImportaDaf.GravaCreditos(ID_RETORNO, CInt(CmbBanco.SelectedValue), daf_origem)
            If retorno_grava = "" Then

                If MsgBox("Importação com Sucesso, Visualizar Relatório de Importação?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    Dim report As New StiReport
                    If daf_origem = "Contribuinte" Then
                        report.Load(CadSis.wk_caminho_rel + "\rel_importacao_daf_contribuinte.mrt")
                    Else
                        report.Load(CadSis.wk_caminho_rel + "\rel_importacao_daf.mrt")
                    End If

                    report.Dictionary.Databases.Clear()
                    report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                    report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                    report.Compile()
                    report("id") = ID_RETORNO
                    report.Show()

                End If
            Else
                MsgBox("Erro ao Gerar Créditos")
            End If
            ' Limpar runs after credit generation whether it succeeded or failed, but not when
            ' inconsistencies were found.
            objImportaDaf.Limpar()
        End If
    End Sub
End Class
