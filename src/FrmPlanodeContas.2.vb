''' <summary>
''' A Windows Forms screen for chart-of-accounts records. Each record is keyed by an exercise year
''' and a code. Storage, key checks, navigation and grid filling are all delegated to the single
''' dbPlanodeContas instance in objPlanodeContas. The Status field records the edit mode: BtSalvar
''' checks for a duplicate key only when Status is "N". A search panel is toggled by BtPesquisar and
''' filled by Button1, and double-clicking a grid row loads that record and closes the panel. Typing
''' in the two year fields is filtered through SoNumeros.
''' </summary>
Public Class FrmPlanodeContas

    ''' <summary>
    ''' Shared by every handler. Each button delegates its data work to this object rather than
    ''' touching storage itself.
    ''' </summary>
    Protected objPlanodeContas As New dbPlanodeContas
    ''' <summary>
    ''' Set to "N" by BtNovo, "A" by BtAlterar and "" by BtCancela. Only "N" causes BtSalvar to run
    ''' the duplicate-key check.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objPlanodeContas.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Defaults the exercise to the current calendar year, taken from the system clock.
        TxtExercicio.Text = Year(Now())
        TxtExercicio.Focus()
    End Sub

    Private Sub FrmCadSetor_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objPlanodeContas.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Try
            With objPlanodeContas
                If Status = "N" Then
                    ' A result above zero means the exercise and code pair already exists. In "A"
                    ' mode this check is skipped, so an existing record can be saved over.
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
                ' TxtId is passed along with the key and the description.
                .Gravar(TxtExercicio.Text, TxtCodigo.Text, TxtDescricao.Text, TxtId.Text)
                MsgBox("Registro salvo com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objPlanodeContas.limpar()
                TxtCodigo.Focus()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Try
            Dim linha As Integer
            ' GetFirstRow returns -1 when no row is selected, so the guard below skips loading in
            ' that case.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                ' Cell 1 goes through Val, so non-numeric text becomes 0. Cell 2 is passed as the
                ' raw cell value. Both indexes rely on the column layout that AlimentaGrid builds.
                objPlanodeContas.Carregar(Val(DtGrid.Rows(linha).Cells(1).Value), DtGrid.Rows(linha).Cells(2).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        ' An empty exercise field is treated as "no record loaded".
        If TxtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objPlanodeContas.DeletaRegistro(TxtExercicio.Text, TxtCodigo.Text)
                objPlanodeContas.limpar()
            End If
            ' Runs whether the user confirms or declines the deletion.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objPlanodeContas.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objPlanodeContas.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objPlanodeContas.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        ' Moving back needs a current key to move from. BtPrimeiro and BtUltimo need none, so they
        ' have no such guard.
        If TxtExercicio.Text <> "" Then
            objPlanodeContas.moveanterior(TxtExercicio.Text, TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objPlanodeContas.moveproximo(TxtExercicio.Text, TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clears the columns so the grid starts empty each time the panel opens.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now())
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        ' OptCodigo.Checked tells AlimentaGrid whether to search by code or by description.
        objPlanodeContas.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, TxtConsExerc.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' Carregar runs first, and any error it meets is shown inside Carregar. The panel then
        ' closes either way.
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' A result of 0 from SoNumeros is treated as a rejected key. Setting Handled stops that
        ' character from reaching the box.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As System.EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the typed text. For example, "101" checks OptCodigo and
        ' "Caixa" checks OptDescricao. Empty text leaves the current choice unchanged.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                ' Pressing Enter in the parameter box runs the same search as Button1.
                Button1.PerformClick()
        End Select
    End Sub

End Class
