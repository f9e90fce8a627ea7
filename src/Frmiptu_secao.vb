''' <summary>
''' Every handler works through two helpers: objIptu_secao loads, saves, deletes and steps through
''' records, and CadSis switches the toolbar and Frame between their idle, editing and search
''' states. After each navigation call, the handler copies txtLogradouro.Text into
''' cmbLogradouro.SelectedValue, so the combo follows whatever street code the call left in the text
''' box.
''' </summary>
Public Class Frmiptu_secao

    ''' <summary>
    ''' One data object shared by all handlers, so the record position and lists it keeps last for
    ''' the form's lifetime.
    ''' </summary>
    Protected objIptu_secao As New dbIptu_secao

    ''' <summary>
    ''' "N" after Novo, "A" after Alterar, "" after Cancela; BtSalvar only tests for "A", which
    ''' lets the record being edited keep its own identifying fields.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' Key handed to Gravar: a fresh value from objIptu_secao.codigo() on Novo, or the existing
    ''' row's key from VerificaCodigo on Alterar, Excluir and navigation.
    ''' </summary>
    Public codigo As Integer
    ''' <summary>
    ''' Street code picked in the search panel, used only by Button1_Click.
    ''' </summary>
    Dim logradouro As Integer

    ''' <summary>
    ''' Starts in the idle toolbar state with the street list filled and the fields cleared.
    ''' </summary>
    Private Sub Frmiptu_secao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CadSis.BotaoInicio(ToolBotoes, Frame)
        objIptu_secao.AlimentaLogradouro1()
        objIptu_secao.Limpar()
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objIptu_secao.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' The new key is fetched before the user types anything, so Gravar receives it even though
        ' no field has been filled in yet.
        codigo = CInt(objIptu_secao.codigo())
        txtExercicio.Focus()
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects, and setting Handled keeps that character out of
    ''' the box.
    ''' </summary>
    Private Sub txtLogradouro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLogradouro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the code box selects the combo entry whose value equals the typed code;
    ''' cmbLogradouro_SelectedIndexChanged then writes the value back.
    ''' </summary>
    Private Sub txtLogradouro_LostFocus(sender As Object, e As EventArgs) Handles txtLogradouro.LostFocus
        If txtLogradouro.Text <> "" Then
            cmbLogradouro.SelectedValue = CInt(Val(txtLogradouro.Text))
        End If
    End Sub

    Private Sub txtLogradouro_TextChanged_1(sender As Object, e As EventArgs) Handles txtLogradouro.TextChanged
        ' Clearing the code also clears the combo, so an empty code never leaves an old street
        ' selected.
        If txtLogradouro.Text = "" Then
            cmbLogradouro.SelectedValue = -1
        End If
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If txtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' The row is identified by exercise, street code, full face text such as "02 - Esquerda",
        ' and section.
        codigo = CInt(objIptu_secao.VerificaCodigo(CInt(txtExercicio.Text), CInt(txtLogradouro.Text), cmbFace.Text, txtSecao.Text))
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objIptu_secao.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub cmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLogradouro.SelectedIndexChanged
        Try
            ' Any exception from reading SelectedValue is swallowed, so keeping the code box in
            ' step never interrupts the user.
            txtLogradouro.Text = CStr(cmbLogradouro.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If txtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                codigo = CInt(objIptu_secao.VerificaCodigo(CInt(txtExercicio.Text), CInt(txtLogradouro.Text), cmbFace.Text, txtSecao.Text))
                objIptu_secao.DeletaRegistro(codigo)
                objIptu_secao.Limpar()
            End If
            ' The toolbar returns to idle whether or not the deletion was confirmed.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        ' Checks run in field order, and the first missing field stops the save with its own
        ' message.
        If txtExercicio.Text = "" Then
            MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
            Return
        End If

        If txtLogradouro.Text = "" Or cmbLogradouro.SelectedIndex = -1 Then
            MsgBox("Informe o logradouro!", MsgBoxStyle.Critical)
            Return
        End If

        If cmbFace.SelectedIndex = -1 Then
            MsgBox("Informe a face!", MsgBoxStyle.Critical)
            Return
        End If

        If txtSecao.Text = "" Then
            MsgBox("Informe a seção!", MsgBoxStyle.Critical)
            Return
        End If

        ' A True result lets a new record be written; otherwise the same exercise, street, face
        ' and section already exist and only an edit ("A") of that same record may write.
        If objIptu_secao.VerificaRegistro(CInt(txtExercicio.Text), CInt(txtLogradouro.Text), cmbFace.Text, txtSecao.Text) = True OrElse (Status = "A" AndAlso CInt(objIptu_secao.VerificaCodigo(CInt(txtExercicio.Text), CInt(txtLogradouro.Text), cmbFace.Text, txtSecao.Text)) = codigo) Then
            objIptu_secao.Gravar(codigo, CInt(txtExercicio.Text), CInt(txtLogradouro.Text), cmbFace.Text, txtSecao.Text, txtVrTerritorial.Text, txtVrPredial.Text)

            MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
            CadSis.BotaoInicio(ToolBotoes, Frame)
            Call objIptu_secao.Limpar()
            txtExercicio.Focus()
        Else
            MsgBox("Registro ja foi gravado anteriormente!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            DtGrid.Columns.Clear()
            ' Moves the panel from its design position below the client area up over the Frame, so
            ' it shows without resizing the form.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            Call objIptu_secao.AlimentaLogradouro2()
            cmbLograPesquisa.SelectedValue = -1
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' First and last need no current record, while previous and next first rebuild the current key
    ''' from the four fields and move relative to it.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objIptu_secao.MovePrimeiro()
        cmbLogradouro.SelectedValue = CInt(Val(txtLogradouro.Text))
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If txtExercicio.Text <> "" Then
            codigo = CInt(objIptu_secao.VerificaCodigo(CInt(txtExercicio.Text), CInt(txtLogradouro.Text), cmbFace.Text, txtSecao.Text))
            objIptu_secao.MoveAnterior(codigo)
            cmbLogradouro.SelectedValue = CInt(Val(txtLogradouro.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If txtExercicio.Text <> "" Then
            codigo = CInt(objIptu_secao.VerificaCodigo(CInt(txtExercicio.Text), CInt(txtLogradouro.Text), cmbFace.Text, txtSecao.Text))
            objIptu_secao.MoveProximo(codigo)
            cmbLogradouro.SelectedValue = CInt(Val(txtLogradouro.Text))
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objIptu_secao.MoveUltimo()
        cmbLogradouro.SelectedValue = CInt(Val(txtLogradouro.Text))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' With nothing selected, SelectedValue is Nothing and CInt gives 0, so the grid is queried
        ' with "0".
        logradouro = CInt(cmbLograPesquisa.SelectedValue)
        objIptu_secao.AlimentaGrid(DtGrid, CStr(logradouro))
    End Sub

    ''' <summary>
    ''' Loads the chosen row into the edit fields, then closes the search and returns to the idle
    ''' state.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Call Carregar()
        If txtLogradouro.Text <> "" Then
            cmbLogradouro.SelectedValue = CInt(Val(txtLogradouro.Text))
        End If
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Sub Carregar()
        Dim linha As Integer

        Try
            ' GetFirstRow returns -1 when no row is selected, and nothing is loaded then.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                ' Column 0 holds the record key; Val turns text that is not numeric into 0 instead
                ' of throwing.
                objIptu_secao.Carregar(CInt(Val(DtGrid.Rows(linha).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    ''' <summary>
    ''' The search panel's code box and combo follow the same digit filter and two-way syncing as
    ''' txtLogradouro and cmbLogradouro.
    ''' </summary>
    Private Sub TxtCodLogr_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodLogr.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodLogr_LostFocus(sender As Object, e As EventArgs) Handles TxtCodLogr.LostFocus
        If TxtCodLogr.Text <> "" Then
            cmbLograPesquisa.SelectedValue = CInt(Val(TxtCodLogr.Text))
        End If
    End Sub

    Private Sub TxtCodLogr_TextChanged(sender As Object, e As EventArgs) Handles TxtCodLogr.TextChanged
        If TxtCodLogr.Text = "" Then
            cmbLograPesquisa.SelectedValue = -1
        End If
    End Sub

    Private Sub cmbLograPesquisa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLograPesquisa.SelectedIndexChanged
        Try
            TxtCodLogr.Text = CStr(cmbLograPesquisa.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub

End Class
