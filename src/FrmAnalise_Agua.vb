''' <summary>
''' The monthly treated-water analysis of each sector (Água > Análise de Tratamento): free chlorine,
''' fluoride, pH, turbidity, colour, coliforms and taste/odour, keyed by year, month and sector
''' (dbAnalise_Agua). "Todos os Setores" writes the same values for every sector. The bill files
''' and the analysis report read these values.
''' </summary>
Public Class FrmAnalise_Agua
    Protected objAnalise_Agua As New dbAnalise_Agua
    ''' <summary>
    ''' Holds "N" after Novo and "A" after Alterar, and is empty otherwise. BtSalvar checks the key
    ''' for duplicates only while it is "N". Saving and Cancelar reset it to empty.
    ''' </summary>
    Dim Status As String = ""

    ''' <summary>
    ''' The sector combo is filled before limpar so it can be cleared to no selection, and the
    ''' toolbar then starts in its browse state.
    ''' </summary>
    Private Sub FrmAnalise_Agua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objAnalise_Agua.AlimentaSetor()
        objAnalise_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' The year defaults to WkExercicio, so a new analysis usually needs only the month, the
        ' sector and the values.
        Status = "N"
        objAnalise_Agua.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Text = WkExercicio
        TxtMes.Focus()
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' A loaded record is judged only by a non-empty year. After limpar the year is empty, so
        ' Alterar is refused.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Informe o Exercício!", vbCritical)
            TxtExercicio.Focus()
            Exit Sub
        End If
        ' Val turns an empty or partial entry into a number, so "" gives 0 and is rejected like
        ' "13", while "7" passes. Only digits can be typed, so the checks that follow can convert
        ' with CInt.
        If Val(TxtMes.Text) < 1 Or Val(TxtMes.Text) > 12 Then
            MsgBox("Mês inválido, valores de meses válidos de 1 à 12", vbCritical)
            TxtMes.Focus()
            Exit Sub
        End If
        ' A sector is needed only when the analysis is not written for all sectors at once.
        If Not ChTodos.Checked And CmbSetor.SelectedIndex < 0 Then
            MsgBox("Informe o Setor!", vbCritical)
            CmbSetor.Focus()
            Exit Sub
        End If
        Try
            If ChTodos.Checked Then
                ' The all-sectors path asks for confirmation, quoting ContarSetor, and passes 0 as
                ' the sector. It makes no duplicate check, so any existing rows for that year and
                ' month are left to GravarTodos.
                If MsgBox("Gravar a análise para os " & objAnalise_Agua.ContarSetor() & " setores?", vbYesNo) = vbNo Then Exit Sub
                objAnalise_Agua.GravarTodos(CInt(TxtExercicio.Text), CInt(TxtMes.Text), 0, TxtValor1.Text, TxtValor2.Text, TxtValor3.Text,
                                            TxtValor4.Text, TxtValor5.Text, TxtValor6.Text, TxtValor7.Text)
            Else
                ' Alterar skips this check, so saving an altered record writes over the row with
                ' the same year, month and sector.
                If Status = "N" AndAlso objAnalise_Agua.VerificaChave(CInt(TxtExercicio.Text), CInt(TxtMes.Text), CInt(CmbSetor.SelectedValue)) > 0 Then
                    MsgBox("Registro Duplicado!")
                    Exit Sub
                End If
                objAnalise_Agua.Gravar(CInt(TxtExercicio.Text), CInt(TxtMes.Text), CInt(CmbSetor.SelectedValue), TxtValor1.Text, TxtValor2.Text,
                                       TxtValor3.Text, TxtValor4.Text, TxtValor5.Text, TxtValor6.Text, TxtValor7.Text)
            End If
            Status = ""
            ' ChTodos is cleared after a save so the next save goes back to the single-sector
            ' path.
            ChTodos.Checked = False
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Catch ex As Exception
            ' On failure the toolbar stays in edit mode and Status is kept, so the user can
            ' correct the entry and save again.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text = "" Or CmbSetor.SelectedIndex < 0 Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
            objAnalise_Agua.DeletaRegistro(CInt(TxtExercicio.Text), CInt(TxtMes.Text), CInt(CmbSetor.SelectedValue))
            objAnalise_Agua.limpar()
        End If
        ' The toolbar returns to browse mode whether or not the deletion was confirmed.
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        ChTodos.Checked = False
        objAnalise_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        Try
            objAnalise_Agua.MovePrimeiro()
        Catch ex As Exception
            ' An exception from the move is taken to mean there is no record to show.
            MsgBox("Nenhum Registro Encontrado!")
        End Try
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        Try
            objAnalise_Agua.MoveUltimo()
        Catch ex As Exception
            MsgBox("Nenhum Registro Encontrado!")
        End Try
    End Sub

    ''' <summary>
    ''' Steps from the record on screen; nothing happens while no record is loaded.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Both conditions are evaluated, because And does not short-circuit. The current year,
        ' month and sector are the position from which the previous record is found.
        If TxtExercicio.Text <> "" And CmbSetor.SelectedIndex >= 0 Then
            objAnalise_Agua.moveanterior(CInt(TxtExercicio.Text), CInt(TxtMes.Text), CInt(CmbSetor.SelectedValue))
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" And CmbSetor.SelectedIndex >= 0 Then
            objAnalise_Agua.moveproximo(CInt(TxtExercicio.Text), CInt(TxtMes.Text), CInt(CmbSetor.SelectedValue))
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            DtGrid.DataSource = Nothing
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            TxtParam.Focus()
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lists one year's analyses, or all of them with the year empty.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objAnalise_Agua.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        If e.KeyCode = Keys.Return Then Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Columns 0, 1 and 2 of the grid are passed as year, month and sector, in that order, which is
    ''' the key that Carregar expects.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        If DtGrid.CurrentRow Is Nothing Then Exit Sub
        Try
            With DtGrid.CurrentRow
                objAnalise_Agua.Carregar(CInt(.Cells(0).Value), CInt(.Cells(1).Value), CInt(.Cells(2).Value))
            End With
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
        ' The panel closes and the toolbar resets even when loading failed, so the screen keeps
        ' whatever Carregar had filled.
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub SoNumeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress, TxtMes.KeyPress, TxtParam.KeyPress
        If ValidaTextBox.SoNumeros(CShort(Asc(e.KeyChar))) = 0 Then e.Handled = True
    End Sub

    Private Sub ChTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChTodos.CheckedChanged
        ' Choosing all sectors drops the single sector. Unchecking the box leaves no sector
        ' selected, so one must be chosen again before saving.
        If ChTodos.Checked Then CmbSetor.SelectedIndex = -1
    End Sub

End Class
