' Lets the user pick a fiscal registration, list its guides for a date range and reverse a
' selected guide with a mandatory reason. All data work goes through
' objNotaEletronica_ExclusaoFaturamento, created with the form: Load fills the registration combo
' and clears the screen, the first button loads the grid, and BtGerar reverses the current row.
' The CPF/CNPJ box and the combo copy values into each other through their change events, so
' setting one also updates the other.
Imports Arrecadacao.ValidaTextBox

Public Class FrmNotaEletronica_ExclusaoFaturamento

    Protected objNotaEletronica_ExclusaoFaturamento As New dbNotaEletronica_ExclusaoFaturamento

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        ' Keys for which SoNumeros returns 0 are marked handled, so the box never receives them.
        Dim Ascii As Short = Asc(e.KeyChar)
        Ascii = SoNumeros(Ascii)
        If Ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Delete clears the combo selection, which fires SelectedIndexChanged and copies the empty
        ' value into the text box.
        If e.KeyCode = Keys.Delete Then
            Me.CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        Dim cpfcnpj As String = ""

        If TxtCpfCnpj.Text <> "" Then
            ' An empty return selects the combo entry whose value equals the typed text; any other
            ' return clears the box and puts focus back on it.
            cpfcnpj = objNotaEletronica_ExclusaoFaturamento.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If cpfcnpj = "" Then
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
            ' Emptying the box also resets the combo selection.
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        ' SelectedValue can be Nothing or not convertible during binding or clearing, so any
        ' conversion error is ignored and the text stays as it was.
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FrmNotaEletronica_ExclusaoFaturamento_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objNotaEletronica_ExclusaoFaturamento.AlimentaCadastroFiscal()
        objNotaEletronica_ExclusaoFaturamento.Limpar()
    End Sub

    Private Sub Label40_Click(sender As System.Object, e As System.EventArgs) Handles Label40.Click
        MsgBox("Preencher o campo para filtrar prestador na seleção abaixo.", vbInformation)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim erro As String = ""

        ' Refresh paints the loading picture before the synchronous query blocks the UI thread.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        erro = objNotaEletronica_ExclusaoFaturamento.VerificaConexao()
        If erro = "" Then
            ' Both bounds are sent as the short date plus midnight, so choosing the same start and
            ' end day gives two identical strings.
            objNotaEletronica_ExclusaoFaturamento.AlimentaGrid(TxtCpfCnpj.Text, FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00", FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 00:00:00")
        Else
            MsgBox("Problemas de conexão com o banco de dados!")
        End If

        PictureCarregando.Visible = False
    End Sub

    Private Sub BtGerar_Click(sender As System.Object, e As System.EventArgs) Handles BtGerar.Click
        Dim id As Integer = 0
        Dim cpfcnpj As String = ""
        Dim valor As Decimal = 0
        Dim resp As String = ""

        If TxtMotivo.Text = "" Then
            MsgBox("Motivo do Extorno Obrigatório!")
            Exit Sub
        End If

        ' The values come from GridItens.CurrentRow, not from a checked selection.
        If GridItens.Rows.Count > 0 Then
            id = GridItens.CurrentRow.Cells("numero").Value
            cpfcnpj = GridItens.CurrentRow.Cells("cpfcnpj").Value
            valor = GridItens.CurrentRow.Cells("total").Value
            Dim dt As Date = GridItens.CurrentRow.Cells("vencimento").Value

            ' Any nonzero payment count blocks the reversal before the user is asked.
            If objNotaEletronica_ExclusaoFaturamento.verifica_pagamento(id) > 0 Then
                MsgBox("Exclusão Cancelada, Guia consta pagamento!")
            Else

                If MsgBox("Confirma Extorno da Guia Selecionada?", vbYesNo + vbDefaultButton2) = vbYes Then
                    ' Extornar returns an empty string on success; otherwise the returned text is
                    ' shown as the error.
                    resp = objNotaEletronica_ExclusaoFaturamento.Extornar(id, cpfcnpj, valor, TxtMotivo.Text)

                    If resp = "" Then
                        MsgBox("Extorno Efetuado com Sucesso!")

                        ' Reloads the grid with the same filters so the reversed guide is
                        ' reflected.
                        objNotaEletronica_ExclusaoFaturamento.AlimentaGrid(TxtCpfCnpj.Text, FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00", FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 00:00:00")
                    Else
                        MsgBox(resp)
                    End If
                End If
            End If

        Else
            MsgBox("Favor Selecionar uma guia para extornar movimento!")
        End If

    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As System.Object, e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        ' Typing directly in the combo also syncs the text box, and conversion errors are ignored
        ' as in SelectedIndexChanged.
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try

    End Sub
End Class
