''' <summary>
''' Registration form for notary registry offices. All data access goes through objCartorio, while
''' CadSis switches the toolbar and Frame between the initial, edit and search states.
''' </summary>
Public Class FrmCartorio

    ''' <summary>
    ''' One shared data helper used by every handler. It is Protected, so forms derived from this
    ''' one can also reach it.
    ''' </summary>
    Protected objCartorio As New dbCartorio
    ''' <summary>
    ''' Edit mode flag. BtNovo sets it to "N", BtAlterar sets it to "A" and cancelling sets it to
    ''' "". BtSalvar runs the duplicate-code check only when it holds "N".
    ''' </summary>
    Private Status As String = ""

    ''' <summary>
    ''' Loads the office whose code is in the first column of the grid's first selected row. Only
    ''' the grid double-click calls it.
    ''' </summary>
    Public Sub Carregar()

        Try
            Dim linha As Integer

            ' GetFirstRow returns -1 when no row is selected, so the guard skips loading.
            ' Selecting the third row gives 2, and that row's Cells(0) value is passed to
            ' objCartorio.Carregar.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If linha > -1 Then
                objCartorio.Carregar(Me.DtGrid.Rows(linha).Cells(0).Value)
            End If

        Catch ex As Exception
            ' Any failure during loading shows a fixed message, and the exception text is not
            ' displayed.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub
    Private Sub CmbEndereco_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbEndereco.TextChanged
        ' Each change to the street text re-filters the street list through objCartorio, using the
        ' text typed so far.
        objCartorio.FiltraCmbRua(CmbEndereco.Text)

    End Sub

    ''' <summary>
    ''' On load the form clears the fields, fills the state and street lists, and then puts the
    ''' toolbar into its initial state.
    ''' </summary>
    Private Sub FrmCartorio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCartorio.limpar()
        objCartorio.AlimentaUF()
        objCartorio.AlimentaLogradouro()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objCartorio.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Focus()
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty code means no record is loaded, so editing is refused.
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If

    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try

            With objCartorio

                ' Code and name are the only required fields. A missing one focuses its box and
                ' leaves before anything is written.
                If TxtCodigo.Text = "" Then
                    MsgBox("Informe o código!", MsgBoxStyle.Critical)
                    TxtCodigo.Focus()
                    Exit Sub
                ElseIf TxtDescricao.Text = "" Then
                    MsgBox("Informe o cartório!", MsgBoxStyle.Critical)
                    TxtDescricao.Focus()
                    Exit Sub
                End If

                ' Only new records are checked for an existing code, and a VerificaChave result
                ' above 0 means the code is taken. In "A" mode, Gravar receives the code already
                ' shown.
                If Status = "N" Then
                    If (.VerificaChave(CInt(TxtCodigo.Text))) > 0 Then
                        MsgBox("Código ja Cadastrado!")
                        Exit Sub
                    End If
                End If

                ' City and state are passed as their SelectedValue ids rather than their displayed
                ' text, and the postal code is passed as the masked text.
                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, CmbEndereco.Text, TxtNumero.Text, TxtBairro.Text, TxtComplemento.Text, CInt(CmbCidade.SelectedValue), CInt(CmbUf.SelectedValue), TxtCep.Text, TxtTelefone.Text, TxtContato.Text, TxtCnpj.Text)

                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objCartorio.limpar()

            End With

        Catch ex As Exception
            ' Any exception, including a CInt conversion failure, is shown together with its
            ' message.
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try

    End Sub


    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objCartorio.DeletaRegistro(CInt(TxtCodigo.Text))
                objCartorio.limpar()
            End If
            ' The toolbar returns to its initial state whether or not the deletion was confirmed.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        If MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar") = MsgBoxResult.Yes Then
            Status = ""
            objCartorio.limpar()
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
        End If
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            ' Previous and next move relative to the code currently shown, so with no code loaded
            ' these buttons do nothing. First and last need no current code.
            objCartorio.moveanterior(CInt(TxtCodigo.Text))
        End If

    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCartorio.MoveUltimo()

    End Sub

 
    ''' <summary>
    ''' Reloads the city list for the chosen state. Any exception raised here is ignored.
    ''' </summary>
    Private Sub CmbUf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            objCartorio.AlimentaCidade(Me.CmbUf.SelectedValue)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        ' Opening the search panel clears the old grid columns and moves the panel to (3,30) over
        ' the Frame. Its designer position of (48,294) lies below the 296-pixel client area.
        If Not PainelConsulta.Visible Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The third argument tells AlimentaGrid to search by code when True and by name when
        ' False.
        objCartorio.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row, restores the toolbar and hides the search panel.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False

    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objCartorio.MovePrimeiro()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objCartorio.moveproximo(CInt(TxtCodigo.Text))
        End If
    End Sub


    Private Sub TxtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        ' Each typed character is passed through SoNumeros. A result of 0 marks the key as
        ' handled, so the character never reaches the box.
        Dim Key As Short = Asc(e.KeyChar)

        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtTelefone_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTelefone.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Chooses the search mode from the text: "123" selects Código and "Cartório 1" selects
        ' Nome. Emptying the box keeps the last choice.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If

    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Pressing Enter in the search box runs the same query as the Consultar button.
            Case Keys.Enter

                Button1.PerformClick()

        End Select
    End Sub
End Class
