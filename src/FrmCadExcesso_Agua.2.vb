' Maintains records keyed by exercise, minimum quantity and maximum quantity, each carrying eight
' decimal values split into water and sewage by category. Every handler reads or writes the text
' boxes and hands storage, navigation, duplicate checks, deletion and grid filling to the one
' objCadExcesso_Agua instance. The Status field records whether editing began from BtNovo ("N") or
' BtAlterar ("A"), and only "N" makes BtSalvar look for a duplicate key. Toolbar state is switched
' through BotaoInicio, BotaoNovoAlterar and BotaoPesquisa. The search panel is opened by
' BtPesquisar and filled by Button1 or Enter, and a grid double-click loads the selected row and
' closes the panel.
Imports Arrecadacao.Utils
Public Class FrmCadExcesso_Agua

    ''' <summary>
    ''' All persistence and navigation calls go through this single instance, created with the form
    ''' and kept for its whole life.
    ''' </summary>
    Protected objCadExcesso_Agua As New dbCadExcesso_Agua
    ''' <summary>
    ''' Holds "" when idle, "N" after BtNovo and "A" after BtAlterar. A successful save leaves it as
    ''' it was; only BtCancela sets it back to empty.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' Status is set first so a later BtSalvar knows it must run the duplicate-key check.
        Status = "N"
        objCadExcesso_Agua.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Select()

    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try

            ' Only the three key boxes are checked here. The eight value boxes go straight into
            ' CDec, so an empty value box raises InvalidCastException and ends up in the Catch
            ' below.
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                TxtExercicio.Focus()
                Exit Sub
            End If
            If TxtQtdMinima.Text = "" Then
                MsgBox("Informe a quantidade mínima de consumo!", MsgBoxStyle.Critical)
                TxtQtdMinima.Focus()
                Exit Sub
            End If
            If TxtQtdMaxima.Text = "" Then
                MsgBox("Informe a quantidade máxima de consumo!", MsgBoxStyle.Critical)
                TxtQtdMaxima.Focus()
                Exit Sub
            End If

            With objCadExcesso_Agua
                ' In "A" mode no duplicate check is made and Gravar receives the key as typed.
                If Status = "N" Then
                    ' VerificaChave's result is treated as a count of matching keys, and any value
                    ' above zero stops the save before Gravar is called.
                    If .VerificaChave(TxtExercicio.Text, TxtQtdMinima.Text, TxtQtdMaxima.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                ' The first three arguments are the key as text and the rest are the value boxes
                ' converted with CDec in order: four water values, then four sewage values.
                .Gravar(TxtExercicio.Text, TxtQtdMinima.Text, TxtQtdMaxima.Text, CDec(TxtValor_agua_resid.Text), CDec(TxtValor_agua_comercial.Text), CDec(TxtValor_agua_industrial.Text), CDec(TxtValor_agua_outros.Text), CDec(TxtValor_esgoto_resid.Text), CDec(TxtValor_esgoto_comercial.Text), CDec(TxtValor_esgoto_industrial.Text), CDec(TxtValor_esgoto_outros.Text))

                MsgBox("Cadastro salvo com sucesso!", MsgBoxStyle.Information)

                ' Runs only after Gravar returns without an exception. On any failure the toolbar
                ' stays in edit mode and the typed values remain in place.
                BotaoInicio(ToolBotoes, Frame)
                objCadExcesso_Agua.limpar()

            End With

        Catch ex As Exception
            ' Validation failures exit earlier with their own messages, so this message covers
            ' conversion errors and errors raised by Gravar or VerificaChave.
            MsgBox("Erro na Gravação!" + vbNewLine + ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' Only the exercise box is checked before entering alter mode.
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Select()
    End Sub

    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and in that case nothing is loaded.
            Dim row As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If row > -1 Then

                ' Cells 0, 1 and 2 are passed as the key in the same order Gravar receives it. Val
                ' stops at the first non-numeric character, so "15x" gives 15 and an empty cell
                ' gives 0.
                objCadExcesso_Agua.Carregar(Val(DtGrid.Rows(row).Cells(0).Value), Val(DtGrid.Rows(row).Cells(1).Value), Val(DtGrid.Rows(row).Cells(2).Value))

            End If

        Catch ex As Exception
            ' The exception text is discarded, so the message does not show the cause.
            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' Deletion needs all three key boxes filled, because DeletaRegistro is keyed on all three.
        If TxtExercicio.Text <> "" And TxtQtdMinima.Text <> "" And TxtQtdMaxima.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objCadExcesso_Agua.DeletaRegistro(TxtExercicio.Text, TxtQtdMinima.Text, TxtQtdMaxima.Text)
                objCadExcesso_Agua.limpar()
            End If
            ' The toolbar returns to its initial state whether the user answered Yes or No.
            BotaoInicio(ToolBotoes, Frame)
            Exit Sub
        End If
        MsgBox("Registro Não Encontrado para Exclusão!")

    End Sub

    Private Sub BtCancela_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objCadExcesso_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)

    End Sub

    ''' <summary>
    ''' The Handles clause wires it to BtPrimeiro, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCadExcesso_Agua.MovePrimeiro()

    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        ' Like MovePrimeiro, this call takes no key and does not depend on what the form currently
        ' shows.
        objCadExcesso_Agua.MoveUltimo()

    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Relative moves need a current record. They are keyed on exercise and minimum quantity
        ' only; the maximum is not passed.
        If TxtExercicio.Text <> "" Then
            objCadExcesso_Agua.moveanterior(TxtExercicio.Text, TxtQtdMinima.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objCadExcesso_Agua.moveproximo(TxtExercicio.Text, TxtQtdMinima.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click


        ' The same button both opens and closes the panel, depending on whether it is visible.
        If PainelConsulta.Visible = False Then
            'Limpa Grid e monta de novo para preencher com dados atualizados
            DtGrid.Columns.Clear()
            ' The panel is placed at a fixed position each time it opens.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 8
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            TxtParam.Select()
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' TxtParam is passed unchanged, so an empty filter still reaches AlimentaGrid.
        objCadExcesso_Agua.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' The row is loaded before the panel is hidden and the toolbar reset, so the load reads
        ' the grid selection while the grid is still filled.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmCadExcesso_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load follows the same reset sequence that BtCancela uses, apart from Status, which
        ' already starts empty.
        objCadExcesso_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' Asc converts the typed character to its code. SoNumeros returns 0 for keys it rejects,
        ' and setting Handled keeps that character out of the box.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The method name does not match the control; the Handles clause is what wires it to
    ''' TxtQtdMinima.
    ''' </summary>
    Private Sub TxtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQtdMinima.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValor_agua_resid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua_resid.TextChanged
        ' TextBoxMoeda runs on every text change, including changes made in code.
        TextBoxMoeda(TxtValor_agua_resid)
    End Sub

    Private Sub TxtValor_agua_comercial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua_comercial.TextChanged
        TextBoxMoeda(TxtValor_agua_comercial)
    End Sub

    Private Sub TxtValor_agua_industrial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua_industrial.TextChanged
        TextBoxMoeda(TxtValor_agua_industrial)
    End Sub

    Private Sub TxtValor_agua_outros_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua_outros.TextChanged
        TextBoxMoeda(TxtValor_agua_outros)
    End Sub

    Private Sub TxtValor_esgoto_resid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_resid.TextChanged
        TextBoxMoeda(TxtValor_esgoto_resid)
    End Sub

    Private Sub TxtValor_esgoto_comercial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_comercial.TextChanged
        TextBoxMoeda(TxtValor_esgoto_comercial)
    End Sub

    Private Sub TxtValor_esgoto_industrial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_industrial.TextChanged
        TextBoxMoeda(TxtValor_esgoto_industrial)
    End Sub

    Private Sub TxtValor_esgoto_outros_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_outros.TextChanged
        TextBoxMoeda(TxtValor_esgoto_outros)
    End Sub

    Private Sub TxtQtdMaxima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQtdMaxima.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The value boxes use the same SoNumeros key filter as the key boxes, while TextBoxMoeda
    ''' handles their formatting on TextChanged.
    ''' </summary>
    Private Sub TxtValor_agua_resid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_resid.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_agua_comercial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_comercial.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_agua_industrial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_industrial.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_agua_outros_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_outros.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_esgoto_resid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_resid.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_esgoto_comercial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_comercial.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_esgoto_industrial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_industrial.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_esgoto_outros_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_outros.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' The search box accepts only the keys that SoNumeros passes, the same filter used by the
        ' key boxes.
        keyAscii = SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Enter in the search box runs the same search as clicking Button1.
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub
End Class
