' A form for finding settled debt entries through filters or a "nosso número" and reversing the
' settlement of the row picked in the grid. On load, objExclusao_Baixa fills the two combos and
' clears the fields. A search and the refresh after a reversal both call ConsultaDivida with the
' same eight filter values. The delete path reads the chosen row's cells by position and checks
' the CadSis movement state. It then asks for confirmation and calls GravarExtornoBaixa, whose
' empty-string result means success. A successful reversal can be followed by an authentication
' through objGeral.
Imports MySql.Data.MySqlClient

Public Class FrmExclusao_Baixa
    ''' <summary>
    ''' Every handler uses this one instance, so any state it keeps is shared by searches, lookups
    ''' and reversals.
    ''' </summary>
    Protected objExclusao_Baixa As New dbExclusao_Baixa
    Protected objGeral As New dbGeral

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' These are the same arguments used for the refresh after a reversal. A combo cleared with
        ' Delete passes its Nothing SelectedValue.
        objExclusao_Baixa.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)
    End Sub

    Private Sub FrmExclusao_Baixa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both combos are loaded before Limpar runs and before focus moves to the exclusion date.
        objExclusao_Baixa.AlimentaSistema()
        objExclusao_Baixa.AlimentaContribuinte()
        objExclusao_Baixa.Limpar()
        TxtDataExclusao.Focus()

    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' Delete clears the selection (index -1), so the next search gets no value from this
        ' combo.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        Dim strgravou As String
        Dim History As String = ""
        Dim motivo As String = ""
        Try

            Dim vgrid As Integer
            Dim vcontribuinte As Double
            Dim vsistema As Integer
            Dim vcadastro As Double
            Dim vano As Integer
            Dim vmes As Integer
            Dim vparcela As Integer
            Dim vcodigoDV As Integer
            Dim vcodigoSTDV As Integer
            Dim dtPagamento As Date

            ' When no row is selected, CurrentRow is Nothing and reading Index throws. The Catch
            ' below then shows the no-selection message.
            vgrid = GridItens.CurrentRow.Index
            ' Cells are read by fixed position: 0 to 7 are keys, 9 is the reason, 10 the history
            ' and 11 the payment date, and cell 8 is not read. The string values are converted
            ' implicitly. For example, "2023" in cell 3 becomes vano = 2023, while text that is
            ' not a number throws into the Catch. Reordering the grid columns breaks this mapping.
            vcontribuinte = GridItens.Rows(vgrid).Cells(0).Value.ToString
            vsistema = GridItens.Rows(vgrid).Cells(1).Value.ToString
            vcadastro = GridItens.Rows(vgrid).Cells(2).Value.ToString
            vano = GridItens.Rows(vgrid).Cells(3).Value.ToString
            vmes = GridItens.Rows(vgrid).Cells(4).Value.ToString
            vparcela = GridItens.Rows(vgrid).Cells(5).Value.ToString
            vcodigoDV = GridItens.Rows(vgrid).Cells(6).Value.ToString
            vcodigoSTDV = GridItens.Rows(vgrid).Cells(7).Value.ToString
            dtPagamento = GridItens.Rows(vgrid).Cells(11).Value.ToString
            History = GridItens.Rows(vgrid).Cells(10).Value.ToString
            motivo = GridItens.Rows(vgrid).Cells(9).Value.ToString

            ' This must run before the checks below, which read CadSis.WkMovimento and
            ' CadSis.WkEncerrado.
            CadSis.VerificaMovimento()

            If IsNothing(CadSis.WkMovimento) Then

                MsgBox("Favor Abrir Movimento!")
                Exit Sub

            End If

            ' Only the date part is compared, and it must be later than the closing date. If the
            ' closing date is the 31st, an exclusion dated the 31st is rejected and one dated the
            ' 1st of the next month passes.
            If TxtDataExclusao.Value.Date <= CadSis.WkEncerrado Then

                MsgBox("Data da exclusão inválida!, movimento encerrado!")
                Exit Sub

            End If

            ' vbDefaultButton2 makes "No" the default, so pressing Enter does not confirm the
            ' reversal.
            If MsgBox("Confirma exclusão da baixa?, sistema: " & vsistema & " cadastro/guia: " & vcadastro & " Ano: " & vano & " Mês: " & vmes & " Parcela: " & vparcela & "", vbYesNo + vbDefaultButton2) = vbYes Then
                strgravou = objExclusao_Baixa.GravarExtornoBaixa(vcontribuinte, vsistema, vcadastro, vano, vmes, vparcela, vcodigoDV, vcodigoSTDV, TxtDataExclusao.Value)
                ' Any non-empty return counts as failure, and the returned text is not shown to
                ' the user.
                If strgravou = "" Then
                    MsgBox("Extorno da baixa concluído com sucesso!")

                    ' Authentication runs only when both flags equal 1. It uses the current
                    ' TxtNossoNumero text, which may be empty if the row came from a filter
                    ' search.
                    If CadSis.wautentic = 1 And CadSis.wIni_AutenticaExt = 1 Then objGeral.AutenticarExtorno("Baixa", TxtNossoNumero.Text, vcadastro, vano, vparcela, motivo, dtPagamento, History, vsistema, vmes, vcodigoDV, vcodigoSTDV, History)

                    ' The search is repeated with the unchanged filters, so the grid shows the
                    ' state after the reversal.
                    objExclusao_Baixa.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)

                Else
                    MsgBox("Erro no extorno da baixa, contate o suporte técnico!")
                End If

            End If

        Catch ex As Exception
            ' Any exception in the Try block ends here; with no row selected the no-selection
            ' message is shown, otherwise the actual error is shown.
            If GridItens.CurrentRow Is Nothing Then
                MsgBox("Nenhum registro selecionado para exclusão!")
            Else
                MsgBox("Erro no extorno da baixa: " & ex.Message)
            End If
        End Try

    End Sub

    Private Sub TxtNossoNumero_LostFocus(sender As Object, e As EventArgs) Handles TxtNossoNumero.LostFocus
        If TxtNossoNumero.Text <> "" Then
            ' The text is converted with CInt. A return of "Erro" clears the whole form and puts
            ' focus back here for another entry.
            If objExclusao_Baixa.BuscaNossoNumero(CInt(TxtNossoNumero.Text)) = "Erro" Then
                MsgBox("Nosso Numero Inválido ou dívida não baixada!")
                objExclusao_Baixa.Limpar()
                TxtNossoNumero.Focus()
            End If
        End If
    End Sub

    Private Sub TxtNossoNumero_TextChanged(sender As Object, e As EventArgs) Handles TxtNossoNumero.TextChanged
        ' Emptying the field resets the form through Limpar.
        If TxtNossoNumero.Text = "" Then
            objExclusao_Baixa.Limpar()
        End If
    End Sub

    Private Sub TxtNossoNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNossoNumero.KeyPress
        ' The typed character's code goes through SoNumeros, and a result of 0 marks it as
        ' rejected. Setting Handled then keeps the character out of the box.
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

#Region "Format Campos"
    ''' <summary>
    ''' All the numeric filter boxes below use the same digit-only filter as TxtNossoNumero.
    ''' </summary>
    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim key As Short = CShort(Asc(e.KeyChar))
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' CDbl throws on an empty or non-numeric text, and the empty Catch swallows it, so a
            ' blank month is left untouched. A value outside 1–12, such as "13" or "0", clears the
            ' box and shows the message.
            If CDbl(TxtMes.Text) < 1 Or CDbl(TxtMes.Text) > 12 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", vbInformation)
                Exit Sub
            End If
            If CDbl(TxtMes.Text) = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", vbInformation)
                Exit Sub
            End If
        Catch
        End Try
    End Sub
#End Region

End Class
