''' <summary>
''' Drives the minimum-consumption form: every toolbar click becomes a call on the single
''' objCadMinimo_Agua instance, which reads, writes, deletes and browses the records, while CadSis
''' switches the toolbar and Frame between the idle, editing and search layouts. Status carries the
''' mode from BtNovo or BtAlterar to BtSalvar, where it decides whether the duplicate-key check
''' runs. The search panel feeds back into the form through DtGrid: Button1 fills the grid from
''' TxtParam, and a double-click passes the selected row's first two cells to Carregar. Key and
''' currency boxes accept only the keys that ValidaTextBox.SoNumeros lets through.
''' </summary>
Public Class FrmCadMinimo_Agua
    ''' <summary>
    ''' One instance serves the whole life of the form, and every handler below goes through it, so
    ''' its state is whatever the last call left behind.
    ''' </summary>
    Protected objCadMinimo_Agua As New dbCadMinimo_Agua
    ''' <summary>
    ''' Mode flag: "N" after BtNovo, "A" after BtAlterar, and "" at start or after cancel. Only "N"
    ''' is tested, in BtSalvar, so any other value saves without the duplicate check.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' Set before clearing, so the save that follows runs the duplicate check; focus then goes
        ' to the year box, the first key field.
        Status = "N"
        objCadMinimo_Agua.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Select()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        ' Both key boxes must be non-empty before anything is written. The ten amounts are
        ' converted with CDec, and text that does not convert throws into the Catch, which shows
        ' the exception message and leaves the form in its editing layout because BotaoInicio is
        ' never reached.
        Try
            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                TxtExercicio.Focus()
                Exit Sub
            End If
            If TxtQuantidade.Text = "" Then
                MsgBox("Informe a quantidade de consumo!", MsgBoxStyle.Critical)
                TxtQuantidade.Focus()
                Exit Sub
            End If
            With objCadMinimo_Agua
                If Status = "N" Then ' inclusao de novo registro
                    ' A new record is refused when the lookup on this year and quantity returns
                    ' anything above zero; edits skip this check entirely.
                    If .VerificaChave(TxtExercicio.Text, TxtQuantidade.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                .Gravar(TxtExercicio.Text, TxtQuantidade.Text, CDec(TxtValor_agua_resid.Text),
                    CDec(TxtValor_agua_comercial.Text), CDec(TxtValor_agua_industrial.Text), CDec(TxtValor_agua_outros.Text),
                    CDec(TxtValor_esgoto_resid.Text), CDec(TxtValor_esgoto_comercial.Text), CDec(TxtValor_esgoto_industrial.Text),
                    CDec(TxtValor_esgoto_outros.Text), CDec(TxtValor_hidrometro.Text), CDec(TxtValor_expediente.Text))
                MsgBox("Consumo mínimo salvo com sucesso!")
                ' Returns to the idle layout and clears the form; Status keeps its value and is
                ' reset only by BtNovo, BtAlterar or BtCancela.
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objCadMinimo_Agua.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Editing needs a year already on screen. The values shown stay in the boxes, and the later
    ''' save skips the duplicate check because Status becomes "A".
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Select()
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim Linha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Linha > -1 Then
                ' Cells 0 and 1 of the grid are passed as the two key values in that order; Val
                ' turns them into numbers and gives 0 for text that is not numeric.
                objCadMinimo_Agua.Carregar(Val(DtGrid.Rows(Linha).Cells(0).Value), Val(DtGrid.Rows(Linha).Cells(1).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' Deleting needs both key boxes filled. The toolbar goes back to its idle layout whether
        ' or not the user confirms, but the form is cleared only after a confirmed delete.
        If TxtExercicio.Text <> "" And TxtQuantidade.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objCadMinimo_Agua.DeletaRegistro(TxtExercicio.Text, TxtQuantidade.Text)
                objCadMinimo_Agua.limpar()
            End If
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
    End Sub


    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Clearing the mode here keeps a pending "N" from reaching the next save.
        Status = ""
        objCadMinimo_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This runs for BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCadMinimo_Agua.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Runs for BtUltimo and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCadMinimo_Agua.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Runs for BtAnterior. The current year and quantity are passed so the previous record is
    ''' found relative to them, and nothing happens while the year box is empty.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then objCadMinimo_Agua.moveanterior(TxtExercicio.Text, TxtQuantidade.Text)
    End Sub

    ''' <summary>
    ''' Runs for BtProximo and steps forward from the current year and quantity; nothing happens
    ''' while the year box is empty.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then objCadMinimo_Agua.moveproximo(TxtExercicio.Text, TxtQuantidade.Text)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' Toggles the search panel. On opening, the old columns are cleared so an earlier result
        ' is not shown, and the panel is moved from its designer position below the client area to
        ' the same point as Frame, covering it.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 8
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            TxtParam.Select()
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Fills DtGrid with the records that match the year typed in TxtParam, a box limited to
        ' four characters.
        objCadMinimo_Agua.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub


    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Picking a row loads it, restores the idle toolbar and hides the panel so Frame shows
        ' again.
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub


    Private Sub FrmCadMinimo_Agua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form opens cleared and in the idle layout.
        objCadMinimo_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' SoNumeros returns 0 for a key it rejects, and setting Handled drops that character
        ' before it reaches the box. Every numeric box below uses the same pattern.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_agua_resid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua_resid.TextChanged
        ' Each currency box is passed to Utils.TextBoxMoeda on every text change, including
        ' changes made in code and not only typing.
        Utils.TextBoxMoeda(TxtValor_agua_resid)
    End Sub

    Private Sub TxtValor_agua_comercial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua_comercial.TextChanged
        Utils.TextBoxMoeda(TxtValor_agua_comercial)
    End Sub

    Private Sub TxtValor_agua_industrial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua_industrial.TextChanged
        Utils.TextBoxMoeda(TxtValor_agua_industrial)
    End Sub
    Private Sub TxtValor_agua_outros_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_agua_outros.TextChanged
        Utils.TextBoxMoeda(TxtValor_agua_outros)
    End Sub
    Private Sub TxtValor_esgoto_resid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_resid.TextChanged
        Utils.TextBoxMoeda(TxtValor_esgoto_resid)
    End Sub

    Private Sub TxtValor_esgoto_comercial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_comercial.TextChanged
        Utils.TextBoxMoeda(TxtValor_esgoto_comercial)
    End Sub

    Private Sub TxtValor_esgoto_industrial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_industrial.TextChanged
        Utils.TextBoxMoeda(TxtValor_esgoto_industrial)
    End Sub
    Private Sub TxtValor_esgoto_outros_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_outros.TextChanged
        Utils.TextBoxMoeda(TxtValor_esgoto_outros)
    End Sub
    Private Sub TxtValor_hidrometro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_hidrometro.TextChanged
        Utils.TextBoxMoeda(TxtValor_hidrometro)
    End Sub

    Private Sub TxtValor_expediente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValor_expediente.TextChanged
        Utils.TextBoxMoeda(TxtValor_expediente)
    End Sub


    ''' <summary>
    ''' Currency boxes use the same key filter as the key boxes, so only characters that SoNumeros
    ''' accepts can be typed into them.
    ''' </summary>
    Private Sub TxtValor_agua_resid_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_agua_resid.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_agua_comercial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_agua_comercial.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_agua_industrial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_agua_industrial.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_agua_outros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_agua_outros.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_esgoto_resid_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_esgoto_resid.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_esgoto_comercial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_esgoto_comercial.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_esgoto_industrial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_esgoto_industrial.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_esgoto_outros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_esgoto_outros.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_hidrometro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_hidrometro.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_expediente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor_expediente.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtParam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParam.KeyPress
        ' The search box takes the same filtered keys, so only what SoNumeros accepts can form the
        ' year searched for.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Enter in the search box runs the same query as the Consultar button.
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

End Class
