''' <summary>
''' Lets the user pick a fiscal registration by typing a CPF/CNPJ or choosing it in the combo, then
''' shows a Stimulsoft notification report. On load, the helper object fills the registration list
''' and clears the form. The combo copies its selected value into the text box, and a text box value
''' that the lookup accepts selects the matching combo entry.
''' </summary>
Public Class FrmNotaEletronica_Notificacao

    Protected objNotaEletronica_Notificacao As New dbNotaEletronica_Notificacao

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim teste As Short
        ' A zero back from ValidaTextBox.SoNumeros marks the key as rejected, so setting Handled
        ' drops it.
        teste = Asc(e.KeyChar)
        teste = ValidaTextBox.SoNumeros(teste)
        If teste = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub FrmNotaEletronica_Notificacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call objNotaEletronica_Notificacao.AlimentaCadastroFiscal()


        Call objNotaEletronica_Notificacao.Limpar()

    End Sub


    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Key code 46 is Delete, which clears the selection.
        If e.KeyCode = 46 Then
            Me.CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If Me.TxtCpfCnpj.Text <> "" Then
            Dim K As String
            K = objNotaEletronica_Notificacao.BuscaCadastroFiscal(Me.TxtCpfCnpj.Text)
            ' An empty result from BuscaCadastroFiscal counts as found; anything else rejects the
            ' entry and refocuses the box.
            If K = "" Then
                Me.CmbCadFiscal.SelectedValue = Me.TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                Me.TxtCpfCnpj.Text = ""
                Me.TxtCpfCnpj.Focus()
            End If
        End If
    End Sub
    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If Me.TxtCpfCnpj.Text = "" Then
            Me.CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Setting the text here re-enters TxtCpfCnpj_TextChanged; the empty Catch silently
            ' skips a missing or unconvertible SelectedValue.
            Me.TxtCpfCnpj.Text = Me.CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtGerar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtGerar.Click

        Dim objrep As New Stimulsoft.Report.StiReport

        objrep.Load(wk_caminho_rel + "\rel_notaeletronica_notificacao.mrt")

        objrep.Dictionary.Databases.Clear()
        ' Template connections are replaced by one named fonte_dados built from rel_caminho.
        objrep.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        objrep.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        objrep.Dictionary.Variables("prazo").Value = TxtPrazo.Text
        objrep.Dictionary.Variables("conclusao").Value = TxtData_Conclusao.Value.Date
        ' With no registration chosen, cpfcnpj is DBNull and DataBand1's filter is turned off, so
        ' rows are not narrowed to one CPF/CNPJ.
        If Me.CmbCadFiscal.Text <> "" Then
            objrep("cpfcnpj") = Me.TxtCpfCnpj.Text()
        Else
            objrep("cpfcnpj") = System.DBNull.Value
            Dim sub1 As Stimulsoft.Report.Components.StiDataBand = objrep.GetComponentByName("DataBand1")
            sub1.FilterOn = False
        End If
        ' Compile runs after the parameter and filter changes so Show renders with them.
        objrep.Compile()

        objrep.Show()


    End Sub

    Private Sub TxtPrazo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPrazo.KeyPress
        Dim teste As Short
        teste = Asc(e.KeyChar)
        teste = ValidaTextBox.SoNumeros(teste)
        If teste = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Mirrors the selection handler, so combo text edits also update the text box.
            Me.TxtCpfCnpj.Text = Me.CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
