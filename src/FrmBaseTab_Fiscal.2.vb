''' <summary>
''' Windows form for maintaining fiscal base records keyed by an exercise year, delegating every
''' load, search, navigation, save and delete to the dbBaseTab_Fiscal instance it holds. The Status
''' field records which edit mode the toolbar entered: "N" from BtNovo, "A" from BtAlterar, and ""
''' after cancel. BtSalvar reads it so that only new records get the duplicate-key check. The search
''' panel fills DtGrid, and a double-click loads the chosen row by its first cell. Most actions are
''' gated on TxtExercicio being non-empty, which stands in for "a record is loaded".
''' </summary>
Public Class FrmBaseTab_Fiscal
    Protected objBaseTab_Fiscal As New dbBaseTab_Fiscal
    Private Status As String = ""

    Public Sub Carregar()
        Try
            Dim LinhaDT As Integer
            ' GetFirstRow returns -1 when no row is selected, so the guard below makes a click
            ' with nothing selected a no-op.
            LinhaDT = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If LinhaDT > -1 Then
                ' Val turns the first cell into a number, e.g. "2023" becomes 2023, while
                ' non-numeric text becomes 0 rather than throwing.
                objBaseTab_Fiscal.Carregar(Val(DtGrid.Rows(LinhaDT).Cells(0).Value))
            End If
        Catch ex As Exception
            ' The exception detail is discarded; only a generic message is shown.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub FrmBaseTab_Fiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both tax combos are filled before limpar and the toolbar reset run, so they hold their
        ' lists before the form is first used.
        objBaseTab_Fiscal.AlimentaTributoIss()
        objBaseTab_Fiscal.AlimentaTributoTll()
        objBaseTab_Fiscal.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then restores the normal toolbar and hides the search panel so
        ' the loaded record is visible.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The typed parameter goes unchanged to the grid fill; TxtParam accepts only keys that
        ' SoNumeros lets through.
        objBaseTab_Fiscal.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub


    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then objBaseTab_Fiscal.MoveProximo(TxtExercicio.Text)
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then objBaseTab_Fiscal.MoveAnterior(TxtExercicio.Text)
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        ' MovePrimeiro and MoveUltimo take no year, but they are still gated on a loaded exercise,
        ' like the relative moves.
        If TxtExercicio.Text <> "" Then objBaseTab_Fiscal.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        If TxtExercicio.Text <> "" Then objBaseTab_Fiscal.MoveUltimo()
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objBaseTab_Fiscal.DeletaRegistro(TxtExercicio.Text)
                objBaseTab_Fiscal.limpar()
            End If
            ' The toolbar is reset whether or not the user confirmed the deletion.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Clearing Status means a later save without Novo or Alterar skips the duplicate check.
        Status = ""
        objBaseTab_Fiscal.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' Columns are cleared each time the panel opens, so a stale result layout is not shown
            ' before the next search.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            ' Any value other than "N" skips the duplicate check in BtSalvar, so saving in this
            ' mode goes straight to Gravar.
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                TxtExercicio.Focus()
                Exit Sub
            End If

            With objBaseTab_Fiscal
                If Status = "N" Then
                    ' A count above zero means the exercise already exists; this check runs only
                    ' for new records.
                    If .VerificaChave(TxtExercicio.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' Field texts are passed as typed; a combo cleared with Delete has no selection,
                ' so its SelectedValue is Nothing.
                .Gravar(TxtExercicio.Text, TxtBaseIss.Text, TxtBaseTll.Text, TxtBasePublicidade.Text, CmbCod_Tributo_Iss.SelectedValue, TxtValor_Fixo_Tributo_Iss.Text, CmbCod_Tributo_Tll.SelectedValue, TxtValor_Fixo_Tributo_Tll.Text)
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                ' Status is not reset after a successful save, so it keeps its last mode until
                ' Novo, Alterar or Cancela changes it.
                BotaoInicio(ToolBotoes, Frame)
                objBaseTab_Fiscal.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objBaseTab_Fiscal.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Focus()
    End Sub

    Private Sub CmbCod_Tributo_Iss_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCod_Tributo_Iss.KeyUp
        ' Delete sets SelectedIndex to -1, clearing the combo so no tax code is sent on save.
        If e.KeyCode = Keys.Delete Then CmbCod_Tributo_Iss.SelectedIndex = -1
    End Sub

    Private Sub CmbCod_Tributo_Tll_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCod_Tributo_Tll.KeyUp
        If e.KeyCode = Keys.Delete Then CmbCod_Tributo_Tll.SelectedIndex = -1
    End Sub
    Private Sub TxtBaseIss_TextChanged(sender As Object, e As EventArgs) Handles TxtBaseIss.TextChanged
        ' Runs on every text change, so the reformatting applies while the user types as well as
        ' when text is set in code.
        TextBoxMoedaDecimal(TxtBaseIss)
    End Sub
    Private Sub TxtBaseTll_TextChanged(sender As Object, e As EventArgs) Handles TxtBaseTll.TextChanged
        TextBoxMoedaDecimal(TxtBaseTll)
    End Sub

    Private Sub TxtBasePublicidade_TextChanged(sender As Object, e As EventArgs) Handles TxtBasePublicidade.TextChanged
        TextBoxMoedaDecimal(TxtBasePublicidade)
    End Sub

    Private Sub TxtValor_Fixo_Tributo_Iss_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_Fixo_Tributo_Iss.TextChanged
        TextBoxMoedaDecimal(TxtValor_Fixo_Tributo_Iss)
    End Sub

    Private Sub TxtValor_Fixo_Tributo_Tll_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_Fixo_Tributo_Tll.TextChanged
        TextBoxMoedaDecimal(TxtValor_Fixo_Tributo_Tll)
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key; setting Handled then stops that character from
        ' reaching the box. The same pattern repeats in the KeyPress handlers below.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtParam_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtBaseIss_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBaseIss.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtBaseTll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBaseTll.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtBasePublicidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBasePublicidade.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValor_Fixo_Tributo_Iss_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Fixo_Tributo_Iss.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValor_Fixo_Tributo_Tll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Fixo_Tributo_Tll.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
