''' <summary>
''' A Windows Forms screen for keeping records keyed by exercise year, the CmbPlanodeContas
''' selection and a ficha number, each with a description. Every data operation goes through the one
''' objPlanoLocal instance: refilling the combo for a year, clearing, duplicate checking, saving,
''' deleting, moving between records and filling the search grid. The Status field remembers whether
''' the user started a new record or an edit, and Save reads it. Toolbar state is switched by
''' BotaoInicio, BotaoNovoAlterar and BotaoPesquisa. Double-clicking the search grid loads the
''' selected row and closes the search panel.
''' </summary>
Public Class FrmPlanoLocal

#Disable Warning IDE0044 ' Adicionar modificador somente leitura
    ''' <summary>
    ''' The one data object all handlers share; they pass it control values already converted to
    ''' integers.
    ''' </summary>
    Protected objPlanoLocal As dbPlanoLocal = New dbPlanoLocal
#Enable Warning IDE0044 ' Adicionar modificador somente leitura
    ''' <summary>
    ''' "N" after New, "A" after Alter and "" after Cancel; Save runs the duplicate check only for
    ''' "N".
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objPlanoLocal.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Year returns an integer, which is implicitly converted to its four-digit text for the
        ' field.
        TxtExercicio.Text = Year(Now())
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try

            With objPlanoLocal
                ' The combo is checked first, then the ficha; a conversion failure in the CInt
                ' calls below lands in the Catch and shows the save error.
                If CmbPlanodeContas.SelectedIndex = -1 Then
                    MsgBox("Selecione o Plano de Contas!", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                If TxtFicha.Text = "" Then
                    MsgBox("Informe a ficha!", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                If Status = "N" Then
                    ' A result above zero counts as an existing key, so a new record with the same
                    ' year, combo value and ficha is refused before Gravar.
                    If .VerificaChave(CInt(TxtExercicio.Text), CInt(CmbPlanodeContas.SelectedValue), CInt(TxtFicha.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If


                ' The same call serves both new and altered records, with the same three-part key
                ' plus the description.
                .Gravar(CInt(TxtExercicio.Text), CInt(CmbPlanodeContas.SelectedValue), CInt(TxtFicha.Text), TxtDescricao.Text)

                MsgBox("Plano local salvo com sucesso!", MsgBoxStyle.Information)

                BotaoInicio(ToolBotoes, Frame)

                objPlanoLocal.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & ControlChars.NewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAlterar.Click

        ' A record counts as loaded only when the exercise field has text.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded.
            Dim selected As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If selected > -1 Then

                ' The combo list is refilled from the cell 1 value before the record loads, the
                ' same call the exercise field makes with a typed year.
                objPlanoLocal.AlimentaPlanodeContas(DtGrid.Rows(selected).Cells(1).Value)

                ' Val returns 0 for non-numeric text rather than throwing, so odd cell values
                ' reach Carregar as zero.
                objPlanoLocal.Carregar(Val(DtGrid.Rows(selected).Cells(1).Value), Val(DtGrid.Rows(selected).Cells(2).Value), Val(DtGrid.Rows(selected).Cells(3).Value))

            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' A delete needs both the exercise and the TxtId field filled, and only those two values
        ' are passed.
        If TxtExercicio.Text <> "" And TxtId.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objPlanoLocal.DeletaRegistro(CInt(TxtExercicio.Text), CInt(TxtId.Text))
                objPlanoLocal.limpar()
            End If
            ' The toolbar is reset whether or not the user confirmed.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objPlanoLocal.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' The Handles clause ties this to the first-record button, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objPlanoLocal.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objPlanoLocal.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' The current key is passed so the data object can move relative to the shown record; an
        ' empty exercise field means no record, so nothing happens.
        If TxtExercicio.Text <> "" Then
            objPlanoLocal.moveanterior(CInt(TxtExercicio.Text), CInt(CmbPlanodeContas.SelectedValue), CInt(TxtFicha.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objPlanoLocal.moveproximo(CInt(TxtExercicio.Text), CInt(CmbPlanodeContas.SelectedValue), CInt(TxtFicha.Text))
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' Opening clears the grid columns, so earlier results are gone, and fixes the panel
        ' position; a second press closes it.
        If Not PainelConsulta.Visible Then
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

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If

        ' CStr turns the option state into "True" or "False" for AlimentaGrid.
        objPlanoLocal.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked), CInt(TxtConsExerc.Text))

    End Sub

    ''' <summary>
    ''' Bound to TxtExercicio: a zero from SoNumeros marks the key as rejected, and Handled drops
    ''' the character.
    ''' </summary>
    Private Sub TxtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then restores the normal toolbar and hides the search panel.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.LostFocus
        ' The combo list follows whatever year was typed once the field loses focus.
        If TxtExercicio.Text <> "" Then
            objPlanoLocal.AlimentaPlanodeContas(CInt(TxtExercicio.Text))
        End If
    End Sub

    Private Sub FrmPlanoLocal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The global WkExercicio gives the combo its first list before any year is typed.
        objPlanoLocal.AlimentaPlanodeContas(WkExercicio)
        objPlanoLocal.limpar()
        BotaoInicio(ToolBotoes, Frame)
        CmbPlanodeContas.Focus()
    End Sub

    Private Sub TxtFicha_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFicha.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same choice as TextChanged, but it runs only when the control's region changes.
    ''' </summary>
    Private Sub TxtParam_RegionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.RegionChanged
        If TxtParam.Text <> "" Then
            If Microsoft.VisualBasic.IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter in the search text starts the search, as the search button does.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtDescricao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescricao.GotFocus
        ' The combo text is offered as a default only when the description is still empty.
        If TxtDescricao.Text = "" Then
            TxtDescricao.Text = CmbPlanodeContas.Text
        End If

    End Sub

    Private Sub CmbPlanodeContas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPlanodeContas.SelectedIndexChanged
        ' Errors are ignored, for example CInt on an empty exercise field or a SelectedValue that
        ' is not yet a number while the combo is being filled.
        Try
            Dim iCodigo As Integer = 0
            iCodigo = CmbPlanodeContas.SelectedValue
            objPlanoLocal.BuscaPlanodeContas(CInt(TxtExercicio.Text), iCodigo)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' The search mode follows the text: "12" selects the code option and "abc" the description
        ' option; empty text leaves the option as it was.
        If TxtParam.Text <> "" Then
            If Microsoft.VisualBasic.IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
