''' <summary>
''' Edits one chart-of-accounts record at a time through objPlanodeContas, which owns data access,
''' while the Status field records the mode the next save runs in: "N" for new, "A" for edit, empty
''' when idle. Each toolbar action hands the toolbar and Frame to the matching CadSis routine, so
''' the idle, editing and search modes stay in step with Status. The search panel works apart from
''' the record: Button1 fills DtGrid through AlimentaGrid, and a double-click passes the chosen row
''' back through Carregar.
''' </summary>
Public Class FrmPlanodeContas

    Protected objPlanodeContas As New dbPlanodeContas
    Dim Status As String = ""

    ''' <summary>
    ''' Marks new mode, clears the record and defaults the fiscal year to the current calendar year.
    ''' </summary>
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objPlanodeContas.limpar()
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    ''' <summary>
    ''' Starts the form idle with a cleared record.
    ''' </summary>
    Private Sub FrmCadSetor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objPlanodeContas.limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            With objPlanodeContas
                ' The duplicate-key check runs only in new mode, so saving an edited record never
                ' collides with its own key.
                If Status = "N" Then
                    If .VerificaChave(TxtExercicio.Text, TxtCodigo.Text) > 0 Then
                        MsgBox("Código do Plano de Contas ja Cadastrado!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
                If TxtCodigo.Text = "" Then
                    MsgBox("Informe o código!", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                If TxtDescricao.Text = "" Then
                    MsgBox("Informe a Descrição!", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                ' TxtId goes to Gravar along with the visible fields.
                .Gravar(TxtExercicio.Text, TxtCodigo.Text, TxtDescricao.Text, TxtId.Text)
                MsgBox("Registro salvo com sucesso!", MsgBoxStyle.Information)
                Call CadSis.BotaoInicio(ToolBotoes, Frame)
                objPlanodeContas.limpar()
                TxtCodigo.Focus()
            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        'Se exercicio estiver vazio é porque não tem registro
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If

        ' Edit mode makes the next save skip the duplicate-key check.
        Status = "A"
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

    End Sub

    ''' <summary>
    ''' GetFirstRow returns -1 when no row is selected, and then nothing loads. Column 1 goes
    ''' through Val and CInt, so "2024" becomes 2024 and an empty cell becomes 0; column 2 is passed
    ''' as it stands.
    ''' </summary>
    Public Sub Carregar()
        Try
            Dim index As Integer = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If index > -1 Then
                objPlanodeContas.Carregar(CInt(Val(Me.DtGrid.Rows(index).Cells(1).Value)), Me.DtGrid.Rows(index).Cells(2).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Orvalho Sistemas")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        '---------------------------------------------------------------
        '-- Se Exercicio estiver vazio é porque não tem registro
        '---------------------------------------------------------------
        If TxtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objPlanodeContas.DeletaRegistro(TxtExercicio.Text, TxtCodigo.Text)
                objPlanodeContas.limpar()
            End If
            ' The form returns to idle whether or not the deletion was confirmed.
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objPlanodeContas.limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This handler is wired to the first-record button and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objPlanodeContas.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Wired to the last-record button, so it moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objPlanodeContas.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Stepping needs the current year and code as a starting key, so it does nothing while no
    ''' record is loaded.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objPlanodeContas.moveanterior(TxtExercicio.Text, TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objPlanodeContas.moveproximo(TxtExercicio.Text, TxtCodigo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the search panel. Opening it clears the grid columns, places the panel over the
    ''' record area and defaults the search year to the current year.
    ''' </summary>
    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3

            TxtConsExerc.Text = Year(Now)
            Call CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If

        ' OptCodigo.Checked tells AlimentaGrid whether TxtParam is matched against the code or the
        ' description.
        objPlanodeContas.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, TxtConsExerc.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Call Carregar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim rt As Short
        rt = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects, and marking the event handled drops that
        ' keystroke.
        rt = ValidaTextBox.SoNumeros(rt)
        If rt = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Picks the search field from the text: "311" selects code and "Taxa" selects description.
    ''' Empty text leaves the choice as it was.
    ''' </summary>
    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim rt As Short
        rt = Asc(e.KeyChar)
        rt = ValidaTextBox.SoNumeros(rt)
        If rt = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same path as the button, including the empty-year check.
                Button1.PerformClick()
        End Select
    End Sub
End Class
