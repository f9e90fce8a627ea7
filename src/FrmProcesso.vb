Public Class FrmProcesso
    ''' <summary>
    ''' Holds the edit mode. BtNovo sets "N", BtAlterar sets "A" and BtCancela sets "". BtSalvar
    ''' reads it to decide whether to run the duplicate-certificate check before writing.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' The form's only data object. Lookups, clearing, saving, deleting, navigation and grid
    ''' filling all go through this instance, and each call gets its values from the form's
    ''' controls.
    ''' </summary>
    Protected objProcesso As New dbProcesso

#Region "EventosTextBox"
    ''' <summary>
    ''' Runs on every keystroke in the year box. When both year and number hold text,
    ''' BuscarContribuinte is called with the current pair. When either box is empty,
    ''' LimparContribuinte is called instead.
    ''' </summary>
    Private Sub txtAnoCertidao_TextChanged(sender As Object, e As EventArgs) Handles txtAnoCertidao.TextChanged
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" Then
            objProcesso.BuscarContribuinte(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text))
        Else
            objProcesso.LimparContribuinte()
        End If
    End Sub

    ''' <summary>
    ''' Does the same check as the year box, but only when the number box loses focus. Editing the
    ''' number therefore refreshes the lookup once, when the user leaves the field.
    ''' </summary>
    Private Sub txtNCertidao_LostFocus(sender As Object, e As EventArgs) Handles txtNCertidao.LostFocus
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" Then
            objProcesso.BuscarContribuinte(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text))
        Else
            objProcesso.LimparContribuinte()
        End If
    End Sub

    Private Sub txtNCertidao_TextChanged(sender As Object, e As EventArgs) Handles txtNCertidao.TextChanged

    End Sub

    ''' <summary>
    ''' The KeyPress handlers send the key's character code to ValidaTextBox.SoNumeros. When it
    ''' returns 0, the key is marked handled and never reaches the box.
    ''' </summary>
    Private Sub txtAnoCertidao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAnoCertidao.KeyPress
        Dim Retorno As Short

        Retorno = Asc(e.KeyChar)
        Retorno = ValidaTextBox.SoNumeros(Retorno)
        If Retorno = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNCertidao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNCertidao.KeyPress
        Dim Retorno As Short

        Retorno = Asc(e.KeyChar)
        Retorno = ValidaTextBox.SoNumeros(Retorno)
        If Retorno = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAnoProcesso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAnoProcesso.KeyPress
        Dim Retorno As Short

        Retorno = Asc(e.KeyChar)
        Retorno = ValidaTextBox.SoNumeros(Retorno)
        If Retorno = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNProcesso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNProcesso.KeyPress
        Dim Retorno As Short

        Retorno = Asc(e.KeyChar)
        Retorno = ValidaTextBox.SoNumeros(Retorno)
        If Retorno = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Clears the data object's state and puts the toolbar and input panel into their starting
    ''' layout before the user acts.
    ''' </summary>
    Private Sub FrmProcesso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objProcesso.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

#Region "Botões"
    ''' <summary>
    ''' Starts insert mode. The certificate year and number boxes are re-enabled here because
    ''' BtAlterar disables them, and a new record must be keyed by a new certificate.
    ''' </summary>
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objProcesso.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        txtAnoCertidao.Enabled = True
        txtNCertidao.Enabled = True
        txtAnoCertidao.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            Dim resultaRegistro As String = ""

            ' This box is disabled in the designer, so only code can fill it. It is checked before
            ' the required-field checks, so blank certificate boxes show this message rather than
            ' the more specific ones.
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

            ' The key check runs only for new records. In alter mode the certificate boxes are
            ' locked, so the key cannot change. When VerificaChave returns any value above 0,
            ' nothing is saved.
            With objProcesso
                If Status = "N" Then
                    If .VerificaChave(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text)) > 0 Then
                        MsgBox("Combinação de ano e número de certidão já cadastrada!")
                        Exit Sub
                    End If
                End If
                ' Gravar gets the raw text of each box and the picker's date as a short date
                ' string. If this or any earlier step throws, the catch shows the message and
                ' BotaoInicio is skipped, so the toolbar stays in edit mode.
                .Gravar(txtAnoCertidao.Text, txtNCertidao.Text, txtAnoProcesso.Text, txtNProcesso.Text, dtDataDistribuicao.Value.ToShortDateString(), txtComarca.Text, txtVara.Text, txtValorHonorarios.Text, txtPercentualHonorarios.Text, txtObservacao.Text, TxtProcessoADM.Text)
                BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

#End Region

#Region "Botões de Navegação"
    ''' <summary>
    ''' All three amount boxes are reformatted by TextBoxMoeda on every text change. The designer
    ''' starts the fee and percentage boxes at "0,00".
    ''' </summary>
    Private Sub txtValor_TextChanged(sender As Object, e As EventArgs) Handles txtValor.TextChanged
        TextBoxMoeda(txtValor)
    End Sub

    Private Sub txtValorHonorarios_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorHonorarios.KeyPress
        Dim Retorno As Short

        Retorno = Asc(e.KeyChar)
        Retorno = ValidaTextBox.SoNumeros(Retorno)
        If Retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtValorHonorarios_TextChanged(sender As Object, e As EventArgs) Handles txtValorHonorarios.TextChanged
        TextBoxMoeda(txtValorHonorarios)
    End Sub

    Private Sub txtPercentualHonorarios_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPercentualHonorarios.KeyPress
        Dim Retorno As Short

        Retorno = Asc(e.KeyChar)
        Retorno = ValidaTextBox.SoNumeros(Retorno)
        If Retorno = 0 Then e.Handled = True
    End Sub

    Private Sub txtPercentualHonorarios_TextChanged(sender As Object, e As EventArgs) Handles txtPercentualHonorarios.TextChanged
        TextBoxMoeda(txtPercentualHonorarios)
    End Sub

    ''' <summary>
    ''' Because of Or, the not-found message appears when either certificate box is empty.
    ''' Entering alter mode locks the year and number so the loaded record's key stays fixed.
    ''' </summary>
    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If txtAnoCertidao.Text = "" Or txtNCertidao.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
            txtAnoCertidao.Enabled = False
            txtNCertidao.Enabled = False
        End If
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        ' Deletion needs the certificate pair and txtNajuizamento as well. That box is disabled,
        ' so only code gives it a value. Its text goes through CDbl, and the pair goes through
        ' CInt.
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" And txtNajuizamento.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = vbYes Then
                objProcesso.DeletarRegistro(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text), CDbl(txtNajuizamento.Text))
                'Limpa as variaveis
                objProcesso.Limpar()
            End If
            ' Runs whether the user confirms or declines, so the toolbar always goes back to its
            ' starting layout.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objProcesso.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' First and Last need no reference record. Previous and Next do nothing unless both
    ''' certificate boxes hold the current record's year and number.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objProcesso.MovePrimeiro()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" Then
            objProcesso.MoveAnterior(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If txtAnoCertidao.Text <> "" And txtNCertidao.Text <> "" Then
            objProcesso.MoveProximo(CInt(txtAnoCertidao.Text), CInt(txtNCertidao.Text))
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objProcesso.MoveUltimo()
    End Sub
#End Region

#Region "Modulo Seleção"
    ''' <summary>
    ''' Passes all four filter boxes as raw text, empty ones included, and AlimentaGrid fills DtGrid
    ''' from them.
    ''' </summary>
    Private Sub btnConsulta_Click(sender As Object, e As EventArgs) Handles btnConsulta.Click
        objProcesso.AlimentaGrid(DtGrid, txtConsAnoCertidao.Text, txtConsNCertidao.Text, txtConsAnoProcesso.Text, txtConsNProcesso.Text)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        ' Toggles the search panel. Before it is shown, the grid's columns are cleared and the
        ' panel is moved from its designer position near the form's right edge to (3, 30), over
        ' the entry area.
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

    Public Sub Carregar()
        Dim rowIndex As Integer

        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded in that case.
            ' Column 0 is converted with CDbl and columns 1 and 2 with CInt. Their order must
            ' match the columns AlimentaGrid produces. Any conversion or load failure is shown as
            ' a message instead of propagating.
            rowIndex = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If rowIndex > -1 Then
                objProcesso.Carregar(CDbl(DtGrid.Rows(rowIndex).Cells(0).Value), CInt(DtGrid.Rows(rowIndex).Cells(1).Value), CInt(DtGrid.Rows(rowIndex).Cells(2).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click loads the selected row, restores the starting toolbar and hides the search
    ''' panel. This matches the hide branch of BtPesquisar.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub txtObservacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObservacao.KeyPress

    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
#End Region

End Class
