' Handles the invoice-maintenance form's events for editing an electronic service invoice (NFS).
' Currency text boxes are reformatted on each change, and a chain of TextChanged handlers keeps
' the amount to collect equal to the ISSQN value minus the retained value. Service and billing
' rows are edited through their grids: a cell click copies a row into the entry fields, and the
' add button swaps that row out, re-adds it and writes the whole grid through
' objNotaEletronica_ManutencaoNFS. Load fills the combos and then loads the invoice keyed by the
' current row of FrmNotaEletronica_Movimentacao; Alterar, Cancela and Salvar move the toolbar
' between its start and edit states.
Partial Public Class FrmNotaEletronica_ManutencaoNFS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the amount to collect only when both the ISSQN and retained boxes have text, so a
    ''' blank box leaves the previous result in place. CDec parses with the current culture, and a
    ''' non-numeric text throws out of this handler. For example, 150 minus 22.50 writes 127.50 into
    ''' txtValor_Recolher. That write raises txtValor_Recolher_TextChanged, which repeats the same
    ''' subtraction.
    ''' </summary>
    Private Sub txtValor_ISSQN_TextChanged(sender As Object, e As EventArgs) Handles txtValor_ISSQN.TextChanged
        Utils.TextBoxMoeda(txtValor_ISSQN)

        If txtValor_ISSQN.Text <> "" And txtValor_Retido.Text <> "" Then
            Dim ValorIssqn As Decimal = CDec(txtValor_ISSQN.Text)
            Dim ValorRetido As Decimal = CDec(txtValor_Retido.Text)
            Dim Resultado As Decimal = Decimal.Zero

            Resultado = Decimal.Subtract(ValorIssqn, ValorRetido)
            txtValor_Recolher.Text = Resultado
            ' Only this handler mirrors the edited ISSQN into the totals box txtValorISSQN; a
            ' change to the retained value does not touch it.
            Me.txtValorISSQN.Text = Me.txtValor_ISSQN.Text
        End If


    End Sub

    ''' <summary>
    ''' Same subtraction as the ISSQN handler. This is also the end point when txtVlrISSQN or
    ''' cbRetencaoFonte write into txtValor_Retido, so those changes flow through to the amount to
    ''' collect.
    ''' </summary>
    Private Sub txtValor_Retido_TextChanged(sender As Object, e As EventArgs) Handles txtValor_Retido.TextChanged
        Utils.TextBoxMoeda(txtValor_Retido)

        If txtValor_ISSQN.Text <> "" And txtValor_Retido.Text <> "" Then
            Dim ValorIssqn As Decimal = CDec(txtValor_ISSQN.Text)
            Dim ValorRetido As Decimal = CDec(txtValor_Retido.Text)
            Dim Resultado As Decimal = Decimal.Zero

            Resultado = Decimal.Subtract(ValorIssqn, ValorRetido)
            txtValor_Recolher.Text = Resultado
        End If

    End Sub

    ''' <summary>
    ''' Ignores whatever was typed and overwrites the box with ISSQN minus retained whenever both
    ''' inputs are present. The field therefore only keeps a typed value while one of the two inputs
    ''' is blank.
    ''' </summary>
    Private Sub txtValor_Recolher_TextChanged(sender As Object, e As EventArgs) Handles txtValor_Recolher.TextChanged
        Utils.TextBoxMoeda(txtValor_Recolher)
        If txtValor_ISSQN.Text <> "" And txtValor_Retido.Text <> "" Then
            Dim ValorIssqn As Decimal = CDec(txtValor_ISSQN.Text)
            Dim ValorRetido As Decimal = CDec(txtValor_Retido.Text)
            Dim Resultado As Decimal = Decimal.Zero

            Resultado = Decimal.Subtract(ValorIssqn, ValorRetido)
            ' This assignment raises this same handler again. It stops once the text no longer
            ' changes, because TextChanged only fires when the text differs.
            txtValor_Recolher.Text = Resultado
        End If

    End Sub

    Private Sub txtAliquota_TextChanged(sender As Object, e As EventArgs) Handles txtAliquota.TextChanged
        Utils.TextBoxMoeda(txtAliquota)

    End Sub

    ''' <summary>
    ''' When retention at source is checked, the service's ISSQN value becomes the retained value.
    ''' That in turn triggers the recalculation of the amount to collect.
    ''' </summary>
    Private Sub txtVlrISSQN_TextChanged(sender As Object, e As EventArgs) Handles txtVlrISSQN.TextChanged
        Utils.TextBoxMoeda(txtVlrISSQN)
        If cbRetencaoFonte.Checked Then
            Me.txtValor_Retido.Text = Me.txtVlrISSQN.Text
        End If

    End Sub

    Private Sub txtValorServico_TextChanged(sender As Object, e As EventArgs) Handles txtValorServico.TextChanged
        Utils.TextBoxMoeda(txtValorServico)

    End Sub

    Private Sub txtValor_TextChanged(sender As Object, e As EventArgs) Handles txtValor.TextChanged
        Utils.TextBoxMoeda(txtValor)

    End Sub

    ''' <summary>
    ''' Every KeyPress handler in this class uses the same filter. ValidaTextBox.SoNumeros returns 0
    ''' for a key it rejects, and setting e.Handled drops that character before it reaches the box.
    ''' </summary>
    Private Sub txtValorDescIncodicional_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorDescIncodicional.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtValorOutrasRetencoes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorOutrasRetencoes.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtValor_BaseCalculo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor_BaseCalculo.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtValor_ISSQN_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor_ISSQN.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtValor_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor_Retido.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub


    Private Sub txtValor_Recolher_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor_Recolher.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtAliquota_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAliquota.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtVlrISSQN_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVlrISSQN.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtValorServico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorServico.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub FrmNotaEletronica_ManutencaoNFS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '--CARREGA O COMBO DE UF---------------------------------------------------------------
        objNotaEletronica_ManutencaoNFS.AlimentaUF()

        '--CARREGA O COMBO DE UF DO SERVIÇO----------------------------------------------------
        objNotaEletronica_ManutencaoNFS.AlimentaUFServico()

        '--CARREGA O COMBO DE ATIVIDADE--------------------------------------------------------
        objNotaEletronica_ManutencaoNFS.AlimentaAtividade()

        '--ENVIA OS BOTÕES DA BARRA DE NAVEGAÇÃO E OS OBJETOS DA PAGINA------------------------
        CadSis.BotaoInicio(ToolBotoes, Me.Frame)
        ' The invoice key is the first cell of the current row in FrmNotaEletronica_Movimentacao's
        ' grid, converted with CDbl. That form must already have a current row, or CurrentRow is
        ' Nothing and the load fails. The combos are filled before this call.
        objNotaEletronica_ManutencaoNFS.carrega_nota(CDbl(FrmNotaEletronica_Movimentacao.DataGridView1.CurrentRow.Cells(0).Value))


    End Sub


    ''' <summary>
    ''' Reloads the city combo for the selected UF. Every exception is swallowed, including the ones
    ''' raised while the Delete key clears the UF to index -1, so the form keeps working.
    ''' </summary>
    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            objNotaEletronica_ManutencaoNFS.AlimentaCidade(CInt(CmbUf.SelectedValue))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Service-location counterpart of CmbUf_SelectedIndexChanged, with the same silent handling of
    ''' errors.
    ''' </summary>
    Private Sub cmbUFServico_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUFServico.SelectedIndexChanged
        Try
            objNotaEletronica_ManutencaoNFS.AlimentaCidadeServico(CInt(cmbUFServico.SelectedValue))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Locks the tax and net-total boxes so they stay display-only while the rest of the form is in
    ''' edit mode.
    ''' </summary>
    Public Sub TxtEnableFalse()
        txtValorPIS.ReadOnly = True
        txtValorCOFINS.ReadOnly = True
        txtValorCSLL.ReadOnly = True
        txtValorINSS.ReadOnly = True
        txtValorIRFF.ReadOnly = True
        txtValorISSQN.ReadOnly = True
        txtValorLiquidoNotaFiscal.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Status "A" marks the form as altering, and the toolbar switches to edit mode. The computed
    ''' totals are then locked again, because BotaoNovoAlterar runs before TxtEnableFalse and that
    ''' order decides the final read-only state.
    ''' </summary>
    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        Status = "A"

        CadSis.BotaoNovoAlterar(ToolBotoes, Me.Frame)
        TxtEnableFalse()
    End Sub

    Private Sub BtCancela_Click_1(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        CadSis.BotaoInicio(ToolBotoes, Me.Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        ' Every numeric box is passed through CDec, so an empty or non-numeric box throws and
        ' nothing is saved; there is no Try here. The emission date is converted to its string
        ' form and parsed back with the current culture. One argument is sent as an empty string.
        objNotaEletronica_ManutencaoNFS.AtualizaNota(txtNumeroControle.Text, Convert.ToDateTime(dtDataEmissao.Value.ToString), txtRazaoSocial.Text, txtCPFCNPJ.Text, txtInscMun.Text, txtEndereco.Text, CmbCidade.Text, txtInscEst.Text, txtBairro.Text, txtCEP.Text, txtTelefone.Text, txtObsCompl.Text, CDec(txtBaseCalculoPIS.Text), CDec(txtBaseCalculoCOFINS.Text), CDec(txtBaseCalculoCSLL.Text), CDec(txtBaseCalculoINSS.Text), CDec(txtBaseCalculoIRFF.Text), CDec(txtAliquotaPIS.Text), CDec(txtAliquotaCOFINS.Text), CDec(txtAliquotaCSLL.Text), CDec(txtAliquotaINSS.Text), CDec(txtAliquotaIRFF.Text), CDec(txtValorDescIncodicional.Text), CDec(txtValorOutrasRetencoes.Text), "", CDec(txtValor_Retido.Text), CDec(txtValorLiquidoNotaFiscal.Text), CDec(txtValorPIS.Text), CDec(txtValorCOFINS.Text), CDec(txtValorCSLL.Text), CDec(txtValorINSS.Text), CDec(txtValorIRFF.Text))
        ' Re-runs the search on the movimentação form so its grid shows the saved values, then
        ' returns this form's toolbar to its start state.
        FrmNotaEletronica_Movimentacao.BtConsulta.PerformClick()
        CadSis.BotaoInicio(ToolBotoes, Me.Frame)
    End Sub

    ''' <summary>
    ''' Checks the required fields in order and stops at the first blank one, focusing it. The
    ''' activity check tests SelectedIndex rather than text, so typed text that matches no item
    ''' counts as blank.
    ''' </summary>
    Private Sub btnAddServico_Click(sender As Object, e As EventArgs) Handles btnAddServico.Click
        Try

            If txtDescServico.Text = "" Then
                MsgBox("Campo obrigatório descrição do serviço em branco")
                txtDescServico.Focus()
                Exit Sub
            End If


            If txtValorServico.Text = "" Then
                MsgBox("Campo obrigatório valor do serviço em branco")
                txtValorServico.Focus()
                Exit Sub
            End If

            If cmbAtividade.SelectedIndex = -1 Then
                MsgBox("Campo obrigatório atividade em branco")
                cmbAtividade.Focus()
                Exit Sub
            End If


            If txtAliquota.Text = "" Then
                MsgBox("Campo obrigatório alíquota em branco")
                txtAliquota.Focus()
                Exit Sub
            End If

            If txtVlrISSQN.Text = "" Then
                MsgBox("Campo obrigatório valor issqn em branco")
                txtVlrISSQN.Focus()
                Exit Sub
            End If


            ' A non-empty txtIDServico means the fields were loaded from a grid row by
            ' dtGridServico_CellClick. That row is removed here so AdicionarGridServico re-adds it
            ' with the edited values instead of duplicating it. The row removed is the selected
            ' row, not one looked up by ID.
            If txtIDServico.Text <> "" Then
                Dim selectedRowIndex As Integer = dtGridServico.Rows.GetFirstRow(DataGridViewElementStates.Selected)
                dtGridServico.Rows.RemoveAt(selectedRowIndex)
            End If

            ' Retention is stored as "Sim" or "Não", the text dtGridServico_CellClick compares
            ' against. The location is stored as "city - UF".
            objNotaEletronica_ManutencaoNFS.AdicionarGridServico(dtGridServico, txtDescServico.Text, txtValorServico.Text, cmbAtividade.Text, txtAliquota.Text, txtVlrISSQN.Text, CStr(IIf(cbRetencaoFonte.Checked, "Sim", "Não")), cmbCidadeServico.Text & " - " & cmbUFServico.Text, txtIDServico.Text)

            ' The whole grid is written after every add. DeletarServico is called only if the grid
            ' is empty afterwards.
            If dtGridServico.RowCount > 0 Then
                objNotaEletronica_ManutencaoNFS.GravarServico(dtGridServico, txtNumeroControle.Text)

            Else

                objNotaEletronica_ManutencaoNFS.DeletarServico(txtNumeroControle.Text)
            End If
            ' Clearing the ID returns the entry fields to add mode, so the next add inserts a new
            ' row.
            txtIDServico.Text = ""
        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' A click on column 0 removes the selected row after confirmation. That change is only in the
    ''' grid until the next add writes it through GravarServico or DeletarServico. A click on any
    ''' other column loads the selected row into the entry fields.
    ''' </summary>
    Private Sub dtGridServico_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtGridServico.CellClick

        Try
            Dim selectedRowIndex As Integer = dtGridServico.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            'REMOVER SERVICO
            If e.ColumnIndex = 0 Then

                If selectedRowIndex > -1 Then
                    If MsgBox("Deseja remover este serviço?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        dtGridServico.Rows.RemoveAt(selectedRowIndex)
                    End If

                End If

            Else


                ' With no row selected, selectedRowIndex is -1 and this indexing throws; the Catch
                ' shows the message. Columns 1 to 6 and 8 map to the entry fields, and column 7 is
                ' not read.
                txtDescServico.Text = dtGridServico.Rows(selectedRowIndex).Cells(1).Value
                txtValorServico.Text = dtGridServico.Rows(selectedRowIndex).Cells(2).Value
                cmbAtividade.Text = dtGridServico.Rows(selectedRowIndex).Cells(3).Value
                txtAliquota.Text = dtGridServico.Rows(selectedRowIndex).Cells(4).Value
                ' The checkbox is set before the ISSQN value. The CheckedChanged handler first
                ' copies the old ISSQN or writes "0.00". Setting txtVlrISSQN on the next line then
                ' re-mirrors the row's own value while retention is "Sim".
                cbRetencaoFonte.Checked = CBool(IIf(dtGridServico.Rows(selectedRowIndex).Cells(6).Value = "Sim", True, False))
                txtVlrISSQN.Text = dtGridServico.Rows(selectedRowIndex).Cells(5).Value
                ' A non-empty ID puts btnAddServico into replace mode for this row.
                txtIDServico.Text = dtGridServico.Rows(selectedRowIndex).Cells(8).Value

            End If
        Catch ex As Exception

            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Same validate, replace and persist sequence as btnAddServico_Click, for billing rows.
    ''' GravarFatura writes the whole grid, and DeletarFatura runs only when the grid ends up empty.
    ''' </summary>
    Private Sub btnAddFatura_Click(sender As Object, e As EventArgs) Handles btnAddFatura.Click
        Try

            If txtFatura.Text = "" Then
                MsgBox("Campo obrigatório fatura do serviço em branco")
                txtFatura.Focus()
                Exit Sub
            End If


            If txtVencimento.Text = "" Then
                MsgBox("Campo obrigatório vencimento do serviço em branco")
                txtVencimento.Focus()
                Exit Sub
            End If


            If txtValor.Text = "" Then
                MsgBox("Campo obrigatório valor em branco")
                txtValor.Focus()
                Exit Sub
            End If

            ' The ID is set by dtGridFatura_CellClick. The selected row is removed so the edited
            ' copy replaces it.
            If txtIDFatura.Text <> "" Then
                Dim selectedRowIndex As Integer = dtGridFatura.Rows.GetFirstRow(DataGridViewElementStates.Selected)
                dtGridFatura.Rows.RemoveAt(selectedRowIndex)
            End If

            objNotaEletronica_ManutencaoNFS.AdicionarGridFatura(dtGridFatura, txtFatura.Text, txtVencimento.Text, txtValor.Text, txtIDFatura.Text)

            If dtGridFatura.RowCount > 0 Then
                objNotaEletronica_ManutencaoNFS.GravarFatura(dtGridFatura, txtNumeroControle.Text)

            Else
                objNotaEletronica_ManutencaoNFS.DeletarFatura(txtNumeroControle.Text)
            End If
            txtIDFatura.Text = ""
        Catch ex As Exception

            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Column 0 removes the selected billing row after confirmation, without touching the database.
    ''' Other columns copy billing number, due date, value and ID from columns 1 to 4 into the entry
    ''' fields.
    ''' </summary>
    Private Sub dtGridFatura_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtGridFatura.CellClick
        Try
            Dim selectedRowIndex As Integer = dtGridFatura.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If e.ColumnIndex = 0 Then

                If selectedRowIndex > -1 Then
                    If MsgBox("Deseja remover esta fatura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        dtGridFatura.Rows.RemoveAt(selectedRowIndex)
                    End If

                End If

            Else


                ' With no selected row the index is -1, and the resulting exception is reported by
                ' the Catch.
                txtFatura.Text = dtGridFatura.Rows(selectedRowIndex).Cells(1).Value
                txtVencimento.Text = dtGridFatura.Rows(selectedRowIndex).Cells(2).Value
                txtValor.Text = dtGridFatura.Rows(selectedRowIndex).Cells(3).Value
                txtIDFatura.Text = dtGridFatura.Rows(selectedRowIndex).Cells(4).Value

            End If
        Catch ex As Exception

            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtFatura_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFatura.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        tecla = ValidaTextBox.SoNumeros(tecla)
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Checking the box copies the service's ISSQN value into the retained value. Unchecking it
    ''' writes "0.00", so the amount to collect becomes the full ISSQN value through
    ''' txtValor_Retido_TextChanged.
    ''' </summary>
    Private Sub cbRetencaoFonte_CheckedChanged(sender As Object, e As EventArgs) Handles cbRetencaoFonte.CheckedChanged
        If cbRetencaoFonte.Checked Then
            Me.txtValor_Retido.Text = Me.txtVlrISSQN.Text
        Else
            Me.txtValor_Retido.Text = "0.00"
        End If
    End Sub

    ''' <summary>
    ''' Delete clears both UF and city. The UF comes first, so its SelectedIndexChanged handler runs
    ''' before the city is cleared, with any error swallowed.
    ''' </summary>
    Private Sub CmbCidade_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCidade.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbUf.SelectedIndex = -1
            CmbCidade.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbUf_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbUf.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbUf.SelectedIndex = -1
            CmbCidade.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete on either service-location combo clears both UF and city in the same order as the
    ''' address combos.
    ''' </summary>
    Private Sub cmbCidadeServico_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbCidadeServico.KeyUp
        If e.KeyCode = Keys.Delete Then
            cmbUFServico.SelectedIndex = -1
            cmbCidadeServico.SelectedIndex = -1
        End If
    End Sub

    Private Sub cmbUFServico_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbUFServico.KeyUp
        If e.KeyCode = Keys.Delete Then
            cmbUFServico.SelectedIndex = -1
            cmbCidadeServico.SelectedIndex = -1
        End If
    End Sub
End Class
