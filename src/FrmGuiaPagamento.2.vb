' Windows Forms screen that gathers a taxpayer and debt filters, loads matching debts into a grid
' and issues payment guides that then open in the boleto form. All data work goes through the
' single objGuiaPagamento instance: Load fills the combo lists and clears the screen, Button1 runs
' the debt query and locks the filter Frame, Button2 unlocks and clears it, and Button3 generates
' guides from the grid's total. The contribuinte text box and combo copy their values into each
' other, and the numeric text boxes filter keystrokes through ValidaTextBox.SoNumeros.
Imports MySql.Data.MySqlClient
Public Class FrmGuiaPagamento

    ''' <summary>
    ''' Shared by every handler, so the lists, grid and totals it fills persist until Limpar is
    ''' called again.
    ''' </summary>
    Protected objGuiaPagamento As New dbGuiaPagamento
    ''' <summary>
    ''' Button3 only proceeds while this compares equal to "", which holds both before any
    ''' assignment and after Button2 resets it.
    ''' </summary>
    Dim WGeraDam As String


    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' The character code goes to SoNumeros, and a result of 0 sets Handled so the keystroke
        ' never reaches the box.
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True

    End Sub
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim Wlinha As String
            ' An empty result counts as found and positions the combo on the typed code; any other
            ' text shows the not-registered message, clears the box and returns focus to it.
            Wlinha = objGuiaPagamento.BuscaContribuinte(CInt(TxtContribuinte.Text))
            If Wlinha = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text

            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub
    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Emptying the code also clears the combo selection, keeping the two controls in step.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Conversion errors from the combo's SelectedValue are ignored, leaving the text box
            ' unchanged.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause; keystrokes in TxtMes are filtered by TxtMes_KeyPress_1.
    ''' </summary>
    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub FrmGuiaPagamento_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Both lists are filled before Limpar runs, so the cleared screen starts with populated
        ' combos.
        objGuiaPagamento.AlimentaContribuinte()
        objGuiaPagamento.AlimentaSistema()
        objGuiaPagamento.Limpar()
        TxtVencimento.Focus()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PictureCarregando.Visible = True
        ' The query below runs on the UI thread, so Refresh paints the loading image before the
        ' call blocks.
        PictureCarregando.Refresh()
        ' With no system selected, CStr turns the empty SelectedValue into "".
        objGuiaPagamento.ConsultaDivida(TxtContribuinte.Text, CStr(CmbSistema.SelectedValue), TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        ' The filters stay locked after a query until Button2 re-enables them.
        Frame.Enabled = False
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the system choice, which the query then receives as "".
            CmbSistema.SelectedIndex = -1
        End If
    End Sub


    Private Sub GridItens_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' Totals are recalculated on every committed cell change; errors from the sum are
            ' ignored.
            objGuiaPagamento.SomarValorGrid()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            ' Committing at once makes a checkbox toggle raise CellValueChanged immediately
            ' instead of when the cell loses focus.
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Frame.Enabled = True
        WGeraDam = ""
        objGuiaPagamento.Limpar()
        TxtVencimento.Focus()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim retorno As String, vloop As Integer = 0
        If WGeraDam = "" Then

            ' Compares the formatted total text, so "0,00" stops generation, while any other text,
            ' including an empty box, continues.
            If TxtValorCorrigido.Text = "0,00" Then
                MsgBox("Nenhum Item encontrado para geração!")
                Exit Sub
            Else
                MsgBox("Valor impresso no boleto de pagamento não contem correção, juros e multa!")
                ' The user's earlier data is deleted before the confirmation, so it is removed
                ' even when the user answers No.
                objGuiaPagamento.DeletaDados(CadSis.WkCodUsuario)
                If MsgBox("Confirma Emissão de Guia(s)?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    retorno = objGuiaPagamento.GerarGuias(CStr(CmbContribuinte.SelectedValue))
                    ' "Erro" is the failure marker; any other return value is passed to the boleto
                    ' form as its sequence number with system "0".
                    If retorno <> "Erro" Then
                        ' Fills the boleto form's default instance, blanking its per-debt filters
                        ' and setting type PAGAMENTO, then shows it modally.
                        FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
                        FrmEmissaoBoleto.TxtSistema.Text = "0"
                        FrmEmissaoBoleto.TxtSeqSistema.Text = retorno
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

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        ' A lookup by registration runs only when a system and registration are given and no
        ' taxpayer code is typed yet.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            Dim Contribuinte As Integer
            Contribuinte = objGuiaPagamento.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text))
            ' A return of 0 means no match and leaves both controls untouched.
            If Contribuinte <> 0 Then
                TxtContribuinte.Text = Contribuinte
                CmbContribuinte.SelectedValue = Contribuinte
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus
        Try
            ' The text is converted to a number for the comparison: "13" clears the box with the
            ' message, "07" is kept as 7, and empty or non-numeric text raises an exception that
            ' the Catch ignores.
            If TxtMes.Text < 1 Or TxtMes.Text > 12 Or TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", vbInformation)
            End If
        Catch
        End Try
    End Sub

    Private Sub GridItens_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ch_sel_CheckedChanged(sender As Object, e As EventArgs) Handles ch_sel.CheckedChanged

    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        ' Click fires on user clicks, so setting Checked in code does not pass the box's new state
        ' to MarcarTodos.
        objGuiaPagamento.MarcarTodos(ch_sel.Checked)
    End Sub
End Class
