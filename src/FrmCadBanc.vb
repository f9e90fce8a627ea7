''' <summary>
''' Runs the bank-account record cycle, with all data work handed to objCadBanc and toolbar and
''' frame states handed to CadSis. Load fills the state and street lists and puts the toolbar in its
''' start state. New or Alter sets Status and enables editing, and Save validates, writes and
''' returns to the start state. The search panel queries the grid, and a double-click loads the
''' chosen row back into the fields. Previous and Next browse relative to the hidden TxtId of the
''' record on screen.
''' </summary>
Public Class FrmCadBanc
    ''' <summary>
    ''' The single instance behind every clear, load, save, delete and move, so all handlers work on
    ''' the same record.
    ''' </summary>
    Protected objCadBanc As New dbCadBanc
    ''' <summary>
    ''' BtNovo sets "N", BtAlterar sets "A" and Cancel sets "". BtSalvar runs its bank-code and
    ''' duplicate checks only when the value is "N".
    ''' </summary>
    Private Status As String = ""
    ''' <summary>
    ''' This form only ever sets it to True, after a successful save.
    ''' </summary>
    Public salvo As Boolean = False
#Region "Rotinas"
    Public Sub Carregar()
        Try
            ' GetFirstRow gives -1 when no row is selected, so nothing loads. With row 2 selected,
            ' Linha is 2 and cell 0 of that row becomes the key.
            Dim Linha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Linha > -1 Then objCadBanc.Carregar(DtGrid.Rows(Linha).Cells(0).Value)
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
#End Region
#Region "Eventos dos Controles"



    Private Sub CmbEndereco_TextChanged(sender As Object, e As EventArgs) Handles CmbEndereco.TextChanged
        ' Each change of text re-filters the street list with what has been typed so far.
        objCadBanc.FiltraCmbRua(CmbEndereco.Text)
    End Sub
#End Region
#Region "Botões de Cadastro"
    Private Sub FrmCadBanc_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The fields are cleared and the lists filled before the toolbar is put in its start
        ' state.
        objCadBanc.limpar()
        objCadBanc.AlimentaUF()
        objCadBanc.AlimentaLogradouro()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        ' Clearing before enabling the frame makes the new record start empty.
        objCadBanc.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtBanco.Focus()
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' Fields count as a loaded record only when both bank code and branch are filled.
        If TxtBanco.Text = "" Or TxtAgencia.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            With objCadBanc
                If Status = "N" Then
                    ' Only a code of exactly three characters passes, so "001" passes and "1"
                    ' fails. Key presses and MaxLength 3 keep this field to digits.
                    If Len(TxtBanco.Text) <> 3 Then
                        MsgBox("Código do Banco Inválido, consultar febraban!")
                        Exit Sub
                    End If
                    ' The same bank, branch and account already stored returns more than zero and
                    ' blocks the save. An alteration skips this check, so the record's own key
                    ' does not stop it.
                    If .VerificaChave(TxtBanco.Text, TxtAgencia.Text, TxtConta.Text) > 0 Then
                        MsgBox("Código do Banco ja Cadastrado!")
                        Exit Sub
                    End If

                End If
                ' City and state are passed as the combos' SelectedValue, not their displayed
                ' text.
                .Gravar(TxtId.Text, TxtBanco.Text, TxtAgencia.Text, TxtConta.Text, TxtDescricao.Text,
                              CmbEndereco.Text, TxtNumero.Text, TxtBairro.Text, TxtComplemento.Text, CmbCidade.SelectedValue,
                              CmbUf.SelectedValue, TxtCep.Text, TxtTelefone.Text, TxtContato.Text)
                MsgBox("Cadastro Bancário salvo com sucesso!", MsgBoxStyle.Information)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                .limpar()
                TxtBanco.Focus()
                salvo = True
            End With
        Catch ex As Exception
            ' An error from Gravar lands here, so salvo keeps its old value.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtBanco.Text = "" Or TxtAgencia.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The record is deleted by the hidden id, not by bank code.
            objCadBanc.DeletaRegistro(TxtId.Text)
            objCadBanc.limpar()
        End If
        ' The start state comes back whether or not the deletion was confirmed.
        CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub
    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objCadBanc.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtBanco.Text <> "" Then
            ' Moves relative to the current id, and only while a record is shown.
            objCadBanc.moveanterior(TxtId.Text)
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objCadBanc.MoveUltimo()
    End Sub

    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            ' AlimentaCidade shows an error while loading cities, and the city list is left as it
            ' was.
            objCadBanc.AlimentaCidade(CmbUf.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        'MOSTRAR OU ESCONDER O PAINEL DE CONSULTA

        If Not PainelConsulta.Visible Then
            'LIMPAR O DTGRID

            DtGrid.Columns.Clear()
            'POSICIONAR O PAINEL NO TAMANHO DO FORMULÁRIO
            PainelConsulta.Top = 30
            ' This places the panel over the edit frame.
            PainelConsulta.Left = 3
            'DEIXAR OS BOTÕES DO TOOLBAR INVISIVEIS
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            'Mostrar o Painel de Consulta
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            'Esconder o Painel de Consulta
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked decides whether TxtParam is searched as a code or as a name.
        objCadBanc.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' The row is loaded before the panel hides, while its selection still exists.
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objCadBanc.MovePrimeiro()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtBanco.Text <> "" Then
            objCadBanc.moveproximo(TxtId.Text)
        End If
    End Sub

    Private Sub TxtBanco_EnabledChanged(sender As Object, e As EventArgs) Handles TxtBanco.EnabledChanged

    End Sub

    Private Sub TxtBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBanco.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' A result of 0 marks the key as rejected, and setting e.Handled drops the character.
        Tecla = ValidaTextBox.SoNumeros(Tecla)

        If Tecla = 0 Then
            'Cancelar dígitacao da letra.
            e.Handled = True   'SOMO NUMERO
        End If

    End Sub

    Private Sub TxtTelefone_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTelefone.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' This uses the same digits-only filter as the bank code field.
        Tecla = ValidaTextBox.SoNumeros(Tecla)

        If Tecla = 0 Then
            'Cancelar dígitacao da letra.
            e.Handled = True   'SOMO NUMERO
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter runs the same query as the Consultar button.
                Button1.PerformClick()
            Case Else

        End Select
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' "237" selects the code search and "Caixa" selects the name search. Empty text leaves
            ' the current choice.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True

            End If
        End If
    End Sub

#End Region
End Class
