''' <summary>
''' Keeps one record of billing bases per fiscal year and hands all data work to the shared
''' objBaseTab_Fiscal object, while CadSis switches the toolbar and the edit panel between browse,
''' edit and search states. Navigation, delete and save read the year from TxtExercicio and convert
''' it with CInt. Status carries the mode chosen by New or Edit through to Save. The search panel
''' fills DtGrid, and a double-click loads the selected year back into the edit fields.
''' </summary>
Public Class FrmBaseTab_Fiscal

    ''' <summary>
    ''' Created once with the form and used by every handler, so loading, navigation and saving all
    ''' act through this one object.
    ''' </summary>
    Protected objBaseTab_Fiscal As New dbBaseTab_Fiscal
    ''' <summary>
    ''' "N" after New, "A" after Edit and "" after Cancel; Save checks for a duplicate year only
    ''' when it is "N".
    ''' </summary>
    Private Status As String = ""

    ''' <summary>
    ''' Loads the first selected grid row by the year in column 0; with no selection GetFirstRow
    ''' returns -1 and nothing is loaded. Val yields 0 for non-numeric text, so a cell "2015" loads
    ''' 2015 and an unreadable cell asks for 0.
    ''' </summary>
    Sub Carregar()
        Try
            Dim i As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                objBaseTab_Fiscal.Carregar(CInt(Val(DtGrid.Rows(i).Cells(0).Value)))

            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try
    End Sub

    ''' <summary>
    ''' Both tax code lists are filled before limpar so the combos have items when the fields are
    ''' reset, then the toolbar is put in its initial state.
    ''' </summary>
    Private Sub FrmBaseTab_Fiscal_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objBaseTab_Fiscal.AlimentaTributoIss()
        objBaseTab_Fiscal.AlimentaTributoTll()
        objBaseTab_Fiscal.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub

    ''' <summary>
    ''' Loads the chosen year, returns the toolbar to browse state and hides the grid so the edit
    ''' fields show again.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    ''' <summary>
    ''' The filter is whatever year text is in TxtParam, which may be empty.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        objBaseTab_Fiscal.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    ''' <summary>
    ''' Next and Previous move relative to the displayed year, so they do nothing while the year box
    ''' is empty.
    ''' </summary>
    Private Sub BtProximo_Click(sender As Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objBaseTab_Fiscal.MoveProximo(CInt(TxtExercicio.Text))
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objBaseTab_Fiscal.MoveAnterior(CInt(TxtExercicio.Text))
        End If
    End Sub

    ''' <summary>
    ''' First and Last ignore the year but still need one on screen, so they stay inert on a blank
    ''' form.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        If TxtExercicio.Text <> "" Then
            objBaseTab_Fiscal.MovePrimeiro()
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        If TxtExercicio.Text <> "" Then
            objBaseTab_Fiscal.MoveUltimo()
        End If
    End Sub

    ''' <summary>
    ''' The toolbar is reset whether the user answers Yes or No; the fields are cleared only after a
    ''' delete.
    ''' </summary>
    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objBaseTab_Fiscal.DeletaRegistro(CInt(TxtExercicio.Text))
                objBaseTab_Fiscal.limpar()
            End If
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objBaseTab_Fiscal.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Toggles the search panel. Clearing the columns lets the next query lay out the grid afresh,
    ''' and the panel is moved to 30,3 so that it covers the edit frame at 4,34.
    ''' </summary>
    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    ''' <summary>
    ''' The year is checked first, then duplicates in New mode, then every amount is converted. CDec
    ''' parses with the current culture, so the "0,00" defaults need a comma decimal separator. Any
    ''' conversion or write error is caught and shown with its message, and the form stays in edit
    ''' state.
    ''' </summary>
    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Try
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                TxtExercicio.Focus()
                Exit Sub
            End If

            With objBaseTab_Fiscal
                If Status = "N" Then
                    ' A count above zero means the year already exists, so the save stops before
                    ' Gravar.
                    If .VerificaChave(CInt(TxtExercicio.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                ' A combo cleared with Delete passes its empty SelectedValue on unchanged.
                .Gravar(CInt(TxtExercicio.Text), CDec(TxtBaseIss.Text), CDec(TxtBaseTll.Text), CDec(TxtBasePublicidade.Text), CStr(CmbCod_Tributo_Iss.SelectedValue), CDec(TxtValor_Fixo_Tributo_Iss.Text), CStr(CmbCod_Tributo_Tll.SelectedValue), CDec(TxtValor_Fixo_Tributo_Tll.Text))
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)

                ' The toolbar is reset before the fields are cleared, and only after a successful
                ' write.
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objBaseTab_Fiscal.limpar()

            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' The fields are cleared after Status is set, and focus goes to the year because a new record
    ''' is keyed by it.
    ''' </summary>
    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objBaseTab_Fiscal.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Focus()
    End Sub

    ''' <summary>
    ''' Delete clears the selection, because a DropDownList combo offers no other way to leave it
    ''' empty.
    ''' </summary>
    Private Sub CmbCod_Tributo_Iss_KeyUp(ByVal sender As Object, e As KeyEventArgs) Handles CmbCod_Tributo_Iss.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCod_Tributo_Iss.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCod_Tributo_Tll_KeyUp(ByVal sender As Object, e As KeyEventArgs) Handles CmbCod_Tributo_Tll.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCod_Tributo_Tll.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtBaseIss_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtBaseIss.TextChanged
        Utils.TextBoxMoedaDecimal(TxtBaseIss)
    End Sub

    Private Sub TxtBaseTll_TextChanged(sender As Object, e As System.EventArgs) Handles TxtBaseTll.TextChanged
        Utils.TextBoxMoedaDecimal(TxtBaseTll)
    End Sub

    Private Sub TxtBasePublicidade_TextChanged(sender As Object, e As System.EventArgs) Handles TxtBasePublicidade.TextChanged
        Utils.TextBoxMoedaDecimal(TxtBasePublicidade)
    End Sub

    Private Sub TxtValor_Fixo_Tributo_Iss_TextChanged(sender As Object, e As System.EventArgs) Handles TxtValor_Fixo_Tributo_Iss.TextChanged
        Utils.TextBoxMoedaDecimal(TxtValor_Fixo_Tributo_Iss)
    End Sub

    Private Sub TxtValor_Fixo_Tributo_Tll_TextChanged(sender As Object, e As System.EventArgs) Handles TxtValor_Fixo_Tributo_Tll.TextChanged
        Utils.TextBoxMoedaDecimal(TxtValor_Fixo_Tributo_Tll)
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects, and setting Handled drops that key before it
    ''' reaches the box; the other KeyPress handlers below filter the same way.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        nAscii = ValidaTextBox.SoNumeros(nAscii)
        If nAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtParam_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        nAscii = ValidaTextBox.SoNumeros(nAscii)
        If nAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtBaseIss_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBaseIss.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        nAscii = ValidaTextBox.SoNumeros(nAscii)
        If nAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtBaseTll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBaseTll.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        nAscii = ValidaTextBox.SoNumeros(nAscii)
        If nAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtBasePublicidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBasePublicidade.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        nAscii = ValidaTextBox.SoNumeros(nAscii)
        If nAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValor_Fixo_Tributo_Iss_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Fixo_Tributo_Iss.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        nAscii = ValidaTextBox.SoNumeros(nAscii)
        If nAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValor_Fixo_Tributo_Tll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Fixo_Tributo_Tll.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        nAscii = ValidaTextBox.SoNumeros(nAscii)
        If nAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in the filter box runs the query as if Consultar were clicked.
    ''' </summary>
    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
