Public Class FrmNotaEletronica_ExclusaoFaturamento
    ''' <summary>
    ''' Every handler goes through this one data-access object, so the lookups, grid loading,
    ''' payment check and reversal all share its state for the life of the form.
    ''' </summary>
    Protected objNotaEletronica_ExclusaoFaturamento As New dbNotaEletronica_ExclusaoFaturamento

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' A result of 0 marks the key as rejected, and setting Handled drops it so it never
        ' reaches the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Index -1 means no taxpayer is selected. The combo's change handlers then copy that
            ' empty selection back into the ID box.
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        If Not TxtCpfCnpj.Text = "" Then
            ' An empty return string means the ID was found. Any other value is treated as not
            ' found, and the box is cleared and refocused.
            Dim strValorRetorno As String = objNotaEletronica_ExclusaoFaturamento.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If strValorRetorno = "" Then CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text Else MsgBox("CPF/CNPJ não encontrado!") : TxtCpfCnpj.Text = "" : TxtCpfCnpj.Focus()
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            ' Clearing the ID box also clears the combo, so the two fields stay in step.
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Selecting a taxpayer copies its value into the ID box. Any exception from this
            ' late-bound assignment is ignored, which leaves the box as it was.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmNotaEletronica_ExclusaoFaturamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The taxpayer list is filled before the fields are reset.
        objNotaEletronica_ExclusaoFaturamento.AlimentaCadastroFiscal()
        objNotaEletronica_ExclusaoFaturamento.Limpar()

    End Sub

    Private Sub Label40_Click(sender As Object, e As EventArgs) Handles Label40.Click
        MsgBox("Preencher o campo para filtrar prestador na seleção abaixo.", vbInformation)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim strValorRetorno As String = ""

        PictureCarregando.Visible = True
        ' Refresh paints the loading image at once, because the query below runs on the UI thread
        ' before the form gets another paint message.
        PictureCarregando.Refresh()


        strValorRetorno = objNotaEletronica_ExclusaoFaturamento.VerificaConexao
        If strValorRetorno = "" Then
            ' Each date keeps only its day part plus a midnight time, so both range ends fall at
            ' the start of the chosen days.
            objNotaEletronica_ExclusaoFaturamento.AlimentaGrid(TxtCpfCnpj.Text, FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00", FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 00:00:00")
        Else
            MsgBox("Problemas de conexão com o banco de dados!")
        End If

        PictureCarregando.Visible = False

    End Sub

    Private Sub BtGerar_Click(sender As Object, e As EventArgs) Handles BtGerar.Click
        Dim Codigo As Integer = 0
        Dim strCpfCnpj As String = ""
        Dim vencimento As Date
        Dim ValorTotal As Decimal = 0
        Dim retorno As String = ""
        ' A reason is checked first, before the grid or the database is touched.
        If TxtMotivo.Text = "" Then
            MsgBox("Motivo do Extorno Obrigatório!")
        Else
            If GridItens.Rows.Count > 0 Then
                Codigo = GridItens.CurrentRow.Cells("numero").Value
                strCpfCnpj = GridItens.CurrentRow.Cells("cpfcnpj").Value
                ValorTotal = GridItens.CurrentRow.Cells("total").Value
                vencimento = GridItens.CurrentRow.Cells("vencimento").Value

                ' A count above zero means the slip has a payment, and only unpaid slips go on to
                ' confirmation.
                If objNotaEletronica_ExclusaoFaturamento.verifica_pagamento(Codigo) > 0 Then
                    MsgBox("Exclusão Cancelada, Guia consta pagamento!")
                Else
                    ' vbDefaultButton2 makes No the default, so pressing Enter does not reverse
                    ' the slip.
                    If MsgBox("Confirma Extorno da Guia Selecionada?", vbYesNo + vbDefaultButton2) = vbYes Then
                        retorno = objNotaEletronica_ExclusaoFaturamento.Extornar(Codigo, strCpfCnpj, ValorTotal, TxtMotivo.Text)
                        If retorno = "" Then
                            MsgBox("Extorno Efetuado com Sucesso!")
                            ' The grid is reloaded with the same filters so that it shows the
                            ' result of the reversal.
                            objNotaEletronica_ExclusaoFaturamento.AlimentaGrid(TxtCpfCnpj.Text, FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00", FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 00:00:00")
                        Else
                            MsgBox(retorno)
                        End If
                    End If
                End If
            Else
                MsgBox("Favor Selecionar uma guia para extornar movimento!")
            End If
        End If

    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Typing in the combo copies its value the same way, and exceptions are ignored here
            ' too.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
