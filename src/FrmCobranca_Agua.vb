''' <summary>
''' Keeps water billing tariff records through a toolbar-driven edit cycle: BtNovo or BtAlterar sets
''' Status and unlocks the Frame with BotaoNovoAlterar, BtSalvar validates the inputs and passes
''' them to objCobranca_Agua.Gravar, and BtCancela or a successful save returns the toolbar to its
''' start state with BotaoInicio. All data access goes through the shared objCobranca_Agua instance,
''' which fills the category combo, loads, navigates, deletes and fills the search grid. The search
''' panel shares the form with the edit frame. Opening it clears the grid. Double-clicking a row
''' loads that record and hides the panel again.
''' </summary>
Public Class FrmCobranca_Agua
    ''' <summary>
    ''' Single data object shared by every handler, so a record loaded by search or navigation is
    ''' the one that later edits, saves and deletes act on.
    ''' </summary>
    Protected objCobranca_Agua As New dbCobranca_Agua
    ''' <summary>
    ''' Edit mode flag: "N" for a new record, "A" for an alteration, "" when idle. Only "N" triggers
    ''' the duplicate check before saving.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        ' Clears the fields before the frame is unlocked, so a new record never carries over
        ' values from the one shown before.
        objCobranca_Agua.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Checks run in field order and stop at the first failure, moving focus to the
            ' offending control so the user fixes one thing at a time.
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", vbCritical)
                TxtExercicio.Focus()
                Exit Sub
            End If


            If CmbCategoria.Text = "" Then
                MsgBox("Informe a categoria!", vbCritical)
                CmbCategoria.Focus()
                Exit Sub
            End If

            ' IsNumeric guards the later CInt on both consumption fields; the value fields are not
            ' checked here, so a bad amount fails inside CDec and ends in the Catch below.
            If Not IsNumeric(TxtConsumo_Minimo.Text) Then
                MsgBox("Consumo Mínimo Inválido!")
                TxtConsumo_Minimo.Focus()
                Exit Sub
            End If


            If Not IsNumeric(TxtConsumoMaximo.Text) Then
                MsgBox("Consumo Máximo Inválido!")
                TxtConsumoMaximo.Focus()
                Exit Sub
            End If





            With objCobranca_Agua
                If Status = "N" Then
                    ' A new record counts as duplicate when year, category id and minimum
                    ' consumption already match a stored row. For example, year 2024, category 3
                    ' and minimum 10 are rejected if that triple exists, while minimum 11 is
                    ' accepted. Alterations skip this check.
                    If .VerificaChave(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CInt(TxtConsumo_Minimo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' Category is passed both as the combo's SelectedValue id and as its displayed
                ' text.
                .Gravar(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CmbCategoria.Text, CDec(TxtValor_agua.Text), CDec(TxtValor_Esgoto.Text), CDec(TxtValor_Expediente.Text), CInt(TxtConsumo_Minimo.Text), CInt(TxtConsumoMaximo.Text))

                ' Only reached when Gravar returns without throwing; a failed save leaves the
                ' frame in edit mode with the user's input intact.
                BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty year is taken to mean no record is loaded, so there is nothing to alter.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub
    ''' <summary>
    ''' Loads the first selected grid row by the values in its year, category and minimum
    ''' consumption cells (0, 1 and 6). GetFirstRow returns -1 when nothing is selected, and then
    ''' nothing is loaded. Val turns non-numeric text into 0, so a cell holding "2024" gives 2024
    ''' and an empty cell gives 0.
    ''' </summary>
    Public Sub Carregar()
        Try
            Dim l As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            With objCobranca_Agua
                If l > -1 Then
                    .Carregar(CInt(Val(DtGrid.Rows(l).Cells(0).Value)), CInt(Val(DtGrid.Rows(l).Cells(1).Value)), CInt(Val(DtGrid.Rows(l).Cells(6).Value.ToString)))
                End If
            End With
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' The record to delete is identified by year, category id and minimum consumption.
        If TxtExercicio.Text <> "" And CmbCategoria.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objCobranca_Agua.DeletaRegistro(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CInt(Val(TxtConsumo_Minimo.Text)))
                objCobranca_Agua.limpar()
            End If
            ' Runs whether or not the user confirmed, so answering No still leaves edit mode.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Resetting Status means a later save without BtNovo or BtAlterar skips the duplicate
        ' check.
        Status = ""
        objCobranca_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Wired to BtPrimeiro.Click, so the first-record button calls MovePrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCobranca_Agua.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Wired to BtUltimo.Click, so the last-record button calls MoveUltimo.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCobranca_Agua.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Wired to BtAnterior.Click. Relative moves need the current year, category and minimum
    ''' consumption as a starting point, so nothing happens when no record is shown.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objCobranca_Agua.moveanterior(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CInt(Val(TxtConsumo_Minimo.Text)))
        End If
    End Sub

    ''' <summary>
    ''' Wired to BtProximo.Click; it uses the same current-record guard as the previous-record move.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objCobranca_Agua.moveproximo(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CInt(Val(TxtConsumo_Minimo.Text)))
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' Clearing the columns makes each opening start with an empty grid until a search is
            ' run.
            DtGrid.Columns.Clear()
            ' Moves the panel from its design-time spot so it sits over the edit frame below the
            ' toolbar.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The typed year is the only filter sent to AlimentaGrid; an empty box is passed through
        ' as empty text.
        objCobranca_Agua.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' Resets the toolbar after the load so the loaded record can be edited or deleted.
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' ValidaTextBox.SoNumeros returns 0 for a rejected key, and setting Handled drops that
        ' keystroke before it reaches the box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmCobranca_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the category combo before the first clear and toolbar reset.
        objCobranca_Agua.AlimentaCategoria()
        objCobranca_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub TxtValor_Expediente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_Expediente.TextChanged
        ' Reformats the amount on every text change, including changes made when a record is
        ' loaded or cleared.
        TextBoxMoeda(TxtValor_Expediente)
    End Sub

    Private Sub TxtValor_agua_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua.TextChanged
        TextBoxMoeda(TxtValor_agua)
    End Sub

    Private Sub TxtValor_Esgoto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_Esgoto.TextChanged
        TextBoxMoeda(TxtValor_Esgoto)

    End Sub

    Private Sub TxtValor_agua_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Esgoto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Esgoto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Expediente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Expediente.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Pressing Enter in the year box runs the same search as the Consultar button.
            Case Keys.Return : Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtConsumo_Minimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsumo_Minimo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtConsumo_Minimo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConsumo_Minimo.TextChanged

    End Sub

    Private Sub TxtConsumoMaximo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsumoMaximo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsumoMaximo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConsumoMaximo.TextChanged

    End Sub
End Class
