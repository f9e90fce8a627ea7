''' <summary>
''' Windows form for keeping records identified by exercise, logradouro, face and section, each
''' carrying territorial and predial values; all data access and filling or clearing of the form
''' goes through the shared objIptu_secao object. The Status field and the codigo field connect the
''' toolbar actions: Novo and Alterar set them, and Salvar, Excluir and the navigation buttons rely
''' on them. Each logradouro code text box is paired with a combo and the two are kept in step both
''' ways. A search panel fills DtGrid for a chosen logradouro, and double-clicking a row loads that
''' record back into the form.
''' </summary>
Public Class Frmiptu_secao
    Protected objIptu_secao As New dbIptu_secao
    ''' <summary>
    ''' "N" after Novo, "A" after Alterar, "" after Cancela; only "A" changes how BtSalvar decides.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' Key of the current record, taken from objIptu_secao.codigo on Novo or from VerificaCodigo,
    ''' and passed to Gravar, DeletaRegistro and the previous/next moves.
    ''' </summary>
    Public codigo As Integer
    ''' <summary>
    ''' Logradouro chosen in the search panel, used only to filter the grid.
    ''' </summary>
    Dim logradouro As Integer

    Private Sub Frmiptu_secao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        BotaoInicio(ToolBotoes, Frame)
        ' The logradouro combo is filled before Limpar runs, so the cleared form starts with a
        ' populated list.
        objIptu_secao.AlimentaLogradouro1()
        objIptu_secao.Limpar()
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objIptu_secao.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        codigo = objIptu_secao.codigo
        txtExercicio.Focus()
    End Sub

    Private Sub txtLogradouro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLogradouro.KeyPress
        Dim Tecla As Short : Tecla = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects; marking the event handled drops that
        ' character.
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtLogradouro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLogradouro.LostFocus
        ' Synced on leaving the box rather than on each keystroke, so a half-typed code does not
        ' move the combo.
        If txtLogradouro.Text <> "" Then cmbLogradouro.SelectedValue = txtLogradouro.Text
    End Sub

    Private Sub txtLogradouro_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLogradouro.TextChanged
        ' -1 clears the combo selection when the code is erased.
        If txtLogradouro.Text = "" Then cmbLogradouro.SelectedValue = -1
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If txtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
            ' The key is captured when editing starts; BtSalvar compares it against the key found
            ' for the edited fields.
            codigo = objIptu_secao.VerificaCodigo(txtExercicio.Text, txtLogradouro.Text, cmbFace.Text, txtSecao.Text)
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objIptu_secao.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub cmbLogradouro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLogradouro.SelectedIndexChanged
        Try
            ' Any failure converting SelectedValue to text is ignored, and the text box keeps its
            ' previous value.
            txtLogradouro.Text = cmbLogradouro.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If txtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The key is looked up from the fields on screen just before deleting, not taken
                ' from the codigo field.
                codigo = objIptu_secao.VerificaCodigo(txtExercicio.Text, txtLogradouro.Text, cmbFace.Text, txtSecao.Text)
                objIptu_secao.DeletaRegistro(codigo)
                objIptu_secao.Limpar()
            End If
            ' The toolbar is reset whether or not the deletion was confirmed.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        If txtExercicio.Text = "" Then
            MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
        ElseIf txtLogradouro.Text = "" Or cmbLogradouro.SelectedIndex = -1 Then
            MsgBox("Informe o logradouro!", MsgBoxStyle.Critical)
        ElseIf cmbFace.SelectedIndex = -1 Then
            MsgBox("Informe a face!", MsgBoxStyle.Critical)
        ElseIf txtSecao.Text = "" Then
            MsgBox("Informe a seção!", MsgBoxStyle.Critical)
        ElseIf objIptu_secao.VerificaRegistro(txtExercicio.Text, txtLogradouro.Text, cmbFace.Text, txtSecao.Text) = True OrElse (Status = "A" AndAlso objIptu_secao.VerificaCodigo(txtExercicio.Text, txtLogradouro.Text, cmbFace.Text, txtSecao.Text) = codigo) Then
            objIptu_secao.Gravar(codigo, txtExercicio.Text, txtLogradouro.Text, cmbFace.Text, txtSecao.Text, txtVrTerritorial.Text, txtVrPredial.Text)
            MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
            BotaoInicio(ToolBotoes, Frame)
            objIptu_secao.Limpar()
            txtExercicio.Focus()
        Else
            MsgBox("Registro ja foi gravado anteriormente!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            ' The panel is positioned before it becomes visible.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            objIptu_secao.AlimentaLogradouro2()
            ' Starts the search with no logradouro selected.
            cmbLograPesquisa.SelectedValue = -1
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objIptu_secao.MovePrimeiro()
        ' After the move, the combo is re-synced from the code text box.
        cmbLogradouro.SelectedValue = txtLogradouro.Text
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If txtExercicio.Text <> "" Then
            ' The current record's key is the anchor for the move, so nothing happens when no
            ' record is shown.
            codigo = objIptu_secao.VerificaCodigo(txtExercicio.Text, txtLogradouro.Text, cmbFace.Text, txtSecao.Text)
            objIptu_secao.MoveAnterior(codigo)
            cmbLogradouro.SelectedValue = txtLogradouro.Text
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If txtExercicio.Text <> "" Then
            codigo = objIptu_secao.VerificaCodigo(txtExercicio.Text, txtLogradouro.Text, cmbFace.Text, txtSecao.Text)
            objIptu_secao.MoveProximo(codigo)
            cmbLogradouro.SelectedValue = txtLogradouro.Text
        End If
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objIptu_secao.MoveUltimo()
        cmbLogradouro.SelectedValue = txtLogradouro.Text
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        logradouro = cmbLograPesquisa.SelectedValue
        ' The grid is filled only for the chosen logradouro.
        objIptu_secao.AlimentaGrid(DtGrid, logradouro)
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' After loading, the combo is aligned with the loaded code, then the search panel is
        ' closed.
        If txtLogradouro.Text <> "" Then cmbLogradouro.SelectedValue = txtLogradouro.Text
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Sub Carregar()
        Try
            Dim mItem As System.Int32
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            mItem = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            ' Val turns the first cell into a number and gives 0 for text that is not numeric.
            If mItem > -1 Then Call objIptu_secao.Carregar(Val(DtGrid.Rows(mItem).Cells(0).Value))
        Catch ex As Exception
            ' Any error while loading shows one generic message.
            MsgBox("Erro na Consulta, Informar Lumen Sistemas")
        End Try
    End Sub

    Private Sub TxtCodLogr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodLogr.KeyPress
        ' Same digit-only filter as the form's logradouro code box.
        Dim Tecla As Short : Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodLogr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodLogr.LostFocus
        ' Mirrors the form's code/combo sync for the search panel.
        If TxtCodLogr.Text <> "" Then cmbLograPesquisa.SelectedValue = TxtCodLogr.Text
    End Sub

    Private Sub TxtCodLogr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodLogr.TextChanged
        If TxtCodLogr.Text = "" Then cmbLograPesquisa.SelectedValue = -1
    End Sub

    Private Sub cmbLograPesquisa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLograPesquisa.SelectedIndexChanged
        Try
            ' As in the form's combo handler, conversion failures are ignored.
            TxtCodLogr.Text = cmbLograPesquisa.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
