' Runs a two-stage workflow: the user picks a return file and imports it, then validates the
' imported record and generates credits against a selected bank. Load prepares the helper object
' and reads the origin string, which is later passed to the import and credit calls and picks the
' report template. A successful import leaves a nonzero ID_RETORNO, which the second button
' requires, so import must come before validation.
Imports Stimulsoft.Report

Public Class FrmImportaDaf
    ''' <summary>
    ''' Shared by every handler; reset through Limpar on load, on the clear button and after a
    ''' credit attempt.
    ''' </summary>
    Protected objImportaDaf As New dbImportaDaf
    Public CAMINHO_ARQUIVO As String
    Public NOME_ARQUIVO As String

    ''' <summary>
    ''' Zero means no usable import yet, and Button1 stops while it stays zero.
    ''' </summary>
    Public ID_RETORNO As Double = 0.0
    ''' <summary>
    ''' Replaced on load by origem_daf(); the value "Contribuinte" selects the contributor report
    ''' template.
    ''' </summary>
    Public daf_origem As String = "Fiscal"
    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim PesquisaArquivo As New OpenFileDialog
        PesquisaArquivo.Filter = "Arquivo de Retorno|*.ret|All files|*.*"
        PesquisaArquivo.Title = "Abrir Arquivo de Retorno"
        If PesquisaArquivo.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtArquivo.Text = PesquisaArquivo.FileName
            ' Verificar_Arquivo checks only the bare name, while ImportarDAF receives both the
            ' name and the full path.
            CAMINHO_ARQUIVO = PesquisaArquivo.FileName
            NOME_ARQUIVO = PesquisaArquivo.SafeFileName

        Else
            ' On cancel only the text box is cleared, which makes the import click stop at its
            ' empty check.
            TxtArquivo.Text = ""

        End If

    End Sub

    Private Sub FrmImportaDaf_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objImportaDaf.AlimentaBanco()
        objImportaDaf.Limpar()
        daf_origem = objImportaDaf.origem_daf()
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        objImportaDaf.Limpar()
    End Sub

    Private Sub btnImportarDaf_Click(sender As Object, e As EventArgs) Handles btnImportarDaf.Click

        Dim retorno As String = ""

        Dim verificacao As Integer = 0

        If TxtArquivo.Text = "" Then
            MsgBox("Favor Selecionar um Arquivo para Importação!")

            Exit Sub
        End If

        ' Re-enabled only on the duplicate and failure paths, so after a successful import it
        ' stays disabled.
        Me.btnImportarDaf.Enabled = False

        ' A positive count means this file name was already imported, so ImportarDAF is skipped.
        verificacao = objImportaDaf.Verificar_Arquivo(NOME_ARQUIVO)


        If verificacao > 0 Then
            MsgBox("Arquivo ja Válidado!")
            Me.btnImportarDaf.Enabled = True
        Else

            retorno = objImportaDaf.ImportarDAF(NOME_ARQUIVO, CAMINHO_ARQUIVO, daf_origem)
            ' Empty or numeric text means success, and any other text is shown as the error. For
            ' example, "125" sets ID_RETORNO to 125, while "" sets it to 0, which then blocks
            ' Button1.
            If retorno = "" Or IsNumeric(retorno) Then

                ID_RETORNO = If(retorno = "", 0.0, CDbl(retorno))
                MsgBox("Importação com sucesso, favor validar o arquivo para geração do créditos!")
            Else
                ID_RETORNO = 0.0
                Me.btnImportarDaf.Enabled = True
                MsgBox(retorno)

            End If
        End If


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim Inconsitencia As Integer = 0
        Dim retorno As String = ""
        If CmbBanco.Text = "" Then

            MsgBox("Selecionar Banco\Agência de Crédito!")
            Exit Sub
        End If

        If ID_RETORNO = 0 Then

            MsgBox("Erro na Validação do Arquivo, contate suporte técnico!")
            Exit Sub
        End If

        ' Re-enabled only when GravaCreditos returns text, so the inconsistency path leaves it
        ' disabled.
        Me.Button1.Enabled = False

        ' Any positive count stops before credits are generated and only offers the report.
        Inconsitencia = objImportaDaf.Validar(ID_RETORNO)

        If Inconsitencia > 0 Then

            If MsgBox("Arquivo com Inconsistência(s), deseja Visualizar Relatório?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim report As New StiReport
                If daf_origem = "Contribuinte" Then
                    report.Load(wk_caminho_rel & "\rel_importacao_daf_contribuinte.mrt")
                Else
                    report.Load(wk_caminho_rel & "\rel_importacao_daf.mrt")
                End If

                ' Replaces the template's data connections with a single "fonte_dados" connection
                ' built from rel_caminho.
                report.Dictionary.Databases.Clear()
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                report.Dictionary.Variables.Item("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

                report.Compile()
                ' The id is assigned after Compile, so the compiled report receives the current
                ' ID_RETORNO.
                report.Item("id") = ID_RETORNO
                report.Show()

            End If

            Exit Sub
        End If

        ' An empty return means the credits were written, and any text counts as failure.
        retorno = objImportaDaf.GravaCreditos(ID_RETORNO, CInt(CmbBanco.SelectedValue), daf_origem)


        If retorno = "" Then
            If MsgBox("Importação com Sucesso, Visualizar Relatório de Importação?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim report As New StiReport
                If daf_origem = "Contribuinte" Then
                    report.Load(wk_caminho_rel & "\rel_importacao_daf_contribuinte.mrt")
                Else
                    report.Load(wk_caminho_rel & "\rel_importacao_daf.mrt")
                End If

                report.Dictionary.Databases.Clear()
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                report.Dictionary.Variables.Item("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

                report.Compile()
                report.Item("id") = ID_RETORNO
                report.Show()

            End If
        Else

            Me.Button1.Enabled = True
            MsgBox("Erro ao Gerar Créditos")
        End If

        ' Reached after either credit outcome, but not on the guard or inconsistency exits.
        objImportaDaf.Limpar()

    End Sub
End Class
