''' <summary>
''' Edits one area-value bracket per fiscal year and code, delegating storage, lookup, navigation
''' and grid filling to the dbFiscalValorArea instance while the form validates input and toggles
''' toolbar state through CadSis. The Status field links the toolbar handlers: New or Edit sets it,
''' and Save reads it to decide whether to check for a duplicate key first. The search panel is a
''' toggle that overlays the edit frame. Double-clicking a grid row loads that row and returns to
''' the idle toolbar. Year, code and the three numeric fields accept only keys passed by
''' ValidaTextBox.SoNumeros.
''' </summary>
Public Class FrmFiscalValorArea

    ''' <summary>
    ''' Shared by every handler. Each save, delete, move and search goes through this one instance.
    ''' </summary>
    Protected objFiscalValorArea As New dbFiscalValorArea
    ''' <summary>
    ''' "N" after New, "A" after Edit, and empty after Cancel or at start. Only "N" makes Save run
    ''' the duplicate-key check.
    ''' </summary>
    Private Status As String = ""


    Sub Carregar()
        Try
            Dim intIndice As Integer
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            intIndice = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If intIndice > -1 Then
                ' Cells 0 and 1 are converted to Integer. A cell that is empty or not numeric
                ' throws, and the Catch below shows the message.
                objFiscalValorArea.Carregar(CInt(DtGrid.Rows(intIndice).Cells(0).Value), CInt(DtGrid.Rows(intIndice).Cells(1).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        ' The key fields are editable only for a new record. Edit locks them so Save keeps writing
        ' to the same code and year.
        txtCodigo.ReadOnly = False
        txtExercicio.ReadOnly = False
        objFiscalValorArea.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        txtExercicio.Focus()
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' An empty code means no record is loaded, so there is nothing to edit.
        If txtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        txtCodigo.ReadOnly = True
        txtExercicio.ReadOnly = True

        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)


    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        ' The fields are checked in screen order and the first empty one gets focus. Only
        ' emptiness is tested here; a value CInt or CDec cannot convert fails inside the Try
        ' below.
        If txtExercicio.Text = "" Then
            MsgBox("Campo exercício obrigatório!", MsgBoxStyle.Critical)
            txtExercicio.Focus()
            Exit Sub
        End If

        If txtCodigo.Text = "" Then
            MsgBox("Campo código obrigatório!", MsgBoxStyle.Critical)
            txtCodigo.Focus()
            Exit Sub
        End If

        If txtDescricao.Text = "" Then
            MsgBox("Campo descrição obrigatório!", MsgBoxStyle.Critical)
            txtDescricao.Focus()
            Exit Sub
        End If

        If txtMedidaInicial.Text = "" Then
            MsgBox("Campo medida inicial obrigatório!", MsgBoxStyle.Critical)
            txtMedidaInicial.Focus()
            Exit Sub
        End If

        If txtMedidaFinal.Text = "" Then
            MsgBox("Campo medida final obrigatório!", MsgBoxStyle.Critical)
            txtMedidaFinal.Focus()
            Exit Sub
        End If

        If txtUnidade.Text = "" Then
            MsgBox("Campo unidade obrigatório!", MsgBoxStyle.Critical)
            txtUnidade.Focus()
            Exit Sub
        End If

        If txtQuantidade.Text = "" Then
            MsgBox("Campo quantidade obrigatório!", MsgBoxStyle.Critical)
            txtQuantidade.Focus()
            Exit Sub
        End If

        If txtPeriodo.Text = "" Then
            MsgBox("Campo período obrigatório!", MsgBoxStyle.Critical)
            txtPeriodo.Focus()
            Exit Sub
        End If

        Try
            With objFiscalValorArea
                ' Only a new record is checked. An edit reuses the locked code and year and goes
                ' straight to Gravar. For example, code 5 in year 2020 is refused when
                ' VerificaChave returns 1.
                If Status = "N" Then
                    If .VerificaChave(CInt(txtCodigo.Text), CInt(txtExercicio.Text)) > 0 Then
                        MsgBox("Código ja Cadastrado para o exercício!")
                        txtCodigo.Focus()
                        Exit Sub
                    End If
                End If

                ' CDec reads the text after Utils.TextBoxMoeda has formatted it, using the current
                ' culture, so that formatting must stay parseable. A code longer than Integer can
                ' hold makes CInt throw, and the Catch reports it.
                .Gravar(CInt(txtCodigo.Text), CInt(txtExercicio.Text), txtDescricao.Text, CDec(txtMedidaInicial.Text), _
                        CDec(txtMedidaFinal.Text), txtUnidade.Text, CDec(txtQuantidade.Text), txtPeriodo.Text)

                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                ' Status is not reset here. It stays "N" or "A" until New, Edit or Cancel changes
                ' it.
                objFiscalValorArea.Limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If txtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objFiscalValorArea.DeletaRegistro(CInt(txtCodigo.Text), CInt(txtExercicio.Text))
                objFiscalValorArea.Limpar()
            End If
            ' Runs whether the user answered Yes or No, so the toolbar always returns to its idle
            ' state.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objFiscalValorArea.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objFiscalValorArea.MovePrimeiro()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click

        If txtCodigo.Text <> "" And txtExercicio.Text <> "" Then
            ' The year is passed first here, while Gravar, VerificaChave and DeletaRegistro take
            ' the code first.
            Me.objFiscalValorArea.moveproximo(CInt(txtExercicio.Text), CInt(txtCodigo.Text))
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click

        If txtCodigo.Text <> "" And txtExercicio.Text <> "" Then
            Me.objFiscalValorArea.moveanterior(CInt(txtExercicio.Text), CInt(txtCodigo.Text))
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objFiscalValorArea.MoveUltimo()
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' Clearing the columns lets AlimentaGrid build them again on each search.
            DtGrid.Columns.Clear()
            ' Places the panel over the edit frame, which starts at the same height, so both are
            ' never used at once.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3

            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub FrmFiscalValorArea_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objFiscalValorArea.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Loads the selected row, restores the idle toolbar and hides the panel, closing the search in
    ''' one step.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub txtMedidaInicial_TextChanged(sender As Object, e As EventArgs) Handles txtMedidaInicial.TextChanged
        ' Reformats on every change, so the three measure fields always hold formatted text when
        ' Save reads them.
        Utils.TextBoxMoeda(txtMedidaInicial)
    End Sub

    Private Sub txtMedidaFinal_TextChanged(sender As Object, e As EventArgs) Handles txtMedidaFinal.TextChanged
        Utils.TextBoxMoeda(txtMedidaFinal)
    End Sub

    Private Sub txtQuantidade_TextChanged(sender As Object, e As EventArgs) Handles txtQuantidade.TextChanged
        Utils.TextBoxMoeda(txtQuantidade)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid whether TxtParam is matched as a code or as a
        ' description.
        objFiscalValorArea.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub txtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A result of 0 means SoNumeros rejected the key, and marking the event handled drops the
        ' character.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtMedidaInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMedidaInicial.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtMedidaFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMedidaFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQuantidade.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' Chooses the search mode from the text. "123" selects Código and "casa" selects Nome.
            ' An empty box leaves the current choice unchanged.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

End Class
