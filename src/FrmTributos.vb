''' <summary>
''' Edits tax records for one fiscal year through a single dbTributos instance, which does all data
''' access: filling the lookup lists, filling the search grid, loading, saving, deleting and moving
''' between records. The form only validates input, tracks whether it is adding or changing a record
''' in Status, and switches the toolbar and panels through the CadSis helpers. Load fills the lookup
''' lists for the working year and clears the record; the search panel fills the grid, and
''' double-clicking a row loads that record. Apart from the grid, no control is handed to
''' dbTributos, so whatever fills or clears the entry fields lives outside this class.
''' </summary>
Public Class FrmTributos

    ''' <summary>
    ''' One instance for the form's lifetime, shared by every handler below.
    ''' </summary>
    Protected objTributos As New dbTributos
    ''' <summary>
    ''' "N" after Novo, "A" after Alterar, "" after Cancela; only "N" makes Salvar check for a
    ''' duplicate key.
    ''' </summary>
    Dim Status As String = ""

    ''' <summary>
    ''' Loads the first selected grid row, reading the key from cells 1 to 3 and ignoring cell 0.
    ''' Val turns a non-numeric cell into 0. With no selection rowIndex is -1 and nothing is loaded;
    ''' any exception only raises a message box.
    ''' </summary>
    Sub Carregar()
        Try
            Dim rowIndex As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If rowIndex > -1 Then
                Me.objTributos.Carregar(Val(DtGrid.Rows(rowIndex).Cells(1).Value), Val(DtGrid.Rows(rowIndex).Cells(2).Value), Val(DtGrid.Rows(rowIndex).Cells(3).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the chosen row, puts the toolbar back in its idle state and hides the search panel.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Me.PainelConsulta.Visible = False
    End Sub

    ''' <summary>
    ''' Sets the mode before clearing, so the next save is treated as an insert.
    ''' </summary>
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        Me.objTributos.limpar()
        Call CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        Me.TxtExercicio.Focus()
    End Sub

    ''' <summary>
    ''' The required-field checks test the combo's Text, not SelectedValue.
    ''' </summary>
    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            If Me.CmbSistema.Text = "" Then
                MsgBox("Sistema Obrigatório!", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If Me.TxtTributo.Text = "" Then
                MsgBox("Tributo Obrigatório!", MsgBoxStyle.Critical)
                Exit Sub
            End If
            With Me.objTributos
                If Status = "N" Then
                    ' The key is year, system SelectedValue and tax code; a count above zero means
                    ' it already exists.
                    If .VerificaChave(Me.TxtExercicio.Text, Me.CmbSistema.SelectedValue, Me.TxtTributo.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
            ' Arguments are positional, so their order must match Gravar's parameters; the amount
            ' goes as the text of TxtValor.
            .Gravar(Me.TxtExercicio.Text, Me.CmbSistema.SelectedValue, Me.TxtTributo.Text, _
            Me.TxtDescricao.Text, Me.CmbPlano.SelectedValue, Me.TxtValor.Text, Me.TxtLei.Text, Me.CmbCorrecao.SelectedValue, Me.CmbMulta.SelectedValue, Me.CmbJuros.SelectedValue, _
            Me.CmbCorrecao_Div.SelectedValue, Me.CmbMulta_Div.SelectedValue, Me.CmbJuros_Div.SelectedValue, Me.CmbDividaAtiva.SelectedValue, Me.CmbHonorario.SelectedValue, Me.CmbArrecadacao.SelectedValue)
            ' Skipped if Gravar throws, because control jumps to the Catch.
            Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            MsgBox("Tributos salvo com sucesso!", MsgBoxStyle.Information)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' All three key fields must be filled; Or evaluates every test, which is harmless here.
    ''' </summary>
    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If Me.TxtExercicio.Text = "" Or Me.CmbSistema.Text = "" Or Me.TxtTributo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            Call CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the search panel. Clearing the columns lets AlimentaGrid rebuild them. Top 30 and
    ''' Left 3 place the panel over the entry frame, away from its design-time spot at 571,24. The
    ''' search year starts at the working year.
    ''' </summary>
    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Me.PainelConsulta.Visible = False Then
            Me.DtGrid.Columns.Clear()
            Me.PainelConsulta.Top = 30
            Me.PainelConsulta.Left = 3
            Call CadSis.BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            Me.PainelConsulta.Visible = True
            TxtConsExerc.Text = CadSis.WkExercicio
        Else
            Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            Me.PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Leaves add or change mode without saving and clears the record.
    ''' </summary>
    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Me.Status = ""
        Me.objTributos.limpar()
        Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    ''' <summary>
    ''' Needs a complete key. The toolbar goes back to idle whether the user confirms or declines.
    ''' </summary>
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If Me.TxtExercicio.Text <> "" And Me.CmbSistema.Text <> "" And Me.TxtTributo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Me.objTributos.DeletaRegistro(Me.TxtExercicio.Text, Me.CmbSistema.SelectedValue, Me.TxtTributo.Text)
                Me.objTributos.limpar()
            End If
            Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    ''' <summary>
    ''' First and last need no current record.
    ''' </summary>
    Private Sub BtPrimeiro_Click_1(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        Me.objTributos.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        Me.objTributos.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Moving is relative to the current key, so year and tax code must be present; the system is
    ''' passed without a check.
    ''' </summary>
    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If Me.TxtExercicio.Text <> "" And Me.TxtTributo.Text <> "" Then
            Me.objTributos.moveproximo(Me.TxtExercicio.Text, Me.CmbSistema.SelectedValue, Me.TxtTributo.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If Me.TxtExercicio.Text <> "" And Me.TxtTributo.Text <> "" Then
            Me.objTributos.moveanterior(Me.TxtExercicio.Text, Me.CmbSistema.SelectedValue, Me.TxtTributo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Reloads every year-dependent lookup list for the typed year before filling the grid, so
    ''' loaded records can match those lists.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Me.TxtConsExerc.Text = "" Then
            MsgBox("Exercício Obrigatório para Consulta!")
        Else
            Me.objTributos.AlimentaPlanos(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaHonorario(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaMulta(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaJuros(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaCorrecao(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaJurosDiv(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaMultaDiv(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaCorrecaoDiv(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaDividaAtiva(Me.TxtConsExerc.Text)
            Me.objTributos.AlimentaGrid(Me.DtGrid, Me.TxtConsExerc.Text, Me.TxtParam.Text)
        End If
    End Sub

    ''' <summary>
    ''' The collection-type and system lists do not depend on a year; the others use
    ''' CadSis.WkExercicio. limpar runs only after all lists are filled.
    ''' </summary>
    Private Sub FrmTributos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.objTributos.AlimentaTipoArrecadacao()
        Me.objTributos.AlimentaSistema()
        Me.objTributos.AlimentaPlanos(CadSis.WkExercicio)
        Me.objTributos.AlimentaHonorario(CadSis.WkExercicio)
        Me.objTributos.AlimentaMulta(CadSis.WkExercicio)
        Me.objTributos.AlimentaJuros(CadSis.WkExercicio)
        Me.objTributos.AlimentaCorrecao(CadSis.WkExercicio)
        Me.objTributos.AlimentaJurosDiv(CadSis.WkExercicio)
        Me.objTributos.AlimentaMultaDiv(CadSis.WkExercicio)
        Me.objTributos.AlimentaCorrecaoDiv(CadSis.WkExercicio)
        Me.objTributos.AlimentaDividaAtiva(CadSis.WkExercicio)

        Me.objTributos.limpar()
        Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    Private Sub TxtValor_SizeChanged(sender As Object, e As EventArgs) Handles TxtValor.SizeChanged

    End Sub

    ''' <summary>
    ''' Runs on every text change, including changes made by code.
    ''' </summary>
    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        Utils.TextBoxMoeda(Me.TxtValor)
    End Sub

    ''' <summary>
    ''' A result of 0 from SoNumeros rejects the key; setting Handled keeps the character out of the
    ''' box.
    ''' </summary>
    Private Sub TxtTributo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTributo.KeyPress
        Dim Tecla As Short
        Tecla = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtTributo_TextChanged(sender As Object, e As EventArgs) Handles TxtTributo.TextChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Tecla As Short
        Tecla = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The amount box uses the same key filter as the key fields.
    ''' </summary>
    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim Tecla As Short
        Tecla = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If Tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TxtConsExerc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim Tecla As Short
        Tecla = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in the search text runs the search as if Consultar were clicked.
    ''' </summary>
    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.Button1.PerformClick()
        End Select
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub CmbCorrecao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCorrecao.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' When the correction class changes, its value is copied into the interest and penalty combos
    ''' that are still empty. Any exception from these assignments is caught and ignored.
    ''' </summary>
    Private Sub CmbCorrecao_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbCorrecao.SelectedValueChanged
        Try
            If Me.CmbJuros.Text = "" Then
                Me.CmbJuros.SelectedValue = Me.CmbCorrecao.SelectedValue
            End If
            If Me.CmbMulta.Text = "" Then
                Me.CmbMulta.SelectedValue = Me.CmbCorrecao.SelectedValue
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbCorrecao_Div_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCorrecao_Div.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same defaulting for the overdue-debt group, copying the overdue-debt correction value into
    ''' empty interest and penalty combos.
    ''' </summary>
    Private Sub CmbCorrecao_Div_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbCorrecao_Div.SelectedValueChanged
        Try
            If Me.CmbJuros_Div.Text = "" Then
                Me.CmbJuros_Div.SelectedValue = Me.CmbCorrecao_Div.SelectedValue
            End If
            If Me.CmbMulta_Div.Text = "" Then
                Me.CmbMulta_Div.SelectedValue = Me.CmbCorrecao_Div.SelectedValue
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A DropDownList combo cannot be edited by typing, so the Delete key is how the user clears
    ''' the collection agreement from the keyboard.
    ''' </summary>
    Private Sub CmbArrecadacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbArrecadacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.CmbArrecadacao.SelectedIndex = -1
        End If
    End Sub
End Class
