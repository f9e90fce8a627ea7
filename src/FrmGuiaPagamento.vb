Public Class FrmGuiaPagamento
    ''' <summary>
    ''' The one dbGuiaPagamento instance shared by every handler; the form passes it list loading,
    ''' the debt query, grid totals, select-all, clearing and slip generation.
    ''' </summary>
    Protected objGuiaPagamento As New dbGuiaPagamento
    ''' <summary>
    ''' Only ever set to "" here; an unset String is Nothing, and VB treats Nothing = "" as True, so
    ''' the guard in Button3_Click passes both before and after a clear.
    ''' </summary>
    Dim WGeraDam As String

    ''' <summary>
    ''' Each key is sent to ValidaTextBox.SoNumeros as a character code; a return of 0 cancels the
    ''' keystroke. The other KeyPress handlers wired with Handles follow the same pattern.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty string from BuscaContribuinte means the code exists, and the combo is moved to it.
    ''' Any non-empty return is reported as not registered, and the field is cleared and refocused.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        Dim WContribuinte As String
        If TxtContribuinte.Text <> "" Then
            WContribuinte = objGuiaPagamento.BuscaContribuinte(CInt(TxtContribuinte.Text))
            If WContribuinte = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Emptying the code pushes -1 into the combo's SelectedValue, so the name list does not
        ' keep showing the previous taxpayer.
        If TxtContribuinte.Text = "" Then CmbContribuinte.SelectedValue = -1

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        ' This writes back into TxtContribuinte, which can raise TxtContribuinte_TextChanged, so
        ' the code box and the combo keep each other in step. Failures, such as a SelectedValue
        ' that cannot be assigned as text, are ignored.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmGuiaPagamento_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The taxpayer and system lists are filled before Limpar resets the screen, and focus then
        ' starts on the update-to date.
        objGuiaPagamento.AlimentaContribuinte()
        objGuiaPagamento.AlimentaSistema()
        objGuiaPagamento.Limpar()
        TxtVencimento.Focus()

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        PictureCarregando.Visible = True
        ' Refresh repaints the loading image right away. ConsultaDivida runs on the UI thread, so
        ' no normal repaint happens until it returns.
        PictureCarregando.Refresh()
        objGuiaPagamento.ConsultaDivida( _
            TxtContribuinte.Text, _
            CmbSistema.SelectedValue, _
            TxtCadastro.Text, _
            TxtAno.Text, _
            TxtMes.Text, _
            TxtParcela.Text, _
            TxtCodDivida.Text, _
            TxtCodSubDivida.Text, _
            TxtVencimento.Value, _
            ChCorrecao.Checked, _
            ChMulta.Checked, _
            ChJuros.Checked)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        ' After a query the filter panel is locked; only Button2_Click enables it again.
        Frame.Enabled = False

    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        ' CmbSistema is a DropDownList and cannot be cleared by typing, so Delete removes the
        ' system filter.
        If e.KeyCode = Keys.Delete Then CmbSistema.SelectedIndex = -1
    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' Totals are rebuilt from the grid on every cell change, including ticks in the
            ' selection column; any exception is ignored.
            objGuiaPagamento.SomarValorGrid()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        ' Committing at once makes a checkbox click raise CellValueChanged right away, instead of
        ' waiting for the cell to lose focus, so the totals follow each tick.
        If GridItens.IsCurrentCellDirty() Then GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' The filters are unlocked and WGeraDam is reset before Limpar, so the next query and
        ' issue start fresh.
        Frame.Enabled = True
        WGeraDam = ""
        objGuiaPagamento.Limpar()
        TxtVencimento.Focus()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim Resp As String
        Dim Cont As Integer = 0
        If WGeraDam = "" Then

            ' The test is a literal text match: a corrected total shown as "0,00" stops the issue,
            ' and any other text lets it go on.
            If TxtValorCorrigido.Text = "0,00" Then
                MsgBox("Nenhum Item encontrado para geração!")
                Exit Sub
            Else
                MsgBox("Valor impresso no boleto de pagamento não contem correção, juros e multa!")
                ' DeletaDados runs with CadSis.WkCodUsuario before the confirmation, so answering
                ' No does not skip it.
                objGuiaPagamento.DeletaDados(CadSis.WkCodUsuario)
                If MsgBox("Confirma Emissão de Guia(s)?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' GerarGuias returns "Erro" on failure. Any other value is used as the
                    ' sequence number that FrmEmissaoBoleto receives in TxtSeqSistema.
                    Resp = objGuiaPagamento.GerarGuias(CmbContribuinte.SelectedValue)
                    If Resp <> "Erro" Then
                        ' The slip form's default instance gets this taxpayer, system "0", the
                        ' returned sequence, blank debt filters and type PAGAMENTO, then opens
                        ' modally.
                        FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
                        FrmEmissaoBoleto.TxtSistema.Text = "0"
                        FrmEmissaoBoleto.TxtSeqSistema.Text = Resp
                        FrmEmissaoBoleto.TxtAno.Text = ""
                        FrmEmissaoBoleto.TxtMes.Text = ""
                        FrmEmissaoBoleto.TxtParcela.Text = ""
                        FrmEmissaoBoleto.TxtCdDivida.Text = ""
                        FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
                        FrmEmissaoBoleto.TxtDescricao_Debito.Text = ""
                        FrmEmissaoBoleto.TxtTipo.Text = "PAGAMENTO"
                        FrmEmissaoBoleto.ShowDialog()
                    Else
                        MsgBox("Problemas na geração!")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCadastro.LostFocus
        Dim WC As Integer
        ' The owner is looked up from system plus cadastro only when no taxpayer code was typed. A
        ' result of 0 means none was found and leaves the fields alone.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            WC = objGuiaPagamento.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If WC <> 0 Then
                TxtContribuinte.Text = WC
                CmbContribuinte.SelectedValue = WC
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' VB turns the text into a number to compare it: "13" is cleared with a message, and
            ' "0" or "00" fails the < 1 test. Empty text cannot be converted, and the Catch leaves
            ' the blank field as it is.
            If TxtMes.Text < 1 Or TxtMes.Text > 12 Or TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.TextChanged

        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ch_sel_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ch_sel.CheckedChanged

    End Sub

    Private Sub ch_sel_Click(sender As Object, e As System.EventArgs) Handles ch_sel.Click
        ' Click, unlike CheckedChanged, is not raised when code sets Checked, so only the user's
        ' own click marks or unmarks every row through MarcarTodos.
        objGuiaPagamento.MarcarTodos(ch_sel.Checked)
    End Sub
End Class
