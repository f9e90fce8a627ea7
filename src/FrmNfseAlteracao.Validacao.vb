' Validates the NFS-e edit form field by field as each control loses focus. When a rule fails, the
' handler shows a critical message, switches TcAlteracao to the tab holding the control and puts
' the caret back there. The tomador field also looks the document up through dbNfse and compares
' the result with tomadorCpfCnpjDb. That comparison decides whether to offer an update of the
' stored tomador or to copy the found record into the form. btnImprimir_Click picks a prestador
' through a modal lookup dialog and writes its document into the prestador controls.
Imports System.ComponentModel

Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CPF/CNPJ of the tomador already held for this record. The validator compares a looked-up row
    ''' against it to tell a re-entered tomador from a different one, so it must be set before the
    ''' tomador field is validated.
    ''' </summary>
    Protected tomadorCpfCnpjDb As String

    ''' <summary>
    ''' Looks up the typed tomador under the prestador in txtPrestadorDoc. Only the first returned
    ''' row is used, and its outcome either opens the update panel or overwrites the tomador fields.
    ''' </summary>
    Private Sub txtTomadorCpfCnpj_Validating(sender As Object, e As CancelEventArgs) Handles txtTomadorCpfCnpj.Validating

        ' A read-only field cannot be edited, so there is nothing to check. Every text validator
        ' below starts with the same early exit.
        If txtTomadorCpfCnpj.ReadOnly Then Exit Sub

        ' sender is typed Object, so .Text is late-bound here and resolves to txtTomadorCpfCnpj's
        ' text.
        If sender.Text = "" Then
            MsgBox("Selecione um tomador",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage1
            txtTomadorCpfCnpj.Select()
            Exit Sub
        End If

        ' The search is keyed by both documents, so a tomador stored under another prestador is
        ' reported as not found.
        Dim dtTomador As DataTable = dbNfse.BuscarTomador(txtPrestadorDoc.Text, txtTomadorCpfCnpj.Text)

        If dtTomador.Rows.Count = 0 Then
            MsgBox("Tomador não encontrado no banco de dados",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage1
            txtTomadorCpfCnpj.Select()
        Else
            ' A match means the user typed the tomador already on record. Nothing is refilled; the
            ' user is only offered the chance to edit that tomador's stored data.
            If dtTomador.Rows(0).Item("CpfCnpjTomador") = tomadorCpfCnpjDb Then
                ' DefaultButton2 makes "No" the default, so pressing Enter leaves the tomador data
                ' as it is.
                If MsgBox("Deseja atualizar os dados deste tomador? ",
                    MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbYes Then
                    AbrirPainelAtualizaçãoTomador()
                End If
            Else
                ' A different tomador was entered, so every tomador field is replaced from the
                ' database row. The column order must match PreencherDadosTomador's parameters;
                ' CidadeTomador fills both the 9th and the last argument.
                PreencherDadosTomador(dtTomador.Rows(0).Item("CpfCnpjTomador"),
                              dtTomador.Rows(0).Item("RazaoSocialTomador"),
                              dtTomador.Rows(0).Item("InscricaoMunicipalTomador"),
                              dtTomador.Rows(0).Item("InscricaoEstadualTomador"),
                              dtTomador.Rows(0).Item("EnderecoTomador"),
                              dtTomador.Rows(0).Item("NumeroEnderecoTomador"),
                              dtTomador.Rows(0).Item("ComplementoEnderecoTomador"),
                              dtTomador.Rows(0).Item("BairroTomador"),
                              dtTomador.Rows(0).Item("CidadeTomador"),
                              dtTomador.Rows(0).Item("UfTomador"),
                              dtTomador.Rows(0).Item("CepTomador"),
                              dtTomador.Rows(0).Item("TelefoneTomador"),
                              dtTomador.Rows(0).Item("EmailTomador"),
                              dtTomador.Rows(0).Item("CidadeTomadorCod"),
                              dtTomador.Rows(0).Item("CidadeTomador"))

            End If
        End If
    End Sub

    ''' <summary>
    ''' There is no ReadOnly exit here, so this check runs whenever the service combo loses focus.
    ''' </summary>
    Private Sub cboServico_Validating(sender As Object, e As CancelEventArgs) Handles cboServico.Validating
        ' SelectedValue is compared numerically, so any value of zero or below counts as no
        ' service chosen. For example, a placeholder entry bound to 0 is rejected.
        If cboServico.SelectedValue <= 0 Then
            MsgBox("Selecione um serviço",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage2
            cboServico.Select()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Only an exact empty string fails. A single space or non-numeric text passes this check.
    ''' </summary>
    Private Sub txtAliquota_Validating(sender As Object, e As CancelEventArgs) Handles txtAliquota.Validating
        If txtAliquota.ReadOnly Then Exit Sub
        If txtAliquota.Text = "" Then
            MsgBox("Digite um valor para a alíquota",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtAliquota.Select()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' This is the only text field sent to TabPage2 rather than TabPage3, which follows where the
    ''' control sits.
    ''' </summary>
    Private Sub txtNumeroProcesso_Validating(sender As Object, e As CancelEventArgs) Handles txtNumeroProcesso.Validating
        If txtNumeroProcesso.ReadOnly Then Exit Sub
        If txtNumeroProcesso.Text = "" Then
            MsgBox("Digite um numero do processo",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage2
            txtNumeroProcesso.Select()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The five base-of-calculation validators (PIS, COFINS, INSS, IR, CSLL) share this shape. Each
    ''' one only rejects an empty value on TabPage3.
    ''' </summary>
    Private Sub txtBasePIS_Validating(sender As Object, e As CancelEventArgs) Handles txtBasePIS.Validating
        If txtBasePIS.ReadOnly Then Exit Sub
        If txtBasePIS.Text = "" Then
            MsgBox("Digite um valor para a base de cálculo do PIS ",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtBasePIS.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtBaseCOFINS_Validating(sender As Object, e As CancelEventArgs) Handles txtBaseCOFINS.Validating
        If txtBaseCOFINS.ReadOnly Then Exit Sub
        If txtBaseCOFINS.Text = "" Then
            MsgBox("Digite um valor para a base de cálculo do COFINS",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtBaseCOFINS.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtBaseINSS_Validating(sender As Object, e As CancelEventArgs) Handles txtBaseINSS.Validating
        If txtBaseINSS.ReadOnly Then Exit Sub
        If txtBaseINSS.Text = "" Then
            MsgBox("Digite um valor para a base de cálculo do INSS",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtBaseINSS.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtBaseIR_Validating(sender As Object, e As CancelEventArgs) Handles txtBaseIR.Validating
        If txtBaseIR.ReadOnly Then Exit Sub
        If txtBaseIR.Text = "" Then
            MsgBox("Digite um valor para a base de cálculo do IR",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtBaseIR.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtBaseCSLL_Validating(sender As Object, e As CancelEventArgs) Handles txtBaseCSLL.Validating
        If txtBaseCSLL.ReadOnly Then Exit Sub
        If txtBaseCSLL.Text = "" Then
            MsgBox("Digite um valor para a base de cálculo do CSLL",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtBaseCSLL.Select()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The five withholding-rate validators mirror the base validators, one per tax. They differ
    ''' only in the message text.
    ''' </summary>
    Private Sub txtAliquotaPIS_Validating(sender As Object, e As CancelEventArgs) Handles txtAliquotaPIS.Validating
        If txtAliquotaPIS.ReadOnly Then Exit Sub
        If txtAliquotaPIS.Text = "" Then
            MsgBox("Digite um valor para a alíquota do PIS",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtAliquotaPIS.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtAliquotaCOFINS_Validating(sender As Object, e As CancelEventArgs) Handles txtAliquotaCOFINS.Validating
        If txtAliquotaCOFINS.ReadOnly Then Exit Sub
        If txtAliquotaCOFINS.Text = "" Then
            MsgBox("Digite um valor para a alíquota do COFINS",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtAliquotaCOFINS.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtAliquotaINSS_Validating(sender As Object, e As CancelEventArgs) Handles txtAliquotaINSS.Validating
        If txtAliquotaINSS.ReadOnly Then Exit Sub
        If txtAliquotaINSS.Text = "" Then
            MsgBox("Digite um valor para a alíquota do INSS",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtAliquotaINSS.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtAliquotaIR_Validating(sender As Object, e As CancelEventArgs) Handles txtAliquotaIR.Validating
        If txtAliquotaIR.ReadOnly Then Exit Sub
        If txtAliquotaIR.Text = "" Then
            MsgBox("Digite um valor para a alíquota do IR",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtAliquotaIR.Select()
            Exit Sub
        End If
    End Sub

    Private Sub txtAliquotaCSLL_Validating(sender As Object, e As CancelEventArgs) Handles txtAliquotaCSLL.Validating
        If txtAliquotaCSLL.ReadOnly Then Exit Sub
        If txtAliquotaCSLL.Text = "" Then
            MsgBox("Digite um valor para a alíquota do CSLL",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtAliquotaCSLL.Select()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Discount fields are required even when there is no discount, so a zero must be typed rather
    ''' than left blank.
    ''' </summary>
    Private Sub txtDescontoIncondicionado_Validating(sender As Object, e As CancelEventArgs) Handles txtDescontoIncondicionado.Validating
        If txtDescontoIncondicionado.ReadOnly Then Exit Sub
        If txtDescontoIncondicionado.Text = "" Then
            MsgBox("Digite um valor para o Desconto Incondicionado",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtDescontoIncondicionado.Select()
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Follows the same TabPage3 empty-value rule as the unconditional discount above.
    ''' </summary>
    Private Sub txtDescontoCondicionado_Validating(sender As Object, e As CancelEventArgs) Handles txtDescontoCondicionado.Validating
        If txtDescontoCondicionado.ReadOnly Then Exit Sub
        If txtDescontoCondicionado.Text = "" Then
            MsgBox("Digite um valor para o Desconto Condicionado",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtDescontoCondicionado.Select()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The TabPage3 empty check again applies; an empty value is the only input refused.
    ''' </summary>
    Private Sub txtOutrasRetencoes_Validating(sender As Object, e As CancelEventArgs) Handles txtOutrasRetencoes.Validating
        If txtOutrasRetencoes.ReadOnly Then Exit Sub
        If txtOutrasRetencoes.Text = "" Then
            MsgBox("Digite um valor para o campo Outras retenções",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtOutrasRetencoes.Select()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The last TabPage3 field; it is rejected only when completely empty.
    ''' </summary>
    Private Sub txtValorDeducoes_Validating(sender As Object, e As CancelEventArgs) Handles txtValorDeducoes.Validating
        If txtValorDeducoes.ReadOnly Then Exit Sub
        If txtValorDeducoes.Text = "" Then
            MsgBox("Digite um valor para o campo Valor deduções",
                   MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage3
            txtValorDeducoes.Select()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens the prestador lookup modally. Only the document it hands back is used, not the dialog
    ''' result.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        Dim Frm As New FrmFiscalConsultaPrestador
        Dim r As DialogResult = Frm.ShowDialog
        Dim cpfCnpjPrestador As String = ""
        ' The document is read before Dispose, while the dialog object can still be read safely.
        cpfCnpjPrestador = Frm.ret_cpfcnpj
        Frm.Dispose()
        ' In VB, comparing a String to Nothing with = is also true for "", so an unset or empty
        ' result sends focus back to the manual entry box.
        If cpfCnpjPrestador = Nothing Or cpfCnpjPrestador = "" Then
            TxtPrestadorCpfCnpj.Focus()
        Else
            TxtPrestadorCpfCnpj.Text = cpfCnpjPrestador
            ' The combo is set by value as well, so that it shows the same prestador as the text
            ' box. This assumes the combo's ValueMember holds the CPF/CNPJ.
            CboPrestadores.SelectedValue = cpfCnpjPrestador
        End If
    End Sub

End Class
