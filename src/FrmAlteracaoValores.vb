' Lets a user pick a system and a registration number, see the matching taxpayer's name, load a
' grid of per-account values for one year, month, installment, debt and sub-debt, edit the new
' values in column 3, and save them. All database work goes through the single dbAlteracaoValores
' instance held in objAlteracaoValores. The handlers form a chain: a query fills the grid, edits
' there re-run SomarValor at once, and Confirmar writes each row and then a total. A report button
' opens a separate MDI child form.
Imports MySql.Data.MySqlClient

Public Class FrmAlteracaoValores
    ''' <summary>
    ''' One helper instance is created with the form and shared by every handler below, so whatever
    ''' state it keeps lasts until the form closes.
    ''' </summary>
    Protected objAlteracaoValores As New dbAlteracaoValores

    Private Sub FrmAlteracaoValores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' AlimentaSistema runs first, then the same limpar the Limpar button calls, so the form
        ' opens in the state that button produces.
        objAlteracaoValores.AlimentaSistema()
        objAlteracaoValores.limpar()
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' Both the system and the registration must be filled; otherwise the name box is blanked.
        ' For example, with system value 2 and registration "1234", the lookup receives (2,
        ' 1234.0).
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            Dim vCodContr As Double = 0
            vCodContr = objAlteracaoValores.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text))
            ' A returned code of 0 is treated as "no taxpayer found" and clears the name instead
            ' of looking it up.
            If vCodContr <> 0 Then
                TxtNomeContribuinte.Text = objAlteracaoValores.BuscaNomeContribuinte(CInt(vCodContr))
            Else
                TxtNomeContribuinte.Text = ""
            End If
        Else
            TxtNomeContribuinte.Text = ""
        End If
    End Sub
    Private Sub CmbSistema_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        ' Pressing Delete drops the selection, which raises SelectedValueChanged below so the name
        ' box can be cleared.
        If e.KeyCode = Keys.Delete Then CmbSistema.SelectedIndex = -1
    End Sub
    Private Sub CmbSistema_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSistema.LostFocus
        ' Same lookup as TxtCadastro_LostFocus, so the name refreshes whichever of the two fields
        ' the user leaves last.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            Dim vCodContr As Double = 0
            vCodContr = objAlteracaoValores.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text))
            If vCodContr <> 0 Then
                TxtNomeContribuinte.Text = objAlteracaoValores.BuscaNomeContribuinte(CInt(vCodContr))
            Else
                TxtNomeContribuinte.Text = ""
            End If
        Else
            TxtNomeContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbSistema_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSistema.SelectedValueChanged
        ' Only clears the name when the combo is empty; any exception here is ignored.
        Try
            If CmbSistema.Text = "" Then
                TxtNomeContribuinte.Text = ""
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub btConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsultar.Click

        ' Fields are checked in screen order, and only the first empty one is reported and
        ' focused, so the user fixes one field per click.
        If CmbSistema.Text = "" Then
            MsgBox("Sistema obrigatório para consulta!")
            CmbSistema.Focus()
            Exit Sub
        ElseIf TxtCadastro.Text = "" Then
            MsgBox("Cadastro obrigatório para consulta!")
            TxtCadastro.Focus()
            Exit Sub
        ElseIf TxtAno.Text = "" Then
            MsgBox("Exercício obrigatório para consulta!")
            TxtAno.Focus()
            Exit Sub
        ElseIf TxtMes.Text = "" Then
            MsgBox("Mês obrigatório para consulta!")
            TxtMes.Focus()
            Exit Sub
        ElseIf TxtParcela.Text = "" Then
            MsgBox("Parcela obrigatória para consulta!")
            TxtParcela.Focus()
            Exit Sub
        ElseIf TxtCodDivida.Text = "" Then
            MsgBox("Código da Dívida obrigatório para consulta!")
            TxtCodDivida.Focus()
            Exit Sub
        ElseIf TxtCodSubDivida.Text = "" Then
            MsgBox("Código da Sub Dívida obrigatório para consulta!")
            TxtCodSubDivida.Focus()
            Exit Sub
        Else
            ' Each text is converted just before the call. For example, TxtMes "3" becomes 3,
            ' while a value beyond Integer range raises an overflow exception, which this handler
            ' does not catch.
            objAlteracaoValores.AlimentaTributos(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text))
        End If

    End Sub

    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        objAlteracaoValores.limpar()
    End Sub

    Private Sub DataGridDetalhes_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridDetalhes.CellValueChanged
        ' Runs after every committed cell change, and any exception is swallowed so a failed
        ' recalculation does not interrupt editing.
        Try
            objAlteracaoValores.SomarValor()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridDetalhes_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridDetalhes.CurrentCellDirtyStateChanged
        ' Commits the edit as soon as the cell turns dirty, so CellValueChanged, and with it
        ' SomarValor, fires without waiting for the user to leave the cell.
        If DataGridDetalhes.IsCurrentCellDirty Then

            DataGridDetalhes.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
    Private Sub TxtCadastro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        ' The typed character's code goes through ValidaTextBox.SoNumeros, and a result of 0 marks
        ' the key as handled so it never reaches the box.
        Dim vAsc As Int16
        vAsc = Asc(e.KeyChar)
        vAsc = ValidaTextBox.SoNumeros(vAsc)
        If vAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as the registration field, also used by month, installment, debt and
    ''' sub-debt below.
    ''' </summary>
    Private Sub TxtAno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim vAsc As Int16
        vAsc = Asc(e.KeyChar)
        vAsc = ValidaTextBox.SoNumeros(vAsc)
        If vAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim vAsc As Int16
        vAsc = Asc(e.KeyChar)
        vAsc = ValidaTextBox.SoNumeros(vAsc)
        If vAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim vAsc As Int16
        vAsc = Asc(e.KeyChar)
        vAsc = ValidaTextBox.SoNumeros(vAsc)
        If vAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim vAsc As Int16
        vAsc = Asc(e.KeyChar)
        vAsc = ValidaTextBox.SoNumeros(vAsc)
        If vAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim vAsc As Int16
        vAsc = Asc(e.KeyChar)
        vAsc = ValidaTextBox.SoNumeros(vAsc)
        If vAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DataGridDetalhes_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridDetalhes.CellValidating
        ' Column 3 holds the new value read by Confirmar. A non-numeric entry such as "abc" is
        ' cleared and the edit cancelled, keeping focus in the cell until a number is typed.
        If e.ColumnIndex = 3 Then
            If Not IsNumeric(e.FormattedValue) Then
                DataGridDetalhes.CurrentCell.Value = Nothing
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        Try
            ' With an empty grid nothing is saved and no message appears.
            If DataGridDetalhes.RowCount > 0 Then
                If CmbSistema.Text = "" Then
                    MsgBox("Sistema obrigatório para consulta!")
                    CmbSistema.Focus()
                    Exit Sub
                ElseIf TxtCadastro.Text = "" Then
                    MsgBox("Cadastro obrigatório para consulta!")
                    TxtCadastro.Focus()
                    Exit Sub
                ElseIf TxtAno.Text = "" Then
                    MsgBox("Exercício obrigatório para consulta!")
                    TxtAno.Focus()
                    Exit Sub
                ElseIf TxtMes.Text = "" Then
                    MsgBox("Mês obrigatório para consulta!")
                    TxtMes.Focus()
                    Exit Sub
                ElseIf TxtParcela.Text = "" Then
                    MsgBox("Parcela obrigatória para consulta!")
                    TxtParcela.Focus()
                    Exit Sub
                ElseIf TxtCodDivida.Text = "" Then
                    MsgBox("Código da Dívida obrigatório para consulta!")
                    TxtCodDivida.Focus()
                    Exit Sub
                ElseIf TxtCodSubDivida.Text = "" Then
                    MsgBox("Código da Sub Dívida obrigatório para consulta!")
                    TxtCodSubDivida.Focus()
                    Exit Sub
                Else
                    ' The taxpayer code is looked up once and reused for every row. A lookup that
                    ' finds nothing gives 0.
                    Dim vCodContr As Integer = CInt(objAlteracaoValores.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text)))
                    For i As Integer = 0 To DataGridDetalhes.RowCount - 1
                        ' Column 1 holds the account code, and it drives both the previous-value
                        ' lookup and both writes for that row.
                        Dim vCodConta As Integer = CInt(DataGridDetalhes.Rows(i).Cells(1).Value)
                        ' The previous value is read before this row's writes, so the value logged
                        ' as previous is the one stored before this change.
                        Dim vVlrDestinoAnterior As Decimal = objAlteracaoValores.ObterValorAnterior(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text), vCodConta)
                        ' A cell whose value is Nothing converts to 0 here.
                        Dim vVlrDestino As Decimal = CDec(DataGridDetalhes.Rows(i).Cells(3).Value)
                        ' The date is today's date turned into a short string and parsed back,
                        ' which drops the time of day.
                        objAlteracaoValores.GravarAlteracaoValor(vCodContr, CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text), vCodConta, vVlrDestinoAnterior, vVlrDestino, CDate(Today.ToShortDateString()))
                        ' Each row writes to the sequence table only after its change is logged,
                        ' so a row that fails leaves the earlier rows already written.
                        objAlteracaoValores.GravarFinanceiroSeq(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text), vCodConta, vVlrDestino)
                    Next
                    ' The sub-debt is fetched without passing TxtCodSubDivida, and the result
                    ' feeds the sum below. These calls must follow the loop so the sum includes
                    ' every row just written.
                    Dim vSubDivNova As Integer = objAlteracaoValores.ObterSubDividaFinanceiroSeq(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text))
                    Dim vVlrAjuste As Decimal = objAlteracaoValores.ObterSomaFinanceiroSeq(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), vSubDivNova)
                    ' The total is written under the sub-debt typed on screen, not under
                    ' vSubDivNova.
                    objAlteracaoValores.GravarFinanceiro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text), vVlrAjuste)
                    MsgBox("Registros alterados com Sucesso!")
                End If
            End If
        Catch ex As Exception
            ' Any failure in the lookups, conversions or writes ends the loop at that point and
            ' shows the exception message.
            MsgBox("Erro ao gravar as alterações: " & ex.Message)
        End Try

    End Sub

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Rel_AlteracaoValores()
    End Sub

    ''' <summary>
    ''' Uses the default instance of FrmRelAlteracaoValores as an MDI child of MdiPrincipal, so
    ''' repeated clicks reuse the same window while it stays open.
    ''' </summary>
    Public Sub Rel_AlteracaoValores()

        'Exibe Tela
        FrmRelAlteracaoValores.MdiParent = MdiPrincipal
        FrmRelAlteracaoValores.StartPosition = FormStartPosition.CenterScreen
        FrmRelAlteracaoValores.Show()
        FrmRelAlteracaoValores.Focus()

    End Sub

    ''' <summary>
    ''' Registration input is handled only by KeyPress and LostFocus; this handler does nothing.
    ''' </summary>
    Private Sub TxtCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub DataGridDetalhes_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridDetalhes.CellContentClick

    End Sub
End Class
