Imports MySql.Data.MySqlClient

Public Class FrmNotaEletronica_Notificacao
    ''' <summary>
    ''' One instance serves the whole form: Load fills the taxpayer list through it, and LostFocus
    ''' looks up the typed CPF/CNPJ through it.
    ''' </summary>
    Protected objNotaEletronica_Notificacao As New dbNotaEletronica_Notificacao

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim wk_acesso As Short

        wk_acesso = Asc(e.KeyChar)

        ' ---- So Aceita Numeros
        wk_acesso = ValidaTextBox.SoNumeros(wk_acesso)
        ' A zero from SoNumeros means the key is refused, and setting Handled keeps that character
        ' out of the box.
        If wk_acesso = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmNotaEletronica_Notificacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objNotaEletronica_Notificacao.AlimentaCadastroFiscal()
        objNotaEletronica_Notificacao.Limpar()
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Pressing Delete clears the selection, which lets the user go back to printing for
            ' every taxpayer.
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        Dim wk_cpfcnpj As String
        If TxtCpfCnpj.Text <> "" Then
            wk_cpfcnpj = objNotaEletronica_Notificacao.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            ' An empty return counts as a match, so the combo moves to the typed number. Any other
            ' return shows the message, clears the box and puts focus back for a new entry.
            If wk_cpfcnpj = "" Then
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
            ' Setting the text fires TxtCpfCnpj_TextChanged, which keeps the box and the combo in
            ' step in both directions. If SelectedValue can't become text, the exception is
            ' dropped and the box keeps its old text.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtGerar_Click(sender As Object, e As EventArgs) Handles BtGerar.Click
        Dim Report As New Stimulsoft.Report.StiReport
        Dim wk_conclusao As Date
        Report.Load(wk_caminho_rel & "\" & "rel_notaeletronica_notificacao.mrt")

        Report.Dictionary.Databases.Clear()
        Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        Report.Dictionary.Variables("prazo").Value = TxtPrazo.Text
        ' The Date property drops the time part, so 14:30 on a given day is passed as midnight of
        ' that day.
        wk_conclusao = TxtData_Conclusao.Value.Date
        Report.Dictionary.Variables("conclusao").Value = wk_conclusao
        ' When the combo is empty, cpfcnpj is set to DBNull and DataBand1's filter is switched
        ' off, so the report covers every row instead of one taxpayer.
        If CmbCadFiscal.Text <> "" Then
            Report("cpfcnpj") = TxtCpfCnpj.Text
        Else
            Report("cpfcnpj") = System.DBNull.Value
            Dim DataBand1 As Stimulsoft.Report.Components.StiDataBand = DirectCast(Report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
            DataBand1.FilterOn = False
        End If


        Report.Compile()
        Report.Show()
    End Sub

    Private Sub TxtPrazo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPrazo.KeyPress
        Dim wk_acesso As Short

        wk_acesso = Asc(e.KeyChar)

        ' ---- So Aceita Numeros
        wk_acesso = ValidaTextBox.SoNumeros(wk_acesso)
        ' The deadline box uses the same digit-only rule as the CPF/CNPJ box.
        If wk_acesso = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
