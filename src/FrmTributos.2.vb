''' <summary>
''' Maintains tax ("tributo") records through a form whose event handlers pass the on-screen fields
''' to a shared dbTributos instance, which does the loading, saving, deleting, navigation and list
''' filling. The form load fills the lookup combo boxes for the exercise held in WkExercicio, then
''' clears the record and resets the toolbar. The search panel lets the user pick an exercise,
''' refill those lists for it and list matching rows in DtGrid. A double-click loads the chosen row.
''' The Status field records whether the next save is a new record ("N"), an edit ("A") or neither
''' (""), and the save handler reads it.
''' </summary>
Public Class FrmTributos
    Protected objTributos As New dbTributos
    Dim Status As String = ""

    Public Sub Carregar()
        Try
            Dim I As Integer
            ' GetFirstRow returns -1 when no row is selected, which the check below uses to skip
            ' the load.
            I = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If I > -1 Then
                ' Cells 1, 2 and 3 hold the key parts passed to the load. Val turns "2024" into
                ' 2024, an empty cell into 0 and "12abc" into 12, so an odd cell value never
                ' throws here.
                objTributos.Carregar(Val(DtGrid.Rows(I).Cells(1).Value), Val(DtGrid.Rows(I).Cells(2).Value), Val(DtGrid.Rows(I).Cells(3).Value))
            End If
        Catch ex As Exception
            ' Any failure during the load, whether from the grid or from objTributos, only shows
            ' this generic message and leaves the form as it was.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' The load runs before the toolbar reset and the panel is hidden afterwards, so the form
        ' shows the loaded record when the panel closes.
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Marks the next save as an insert, so the save handler will run the duplicate-key check.
        Status = "N"
        objTributos.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            If CmbSistema.Text = "" Then
                MsgBox("Sistema Obrigatório!", vbCritical)
                Return
            End If

            If TxtTributo.Text = "" Then
                MsgBox("Tributo Obrigatório!", vbCritical)
                Return
            End If
            With objTributos
                If Status = "N" Then
                    ' The duplicate check runs only in "N" mode. In "A" mode the same three key
                    ' fields go straight to Gravar, which is how an edit overwrites the existing
                    ' key. A count above zero means the exercise, system and tax combination
                    ' already exists.
                    If .VerificaChave(CInt(TxtExercicio.Text),
                                               CmbSistema.SelectedValue,
                                               CInt(TxtTributo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Return
                    End If
                End If

                ' The value text is passed as typed, so it keeps whatever formatting TextBoxMoeda
                ' applied. A non-numeric exercise or tax code makes CInt throw, and that error
                ' ends up in the catch below with its message.
                .Gravar(CInt(TxtExercicio.Text),
                        CmbSistema.SelectedValue,
                        CInt(TxtTributo.Text),
                        TxtDescricao.Text,
                        CmbPlano.SelectedValue,
                        TxtValor.Text,
                        TxtLei.Text,
                        CmbCorrecao.SelectedValue,
                        CmbMulta.SelectedValue,
                        CmbJuros.SelectedValue,
                        CmbCorrecao_Div.SelectedValue,
                        CmbMulta_Div.SelectedValue,
                        CmbJuros_Div.SelectedValue,
                        CmbDividaAtiva.SelectedValue,
                        CmbHonorario.SelectedValue,
                        CmbArrecadacao.SelectedValue)

                MsgBox("Tributos salvo com sucesso!", vbInformation)
                BotaoInicio(ToolBotoes, Frame)
            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" + vbNewLine + ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' An edit requires all three key fields to be filled. Otherwise Status stays unchanged and
        ' the toolbar is not switched to edit mode.
        If TxtExercicio.Text = "" Or CmbSistema.Text = "" Or TxtTributo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clearing the columns empties any earlier results, so the grid stays blank until a
            ' new search fills it.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            ' The search exercise starts with the working exercise and can then be edited before
            ' searching.
            TxtConsExerc.Text = WkExercicio
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Resetting Status means a later save without pressing New skips the duplicate check.
        Status = ""
        objTributos.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" And CmbSistema.Text <> "" And TxtTributo.Text <> "" Then
            ' The delete uses the key currently on screen. If the user answers No, nothing is
            ' deleted, but the toolbar below is still reset.
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objTributos.DeletaRegistro(CInt(TxtExercicio.Text),
                                               CmbSistema.SelectedValue,
                                               CInt(TxtTributo.Text))
                objTributos.limpar()
            End If

            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtPrimeiro_Click_1(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objTributos.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objTributos.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        ' The current exercise and tax code are needed because next and previous are worked out
        ' from the record on screen. First and last take no key, so they always run.
        If TxtExercicio.Text <> "" And TxtTributo.Text <> "" Then
            objTributos.moveproximo(CInt(TxtExercicio.Text),
                                    CInt(CmbSistema.SelectedValue),
                                    CInt(TxtTributo.Text))
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" And TxtTributo.Text <> "" Then
            objTributos.moveanterior(CInt(TxtExercicio.Text),
                                    CInt(CmbSistema.SelectedValue),
                                     CInt(TxtTributo.Text))
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Obrigatório para Consulta!")
        Else
            ' The lookup lists are refilled for the searched exercise before the grid is filled,
            ' so the combos of a record loaded from these results match its exercise. TxtParam is
            ' passed to the grid fill as the extra search text.
            objTributos.AlimentaPlanos(CInt(TxtConsExerc.Text))
            objTributos.AlimentaHonorario(CInt(TxtConsExerc.Text))
            objTributos.AlimentaMulta(CInt(TxtConsExerc.Text))
            objTributos.AlimentaJuros(CInt(TxtConsExerc.Text))
            objTributos.AlimentaCorrecao(CInt(TxtConsExerc.Text))
            objTributos.AlimentaJurosDiv(CInt(TxtConsExerc.Text))
            objTributos.AlimentaMultaDiv(CInt(TxtConsExerc.Text))
            objTributos.AlimentaCorrecaoDiv(CInt(TxtConsExerc.Text))
            objTributos.AlimentaDividaAtiva(CInt(TxtConsExerc.Text))
            objTributos.AlimentaGrid(DtGrid, CInt(TxtConsExerc.Text), TxtParam.Text)
        End If
    End Sub

    Private Sub FrmTributos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objTributos.AlimentaTipoArrecadacao()
        objTributos.AlimentaSistema()
        ' Each list is filled for the working exercise before limpar and BotaoInicio run, so the
        ' lists are ready when the cleared form is shown.
        objTributos.AlimentaPlanos(WkExercicio)
        objTributos.AlimentaHonorario(WkExercicio)
        objTributos.AlimentaMulta(WkExercicio)
        objTributos.AlimentaJuros(WkExercicio)
        objTributos.AlimentaCorrecao(WkExercicio)
        objTributos.AlimentaJurosDiv(WkExercicio)
        objTributos.AlimentaMultaDiv(WkExercicio)
        objTributos.AlimentaCorrecaoDiv(WkExercicio)
        objTributos.AlimentaDividaAtiva(WkExercicio)

        objTributos.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtValor_SizeChanged(sender As Object, e As EventArgs) Handles TxtValor.SizeChanged

    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        ' Runs on every text change, including changes made by code, so any value loaded into
        ' TxtValor is also passed through TextBoxMoeda.
        TextBoxMoeda(TxtValor)
    End Sub

    Private Sub TxtTributo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTributo.KeyPress
        Dim KAscii As Short
        KAscii = Asc(e.KeyChar)
        ' SoNumeros returning 0 marks the key as rejected. Setting Handled then drops the
        ' character before it reaches the box. The three KeyPress handlers below use the same
        ' rule.
        KAscii = ValidaTextBox.SoNumeros(KAscii)
        If KAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTributo_TextChanged(sender As Object, e As EventArgs) Handles TxtTributo.TextChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KAscii As Short
        KAscii = Asc(e.KeyChar)
        KAscii = ValidaTextBox.SoNumeros(KAscii)
        If KAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim KAscii As Short
        KAscii = Asc(e.KeyChar)
        KAscii = ValidaTextBox.SoNumeros(KAscii)
        If KAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim KAscii As Short
        KAscii = Asc(e.KeyChar)
        KAscii = ValidaTextBox.SoNumeros(KAscii)
        If KAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter in the search text runs the same handler as the search button,
                ' including its check that the exercise is filled.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub CmbCorrecao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCorrecao.SelectedIndexChanged

    End Sub

    Private Sub CmbCorrecao_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbCorrecao.SelectedValueChanged
        Try
            ' A penalty or interest combo that still shows no text takes the correction's selected
            ' value. For example, picking a correction with value 5 while Juros is blank also sets
            ' Juros to 5. A combo the user has already filled is left as is, and any error from
            ' the assignment is ignored.
            If CmbJuros.Text = "" Then
                CmbJuros.SelectedValue = CmbCorrecao.SelectedValue
            End If

            If CmbMulta.Text = "" Then
                CmbMulta.SelectedValue = CmbCorrecao.SelectedValue
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbCorrecao_Div_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCorrecao_Div.SelectedIndexChanged

    End Sub

    Private Sub CmbCorrecao_Div_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbCorrecao_Div.SelectedValueChanged
        Try
            ' Applies the same defaulting as the correction handler above, but to the overdue-debt
            ' correction, interest and penalty combos.
            If CmbJuros_Div.Text = "" Then
                CmbJuros_Div.SelectedValue = CmbCorrecao_Div.SelectedValue
            End If

            If CmbMulta_Div.Text = "" Then
                CmbMulta_Div.SelectedValue = CmbCorrecao_Div.SelectedValue
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbArrecadacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbArrecadacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' The Delete key clears the selection, so SelectedValue becomes Nothing and the save
            ' passes no collection type.
            CmbArrecadacao.SelectedIndex = -1
        End If
    End Sub
End Class
