' Windows Forms screen that takes a required year, an optional month and an optional CPF/CNPJ,
' then loads a Stimulsoft report template, swaps its databases for connections built here, passes
' the filters as report variables and shows the report. The CPF/CNPJ text box and combo box mirror
' each other: a combo selection copies its value into the text box, and a typed number, once
' checked, selects the matching combo entry.
Imports Stimulsoft.Report
Imports Stimulsoft.Base
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelDeclaracaoServicos

    Protected objDeclaracaoServicos As dbDeclaracaoServicos = New dbDeclaracaoServicos()

    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        ' With no month chosen, SelectedIndex is -1 and this yields "0". January (index 0) yields
        ' "1".
        Dim wk_mes As String = cmbMes.SelectedIndex + 1
        Dim wk_cpf_cnpj As String = CmbCadFiscal.SelectedValue
        Dim auxAno As String = Trim(txtAno.Text)
        Dim auxMes As String = cmbMes.Text
        ' The year is the only required filter. An empty month or CPF/CNPJ is passed to the report
        ' as an empty string.
        If auxAno = "" Then
            MsgBox("Ano Obrigatório!")
            txtAno.Clear()
            txtAno.Focus()
            Exit Sub
        End If

        Dim connection As String = ""
        connection = objDeclaracaoServicos.VerConexao()
        ' Registers the MySQL adapter and database services so the report engine can use the MySQL
        ' database added below.
        StiConfig.Services.Add(New Dictionary.StiMySqlAdapterService())
        StiConfig.Services.Add(New Dictionary.StiMySqlDatabase())

        Dim report As StiReport
        report = New StiReport()
        report.Load(CadSis.wk_caminho_rel & "\rel_declaracao_servicos.mrt")
        ' Drops the databases saved in the template so that only the two connections added next
        ' are used. Their names must match the ones the template's data sources refer to.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New StiMySqlDatabase("fonte_dados", "fonte_dados", connection, False))
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados_sql", "fonte_dados_sql", CadSis.rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        ' The filter values below are assigned on the compiled report through its indexer, after
        ' Compile.
        report.Compile()

        ' The "0" from an unselected month becomes an empty string.
        report("DeclaracaoMes") = IIf(wk_mes = "0", "", wk_mes)
        report("DeclaracaoAno") = auxAno
        report("Mes") = auxMes
        report("DeclaracaoCPFCNPJ") = IIf(IsNothing(wk_cpf_cnpj), "", wk_cpf_cnpj)
        report.Show()

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAno.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A result of 0 is treated as a rejected key, and setting Handled discards the keystroke.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCpfCnpj_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCpfCnpj.KeyDown
        Select Case e.KeyCode
            ' Enter with no number typed moves to the combo. Otherwise it skips ahead to the year.
            Case Keys.Enter
                If TxtCpfCnpj.Text = "" Then
                    CmbCadFiscal.Focus()
                Else
                    txtAno.Focus()
                End If
        End Select
    End Sub

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Any exception raised while copying the selected value is swallowed.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch myex As Exception
        End Try
    End Sub

    Private Sub FrmRelDeclaracaoServicos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        objDeclaracaoServicos.AlimentaCadastroFiscal()
        cmbMes.SelectedIndex = -1
        TxtCpfCnpj.Clear()
        CmbCadFiscal.SelectedIndex = -1
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            ' An empty return is treated as the number being found. Selecting it in the combo
            ' raises its change events, which copy the value back into the text box.
            Dim retorno As String = objDeclaracaoServicos.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If retorno = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            ' Clearing the number also resets the combo selection.
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub cmbMes_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbMes.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                cmbMes.SelectedIndex = -1
        End Select
    End Sub

    Private Sub cmbMes_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbMes.SelectedIndexChanged

    End Sub

    Private Sub CmbCadFiscal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                ' Unlike the KeyUp handler, this also clears the text box.
                CmbCadFiscal.SelectedIndex = -1
                TxtCpfCnpj.Clear()
        End Select
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Keeps the text box in step when the combo's text changes, with the same swallowed
            ' exceptions as the selection handler.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch myex As Exception

        End Try
    End Sub

End Class
