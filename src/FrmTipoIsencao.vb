''' <summary>
''' Screen code for tax-exemption types, with every data operation delegated to objTipoIsencao while
''' the form only reads its own fields and hands the toolbar and Frame panel to BotaoInicio,
''' BotaoNovoAlterar or BotaoPesquisa. Status carries the edit mode between clicks: BtNovo sets "N",
''' BtAlterar sets "A", BtCancela clears it, and BtSalvar reads it. Searching runs from BtPesquisar
''' (shows PainelConsulta), through Consultar or Enter (fills DtGrid), to a grid double-click, which
''' loads the selected row via Carregar and hides the panel again.
''' </summary>
Public Class FrmTipoIsencao

    Protected objTipoIsencao As New dbTipoIsencao
    Protected objSistema As New dbSistema
    Dim Status As String = "" '*** Variável que guarda o Status da operação

    '*** Procedimento de Inclusão de um Novo Registro  
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objTipoIsencao.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Text = objTipoIsencao.codigoautomatico
        TxtCodigo.Focus()
    End Sub

    '*** Método de Gravação ***
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            With objTipoIsencao
                If Status = "N" Then
                    ' The duplicate check runs only for new records, and the key is the code
                    ' together with the selected system, so the same code under another system
                    ' passes.
                    If .VerificaChave(TxtCodigo.Text, CmbSistema.SelectedValue) > 0 Then '*** Verifica se o Registro está Duplicado ***
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                ' TxtObservacao is the coverage list, so its Text is the whole item, for example
                ' "1 - Impostos", and that full text is what Gravar receives.
                If TxtCodigo.Text = "" Or TxtDescricao.Text = "" Or TxtObservacao.Text = "" Or CmbSistema.Text = "" Then
                    MsgBox("Preencha todos os campos obrigatórios! *", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' TxtCodigo allows 10 characters, so a code such as 9999999999 exceeds 2147483647;
                ' CInt then throws OverflowException, which the Catch below reports.
                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, TxtObservacao.Text, CmbSistema.SelectedValue)
                MsgBox("Tipo de Isenção salvo com sucesso!", MsgBoxStyle.Information)
                objTipoIsencao.limpar()
                BotaoInicio(ToolBotoes, Frame)
                TxtCodigo.Focus()

            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

    '*** Procedimento de Alteração ***
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    '*** Função de carregar registros encontrados
    Sub Carregar()
        Try
            Dim Item As Integer
            ' GetFirstRow returns -1 when no row is selected, so a double-click on an empty grid
            ' loads nothing.
            Item = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Item > -1 Then
                ' Column 0 and column 3 of the row are passed as the record key; Val turns a
                ' non-numeric cell into 0.
                objTipoIsencao.Carregar(Val(DtGrid.Rows(Item).Cells(0).Value), Val(DtGrid.Rows(Item).Cells(3).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    '*** Procedimento de Deleção de Registro ***
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            objTipoIsencao.DeletaRegistro(TxtCodigo.Text)
            objTipoIsencao.limpar()
        End If
        ' The buttons return to their initial state whether or not the deletion was confirmed.
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objTipoIsencao.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    '*** Move para o Primeiro Registro
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objTipoIsencao.MovePrimeiro()
    End Sub

    '*** Move para o Último Registro
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objTipoIsencao.MoveUltimo()
    End Sub

    '*** Move para o Anterior
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and next need the current code as their anchor, so they do nothing on an empty
        ' form, unlike first and last.
        If TxtCodigo.Text = "" Then
            Exit Sub
        End If
        objTipoIsencao.MoveAnterior(TxtCodigo.Text)
    End Sub

    '*** Move para o Próximo
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text = "" Then
            Exit Sub
        End If
        objTipoIsencao.MoveProximo(TxtCodigo.Text)
    End Sub

    '*** Abre Ferramenta de Pesquisa ***
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns are cleared each time the panel opens, so AlimentaGrid starts from an empty
            ' column set.
            DtGrid.Columns.Clear()
            ' The panel is moved up over Frame; at its designer top of 198 its 167-pixel height
            ' would run past the 267-pixel client area, while at 30 it ends at 197.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    '*** Consulta os Tipos de Isenção Cadastrados
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked chooses between searching by code and searching by name.
        objTipoIsencao.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    '*** Valida Somente Números  
    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        ' SoNumeros returning 0 marks the key as rejected, and setting Handled drops it from the
        ' box.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    '*** Duplo CLick no Grid - Faz o Carregamento no Grid 
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Call Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmTipoIsencao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The system list is filled before limpar and the button setup run.
        objTipoIsencao.AlimentaSistema()
        objTipoIsencao.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text = "" Then
            Exit Sub
        End If
        ' Typing "12" selects Código, typing "Isento" selects Nome; an empty box leaves the choice
        ' unchanged.
        If Not IsNumeric(TxtParam.Text) Then
            OptDescricao.Checked = True
        Else
            OptCodigo.Checked = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter in the search box acts as a click on Consultar.
                Button1.PerformClick()
        End Select
    End Sub
End Class
