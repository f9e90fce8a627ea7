''' <summary>
''' Runs a record-entry form where every read and write goes through one dbPlanoLocal instance, and
''' CadSis helpers switch the toolbar and the Frame panel between browse, edit and search states. A
''' Status flag, set by the new, edit and cancel buttons, decides whether saving first checks the
''' key of fiscal year, account item and sheet for a duplicate. Search shows a hidden panel whose
''' grid is filled by AlimentaGrid, and double-clicking a row loads that record and closes the
''' panel. AlimentaPlanodeContas is called with a year on load, when the year box loses focus and
''' before a grid row is loaded, so the year is settled before an account item is chosen.
''' </summary>
Public Class FrmPlanoLocal
    Protected objPlanoLocal As New dbPlanoLocal
    ''' <summary>
    ''' "N" while a new record is being entered, "A" while one is being edited, empty otherwise;
    ''' only "N" triggers the duplicate-key check on save.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objPlanoLocal.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Try


            With objPlanoLocal

                ' With the DropDownList style the user cannot type a free value, so -1 is the only
                ' way no item is chosen.
                If CmbPlanodeContas.SelectedIndex = -1 Then
                    MsgBox("Selecione o Plano de Contas!", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                If TxtFicha.Text = "" Then
                    MsgBox("Informe a ficha!", MsgBoxStyle.Critical)
                    Exit Sub
                End If


                ' Only new records are checked; edits under "A" skip VerificaChave.
                If Status = "N" Then
                    ' Any count above zero for the year, account item and sheet triple aborts the
                    ' save.
                    If .VerificaChave(TxtExercicio.Text, CmbPlanodeContas.SelectedValue, TxtFicha.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If


                End If
                .Gravar(TxtExercicio.Text, CmbPlanodeContas.SelectedValue, TxtFicha.Text, TxtDescricao.Text)
                MsgBox("Plano local salvo com sucesso!", MsgBoxStyle.Information)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objPlanoLocal.limpar()
            End With
        Catch ex As Exception
            ' Catches exceptions from VerificaChave and Gravar and shows their message after the
            ' fixed text.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        ' An empty year box is taken to mean no record is loaded.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Sub Carregar()
        Try
            ' Returns -1 when no row is selected; FullRowSelect makes this the clicked row.
            Dim linha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                ' Cell 1 holds the year and fills the account list for it before Carregar runs;
                ' Val turns cell text into numbers, so "12a" gives 12 and "abc" gives 0.
                objPlanoLocal.AlimentaPlanodeContas(DtGrid.Rows(linha).Cells(1).Value)
                objPlanoLocal.Carregar(Val(DtGrid.Rows(linha).Cells(1).Value), Val(DtGrid.Rows(linha).Cells(2).Value), Val(DtGrid.Rows(linha).Cells(3).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click

        ' Both boxes must be filled; nothing in this class writes the hidden TxtId.
        If TxtExercicio.Text <> "" And TxtId.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objPlanoLocal.DeletaRegistro(TxtExercicio.Text, TxtId.Text)
                objPlanoLocal.limpar()
            End If


            ' Runs even when the user answers No, so the toolbar returns to its start state either
            ' way.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objPlanoLocal.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Wired to the first-record button and calls MovePrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objPlanoLocal.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Wired to the last-record button and calls MoveUltimo.
    ''' </summary>
    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objPlanoLocal.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Wired to the previous button; the current year, account item and sheet give the position to
    ''' move from.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objPlanoLocal.moveanterior(TxtExercicio.Text, CmbPlanodeContas.SelectedValue, TxtFicha.Text)
        End If
    End Sub

    ''' <summary>
    ''' Wired to the next button, with the same key as the previous button.
    ''' </summary>
    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objPlanoLocal.moveproximo(TxtExercicio.Text, CmbPlanodeContas.SelectedValue, TxtFicha.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        ' Each click toggles the search panel; opening clears old grid columns and sets the search
        ' year to the current year.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            ' Places the panel at the same point as Frame, (3, 30), covering it.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now)
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Only emptiness is checked; MaxLength 4 and the digit-only key filter limit what can be
        ' typed.
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        ' OptCodigo.Checked chooses search by code instead of by description.
        objPlanoLocal.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, TxtConsExerc.Text)
    End Sub

    ''' <summary>
    ''' Handles TxtExercicio; SoNumeros returns 0 for a rejected key, and Handled then drops the
    ''' character.
    ''' </summary>
    Private Sub TxtCodigo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True : Exit Sub
    End Sub

    Private Sub DtGrid_DoubleClick(sender As System.Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_LostFocus(sender As Object, e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            objPlanoLocal.AlimentaPlanodeContas(TxtExercicio.Text)
        End If
    End Sub

    Private Sub FrmPlanoLocal_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' The list starts with CadSis.WkExercicio, not the year in the box.
        objPlanoLocal.AlimentaPlanodeContas(CadSis.WkExercicio)
        objPlanoLocal.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        CmbPlanodeContas.Focus()
    End Sub

    Private Sub TxtFicha_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFicha.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True : Exit Sub
    End Sub

    ''' <summary>
    ''' Applies the same code-or-description rule as TxtParam_TextChanged.
    ''' </summary>
    Private Sub TxtParam_RegionChanged(sender As Object, e As System.EventArgs) Handles TxtParam.RegionChanged

        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True : Exit Sub
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the Consultar button, including its empty-year check.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtDescricao_GotFocus(sender As Object, e As System.EventArgs) Handles TxtDescricao.GotFocus
        ' Copies the account item text only into an empty box, so typed descriptions are kept.
        If TxtDescricao.Text = "" Then TxtDescricao.Text = CmbPlanodeContas.Text
    End Sub

    Private Sub CmbPlanodeContas_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbPlanodeContas.SelectedIndexChanged
        Try
            Dim wkplano As Integer = 0

            ' SelectedValue is converted to Integer; any conversion or lookup failure is swallowed
            ' by the empty Catch.
            wkplano = CmbPlanodeContas.SelectedValue

            objPlanoLocal.BuscaPlanodeContas(TxtExercicio.Text, wkplano)


        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtParam_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtParam.TextChanged

        ' Numeric text picks Código and other text picks Descrição: "123" gives Código, "agua"
        ' gives Descrição; empty text leaves the choice unchanged.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub DtGrid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
