''' <summary>
''' A Windows form for registering processes tied to a certificate, identified by certificate year
''' plus certificate number, and all data work goes through one shared dbProcesso instance. Entering
''' both key fields triggers a contributor lookup, and saving requires that lookup to have filled
''' the contributor code. The Status field carries the mode chosen by the toolbar ("N" after New,
''' "A" after Alter, empty after Cancel), and Save consults it to decide whether to check for a
''' duplicate key. A search panel lists matches in a grid, and double-clicking a row loads that
''' record back into the form.
''' </summary>
Public Class FrmProcesso
    ''' <summary>
    ''' Mode flag read by BtSalvar_Click: only "N" triggers the duplicate-key check, so an edit can
    ''' re-save an existing key.
    ''' </summary>
    Dim Status As String = ""
    Protected objProcesso As New dbProcesso

    Private Sub txtAnoCertidao_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnoCertidao.TextChanged
        ' The lookup reruns on every keystroke in the year field. For example, with number 15
        ' already entered, typing year "14" looks up (1, 15) and then (14, 15). Clearing either
        ' field clears the contributor instead.
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" Then
            objProcesso.BuscarContribuinte(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text))
        Else
            objProcesso.LimparContribuinte()
        End If
    End Sub

    Private Sub txtNCertidao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNCertidao.LostFocus
        ' Repeats the year-field lookup when leaving the number field, so typing the number alone
        ' still triggers a search.
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" Then
            objProcesso.BuscarContribuinte(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text))
        Else
            objProcesso.LimparContribuinte()
        End If
    End Sub

    Private Sub txtNCertidao_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNCertidao.TextChanged
    End Sub

    Private Sub txtAnoCertidao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnoCertidao.KeyPress
        ' SoNumeros returns 0 for a rejected key. Setting Handled keeps that character out of the
        ' box. The same pattern guards every numeric field below.
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNCertidao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNCertidao.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAnoProcesso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnoProcesso.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNProcesso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNProcesso.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmProcesso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts with an empty record and the toolbar in its idle state.
        objProcesso.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' Sets "N" before clearing so the later save runs the duplicate check. The key fields are
        ' re-enabled because Alter leaves them disabled.
        Status = "N"
        objProcesso.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        txtAnoCertidao.Enabled = True
        txtNCertidao.Enabled = True
        txtAnoCertidao.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            Dim obj As dbProcesso
            Dim Msg As String = ""
            ' An empty contributor code means the certificate lookup found nothing, so saving is
            ' refused before the other required fields are checked.
            If txtCodContribuinte.Text = "" Then
                MsgBox("Certidão Não Encontrada!")
                Exit Sub
            End If
            If txtAnoCertidao.Text = "" Then
                MsgBox("Campo obrigatório ano certidão em branco")
                txtAnoCertidao.Focus()
                Exit Sub
            End If
            If txtNCertidao.Text = "" Then
                MsgBox("Campo obrigatório número certidão em branco")
                txtNCertidao.Focus()
                Exit Sub
            End If
            If txtAnoProcesso.Text = "" Then
                MsgBox("Campo obrigatório ano processo em branco")
                txtAnoProcesso.Focus()
                Exit Sub
            End If
            If txtNProcesso.Text = "" Then
                MsgBox("Campo obrigatório número processo em branco")
                txtNProcesso.Focus()
                Exit Sub
            End If
            obj = objProcesso
            If Status = "N" Then
                ' A count above zero means the year/number pair already exists, so a new record
                ' would duplicate it.
                If obj.VerificaChave(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text)) > 0 Then
                    MsgBox("Combinação de ano e número de certidão já cadastrada!")
                    Exit Sub
                End If
            End If
            ' The date goes through ToShortDateString and back through CDate, which drops the time
            ' part, so only the calendar day is stored.
            obj.Gravar(txtAnoCertidao.Text, txtNCertidao.Text, txtAnoProcesso.Text,
                       txtNProcesso.Text, CDate(dtDataDistribuicao.Value.ToShortDateString), txtComarca.Text,
                       txtVara.Text, txtValorHonorarios.Text, txtPercentualHonorarios.Text,
                       txtObservacao.Text, TxtProcessoADM.Text)
            CadSis.BotaoInicio(ToolBotoes, Frame)
            obj = Nothing
        Catch ex As Exception
            ' Any failure in validation conversions or in Gravar ends here, and the form stays in
            ' edit mode.
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub txtValor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValor.TextChanged
        ' Reformats the text after each change, including changes the formatter itself makes.
        Utils.TextBoxMoeda(txtValor)
    End Sub

    Private Sub txtValorHonorarios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorHonorarios.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtValorHonorarios_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValorHonorarios.TextChanged
        Utils.TextBoxMoeda(txtValorHonorarios)
    End Sub

    Private Sub txtPercentualHonorarios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPercentualHonorarios.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtPercentualHonorarios_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPercentualHonorarios.TextChanged
        Utils.TextBoxMoeda(txtPercentualHonorarios)
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' The check blocks only when both key fields are empty; one filled field is enough to
        ' enter edit mode.
        If txtAnoCertidao.Text = "" And txtNCertidao.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' Locks the key fields so an edit cannot change which record the save targets.
        txtAnoCertidao.Enabled = False
        txtNCertidao.Enabled = False
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        ' Deletion needs the certificate key plus the filing value, which is converted with CDbl
        ' and passed as the third key part.
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" And txtNajuizamento.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objProcesso.DeletarRegistro(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text), CDbl(txtNajuizamento.Text))
                objProcesso.Limpar()
            End If
            ' The toolbar returns to idle whether or not the user confirmed the deletion.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Clearing the mode means a later save without New or Alter skips the duplicate check.
        Status = ""
        objProcesso.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objProcesso.MovePrimeiro()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and Next move relative to the key currently shown, so they do nothing on an
        ' empty form. First and Last need no current key.
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" Then
            objProcesso.MoveAnterior(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" Then
            objProcesso.MoveProximo(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text))
        End If
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objProcesso.MoveUltimo()
    End Sub

    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsulta.Click
        ' The consultation fields are passed as raw text, so empty filters reach AlimentaGrid
        ' unchanged.
        objProcesso.AlimentaGrid(DtGrid, txtConsAnoCertidao.Text, txtConsNCertidao.Text, txtConsAnoProcesso.Text, txtConsNProcesso.Text)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clears old columns before showing the panel, so the grid starts empty until Consult
            ' fills it again.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            ' A second click on Search hides the panel and restores the idle toolbar.
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
            Exit Sub
        End If
    End Sub

    Sub Carregar()
        Dim LRow As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, and in that case nothing is loaded.
            LRow = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If LRow > -1 Then
                ' Cells 0, 1 and 2 must hold a Double value followed by two integers, in the order
                ' Carregar expects. A conversion failure is caught and only a message is shown.
                objProcesso.Carregar(CDbl(DtGrid.Rows(LRow).Cells(0).Value),
                                     CInt(DtGrid.Rows(LRow).Cells(1).Value),
                                     CInt(DtGrid.Rows(LRow).Cells(2).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
            Exit Sub
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row first, then closes the search panel and returns to the idle
        ' toolbar.
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub txtObservacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtObservacao.KeyPress
    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick
    End Sub
End Class
