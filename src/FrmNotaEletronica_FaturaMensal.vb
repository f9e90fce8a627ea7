''' <summary>
''' Drives the monthly billing screen and hands every data step to objNotaEletronica_FaturaMensal,
''' which fills the combos, the grid and the running total. The provider's CPF/CNPJ text box and the
''' provider combo mirror each other through their change handlers. The search button checks the
''' filters, loads the grid and sums it. Ticking a row commits at once so the total is recomputed.
''' The generate button checks the due date, total, collection type and open movement, then calls
''' Fechamento with the same filters the last search used, including WNrNota.
''' </summary>
Public Class FrmNotaEletronica_FaturaMensal

    Protected objNotaEletronica_FaturaMensal As New dbNotaEletronica_FaturaMensal
    ''' <summary>
    ''' Invoice number asked for in the last search, or empty for all. It is reset at the start of
    ''' each search and reused by BtGerar_Click, so generation follows the last search, not the
    ''' current field values.
    ''' </summary>
    Dim WNrNota As String = ""

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress

        ' A zero from ValidaTextBox.SoNumeros marks the key as rejected, and setting Handled drops
        ' it.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        Dim WIM As String
        If TxtCpfCnpj.Text <> "" Then
            ' An empty return is taken as found; any other text is treated as not found, and the
            ' field is cleared and refocused.
            WIM = objNotaEletronica_FaturaMensal.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If WIM = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            ' Clearing the text box resets the provider combo. CmbCadFiscal_SelectedIndexChanged
            ' writes back into this box, so the two handlers feed each other.
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Any error while copying SelectedValue into the box is swallowed, so selection
            ' changes never raise a message.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FrmNotaEletronica_Incorporacao_Load(sender As Object, e As EventArgs) Handles Me.Load
        objNotaEletronica_FaturaMensal.AlimentaCadastroFiscal()
        objNotaEletronica_FaturaMensal.AlimentaTipoArrecadacao()

        ' Limpar runs after both combos are filled, so the reset applies to loaded lists.
        objNotaEletronica_FaturaMensal.Limpar()
    End Sub

    Private Sub Label40_Click(sender As Object, e As EventArgs) Handles Label40.Click
        MsgBox("Preencher o campo para filtrar prestador na seleção abaixo.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim WRet As String = ""

        WNrNota = ""

        If CmbTipo.Text = "" Then
            MsgBox("Tipo Obrigatório!")
            Exit Sub
        End If

        ' Mid(...,1,1) takes the leading digit of the type, e.g. "4 - Declarados..." gives "4".
        ' Only type 4 filters by competence month and year.
        If Mid(CmbTipo.Text, 1, 1) = "4" Then
            If txtmes.Text = "" Then
                MsgBox("Mês Obrigatório!")
                Exit Sub
            End If
            If TxtAno.Text = "" Then
                MsgBox("Ano Obrigatório!")
                Exit Sub
            End If
        End If

        If Mid(CmbTipo.Text, 1, 1) = "2" And TxtCpfCnpj.Text <> "" Then
            WNrNota = InputBox("Digite o numero da nota ou deixe em branco para todas: ")
        End If

        PictureCarregando.Visible = True
        ' Refresh paints the loading image before the blocking database calls below.
        PictureCarregando.Refresh()

        WRet = objNotaEletronica_FaturaMensal.VerificaConexao()
        If WRet = "" Then
            ' Both dates are cut to midnight by formatting as a short date and appending "
            ' 00:00:00", so any time part of the pickers is dropped.
            objNotaEletronica_FaturaMensal.AlimentaGrid(TxtCpfCnpj.Text, CDate(FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00"), CDate(FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 00:00:00"), Mid(CmbTipo.Text, 1, 1), txtmes.Text, TxtAno.Text, WNrNota)
            objNotaEletronica_FaturaMensal.SomarValorGrid()
        Else
            MsgBox("Problemas de conexão com o banco de dados!")
        End If

        PictureCarregando.Visible = False

    End Sub

    Private Sub BtMarcar_Click(sender As Object, e As EventArgs) Handles BtMarcar.Click
        objNotaEletronica_FaturaMensal.MarcarTodos()
    End Sub

    Private Sub btDesmarcar_Click(sender As Object, e As EventArgs) Handles btDesmarcar.Click
        objNotaEletronica_FaturaMensal.DesmarcarTodos()
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            objNotaEletronica_FaturaMensal.SomarValorGrid()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            ' Committing a dirty cell makes CellValueChanged fire on each checkbox click rather
            ' than when the cell is left, so the total follows every tick.
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub BtGerar_Click(sender As Object, e As EventArgs) Handles BtGerar.Click
        Dim WRet As String = ""

        ' The confirmation comes before the other checks, so cancelling skips all validation.
        If MsgBox("Confirma Geração das Guias para o Vencimento: " & TxtVencimento.Value.Date & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            MsgBox("Operação Cancelada!")
            Exit Sub
        End If

        ' A total of "0,00" or an empty total means nothing was found to generate.
        If TxtValorTotal.Text = "0,00" Or TxtValorTotal.Text = "" Then
            MsgBox("Nenhum registro encontrado para geração!")
            Exit Sub
        End If

        If CmbArrecadacao.Text = "" Then
            MsgBox("Favor selecionar tipo de arrecadação!")
            Exit Sub
        End If
        CadSis.VerificaMovimento()
        ' Generation needs an open movement, which CadSis.VerificaMovimento is called to set.
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        WRet = objNotaEletronica_FaturaMensal.VerificaConexao()
        If WRet = "" Then
            ' The due date gets a fixed time of 10:00 AM. RaSim.Checked is the administrative fee
            ' flag. The period is parsed from the pickers' text, not from Value.
            WRet = objNotaEletronica_FaturaMensal.Fechamento(CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), CDate(TxtVencimento.Text & " 10:00:00 AM"), RaSim.Checked, CInt(CmbArrecadacao.SelectedValue), Mid(CmbTipo.Text, 1, 1), txtmes.Text, TxtAno.Text, WNrNota)
            If WRet = "" Then
                MsgBox("Operação concluída com sucesso!")
                ' Only a successful run clears the form. On failure the grid stays as it was.
                objNotaEletronica_FaturaMensal.Limpar()
            Else
                MsgBox("Ocorreu algum erro na geração, contate o suporte técnico!")
            End If
        Else
            MsgBox("Problemas de conexão com o banco de dados!")
        End If

    End Sub

    Private Sub TxtValorTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorTotal.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub CmbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipo.SelectedIndexChanged
        ' Limpar1 runs on every type change, before the competence fields are shown or hidden.
        objNotaEletronica_FaturaMensal.Limpar1()

        If Mid(CmbTipo.Text, 1, 1) = "4" Then
            gr_competencia.Visible = True
            ' Type 4 shows the month/year group and fills in the current year.
            TxtAno.Text = Year(Now)
            Exit Sub
        End If

        gr_competencia.Visible = False
        ' For other types the month and year are emptied, so Button1_Click and BtGerar_Click pass
        ' empty competence values.
        txtmes.Text = ""
        TxtAno.Text = ""
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtAno_StyleChanged(sender As Object, e As EventArgs) Handles TxtAno.StyleChanged

    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Same copy as in CmbCadFiscal_SelectedIndexChanged, so typing in the combo also keeps
            ' the text box in step.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub
End Class
