''' <summary>
''' Drives a monthly-invoice screen that filters electronic notes by CPF/CNPJ, date range and a type
''' code, then generates payment guides from the rows shown. The form only gathers and checks input;
''' data loading, totals, clearing and generation are all handed to one shared
''' dbNotaEletronica_FaturaMensal instance. The usual order is Load (fill combos), a search through
''' Button1, ticking grid rows while the total updates, then BtGerar. The note number typed during
''' the last search is kept in WNrNota and reused at generation, so a generation follows whatever
''' the latest search chose.
''' </summary>
Public Class FrmNotaEletronica_FaturaMensal
    Protected objNotaEletronica_FaturaMensal As New dbNotaEletronica_FaturaMensal
    ''' <summary>
    ''' Reset to empty at the start of every search and only filled for type 2 with a CPF/CNPJ
    ''' present; an empty value is passed on as the prompt's "all notes" choice.
    ''' </summary>
    Dim WNrNota As String = ""
    ''' <summary>
    ''' A keystroke is dropped whenever ValidaTextBox.SoNumeros returns zero, because comparing a
    ''' Short to Nothing compares it with 0.
    ''' </summary>
    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim WKeyAscII As Short = Asc(e.KeyChar)

        WKeyAscII = ValidaTextBox.SoNumeros(WKeyAscII)
        If WKeyAscII = Nothing Then
            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Clearing the selection raises SelectedIndexChanged, which copies the now empty SelectedValue
    ''' into TxtCpfCnpj.
    ''' </summary>
    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' An empty return from BuscaCadastroFiscal means the document exists, and the combo item whose
    ''' value equals the typed text is selected; any other return clears the box and puts focus back
    ''' so the user must retype.
    ''' </summary>
    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            Dim varRetorno As String = objNotaEletronica_FaturaMensal.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If varRetorno = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!", vbOKOnly)
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Only an emptied box clears the combo, so syncing text from the combo does not bounce back
    ''' into it.
    ''' </summary>
    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub
    ''' <summary>
    ''' Any exception from assigning SelectedValue to the text box is ignored, leaving the text
    ''' unchanged.
    ''' </summary>
    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Both combos are filled before Limpar resets the screen.
    ''' </summary>
    Private Sub FrmNotaEletronica_Incorporacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objNotaEletronica_FaturaMensal.AlimentaCadastroFiscal()
        objNotaEletronica_FaturaMensal.AlimentaTipoArrecadacao()
        objNotaEletronica_FaturaMensal.Limpar()
    End Sub

    Private Sub Label40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label40.Click
        MsgBox("Preencher o campo para filtrar prestador na seleção abaixo.", MsgBoxStyle.Information)
    End Sub


    ''' <summary>
    ''' The type is read from the first character of CmbTipo's text, so an item starting with "4"
    ''' requires month and year and one starting with "2" may prompt for a note number.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim strRetorno As String = ""
        WNrNota = ""
        If CmbTipo.Text = "" Then
            MsgBox("Tipo Obrigatório!", vbOKOnly)
            Exit Sub
        Else
            If Mid(CmbTipo.Text, 1, 1) = "4" Then
                If txtmes.Text = "" Then
                    MsgBox("Mês Obrigatório!", vbOKOnly)
                    Exit Sub
                End If
                If TxtAno.Text = "" Then
                    MsgBox("Ano Obrigatório!", vbOKOnly)
                    Exit Sub
                End If
            End If

        End If
        If Mid(CmbTipo.Text, 1, 1) = "2" And TxtCpfCnpj.Text <> "" Then
            WNrNota = InputBox("Digite o numero da nota ou deixe em branco para todas: ")
        End If

        ' Refresh paints the loading image at once, since the database work below runs on the UI
        ' thread and would otherwise block drawing.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        strRetorno = objNotaEletronica_FaturaMensal.VerificaConexao()
        If strRetorno = "" Then
            ' Both dates are cut to midnight by formatting them as short dates and appending
            ' 00:00:00; an end date of 15:30 becomes 00:00:00 of the same day.
            objNotaEletronica_FaturaMensal.AlimentaGrid(TxtCpfCnpj.Text, CDate(FormatDateTime(TxtDataIni.Value, vbShortDate) & " 00:00:00"), CDate(FormatDateTime(TxtDataFin.Value, vbShortDate) & " 00:00:00"), Mid(CmbTipo.Text, 1, 1), txtmes.Text, TxtAno.Text, WNrNota)
            objNotaEletronica_FaturaMensal.SomarValorGrid()
        Else
            MsgBox("Problemas de conexão com o banco de dados!")
        End If

        PictureCarregando.Visible = False
    End Sub

    Private Sub BtMarcar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtMarcar.Click
        objNotaEletronica_FaturaMensal.MarcarTodos()
    End Sub

    Private Sub btDesmarcar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesmarcar.Click
        objNotaEletronica_FaturaMensal.DesmarcarTodos()
    End Sub

    Private Sub GridItens_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    ''' <summary>
    ''' Recomputes the total on every cell change, such as a row being ticked; exceptions raised
    ''' during recomputation are ignored.
    ''' </summary>
    Private Sub GridItens_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            objNotaEletronica_FaturaMensal.SomarValorGrid()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Committing a dirty cell right away makes a checkbox click raise CellValueChanged immediately
    ''' rather than when the cell leaves edit mode.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub BtGerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGerar.Click
        Dim strRetorno As String = ""
        ' The default button is No, so pressing Enter cancels.
        If MsgBox("Confirma Geração das Guias para o Vencimento: " & CStr(TxtVencimento.Value.Date) & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            MsgBox("Operação Cancelada!", vbOKOnly)
            Exit Sub
        End If
        ' The total is compared as text, so only the literal "0,00" or an empty box stops
        ' generation.
        If TxtValorTotal.Text = "0,00" Or TxtValorTotal.Text = "" Then
            MsgBox("Nenhum registro encontrado para geração!", vbOKOnly)
            Exit Sub
        End If
        If CmbArrecadacao.Text = "" Then
            MsgBox("Favor selecionar tipo de arrecadação!", vbOKOnly)
            Exit Sub
        End If

        ' The open-movement check reads CadSis.WkMovimento after VerificaMovimento runs; Nothing
        ' there blocks generation.
        CadSis.VerificaMovimento()
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!", vbOKOnly)
            Exit Sub
        End If

        strRetorno = objNotaEletronica_FaturaMensal.VerificaConexao()
        If strRetorno = "" Then
            ' The due date is fixed at 10:00 AM and an empty return means success, after which the
            ' screen is cleared.
            strRetorno = objNotaEletronica_FaturaMensal.Fechamento(CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), CDate(TxtVencimento.Text & " 10:00:00 AM"), RaSim.Checked, CInt(CmbArrecadacao.SelectedValue), Mid(CmbTipo.Text, 1, 1), txtmes.Text, TxtAno.Text, WNrNota)
            If strRetorno = "" Then
                MsgBox("Operação concluída com sucesso!", vbOKOnly)
                objNotaEletronica_FaturaMensal.Limpar()
            Else
                MsgBox("Ocorreu algum erro na geração, contate o suporte técnico!", vbOKOnly)
            End If
        Else
            MsgBox("Problemas de conexão com o banco de dados!")
        End If


    End Sub

    Private Sub TxtValorTotal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorTotal.KeyPress
        Dim WKeyAscII As Short = Asc(e.KeyChar)

        WKeyAscII = ValidaTextBox.SoNumeros(WKeyAscII)
        If WKeyAscII = Nothing Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Changing the type clears results through Limpar1; type 4 shows the competence group and
    ''' defaults the year to the current one, while other types blank month and year so later calls
    ''' receive empty strings.
    ''' </summary>
    Private Sub CmbTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTipo.SelectedIndexChanged
        objNotaEletronica_FaturaMensal.Limpar1()
        If Mid(CmbTipo.Text, 1, 1) = "4" Then
            gr_competencia.Visible = True
            TxtAno.Text = Year(Now())
        Else
            gr_competencia.Visible = False
            txtmes.Text = ""
            TxtAno.Text = ""
        End If
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim WKeyAscII As Short = Asc(e.KeyChar)

        WKeyAscII = ValidaTextBox.SoNumeros(WKeyAscII)
        If WKeyAscII = Nothing Then
            e.Handled = True

        End If
    End Sub

    Private Sub TxtAno_StyleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAno.StyleChanged

    End Sub

    Private Sub TxtAno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAno.TextChanged

    End Sub
    ''' <summary>
    ''' Mirrors SelectedIndexChanged so text typed into the combo also updates TxtCpfCnpj.
    ''' </summary>
    Private Sub CmbCadFiscal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
