Public Class FrmTipoConstrucao_Iptu
    ''' <summary>
    ''' Shared by every handler: each button and grid event calls into this one instance, so the
    ''' record on screen and the moves between records go through it.
    ''' </summary>
    Protected objTipoConstrucao_Iptu As New dbTipoConstrucao_Iptu
    ''' <summary>
    ''' Edit mode: "N" after BtNovo, "A" after BtAlterar, and "" after a cancel; BtSalvar reads it
    ''' to decide whether to run the duplicate-key check.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objTipoConstrucao_Iptu.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Puts the current year in Exercício so the user only has to change it for another tax
        ' year.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try

            ' Exercício, Código and Ponto are checked in that order, and the first empty one gets
            ' focus; these three form the key that VerificaChave, DeletaRegistro and the move
            ' calls take.
            If TxtExercicio.Text = "" Then
                MsgBox("Exercício Inválido!", MsgBoxStyle.Critical)
                TxtExercicio.Focus()
                Exit Sub
            End If

            If TxtCodigo.Text = "" Then
                MsgBox("Código Inválido!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If
            If TxtPonto.Text = "" Then
                MsgBox("Ponto Inválido!", MsgBoxStyle.Critical)
                TxtPonto.Focus()
                Exit Sub
            End If

            With objTipoConstrucao_Iptu
                ' Only a new record is checked for a duplicate key; in "A" mode the key belongs to
                ' the record being edited, so the check is skipped.
                If Status = "N" Then
                    ' Any count above zero stops the save before Gravar, and the form stays in
                    ' edit mode.
                    If .VerificaChave(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), CInt(TxtPonto.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' Gravar is called for both new and changed records. CDec reads the value with the
                ' machine's number format; a conversion failure goes to the Catch and is shown as
                ' a save error.
                .Gravar(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), TxtDescricao.Text, CInt(TxtPonto.Text), TxtDescricao_Ponto.Text, CDec(TxtValor_Predial.Text))
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objTipoConstrucao_Iptu.limpar()
            End With


        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Editing is refused while Exercício is empty, which is taken to mean no record is loaded.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    ''' <summary>
    ''' Loads the record for the selected grid row. Columns 0, 1 and 3 are passed as the key. Val
    ''' turns a non-numeric cell into 0.
    ''' </summary>
    Sub Carregar()
        Try
            'Pega o índice da primeira linha de itens selecionados na grid
            Dim linha As Integer
            ' GetFirstRow gives -1 when no row is selected, so nothing is loaded in that case.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                objTipoConstrucao_Iptu.Carregar(Val(DtGrid.Rows(linha).Cells(0).Value), Val(DtGrid.Rows(linha).Cells(1).Value), Val(DtGrid.Rows(linha).Cells(3).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
        ' The delete runs only on Yes, but the toolbar is reset to its start state either way.
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            objTipoConstrucao_Iptu.DeletaRegistro(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), CInt(TxtPonto.Text))
            objTipoConstrucao_Iptu.limpar()
        End If
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Clears Status so that a later save does not carry the previous mode.
    ''' </summary>
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objTipoConstrucao_Iptu.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Handles BtPrimeiro, so the first-record button calls MovePrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objTipoConstrucao_Iptu.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Handles BtUltimo and calls MoveUltimo.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objTipoConstrucao_Iptu.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Handles BtAnterior. The current key is passed, so moveanterior steps from the record on
    ''' screen. With no record loaded it does nothing.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objTipoConstrucao_Iptu.moveanterior(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), CInt(TxtPonto.Text))
        End If
    End Sub

    ''' <summary>
    ''' Handles BtProximo and steps forward from the current key in the same way.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objTipoConstrucao_Iptu.moveproximo(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), CInt(TxtPonto.Text))
        End If
    End Sub

    ''' <summary>
    ''' Toggles the search panel. The first click opens it; the next click closes it and restores
    ''' the toolbar.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        If PainelConsulta.Visible = False Then
            ' Removes the columns from the last search so the grid starts empty each time the
            ' panel opens.
            DtGrid.Columns.Clear()
            ' Moves the panel up and to the left so it sits over the edit frame while it is
            ' visible.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now)
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        ' The search mode goes as the text of a Boolean ("True" for search by code, "False" for
        ' search by description), and the search is limited to the typed year.
        objTipoConstrucao_Iptu.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked), CInt(TxtConsExerc.Text))
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects; setting Handled then keeps that key out of the
    ''' box. The same filter guards Exercício, Ponto, Valor Predial and the search year.
    ''' </summary>
    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a row loads it into the frame, then closes the panel in the same way as the
    ''' toggle does.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub


    ''' <summary>
    ''' Reformats the value on every change via TextBoxMoedaDecimal; the field starts as "0,0000".
    ''' </summary>
    Private Sub TxtValor_Predial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_Predial.TextChanged
        TextBoxMoedaDecimal(TxtValor_Predial)
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The form opens in its initial toolbar state, with the search panel hidden by the designer.
    ''' </summary>
    Private Sub FrmTipoConstrucao_Iptu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objTipoConstrucao_Iptu.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtPonto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPonto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Predial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Predial.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Picks the search mode from what is typed: "12" selects Código and "casa" selects Descrição.
    ''' Emptying the box leaves the last choice as it was.
    ''' </summary>
    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged


        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If

    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as the Consultar button.
    ''' </summary>
    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtCodigo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodigo.TextChanged

    End Sub
End Class
