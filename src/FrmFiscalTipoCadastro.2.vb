''' <summary>
''' Maintains fiscal registration types. The click handlers check the text boxes and hand loading,
''' saving, deleting, navigation and grid searches to the shared objFiscalTipoCadastro instance.
''' Status marks the pending save as new ("N"), an alteration ("A") or neither, and only "N"
''' triggers the duplicate-key check before Gravar. BotaoInicio, BotaoNovoAlterar and BotaoPesquisa
''' receive the toolbar and frame to switch between idle, editing and search modes.
''' </summary>
Public Class FrmFiscalTipoCadastro
    Protected objFiscalTipoCadastro As New dbFiscalTipoCadastro
    ''' <summary>
    ''' Empty means no edit in progress. BtCancela resets it but a successful save does not, so the
    ''' last value stays until another button sets it.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objFiscalTipoCadastro.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' The code from codigoautomatico is filled in after the mode switch, and focus moves there
        ' so the user can keep or change it.
        TxtCodigo.Text = objFiscalTipoCadastro.codigoautomatico()
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If

            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            With objFiscalTipoCadastro
                If Status = "N" Then
                    ' Only new records are checked, so saving in "A" mode with an existing code
                    ' goes straight to Gravar. Any result above zero counts as a duplicate and
                    ' stops the save.
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, TxtObservacao.Text)
                MsgBox("Tipo de cadastro gravado com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objFiscalTipoCadastro.limpar()
            End With
        Catch eIOException As Exception
            ' Every exception lands here, including CInt failing on non-numeric code text.
            ' BotaoInicio is skipped, so the form stays in editing mode.
            MsgBox("Erro na Gravação!" + vbNewLine + eIOException.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim ln As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If ln > -1 Then
                ' Val reads leading digits before CInt, so a cell holding "12abc" loads key 12 and
                ' non-numeric text loads key 0.
                objFiscalTipoCadastro.Carregar(CInt(Val(DtGrid.Rows(ln).Cells(0).Value)))
            End If
        Catch eg As Exception
            MsgBox("Erro na Consulta, Informar Vendix Sistemas")
        End Try
    End Sub
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objFiscalTipoCadastro.DeletaRegistro(CInt(TxtCodigo.Text))
                objFiscalTipoCadastro.limpar()
            End If
            ' The toolbar returns to idle whether the user answers Yes or No.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objFiscalTipoCadastro.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Handles BtPrimeiro, so this moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objFiscalTipoCadastro.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objFiscalTipoCadastro.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            ' Navigation is relative to the current code, and an empty code does nothing.
            objFiscalTipoCadastro.MoveAnterior(CInt(TxtCodigo.Text))
        End If

    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objFiscalTipoCadastro.MoveProximo(CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns are cleared each time the panel opens, so the grid stays empty until
            ' AlimentaGrid runs again.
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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid whether TxtParam holds a code or a description.
        ' TxtParam_TextChanged sets it automatically.
        objFiscalTipoCadastro.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A result of 0 from SoNumeros means the key is rejected, and e.Handled keeps it out of
        ' the text box.
        KeyAscii = CShort(SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' The selected row is loaded first, then the panel closes and the toolbar returns to idle.
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmFiscalTipoCadastro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objFiscalTipoCadastro.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        'verifica se o conteudo do TextBox TxtParam e um numero
        If TxtParam.Text <> "" Then
            ' "12" switches to code search and "ab" to description search. Empty text leaves the
            ' current choice unchanged.
            If IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub

End Class
