''' <summary>
''' A Windows form for entering, editing, deleting, browsing and searching bank account records,
''' with all data work handed to the shared objCadBanc instance. The Status field carries the edit
''' mode between button clicks. New sets it to "N", Alter sets it to "A" and Cancel clears it. Save
''' reads it to decide whether a new record's bank code and key must be checked first. The search
''' panel fills DtGrid, and a double-click loads the chosen row. The navigation buttons pass the
''' current TxtId so objCadBanc can move relative to the record on screen.
''' </summary>
Public Class FrmCadBanc
    'Classe para Operações com os Arquivos
    Protected objCadBanc As New dbCadBanc
    'Variaveis
    Dim Status As String = ""
    ''' <summary>
    ''' Set to True after each successful save and never reset to False in this class.
    ''' </summary>
    Public salvo As Boolean = False

    ''' <summary>
    ''' Takes the first selected grid row and passes the value of its first cell to
    ''' objCadBanc.Carregar. With no selection GetFirstRow returns -1, so nothing loads. Any failure
    ''' shows only a generic message.
    ''' </summary>
    Public Sub Carregar()
        Try
            Dim pos As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If pos > -1 Then
                objCadBanc.Carregar(DtGrid.Rows(pos).Cells(0).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub CmbEndereco_TextChanged(sender As Object, e As EventArgs) Handles CmbEndereco.TextChanged
        objCadBanc.FiltraCmbRua(CmbEndereco.Text)
    End Sub

    Private Sub FrmCadBanc_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clears the fields before the UF and street lists are filled, then sets the buttons to
        ' their starting state.
        objCadBanc.limpar()
        objCadBanc.AlimentaUF()
        objCadBanc.AlimentaLogradouro()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objCadBanc.limpar()
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        TxtBanco.Focus()
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' Or evaluates both sides. A blank bank or a blank agency refuses edit mode.
        If TxtBanco.Text = "" Or TxtAgencia.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            With objCadBanc
                ' The checks run only in "N" mode. In "A" or blank mode the record goes straight
                ' to Gravar. For example, "01" (length 2) is rejected, while "001" passes the
                ' length check.
                If Status = "N" Then
                    'Valida Código
                    If Len(TxtBanco.Text) <> 3 Then
                        MsgBox("Código do Banco Inválido, consultar febraban!")
                        Exit Sub
                    End If
                    'Valida Existencia de Chave
                    If .VerificaChave(TxtBanco.Text, TxtAgencia.Text, TxtConta.Text) > 0 Then
                        MsgBox("Código do Banco ja Cadastrado!")
                        Exit Sub
                    End If

                End If

                'Salvar Registro
                .Gravar(TxtId.Text, TxtBanco.Text, TxtAgencia.Text, TxtConta.Text, TxtDescricao.Text, CmbEndereco.Text, TxtNumero.Text, TxtBairro.Text, TxtComplemento.Text, CmbCidade.SelectedValue, CmbUf.SelectedValue, TxtCep.Text, TxtTelefone.Text, TxtContato.Text)

                MsgBox("Cadastro Bancário salvo com sucesso!", vbInformation)


                'Estado de Botoes
                BotaoInicio(Me.ToolBotoes, Me.Frame)
                ' The fields are cleared only after Gravar returns without an exception. On
                ' failure the catch keeps the typed data on screen.
                objCadBanc.limpar()
                TxtBanco.Focus()
                salvo = True
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click

        ' The current record needs both a bank and an agency. The toolbar resets afterwards
        ' whether the user confirmed the delete or not.
        If TxtBanco.Text <> "" And TxtAgencia.Text <> "" Then

            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = vbYes Then

                'Exclusão Física
                objCadBanc.DeletaRegistro(TxtId.Text)

                objCadBanc.limpar()

            End If

            BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If

    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Clearing Status means a later save skips the new-record checks.
        Status = ""
        objCadBanc.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Moves only while a record is shown, using its Id as the reference point.
        If TxtBanco.Text <> "" Then
            objCadBanc.moveanterior(TxtId.Text)
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objCadBanc.MoveUltimo()
    End Sub

    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            ' Any exception from AlimentaCidade is swallowed, and the city list stays as it was.
            objCadBanc.AlimentaCidade(CmbUf.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        ' Toggles the panel. Opening it clears the grid's columns and places the panel at left 3,
        ' top 30.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Searches with TxtParam, and OptCodigo decides which search mode is used.
        objCadBanc.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then returns the toolbar and hides the panel.
        Carregar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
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
        'Validaçao com Classe
        Dim cod As Short = Asc(e.KeyChar)
        'So Inteiros
        cod = ValidaTextBox.SoNumeros(cod)

        ' A SoNumeros result of 0 marks the key handled, so the character is not typed. The
        ' telephone field uses the same rule.
        If cod = 0 Then e.Handled = True
    End Sub

    Private Sub TxtTelefone_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTelefone.KeyPress
        'Validaçao com Classe
        Dim cod As Short = Asc(e.KeyChar)
        'So Inteiros
        cod = ValidaTextBox.SoNumeros(cod)

        If cod = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Pressing Enter runs the search as if Button1 were clicked.
            Case Keys.Enter
                'Ok acionar botao consulta
                Button1.PerformClick()
            Case Else

        End Select
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text. "123" checks OptCodigo, "abc" checks OptDescricao,
        ' and empty text leaves the choice as it was.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

End Class
