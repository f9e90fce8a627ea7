' Drives a Windows Forms screen for entering, altering, deleting and browsing debit/credit entries
' per contribuinte, handing all data work to the dbInclusaoDebitoCredito object in
' objInclusaoDebitoCredito. The Status field decides whether Save inserts with Gravar or updates
' with Atualizar. Each change of mode is followed by a BotaoInicio, BotaoNovoAlterar or
' BotaoPesquisa call on ToolBotoes and Frame. The contribuinte code box and combo keep each other
' in step through their change events. Alter and delete are gated by VerificaRegistroFinalizado,
' and the input boxes filter keystrokes, mask dates and format money as the user types.
Imports System.Windows.Forms


Public Class FrmInclusaoDebitoCredito
    ''' <summary>
    ''' The single data-access object for the form; every load, save, delete, navigation step and
    ''' grid fill in this class goes through it.
    ''' </summary>
    Protected objInclusaoDebitoCredito As New dbInclusaoDebitoCredito
    Protected objUtils As New Utils
    Protected WebConfig As New dbWebConfigs
    ''' <summary>
    ''' Edit mode: "N" after New, "A" after a permitted Alter, "" at start and after Cancel.
    ''' BtSalvar calls Atualizar only for "A" and Gravar for any other value. A successful save does
    ''' not reset it, so it keeps its value until New, Alter or Cancel change it.
    ''' </summary>
    Dim Status As String = ""

    ''' <summary>
    ''' Sets today's date in the current culture's short format and loads the contribuinte and
    ''' system lists through the data object. It then resets the fields with Limpar and puts the
    ''' toolbar in its start state.
    ''' </summary>
    Private Sub FrmInclusaoDebitoCredito_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtDataOperacao.Text = Date.Now.ToShortDateString
        objInclusaoDebitoCredito.AlimentaContribuinte()
        objInclusaoDebitoCredito.AlimentaSistema()
        objInclusaoDebitoCredito.Limpar()
        BotaoInicio(ToolBotoes, Frame)

    End Sub

    ''' <summary>
    ''' Enter on an empty code opens the contribuinte search dialog. Its DialogResult is never
    ''' consulted, only codContrib: Nothing or empty keeps focus here, and anything else becomes the
    ''' code and moves focus to the system combo. Enter on a filled code just moves on, and other
    ''' keys are left alone.
    ''' </summary>
    Private Sub TxtContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContribuinte.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Enter
                If txtContribuinte.Text = "" Then
                    Dim fPesqContrib As FrmPesquisaContribuinte = New FrmPesquisaContribuinte
                    Dim fResult As DialogResult = fPesqContrib.ShowDialog
                    Select Case fPesqContrib.codContrib
                        Case Nothing, ""
                            txtContribuinte.Focus()
                        Case Else
                            txtContribuinte.Text = fPesqContrib.codContrib
                            cmbSistema.Focus()
                    End Select
                Else
                    cmbSistema.Focus()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' On leaving the box, an empty string from BuscaContribuinte is treated as a match and that
    ''' code is selected in the combo. Any non-empty return shows the not-registered message, clears
    ''' the box and pulls focus back. CInt relies on the KeyPress filter keeping the text to digits.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles txtContribuinte.LostFocus
        If txtContribuinte.Text <> "" Then
            Dim nome As String = objInclusaoDebitoCredito.BuscaContribuinte(txtContribuinte.Text)

            If nome = "" Then
                cmbContribuinte.SelectedValue = CInt(txtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                txtContribuinte.Text = ""
                txtContribuinte.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps the combo in step on every edit. Empty text deselects through SelectedValue -1.
    ''' Otherwise the same BuscaContribuinte rule as LostFocus selects the code or clears the
    ''' selection. The combo's change events write the value back here, and assigning a Text equal
    ''' to the current one raises no TextChanged, which ends the round trip.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles txtContribuinte.TextChanged
        If txtContribuinte.Text = "" Then
            cmbContribuinte.SelectedValue = -1
        Else
            Dim nome = objInclusaoDebitoCredito.BuscaContribuinte(txtContribuinte.Text)
            If nome = "" Then
                cmbContribuinte.SelectedValue = CInt(txtContribuinte.Text)
            Else
                cmbContribuinte.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete in the combo clears both the selection and the code box, so the two stay consistent.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            cmbContribuinte.SelectedIndex = -1
            txtContribuinte.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Writes the selected value back into the code box. Any exception from turning SelectedValue
    ''' into text is swallowed, leaving the box as it was.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbContribuinte.SelectedIndexChanged
        Try
            txtContribuinte.Text = cmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Repeats the same write-back whenever the combo's displayed text changes, with the same
    ''' silent handling of conversion failures.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles cmbContribuinte.TextChanged
        Try
            txtContribuinte.Text = cmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Starts an insert: Status "N" makes Save call Gravar, the fields are reset and the toolbar is
    ''' switched to edit mode.
    ''' </summary>
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objInclusaoDebitoCredito.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Alteration needs a loaded id and a zero from VerificaRegistroFinalizado. Any non-zero
    ''' result, negative ones included, is reported as the credit already being used, and the mode
    ''' does not change.
    ''' </summary>
    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If (txtID.Text = "") Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        Else
            Dim resultadoUltimo As Integer = objInclusaoDebitoCredito.VerificaRegistroFinalizado(txtID.Text)
            If resultadoUltimo = 0 Then
                Status = "A"
                BotaoNovoAlterar(ToolBotoes, Frame)
            Else
                MsgBox("Crédito já utilizado, impossível realizar alteração!")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the required fields in screen order, stops at the first blank one and focuses it.
    ''' Nosso número, payment date, credit date and paid value are not checked and may be saved
    ''' empty. The type is sent as the first character of the combo text, so a text such as "X -
    ''' abc" sends "X".
    ''' </summary>
    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        ' Any exception in validation or persistence is reported with a message, and BotaoInicio
        ' is not reached.
        Try

            If cmbTipo.SelectedIndex = -1 Then
                MsgBox("Campo obrigatório tipo em branco!")
                cmbTipo.Focus()
                Exit Sub
            End If


            If txtContribuinte.Text = "" Then
                MsgBox("Campo obrigatório contribuinte em branco!")
                txtContribuinte.Focus()
                Exit Sub
            End If


            If cmbSistema.SelectedIndex = -1 Then
                MsgBox("Campo obrigatório sistema em branco!")
                cmbSistema.Focus()
                Exit Sub
            End If


            If (txtCadastro.Text = "") Then
                MsgBox("Campo obrigatório cadastro em branco!")
                txtCadastro.Focus()
                Exit Sub
            End If

            If (txtAno.Text = "") Then
                MsgBox("Campo obrigatório ano em branco!")
                txtAno.Focus()
                Exit Sub
            End If


            If (txtMes.Text = "") Then
                MsgBox("Campo obrigatório mês em branco!")
                txtMes.Focus()
                Exit Sub
            End If


            If (txtParcela.Text = "") Then
                MsgBox("Campo obrigatório parcela em branco!")
                txtParcela.Focus()
                Exit Sub
            End If


            If (txtCodDivida.Text = "") Then
                MsgBox("Campo obrigatório código divida em branco!")
                txtCodDivida.Focus()
                Exit Sub
            End If


            If (txtCodSubDivida.Text = "") Then
                MsgBox("Campo obrigatório código subdivida em branco!")
                txtCodSubDivida.Focus()
                Exit Sub
            End If


            If (txtVencimento.Text = "") Then
                MsgBox("Campo obrigatório vencimento em branco!")
                txtVencimento.Focus()
                Exit Sub
            End If

            If (txtValor.Text = "") Then
                MsgBox("Campo obrigatório valor em branco!")
                txtValor.Focus()
                Exit Sub
            End If


            If (txtValorCredito.Text = "") Then
                MsgBox("Campo obrigatório valor crédito em branco!")
                txtValorCredito.Focus()
                Exit Sub
            End If


            If (txtObservacao.Text = "") Then
                MsgBox("Campo obrigatório observação em branco!")
                txtObservacao.Focus()
                Exit Sub
            End If


            ' Atualizar and Gravar both report success as a value greater than zero; zero or less
            ' takes the failure branch.
            Dim resultado As Integer = 0

            If Status = "A" Then
                resultado = objInclusaoDebitoCredito.Atualizar(txtID.Text, Mid(cmbTipo.Text, 1, 1), txtContribuinte.Text, cmbSistema.SelectedValue,
                txtCadastro.Text, txtAno.Text, txtMes.Text, txtParcela.Text, txtCodDivida.Text,
                txtCodSubDivida.Text, txtNossoNumero.Text, txtVencimento.Text, txtPagamento.Text,
                txtDtCredito.Text, txtValor.Text, txtValorPago.Text, txtValorCredito.Text, txtObservacao.Text)
            Else
                resultado = objInclusaoDebitoCredito.Gravar(Mid(cmbTipo.Text, 1, 1), txtContribuinte.Text, cmbSistema.SelectedValue,
                txtCadastro.Text, txtAno.Text, txtMes.Text, txtParcela.Text, txtCodDivida.Text,
                txtCodSubDivida.Text, txtNossoNumero.Text, txtVencimento.Text, txtPagamento.Text,
                txtDtCredito.Text, txtValor.Text, txtValorPago.Text, txtValorCredito.Text, txtObservacao.Text)
            End If

            If resultado > 0 Then
                If Status = "A" Then
                    MsgBox("Registro atualizado com sucesso!")
                Else
                    MsgBox("Registro salvo com sucesso!")
                End If
                ' Runs after an insert only, so an update keeps the edited record's id in txtID.
                If Status <> "A" Then
                    ' Reads the newest id back from the data object, so the record just inserted
                    ' can be altered, deleted or navigated from without reloading it.
                    txtID.Text = objInclusaoDebitoCredito.ObterUltimoID()
                End If
                BotaoInicio(ToolBotoes, Frame)
            Else
                If Status = "A" Then
                    MsgBox("Erro ao atualizar registro!")
                Else
                    MsgBox("Erro ao salvar registro!")
                End If
                ' Emptying the id means Alter, Delete, Previous and Next all need a record loaded
                ' again after a failed save.
                txtID.Clear()
            End If
        Catch ex As Exception
            ' The save error message is shown with the exception text appended; Status and the id
            ' box keep their values.
            MsgBox("Erro ao salvar registro!" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same gate as Alter but tells the check's results apart: 0 asks for confirmation, a
    ''' positive value means the credit was used, and -1 means the check itself failed. Any other
    ''' negative value shows no message.
    ''' </summary>
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If (txtID.Text = "") Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        Else
            Dim resultadoUltimo As Integer = objInclusaoDebitoCredito.VerificaRegistroFinalizado(txtID.Text)
            If resultadoUltimo = 0 Then
                If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim resultado As Integer = 0

                    resultado = objInclusaoDebitoCredito.Excluir(txtID.Text)

                    ' After a successful delete only the fields are reset; Status and the toolbar
                    ' mode stay as they were.
                    If resultado > 0 Then
                        MsgBox("Registro excluído com sucesso!")
                        objInclusaoDebitoCredito.Limpar()
                    Else
                        MsgBox("Erro ao excluir registro!")
                        Exit Sub
                    End If
                End If
            ElseIf resultadoUltimo > 0 Then
                MsgBox("Crédito já utilizado, impossível realizar exclusão!")
                Exit Sub
            ElseIf resultadoUltimo = -1 Then
                MsgBox("Erro ao verificar registro!")
                Exit Sub
            End If

        End If
    End Sub

    ''' <summary>
    ''' Abandons the current edit. Status goes back to "", which Save would treat as an insert, the
    ''' fields are reset and the toolbar returns to its start state.
    ''' </summary>
    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objInclusaoDebitoCredito.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Toggles the search panel. Opening shows a loading splash, places the panel at offset 3,3,
    ''' switches the toolbar and then fills the grid on the UI thread. The DoEvents calls before and
    ''' after the fill let the splash and panel paint. Closing only restores the toolbar and hides
    ''' the panel.
    ''' </summary>
    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Application.DoEvents()
            PainelConsulta.Top = 3
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            objInclusaoDebitoCredito.AlimentaGrid(GridConsulta, GridView1)
            Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A double-click loads a record only when the grid has rows. The focused row's id is what
    ''' Carregar reads.
    ''' </summary>
    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick
        If GridView1.RowCount > 0 Then
            Carregar()
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Loads the record whose id is in the focused row's "id" cell. Val and then CInt turn the cell
    ''' text into an integer, so "42" gives 42 and text with no leading digits gives 0. Any
    ''' exception is caught and shown as a query error.
    ''' </summary>
    Public Sub Carregar()
        Try


            objInclusaoDebitoCredito.Carregar(CInt(Val(GridView1.GetFocusedRowCellValue("id").ToString)))

        Catch a As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    ''' <summary>
    ''' Numeric keystroke filter, repeated for every numeric box. ValidaTextBox.SoNumeros gets the
    ''' character code, and a return of 0 rejects the key by marking it handled.
    ''' </summary>
    Private Sub txtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValor.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Reformats the box as currency through Utils.TextBoxMoeda after every text change.
    ''' </summary>
    Private Sub txtValor_TextChanged(sender As Object, e As EventArgs) Handles txtValor.TextChanged
        Utils.TextBoxMoeda(txtValor)
    End Sub

    Private Sub txtValorPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorPago.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtValorPago_TextChanged(sender As Object, e As EventArgs) Handles txtValorPago.TextChanged
        Utils.TextBoxMoeda(txtValorPago)
    End Sub

    Private Sub txtValorCredito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorCredito.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtValorCredito_TextChanged(sender As Object, e As EventArgs) Handles txtValorCredito.TextChanged
        Utils.TextBoxMoeda(txtValorCredito)
    End Sub


    ''' <summary>
    ''' Date mask: KeyPress runs before the typed character is inserted. When the text already has 2
    ''' or 5 characters and the key is accepted and is not backspace (code 8), a slash is appended
    ''' first and the caret moved to the end. Typing 1,5,0,3,2 gives "1", "15", "15/0", "15/03",
    ''' then "15/03/2".
    ''' </summary>
    Private Sub txtVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVencimento.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
        If (Len(txtVencimento.Text) = 2 Or Len(txtVencimento.Text) = 5) And retorno <> 8 And retorno <> 0 Then
            txtVencimento.Text = txtVencimento.Text + "/"
            txtVencimento.SelectionStart = Len(txtVencimento.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Text that IsDate cannot parse under the current culture is cleared and focus pulled back. An
    ''' empty box passes here and is only rejected later by the blank check on save.
    ''' </summary>
    Private Sub txtVencimento_LostFocus(sender As Object, e As EventArgs) Handles txtVencimento.LostFocus
        If txtVencimento.Text <> "" Then
            If Not IsDate(txtVencimento.Text) Then
                MsgBox("Data Inválida!")
                txtVencimento.Text = ""
                txtVencimento.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same slash mask as the due date, applied to the payment date.
    ''' </summary>
    Private Sub txtPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPagamento.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
        If (Len(txtPagamento.Text) = 2 Or Len(txtPagamento.Text) = 5) And retorno <> 8 And retorno <> 0 Then
            txtPagamento.Text = txtPagamento.Text + "/"
            txtPagamento.SelectionStart = Len(txtPagamento.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same IsDate check as the due date. This field is optional on save, so leaving it empty is
    ''' accepted.
    ''' </summary>
    Private Sub txtPagamento_LostFocus(sender As Object, e As EventArgs) Handles txtPagamento.LostFocus
        If txtPagamento.Text <> "" Then
            If Not IsDate(txtPagamento.Text) Then
                MsgBox("Data Inválida!")
                txtPagamento.Text = ""
                txtPagamento.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same slash mask, applied to the credit date.
    ''' </summary>
    Private Sub txtDtCredito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtCredito.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
        If (Len(txtDtCredito.Text) = 2 Or Len(txtDtCredito.Text) = 5) And retorno <> 8 And retorno <> 0 Then
            txtDtCredito.Text = txtDtCredito.Text + "/"
            txtDtCredito.SelectionStart = Len(txtDtCredito.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same IsDate check; the credit date is also optional on save.
    ''' </summary>
    Private Sub txtDtCredito_LostFocus(sender As Object, e As EventArgs) Handles txtDtCredito.LostFocus
        If txtDtCredito.Text <> "" Then
            If Not IsDate(txtDtCredito.Text) Then
                MsgBox("Data Inválida!")
                txtDtCredito.Text = ""
                txtDtCredito.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A date picked here overwrites the box with the culture's short date, which IsDate then
    ''' accepts on LostFocus.
    ''' </summary>
    Private Sub dtpVencimento_ValueChanged(sender As Object, e As EventArgs) Handles dtpVencimento.ValueChanged
        txtVencimento.Text = dtpVencimento.Value.ToShortDateString
    End Sub

    Private Sub dtpPagamento_ValueChanged(sender As Object, e As EventArgs) Handles dtpPagamento.ValueChanged
        txtPagamento.Text = dtpPagamento.Value.ToShortDateString
    End Sub

    Private Sub dtpDtCredito_ValueChanged(sender As Object, e As EventArgs) Handles dtpDtCredito.ValueChanged
        txtDtCredito.Text = dtpDtCredito.Value.ToShortDateString
    End Sub

    ''' <summary>
    ''' First and Last need no current record. Previous and Next move relative to the id in txtID
    ''' and do nothing when it is empty.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objInclusaoDebitoCredito.MovePrimeiro()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If txtID.Text <> "" Then
            objInclusaoDebitoCredito.MoveAnterior(txtID.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If txtID.Text <> "" Then
            objInclusaoDebitoCredito.MoveProximo(txtID.Text)
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objInclusaoDebitoCredito.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Contribuinte, cadastro, year, month, installment, debt, subdebt and nosso número boxes all
    ''' take digits only through this same filter.
    ''' </summary>
    Private Sub txtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContribuinte.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadastro.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAno.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMes.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParcela.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodDivida.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodSubDivida.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub


    Private Sub txtNossoNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNossoNumero.KeyPress
        Dim retorno As Short = Asc(e.KeyChar)
        retorno = ValidaTextBox.SoNumeros(retorno)
        If retorno = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Opens the report form through its VB default instance as an MDI child of MdiPrincipal.
    ''' Repeated clicks show and focus that same instance instead of creating new ones.
    ''' </summary>
    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        FrmRelInclusaoDebitoCredito.MdiParent = MdiPrincipal
        FrmRelInclusaoDebitoCredito.StartPosition = FormStartPosition.CenterScreen
        FrmRelInclusaoDebitoCredito.Show()
        FrmRelInclusaoDebitoCredito.Focus()
    End Sub


    ''' <summary>
    ''' Opens the contribuinte search dialog, as Enter on an empty code does, but also selects the
    ''' returned code in the combo directly. An empty result just returns focus to the code box.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim fPesqContrib As FrmPesquisaContribuinte = New FrmPesquisaContribuinte
        Dim fResult As DialogResult = fPesqContrib.ShowDialog
        Select Case fPesqContrib.codContrib
            Case Nothing, ""
                txtContribuinte.Focus()
            Case Else
                txtContribuinte.Text = fPesqContrib.codContrib
                cmbContribuinte.SelectedValue = CInt(fPesqContrib.codContrib)
        End Select
    End Sub

    Private Sub Frame_Paint(sender As Object, e As PaintEventArgs) Handles Frame.Paint

    End Sub

    Private Sub txtVencimento_TextChanged(sender As Object, e As EventArgs) Handles txtVencimento.TextChanged

    End Sub
End Class
