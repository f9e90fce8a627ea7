' Drives a screen that queries electronic-invoice issuers through objNotaEletronica_Fiscaliza and
' prints the grid's rows with a Stimulsoft report. On load, the object fills the fiscal-registry
' list and resets its state. The query button then sends the CPF/CNPJ, cutoff date, status letter
' and active-only flag to Consulta while a splash form is shown. The CPF/CNPJ box and the
' CmbCadFiscal combo keep each other in step through their change events. Printing copies the grid
' rows into temporary storage, builds the report with the query parameters, shows it, and then
' deletes the temporary rows.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System.Windows.Forms.DataGridView
Imports DevExpress.XtraSplashScreen

Public Class FrmNotaEletronica_Fiscaliza


    ''' <summary>
    ''' The load, query, lookup and print paths all share this one instance.
    ''' </summary>
    Protected objNotaEletronica_Fiscaliza As New dbNotaEletronica_Fiscaliza


    Private Sub FrmNotaEletronica_Fiscaliza_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objNotaEletronica_Fiscaliza.AlimentaCadastroFiscal()
        objNotaEletronica_Fiscaliza.Limpar()
    End Sub

    Private Sub BtConsulta_Click(sender As Object, e As EventArgs) Handles BtConsulta.Click
        ' The button stays disabled until Consulta returns, and DoEvents lets the splash form
        ' paint first.
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Application.DoEvents()
        BtConsulta.Enabled = False

        ' Only the short-date part of the date is kept, with midnight appended, and the status
        ' text is cut to its first character.
        objNotaEletronica_Fiscaliza.Consulta(TxtCpfCnpj.Text, FormatDateTime(TxtDataLimite.Value, vbShortDate) + " 00:00:00", Mid(CmbStatus.Text, 1, 1), ChAtivas.Checked)

        BtConsulta.Enabled = True
        Application.DoEvents()
        SplashScreenManager.CloseForm()
    End Sub

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim wkint As Short

        wkint = Asc(e.KeyChar)

        wkint = ValidaTextBox.SoNumeros(wkint)

        ' A zero from SoNumeros rejects the key, and setting Handled keeps it out of the box.
        If wkint = 0 Then e.Handled = True

    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            Dim wkRazaoSocial As String
            wkRazaoSocial = objNotaEletronica_Fiscaliza.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            ' An empty result selects the combo entry whose value is the typed number. Any other
            ' result shows the not-found message, clears the box and returns focus to it.
            If wkRazaoSocial = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' If this assignment throws, the exception is ignored and the text stays unchanged.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub


    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        If GridItens.Rows.Count > 0 Then

            ' Grid rows are written to temporary storage before the report is built, and
            ' ExcluirTemp removes them after Show.
            GravarTemp()

            Dim Relatorio As New StiReport
            Relatorio.Load(CadSis.wk_caminho_rel + "\rel_nota_fiscaliza.mrt")

            Relatorio.Dictionary.Databases.Clear()
            ' The report's saved connections are replaced with a single fonte_dados connection
            ' built from CadSis.rel_caminho.
            Relatorio.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            Relatorio.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

            'manda os parametros da consulta

            Relatorio.Dictionary.Variables("ParamCpfCnpj").Value = TxtCpfCnpj.Text
            Relatorio.Dictionary.Variables("ParamStatus").Value = CmbStatus.SelectedItem
            Relatorio.Dictionary.Variables("ParamEmpresasAtivas").Value = ChAtivas.Checked.ToString
            ' The cutoff date is passed as dd/MM/yyyy text.
            Relatorio.Dictionary.Variables("ParamDataEmissaoNota").Value = TxtDataLimite.Value.ToString("dd/MM/yyyy")

            Relatorio.Compile()

            Relatorio.Show()

            objNotaEletronica_Fiscaliza.ExcluirTemp()

        Else
            MsgBox("Não há cadastros a serem impressos. ", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub GravarTemp()
        If GridItens.Rows.Count > 0 Then
            ' Earlier temporary rows are deleted so that only the current grid is stored.
            objNotaEletronica_Fiscaliza.ExcluirTemp()
        End If

        For Each Row As DataGridViewRow In GridItens.Rows
            Dim wkultimaemissao As String = ""
            Dim wkdtsituacao As String = ""

            'cpfcnpj
            'nome razao
            'quantidade emitida
            'ultima emissão
            'qtds dias sem emissao
            'situcao
            If Not IsDBNull(Row.Cells(3).Value) AndAlso Row.Cells(3).Value <> "" Then
                ' Cells 3 and 5 hold dates. A null or empty cell stays an empty string, and any
                ' other value is reformatted as dd/MM/yyyy.
                wkultimaemissao = CDate(Row.Cells(3).Value).ToString("dd/MM/yyyy")
            End If

            If Not IsDBNull(Row.Cells(5).Value) AndAlso Row.Cells(5).Value <> "" Then
                wkdtsituacao = CDate(Row.Cells(5).Value).ToString("dd/MM/yyyy")
            End If
            ' The arguments follow the grid's column order listed above.
            objNotaEletronica_Fiscaliza.GravarTemp(Row.Cells(0).Value, Row.Cells(1).Value, Row.Cells(2).Value, wkultimaemissao, Row.Cells(4).Value, wkdtsituacao)
        Next

    End Sub
End Class
