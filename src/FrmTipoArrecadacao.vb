''' <summary>
''' Keeps the screen for registering collection types in step with one dbTipoArrecadacao object,
''' which does the clearing, automatic codes, saving, deleting, record moves, grid search and bank
''' list loading. The form itself holds only the Status mode, set by new, alter and cancel and read
''' by save to decide whether to check for a duplicate code. Every change of mode calls BotaoInicio,
''' BotaoNovoAlterar or BotaoPesquisa with the toolbar and Frame. A search fills DtGrid from
''' TxtParam, and a double-click loads the chosen row back into the form. The bank list reloads
''' after FrmCadBanc reports a save.
''' </summary>
Public Class FrmTipoArrecadacao
    ''' <summary>
    ''' Every handler goes through this single instance.
    ''' </summary>
    Protected objTipoArrecadacao As New dbTipoArrecadacao
    ''' <summary>
    ''' Holds "N" after new, "A" after alter and "" after cancel; only "N" makes BtSalvar check the
    ''' code for duplicates.
    ''' </summary>
    Dim Status As String = ""

    Private Sub FrmCadSetor_Load(sender As System.Object, e As System.EventArgs)
        objTipoArrecadacao.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow gives -1 when no row is selected, and then nothing is loaded.
            Dim linhaSelecionada As Int32 = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linhaSelecionada > -1 Then
                ' Reads the second cell; Val keeps the leading digits, so "12A" loads 12 and empty
                ' text loads 0.
                objTipoArrecadacao.Carregar(CInt(Val(DtGrid.Rows(linhaSelecionada).Cells(1).Value)))
            End If
        Catch ex As Exception
            ' Any failure while loading shows this fixed message and leaves the fields as they
            ' were.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick

        ' The row is loaded first; only then are the buttons reset and the search panel hidden.
        Call Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As System.EventArgs) Handles BtNovo.Click
        ' With "N", BtSalvar rejects a code that VerificaChave already finds.
        Status = "N"
        objTipoArrecadacao.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Focus()
        TxtCodigo.Text = objTipoArrecadacao.codigoautomatico()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Checks run in order: code present, duplicate code (new only), bank chosen; each
            ' failure leaves without saving.
            If TxtCodigo.Text = "" Then
                MsgBox("Código Obrigatório!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If
            With objTipoArrecadacao
                If Status = "N" Then
                    ' Any count above zero counts as an existing code.
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' -1 means no bank was picked, so there is no SelectedValue to save.
                If CmbBanco.SelectedIndex = -1 Then
                    MsgBox("Selecione o Banco!", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' Arguments are positional and must match Gravar's order; the combos pass their
                ' text, such as "S"/"N" or "Sim"/"Não".
                .Gravar(TxtCodigo.Text, CmbBanco.SelectedValue,
                        CmbTipo.Text, TxtConvenio_Cedente.Text,
                        TxtCarteira.Text, TxtAgencia.Text, TxtConta.Text,
                        txtLocalPag.Text, txtCodBanco.Text, txtCarteiraRel.Text,
                        TxtEspecieDoc.Text,
                        CmbInativo.Text, CmbRecebe_aposvencto.Text,
                        CmbSegmento.Text,
                        TxtVerLayoutArq.Text, TxtVerLayoutLote.Text, TxtId.Text,
                        Me.txtConvenioPix.Text, Me.txtChaveAleatoria.Text,
                        Me.txtClientID.Text, Me.txtClientSecret.Text,
                        Me.txtTokenEndPoint.Text, Me.txtUrlApi.Text,
                        Me.txtDevAppKey.Text, TxtCodigoAcesso.Text, Me.CmbRegistroWebService.Text, Me.CmbCodBar.Text)

                MsgBox("Tipo de arrecadação salvo com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objTipoArrecadacao.limpar()
                TxtCodigo.Focus()
            End With
        Catch e1 As Exception
            ' Status is not reset here, so a second save attempt runs in the same mode.
            MsgBox("Erro na Gravação!" & vbCrLf & e1.Message)
        End Try
    End Sub


    Private Sub BtAlterar_Click(sender As Object, e As System.EventArgs) Handles BtAlterar.Click
        ' Or evaluates both sides; either field being empty blocks the alteration.
        If TxtCodigo.Text = "" Or CmbBanco.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As System.EventArgs) Handles BtPesquisar.Click

        ' Toggles the panel: the first click clears the grid columns and shows it at left 8, top
        ' 30; the next click hides it.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 8
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objTipoArrecadacao.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As System.EventArgs) Handles BtExcluir.Click
        ' Deletion is keyed by the hidden TxtId, not by TxtCodigo; an empty id means no record is
        ' loaded.
        If TxtId.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With objTipoArrecadacao
                    .DeletaRegistro(TxtId.Text)
                    .limpar()
                End With
            End If
            ' Buttons are reset whether or not the user confirmed.
            BotaoInicio(ToolBotoes, Frame)
            Exit Sub
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
    End Sub

    Private Sub BtPrimeiro_Click_1(sender As Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objTipoArrecadacao.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As System.EventArgs) Handles BtUltimo.Click
        objTipoArrecadacao.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As System.EventArgs) Handles BtProximo.Click
        ' Moves relative to the code on screen; with an empty code nothing happens.
        If TxtCodigo.Text <> "" Then
            objTipoArrecadacao.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objTipoArrecadacao.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Fills the bank list before the first button state is set.
    ''' </summary>
    Private Sub FrmTipoArrecadacao_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        objTipoArrecadacao.AlimentaBanco()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked chooses between searching by code and by description.
        objTipoArrecadacao.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        ' SoNumeros returns 0 for a rejected key, and setting Handled drops that character.
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtConta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta.KeyPress
    End Sub

    Private Sub TxtParam_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text: "123" selects Código and "abc" selects Descrição;
        ' empty text leaves the choice as it was.
        If TxtParam.Text <> "" Then
            If Not (IsNumeric(TxtParam.Text)) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as the Consultar button.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub BtAdcContribuinte_Click(sender As System.Object, e As System.EventArgs) Handles BtAdcContribuinte.Click
        ' Opens the bank form modally; its salvo flag is checked later when CmbBanco gets focus.
        FrmCadBanc.ShowDialog()
    End Sub

    Private Sub CmbBanco_GotFocus(sender As Object, e As System.EventArgs) Handles CmbBanco.GotFocus
        ' Reloads only after the bank form has saved; choosing a bank clears the flag, so each
        ' save causes a single reload.
        If FrmCadBanc.salvo Then
            objTipoArrecadacao.AlimentaBanco()
        End If
    End Sub

    Private Sub CmbBanco_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbBanco.SelectedIndexChanged
        FrmCadBanc.salvo = False
    End Sub

    Private Sub btExclui_Click(sender As System.Object, e As System.EventArgs) Handles btExclui.Click
        Dim anterior As Image = PBLogo.Image
        PBLogo.Image = Nothing
        If anterior IsNot Nothing Then anterior.Dispose()
    End Sub

    Private Sub btPesquisa_Click(sender As System.Object, e As System.EventArgs) Handles btPesquisa.Click
        ' The old image is cleared only after a file is chosen, so cancelling keeps the logo.
        Dim local As New OpenFileDialog

        local.Filter = "All Jpg files|*.jpg"
        local.Title = "Abrir Arq. Jpg"
        If local.ShowDialog = DialogResult.OK Then
            If Not (IsNothing(PBLogo.Image)) Then
                Dim anterior As Image = PBLogo.Image
                PBLogo.Image = Nothing
                anterior.Dispose()
            End If
            PBLogo.Image = Image.FromFile(local.FileName)
            ' Stretching fits any picture into the 115x44 box.
            PBLogo.SizeMode = PictureBoxSizeMode.StretchImage
        End If
        local.Dispose()
    End Sub

    Private Sub txtConvenioPix_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConvenioPix.KeyPress
        ' Uses the same digits-only filter as TxtCodigo.
        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then e.Handled = True
    End Sub
End Class
