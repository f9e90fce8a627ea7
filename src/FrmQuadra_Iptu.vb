''' <summary>
''' Every record operation (clearing, saving, duplicate check, deleting, loading, navigating,
''' filling the street list and the search grid) is handed to one shared dbQuadra_Iptu object, while
''' the form only validates input and switches the toolbar and Frame between states through
''' BotaoInicio, BotaoNovoAlterar and BotaoPesquisa. A record is keyed by tax year, block and street
''' code, and those three text boxes are passed as the key to every call that targets one record.
''' The Status field links New or Alter to Save, and the search panel feeds Carregar through the
''' grid's selected row.
''' </summary>
Public Class FrmQuadra_Iptu
    Protected objQuadra_Iptu As New dbQuadra_Iptu
    ''' <summary>
    ''' Set to "N" by New, "A" by Alter and "" by Cancel; Save reads it only to decide whether to
    ''' run the duplicate-key check.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objQuadra_Iptu.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Year returns an Integer, which is converted implicitly to the text box's string.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Checks run in field order. The first empty field shows a message, takes focus and
            ' ends the save before anything is written.
            If TxtExercicio.Text = "" Then
                MsgBox("Exercício Inválido!")
                TxtExercicio.Focus()
                Exit Sub
            End If

            If TxtQuadra.Text = "" Then
                MsgBox("Quadra Inválida!")
                TxtQuadra.Focus()
                Exit Sub
            End If

            ' The street is validated through the combo's text, but the key sent to the data
            ' object comes from TxtLogradouro, which the combo keeps in step.
            If CmbLogradouro.Text = "" Then
                MsgBox("Logradouro Inválido!")
                CmbLogradouro.Focus()
                Exit Sub
            End If

            With objQuadra_Iptu
                ' Only new records are checked against the existing key; in Alter mode Gravar is
                ' called directly with the same three key fields.
                If Status = "N" Then
                    If .VerificaChave(TxtExercicio.Text, TxtQuadra.Text, TxtLogradouro.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' The value goes as the currency-formatted text that TextBoxMoeda keeps in
                ' TxtValor.
                .Gravar(TxtExercicio.Text, TxtQuadra.Text, TxtLogradouro.Text, TxtDescricao.Text, TxtValor.Text)
                ' Reached only when Gravar returns normally. An exception skips this, so the form
                ' stays in edit mode and shows the message.
                BotaoInicio(ToolBotoes, Frame)
            End With
        Catch exc As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & exc.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' All three key fields must be filled before editing is allowed.
        If TxtExercicio.Text = "" Or TxtQuadra.Text = "" Or TxtLogradouro.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Try
            Dim row As Integer
            ' Returns -1 when no grid row is selected, so nothing is loaded in that case.
            row = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If row > -1 Then
                ' Val turns cells 0 and 2 into numbers (non-numeric text gives 0); cell 1 is
                ' passed as it is.
                objQuadra_Iptu.Carregar(Val(DtGrid.Rows(row).Cells(0).Value), DtGrid.Rows(row).Cells(1).Value, Val(DtGrid.Rows(row).Cells(2).Value))
            End If
        Catch exc As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' Only the year is checked here. Declining the confirmation still returns the toolbar to
        ' its initial state.
        If TxtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objQuadra_Iptu.DeletaRegistro(TxtExercicio.Text, TxtQuadra.Text, TxtLogradouro.Text)
                objQuadra_Iptu.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objQuadra_Iptu.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objQuadra_Iptu.MovePrimeiro()
    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objQuadra_Iptu.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        ' Needs a displayed record, because the current key is what the move starts from.
        If TxtExercicio.Text <> "" Then
            objQuadra_Iptu.moveanterior(TxtExercicio.Text, TxtQuadra.Text, TxtLogradouro.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            objQuadra_Iptu.moveproximo(TxtExercicio.Text, TxtQuadra.Text, TxtLogradouro.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' Old result columns are dropped, then the panel is moved up over the Frame. In the
            ' designer it sits at y 159, below the form's 162-pixel client height.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 2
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
        Else
            ' OptCodigo.Checked selects code search versus description search for the same
            ' TxtParam text.
            objQuadra_Iptu.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked, TxtConsExerc.Text)
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        ' Carregar runs before the panel is hidden, while the grid's selection is still available.
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' The key's character code is filtered by SoNumeros; a result of 0 counts as rejected, and
        ' e.Handled discards the keystroke.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLogradouro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLogradouro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmQuadra_Iptu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The street list is filled before the first clear, so the combo has items before any code
        ' is typed.
        objQuadra_Iptu.AlimentaLogradouro()
        objQuadra_Iptu.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtValor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor.TextChanged
        ' Runs on every change, including changes that TextBoxMoeda makes to the same box.
        TextBoxMoeda(TxtValor)
    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            ' Errors from a missing or unconvertible SelectedValue are swallowed, which leaves the
            ' code box unchanged.
            TxtLogradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtLogradouro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLogradouro.LostFocus
        If TxtLogradouro.Text <> "" Then
            ' Typing a code and leaving the box selects the combo item whose value matches it.
            CmbLogradouro.SelectedValue = CInt(Val(TxtLogradouro.Text))
        End If
    End Sub

    Private Sub TxtLogradouro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLogradouro.TextChanged
        If TxtLogradouro.Text = "" Then
            ' An emptied code pushes -1 into the combo's SelectedValue.
            CmbLogradouro.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The value box uses the same digit filter; separators appear only through TextBoxMoeda's
        ' formatting.
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' The search mode follows the text: "12" picks code search, while "rua" picks
            ' description search. Empty text leaves the current choice.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the search exactly as clicking Consultar does.
                Button1.PerformClick()
        End Select
    End Sub
End Class
