Imports MySql.Data
Imports MySql.Data.MySqlClient
Public Class FrmItens_Fiscal
    ''' <summary>
    ''' Every handler on this form works through this one instance: it clears the fields, fills the
    ''' lists, loads, saves, deletes and searches.
    ''' </summary>
    Protected objItens_Fiscal As New dbItens_Fiscal
    ''' <summary>
    ''' Holds "N" after BtNovo, "A" after BtAlterar and "" after cancel; BtSalvar runs the
    ''' duplicate-key check only when it is "N".
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objItens_Fiscal.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Focus()
    End Sub
    Public Sub Carregar()
        Try
            ' GetFirstRow with the Selected state returns -1 when no row is selected, and then
            ' nothing is loaded.
            Dim i As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' The grid's first column is passed last: columns 1, 2 and 3 come first, then
                ' column 0.
                objItens_Fiscal.Carregar(DtGrid.Rows(i).Cells(1).Value, DtGrid.Rows(i).Cells(2).Value, DtGrid.Rows(i).Cells(3).Value, DtGrid.Rows(i).Cells(0).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try

            ' The four required fields are checked before any database call; system and tax are
            ' not checked here.
            If TxtExercicio.Text = "" Or TxtItem.Text = "" Or TxtDescricao.Text = "" Or CmbTipo_Cobranca.Text = "" Then
                MsgBox("Exercício,Item,Descrição e Tipo de Cobrança Obrigatório!", MsgBoxStyle.Critical)
                Exit Sub
            End If
            With objItens_Fiscal
                If Status = "N" Then
                    ' Only new records are checked, because an edit keeps the same key of system,
                    ' tax, item and fiscal year; any count above zero blocks the save.
                    If .VerificaChave(CmbSistema.SelectedValue, CmbTributo.SelectedValue, TxtItem.Text, TxtExercicio.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' SelectedIndex 0, 1 or 2 matches the leading digit of the items "0 - Percentual",
                ' "1 - Valor Fixo" and "2 - UFM". Value and floor are passed as the text shown in
                ' their boxes.
                .Gravar(CmbSistema.SelectedValue, CmbTributo.SelectedValue, TxtItem.Text, TxtDescricao.Text, TxtValor.Text, TxtObservacao.Text, CmbTipo_Cobranca.SelectedIndex, TxtExercicio.Text, TxtValorPiso.Text)
                MsgBox("Itens gravados com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty item field means no record is loaded, so there is nothing to edit.
        If TxtItem.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' The button toggles the search panel. Clearing the columns hides the previous results.
        ' The designer places the panel at 692,280, outside the 708x284 client area, so it is
        ' moved to 3,30 to cover the Frame.
        If PainelConsulta.Visible = False Then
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
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' All three fields must be filled; the fiscal year passed to the delete is not checked.
        ' BotaoInicio runs whether or not the user confirms.
        If TxtItem.Text <> "" And CmbSistema.Text <> "" And CmbTributo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objItens_Fiscal.DeletaRegistro(CmbSistema.SelectedValue, CmbTributo.SelectedValue, TxtItem.Text, TxtExercicio.Text)
                objItens_Fiscal.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
    End Sub

    Private Sub FrmItens_Fiscal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The system list is filled before the fields are cleared. The search's fiscal year comes
        ' from WkExercicio and is read-only, because the designer disables that box.
        objItens_Fiscal.AlimentaSistema()
        objItens_Fiscal.limpar()
        TxtConsExerc.Text = WkExercicio
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objItens_Fiscal.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells the search whether to match by item or by description.
        objItens_Fiscal.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the row chosen in the grid, then closes the panel and resets the toolbar.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            ' Each change of system refills the tax list, so the tax choice always belongs to the
            ' chosen system.
            objItens_Fiscal.AlimentaTributo(CmbSistema.SelectedValue)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim codigoASCII As Short = Asc(e.KeyChar)
        ' A result of 0 marks the key as rejected, and setting Handled discards the keystroke.
        codigoASCII = ValidaTextBox.SoNumeros(codigoASCII)
        If codigoASCII = 0 Then e.Handled = True

    End Sub

    Private Sub TxtValor_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles TxtValor.Invalidated

    End Sub

    Private Sub TxtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim codigoASCII As Short = Asc(e.KeyChar)
        codigoASCII = ValidaTextBox.SoNumeros(codigoASCII)
        If codigoASCII = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text = "" Then
            Exit Sub
        End If
        ' Picks the search mode from the text: "123" selects Item, "abc" selects Descrição. Empty
        ' text leaves the choice as it is.
        If Not IsNumeric(TxtParam.Text) Then
            OptDescricao.Checked = True
        Else
            OptCodigo.Checked = True
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim codigoASCII As Short = Asc(e.KeyChar)
        codigoASCII = ValidaTextBox.SoNumeros(codigoASCII)
        If codigoASCII = 0 Then e.Handled = True

    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Enter (key code 13) runs the same search as the Consultar button.
            Case 13
                Button1.PerformClick()
        End Select

    End Sub

    Private Sub TxtDescricao_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDescricao.TextChanged

    End Sub

    Private Sub TxtValor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor.TextChanged
        ' Value uses the decimal variant, which matches its designer default "0,0000".
        Utils.TextBoxMoedaDecimal(TxtValor)
    End Sub


    Private Sub TxtValorPiso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorPiso.KeyPress
        Dim codigoASCII As Short = Asc(e.KeyChar)

        codigoASCII = ValidaTextBox.SoNumeros(codigoASCII)
        If codigoASCII = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorPiso_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorPiso.TextChanged
        ' Floor uses the plain currency variant, which matches its default "0,00".
        Utils.TextBoxMoeda(TxtValorPiso)
    End Sub
End Class
