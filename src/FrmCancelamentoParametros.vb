''' <summary>
''' The handlers keep the taxpayer code box and combo in step, filter keystrokes, and pass the
''' filter values to objCancelamentoParametros, which does the lookups, the search, the totals and
''' the cancellations.
''' </summary>
Public Class FrmCancelamentoParametros

    ''' <summary>
    ''' One instance is created with the form and used by every handler below, so the search in
    ''' Button1 and the cancellation in Button3 go through the same object.
    ''' </summary>
    Protected objCancelamentoParametros As New dbCancelamentoParametros

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' ValidaTextBox.SoNumeros returns 0 for a key to reject; setting Handled keeps that
        ' character out of the box. The other numeric boxes use the same pattern.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        ' An empty result from BuscaContribuinte means the taxpayer was found; any other text
        ' means it is not registered.
        If TxtContribuinte.Text <> "" Then
            Dim teste As String = objCancelamentoParametros.BuscaContribuinte(TxtContribuinte.Text)
            If teste = "" Then
                ' Selecting by value raises CmbContribuinte's change events, which write
                ' SelectedValue back into TxtContribuinte.
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Emptying the code also clears the combo selection, so the two controls never show
            ' different taxpayers.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Clearing TxtContribuinte here also raises its TextChanged, which resets
            ' SelectedValue a second time.
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any failure reading or converting SelectedValue is swallowed, and the text box keeps its
        ' current text.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmCancelamentoParametros_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The lists are filled before the SelectedValue assignments below, because a value can
        ' only be selected once it is among the items.
        objCancelamentoParametros.AlimentaMotivo()
        objCancelamentoParametros.AlimentaContribuinte()
        objCancelamentoParametros.AlimentaSistema()

        ' A non-empty TxtConsulta at load is taken as a system code: the system is preselected,
        ' Limpar1 is used instead of Limpar, and the correction, fine and interest boxes are
        ' forced on.
        If TxtConsulta.Text = "" Then
            objCancelamentoParametros.Limpar()
        Else
            CmbSistema.SelectedValue = CInt(TxtConsulta.Text)
            objCancelamentoParametros.Limpar1()
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True

            ' A return value of 0 means no taxpayer matched the system and registration, so the
            ' taxpayer fields are left as they are.
            Dim contri As Integer = objCancelamentoParametros.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If contri <> 0 Then
                TxtContribuinte.Text = contri
                CmbContribuinte.SelectedValue = contri
            End If
            ' TxtConsulta is emptied once used, so it plays no further part in the form.
            TxtConsulta.Text = ""
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim Valorcorrigido As String = ""

        ' The reason is required before searching, and a system is required when grouping by
        ' taxpayer.
        If CmbMotivo_Cancelamento.Text = "" Then
            MsgBox("Favor Selecionar Motivo do Cancelamento!")
            Exit Sub
        End If
        If ChAgrupar.Checked = True And CmbSistema.Text = "" Then
            MsgBox("Favor Selecionar um Sistema!")
            Exit Sub
        End If

        Dim y As Integer
        ' rnd.Next(999) yields 0 to 998, for example 417. The number is kept in the hidden
        ' TxtRetorno and passed to DeletaDados, ConsultaDivida and DeletaDivida, tying this
        ' search's rows together.
        Dim rnd As Random = New Random
        y = 0
        y = rnd.Next(999)
        TxtRetorno.Text = y

        ' The filters stay locked after a search until Button2 enables them again.
        Frame.Enabled = False

        ' DeletaDivida gets "valor" when not ranking by corrected value, and an empty string when
        ' ranking by it.
        If ChCorrigido.Checked = False Then
            Valorcorrigido = "valor"
        Else
            Valorcorrigido = ""
        End If
        PictureCarregando.Visible = True
        ' Refresh paints the loading image at once, since the calls that follow run on the UI
        ' thread and block painting.
        PictureCarregando.Refresh()

        'ZERO A TABELA TEMPORARIA DO USUARIO
        objCancelamentoParametros.DeletaDados(CadSis.WkCodUsuario, y)
        ' The two False arguments are fixed. The due date is passed as the picker's text, not as a
        ' date.
        objCancelamentoParametros.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, False, False, chAtualizar.Checked, TxtVencimento.Text, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, chdivida.Checked, TxtValor.Text, y)
        ' "0,00" is the box's initial text. If it is unchanged, the number 0 is passed; otherwise
        ' the text itself is passed, for example "150,00".
        If TxtValor.Text <> "0,00" Then
            objCancelamentoParametros.DeletaDivida(Valorcorrigido, TxtValor.Text, y, ChAgrupar.Checked)
        Else
            objCancelamentoParametros.DeletaDivida(Valorcorrigido, 0, y, ChAgrupar.Checked)
        End If

        ' Totals are recomputed after the search has run.
        objCancelamentoParametros.SomarValorGrid()

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' This undoes the lock Button1 placed on the filters, then resets the fields through
        ' Limpar.
        Frame.Enabled = True
        objCancelamentoParametros.Limpar()
        TxtContribuinte.Focus()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim erro As String = ""
        Dim contribuinte As Double = 0
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0

        ' The prompt shows the current date and time.
        Dim resposta As MsgBoxResult = MsgBox("Confirma Cancelamento dos Registros Selecionados nada data de " & Now, MsgBoxStyle.YesNo)

        If resposta = vbNo Then Exit Sub

        If GridItens.Rows.Count > 0 Then
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            erro = "Nenhum Registro Selecionado para o Cancelamento!"
            For Each dgvRow As DataGridViewRow In GridItens.Rows
                ' Only rows whose checkbox cell is True are processed. The cell values are
                ' converted implicitly to Double or Integer.
                If dgvRow.Cells("seleciona").Value = True Then
                    erro = ""
                    contribuinte = dgvRow.Cells("contribuinte").Value
                    sistema = dgvRow.Cells("sistema").Value
                    cadastro = dgvRow.Cells("cadastro").Value
                    ' With grouping on, each selected row makes one call per taxpayer; with
                    ' grouping off, one call per taxpayer, system and registration. Both use the
                    ' picker's date with the time dropped and the selected reason.
                    If ChAgrupar.Checked = True Then
                        objCancelamentoParametros.GerarCancelamento(contribuinte, TxtVencimento.Value.Date, CmbMotivo_Cancelamento.SelectedValue)
                    Else
                        objCancelamentoParametros.GerarCancelamentoCadastro(contribuinte, sistema, cadastro, TxtVencimento.Value.Date, CmbMotivo_Cancelamento.SelectedValue)
                    End If
                End If
            Next
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            If erro <> "" Then MsgBox(erro)
        Else
            erro = "Nenhum Registro Encontrado para o Cancelamento!"
            MsgBox(erro)
        End If

        If erro = "" Then
            MsgBox("Cancelamento Efetuado com Sucesso!")
            ' After a run, the confirm button is disabled.
            Button3.Enabled = False
        End If
    End Sub


    Private Sub TxtCadastro_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' A registration can only be resolved to a taxpayer together with its system, so the
        ' lookup needs both.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            Dim contri As Integer = objCancelamentoParametros.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If contri <> 0 Then
                TxtContribuinte.Text = contri
                CmbContribuinte.SelectedValue = contri
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMes.LostFocus

        Try
            ' For example, "13" or "0" is cleared with a message. Blank or non-numeric text makes
            ' CDbl throw, and the empty Catch lets the box stay blank.
            If CDbl(TxtMes.Text) < 1 OrElse CDbl(TxtMes.Text) > 12 OrElse CDbl(TxtMes.Text) = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try

    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        ' A checkbox cell does not raise CellValueChanged until its edit is committed. Committing
        ' at once lets each tick update the totals straight away.
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' This uses Click rather than CheckedChanged, so only a user's click marks or unmarks every
    ''' row.
    ''' </summary>
    Private Sub ch_sel_Click(sender As Object, e As System.EventArgs) Handles ch_sel.Click
        objCancelamentoParametros.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only digits get through here; any separators come from Utils.TextBoxMoeda, which runs on
        ' every text change.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As System.EventArgs) Handles TxtValor.TextChanged
        Utils.TextBoxMoeda(TxtValor)
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' This mirrors SelectedIndexChanged, so typing in the combo also updates the code box.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub


    Private Sub ChAgrupar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChAgrupar.CheckedChanged

    End Sub

    Private Sub GridItens_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub GridItens_CellMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridItens.CellMouseDoubleClick

    End Sub

    Private Sub GridItens_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            ' Totals are recomputed on every cell value change, including each checkbox tick, and
            ' any failure is ignored.
            objCancelamentoParametros.SomarValorGrid()
        Catch
        End Try
    End Sub
End Class
