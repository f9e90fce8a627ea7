' Windows Forms screen for keeping water billing rows, each keyed by exercise year, category and
' minimum consumption. The form reads its controls and hands the key and values to one shared
' objCobranca_Agua instance, which saves, deletes, loads, steps through rows and fills the grid
' and category list. The Status field links the New and Alter buttons to Save. BotaoInicio,
' BotaoNovoAlterar and BotaoPesquisa switch the toolbar between its browse, edit and search
' layouts. The search panel's button fills DtGrid, and a double-click on it loads the selected row
' back into the form.
Imports AlphaSoftware
Public Class FrmCobranca_Agua

    ''' <summary>
    ''' This one instance, created with the form, does every data operation; the form only passes it
    ''' values taken from its controls.
    ''' </summary>
    Protected objCobranca_Agua As New dbCobranca_Agua
    ''' <summary>
    ''' Holds "N" after New, "A" after Alter and "" after Cancel; Save checks it to decide whether
    ''' to run the duplicate-key test.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objCobranca_Agua.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        Me.TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' Checks run in order: year, category, then minimum and maximum consumption must be
            ' numeric. The first failure shows a message, focuses that control and leaves without
            ' saving.
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                TxtExercicio.Focus()
                Exit Sub
            End If
            If CmbCategoria.Text = "" Then
                MsgBox("Informe a categoria!", MsgBoxStyle.Critical)
                CmbCategoria.Focus()
                Exit Sub
            End If
            If Not IsNumeric(TxtConsumo_Minimo.Text) Then
                MsgBox("Consumo Mínimo Inválido!")
                TxtConsumo_Minimo.Focus()
                Exit Sub
            End If
            If Not IsNumeric(TxtConsumoMaximo.Text) Then
                MsgBox("Consumo Máximo Inválido!")
                TxtConsumoMaximo.Focus()
                Exit Sub
            End If
            With objCobranca_Agua
                ' Only new records are tested for a duplicate key. A count above zero from
                ' VerificaChave means the year, category and minimum consumption already exist, so
                ' the save is refused.
                If Status = "N" Then
                    If .VerificaChave(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CInt(TxtConsumo_Minimo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                ' Both the category's id (SelectedValue) and its display text are passed. The
                ' three value boxes go through CDec inside the Try, so text CDec cannot convert
                ' ends in the Catch message.
                .Gravar(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CmbCategoria.Text, CDec(TxtValor_agua.Text), CDec(TxtValor_Esgoto.Text), CDec(TxtValor_Expediente.Text), CInt(TxtConsumo_Minimo.Text), CInt(TxtConsumoMaximo.Text))
                ' The toolbar returns to its browse layout only when Gravar returns without an
                ' exception.
                BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' A non-empty year box is taken as the sign that a record is loaded.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    ''' <summary>
    ''' Public entry that loads the grid's selected row into the form; DtGrid_DoubleClick calls it
    ''' before hiding the search panel.
    ''' </summary>
    Public Sub Carregar()

        Try
            Dim Registro As Integer

            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded. The key
            ' is the year, category and minimum consumption cells (0, 1 and 6); Val turns
            ' non-numeric cell text into 0.
            Registro = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Registro > -1 Then
                objCobranca_Agua.Carregar(CInt(Val(DtGrid.Rows(Registro).Cells(0).Value)), CInt(Val(DtGrid.Rows(Registro).Cells(1).Value)), CInt(Val(DtGrid.Rows(Registro).Cells(6).Value.ToString)))
            End If


        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Suporte Exemplo Sistemas")
        End Try

    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click

        ' Both the year and category boxes must hold text before a delete is offered.
        If (TxtExercicio.Text <> "") And (CmbCategoria.Text <> "") Then

            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The delete is keyed by year, category and minimum consumption.
                objCobranca_Agua.DeletaRegistro(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CInt(Val(TxtConsumo_Minimo.Text)))
                ' The form is cleared only after a confirmed delete. The toolbar is reset on
                ' either answer.
                objCobranca_Agua.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objCobranca_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub


    ''' <summary>
    ''' First and last need no current key, unlike the previous and next handlers.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objCobranca_Agua.MovePrimeiro()
    End Sub


    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objCobranca_Agua.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Wired to BtAnterior.Click. The current year, category and minimum consumption are the
    ''' starting position, so it needs a loaded record.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objCobranca_Agua.moveanterior(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CInt(Val(TxtConsumo_Minimo.Text)))
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        ' Like the previous button, the loaded year, category and minimum consumption are the
        ' starting point, and nothing happens without a year.
        If TxtExercicio.Text <> "" Then
            objCobranca_Agua.moveproximo(CInt(TxtExercicio.Text), CInt(CmbCategoria.SelectedValue), CInt(Val(TxtConsumo_Minimo.Text)))
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        ' Toggles the search panel. Opening it clears the grid's columns, places the panel at left
        ' 3, top 30 and puts the toolbar in search layout. A second press hides it and restores
        ' the browse layout.
        If PainelConsulta.Visible = False Then
            Me.DtGrid.Columns.Clear()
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

        ' The grid is filled with the filter typed in TxtParam; pressing Enter in TxtParam also
        ' ends up here through PerformClick.
        objCobranca_Agua.AlimentaGrid(DtGrid, TxtParam.Text)

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' Carregar must run while the grid row is still selected; the panel is hidden only
        ' afterwards.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' Key filter used by the numeric boxes: SoNumeros returns 0 for a rejected key, and
        ' setting Handled keeps that character out of the box.
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub FrmCobranca_Agua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Categories are loaded first so CmbCategoria has items with a SelectedValue before the
        ' form is cleared and the toolbar is set.
        objCobranca_Agua.AlimentaCategoria()
        objCobranca_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtValor_Expediente_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_Expediente.TextChanged
        ' TextBoxMoeda runs on every text change of the three value boxes.
        TextBoxMoeda(TxtValor_Expediente)
    End Sub

    Private Sub TxtValor_agua_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_agua.TextChanged
        TextBoxMoeda(TxtValor_agua)
    End Sub

    Private Sub TxtValor_Esgoto_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_Esgoto.TextChanged
        TextBoxMoeda(TxtValor_Esgoto)
    End Sub

    Private Sub TxtValor_agua_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_agua.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Esgoto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Esgoto.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Expediente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_Expediente.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        ' Only Enter is acted on; other keys go through unchanged.
        Select Case (e.KeyCode)
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtConsumo_Minimo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsumo_Minimo.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsumo_Minimo_TextChanged(sender As Object, e As EventArgs) Handles TxtConsumo_Minimo.TextChanged

    End Sub

    Private Sub TxtConsumoMaximo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsumoMaximo.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsumoMaximo_TextChanged(sender As Object, e As EventArgs) Handles TxtConsumoMaximo.TextChanged

    End Sub
End Class
