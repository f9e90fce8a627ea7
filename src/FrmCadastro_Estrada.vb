''' <summary>
''' The rural property register (TCEM > Cadastro Propriedade; sistema 5): owner, property name,
''' location, INCRA number, area in hectares and alqueires, state, city and CEP. The toolbar works
''' as in the program's other registers (Status "N" after Novo, "A" after Alterar). A caller that
''' sets TxtCadastro and TxtConsulta before showing it (FrmCadastros) gets that property loaded.
''' </summary>
Public Class FrmCadastro_Estrada
    Protected objCadastro_Estrada As New dbCadastro_Estrada
    Dim Status As String = ""

    ''' <summary>
    ''' The owner and state combos are filled before any load, so Carregar can select their values.
    ''' A non-empty TxtConsulta means the caller preset TxtCadastro. The code is copied before
    ''' limpar, and the flag is cleared so it acts only once.
    ''' </summary>
    Private Sub FrmCadastro_Estrada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objCadastro_Estrada.AlimentaContribuinte()
        objCadastro_Estrada.AlimentaUF()
        If TxtConsulta.Text <> "" Then
            Dim cadastro As String = TxtCadastro.Text
            objCadastro_Estrada.limpar()
            objCadastro_Estrada.Carregar(Val(cadastro))
            TxtConsulta.Text = ""
        Else
            objCadastro_Estrada.limpar()
        End If
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objCadastro_Estrada.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' Novo proposes the next code from codigoautomatico. The user can still overwrite it,
        ' since TxtCadastro accepts digits.
        TxtCadastro.Text = objCadastro_Estrada.codigoautomatico()
        TxtContribuinte.Focus()
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCadastro.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        ' A save needs a code and an owner picked in the combo. A typed owner code that matches
        ' nothing fails here.
        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Obrigatório!")
            TxtCadastro.Focus()
            Exit Sub
        End If
        If CmbContribuinte.SelectedIndex < 0 Then
            MsgBox("Contribuinte Inválido!")
            TxtContribuinte.Focus()
            Exit Sub
        End If
        Try
            ' Only a new record is checked for an existing code. Alterar writes over the record
            ' with the code on screen.
            If Status = "N" AndAlso objCadastro_Estrada.VerificaChave(TxtCadastro.Text) > 0 Then
                MsgBox("Cadastro já Existente!")
                Exit Sub
            End If
            objCadastro_Estrada.Gravar(TxtCadastro.Text, CmbContribuinte.SelectedValue, TxtNome_Propriedade.Text, TxtLocalizacao.Text, TxtIncra.Text,
                                       TxtHectares.Text, TxtAlqueires.Text, CmbUF.SelectedValue, CmbCidade.SelectedValue, TxtCep.Text)
            Status = ""
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCadastro.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            objCadastro_Estrada.DeletaRegistro(TxtCadastro.Text)
            objCadastro_Estrada.limpar()
        End If
        ' The toolbar returns to browse mode whether or not the deletion was confirmed.
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objCadastro_Estrada.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objCadastro_Estrada.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objCadastro_Estrada.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Previous and next are found from the code on screen, so they do nothing when no property
        ' is loaded.
        If TxtCadastro.Text <> "" Then objCadastro_Estrada.MoveAnterior(TxtCadastro.Text)
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCadastro.Text <> "" Then objCadastro_Estrada.MoveProximo(TxtCadastro.Text)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            DtGrid.DataSource = Nothing
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            ' BringToFront keeps the panel above the other controls it is placed over.
            PainelConsulta.BringToFront()
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objCadastro_Estrada.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' Column 0 of the search grid holds the property code. The panel closes even when no row
        ' is focused.
        If DtGrid.CurrentRow IsNot Nothing Then objCadastro_Estrada.Carregar(Val(DtGrid.CurrentRow.Cells(0).Value))
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        ' The typed owner code selects the matching owner in the combo, and clearing the box
        ' clears the selection.
        If TxtContribuinte.Text <> "" Then CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text)) Else CmbContribuinte.SelectedIndex = -1
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' This is the other half of the link between the box and the combo. Writing the box's text
        ' does not raise LostFocus, so the two handlers do not call each other.
        If CmbContribuinte.SelectedIndex >= 0 Then TxtContribuinte.Text = CmbContribuinte.SelectedValue.ToString
    End Sub

    Private Sub CmbUF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUF.SelectedIndexChanged
        ' Cities are reloaded for the chosen state. A SelectedValue that is not a number, as can
        ' occur while the list is being bound, is skipped.
        If CmbUF.SelectedIndex >= 0 AndAlso IsNumeric(CmbUF.SelectedValue) Then objCadastro_Estrada.AlimentaCidade(CInt(CmbUF.SelectedValue))
    End Sub

    Private Sub SoNumeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress, TxtContribuinte.KeyPress, TxtHectares.KeyPress, TxtAlqueires.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        ' A comma gets past the digit filter only in the two area boxes, so "12,5" hectares can be
        ' typed. The code and owner boxes take digits only.
        If e.KeyChar = ","c AndAlso (sender Is TxtHectares OrElse sender Is TxtAlqueires) Then Exit Sub
        If ValidaTextBox.SoNumeros(keyascii) = 0 Then e.Handled = True
    End Sub

End Class
