''' <summary>
''' Closes IPTU service orders (menu IPTU > Encerramento OS): lists the open orders that
''' dbIptuOS.BuscaOS finds for the filters, and dbIptuOS.EncerrarOS closes each ticked one with the
''' conclusion date and note. The IPTU counterpart of FrmAguaOSEncerramento.
''' </summary>
Public Class FrmIptuOSEncerramento
    ''' <summary>
    ''' Holds the data-access object shared by the search and the closing handlers.
    ''' </summary>
    Protected objIptuOS As New dbIptuOS

    ''' <summary>
    ''' Writes the same value into column 0 of each bound data row, the only column the grid lets
    ''' the user edit.
    ''' </summary>
    Private Sub MarcarTodas(ByVal marcar As Boolean)
        For i As Integer = 0 To GridView1.DataRowCount - 1
            GridView1.GetDataRow(i)(0) = marcar
        Next
    End Sub

    Private Sub LimparCabecalho()
        txtOS.Clear()
        txtDataAbertura.Clear()
        txtServico.Clear()
        txtContribuinte.Clear()
        txtCadastro.Clear()
        GridConsulta.DataSource = Nothing
        GridConsulta.DataMember = Nothing
    End Sub

    ''' <summary>
    ''' Resets the closing note, and sets the conclusion date back to today with the time part
    ''' removed.
    ''' </summary>
    Private Sub LimparInfoOS()
        txtObservacao.Clear()
        txtDataConclusao.Value = Date.Now.Date
    End Sub

    Private Sub SoNumerosKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOS.KeyPress, txtServico.KeyPress, txtContribuinte.KeyPress, txtCadastro.KeyPress
        If ValidaTextBox.SoNumeros(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Inserts the date separators while the user types. For example, the keys 1, 2, 0, 3 give
    ''' "12/03", because a "/" is added before the key when the text is 2 or 5 characters long.
    ''' Rejected keys and code 8 add no separator.
    ''' </summary>
    Private Sub txtDataAbertura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataAbertura.KeyPress
        Dim ch As Short = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If ch = 0 Then e.Handled = True
        If (Len(txtDataAbertura.Text) = 2 Or Len(txtDataAbertura.Text) = 5) And ch <> 8 And ch <> 0 Then
            txtDataAbertura.Text = txtDataAbertura.Text & "/"
            txtDataAbertura.SelectionStart = Len(txtDataAbertura.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' An empty text passes. Any other text that IsDate rejects is cleared and focus returns to the
    ''' box.
    ''' </summary>
    Private Sub txtDataAbertura_LostFocus(sender As Object, e As EventArgs) Handles txtDataAbertura.LostFocus
        If txtDataAbertura.Text <> "" AndAlso Not IsDate(txtDataAbertura.Text) Then
            MsgBox("Data Inválida!")
            txtDataAbertura.Text = ""
            txtDataAbertura.Focus()
        End If
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        ' A Nothing result leaves the grid as it was, with no message.
        Dim dt As DataTable = objIptuOS.BuscaOS(txtDataAbertura.Text, txtOS.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text)
        If dt Is Nothing Then Exit Sub
        If dt.Rows.Count = 0 Then
            GridConsulta.DataSource = Nothing
            GridConsulta.DataMember = Nothing
            MsgBox("Ordem de serviço não encontrada!")
            Exit Sub
        End If
        GridConsulta.DataSource = dt
        ' Old column filters are removed so they do not hide rows of the new result.
        GridView1.ClearColumnsFilter()
        GridView1.OptionsView.ColumnAutoWidth = False
        ' The columns BuscaOS returns, in its order; an empty caption hides the column.
        Dim titulos() As String = {"Status", "N.º OS", "Data Abertura", "Serviço", "Descrição Serviço", "Cód. Requerente", "Requerente", "Cadastro",
                                   "Valor", "Parcelas", "Ano Início", "Mês Início", "", "Previsão Conclusão", "Data Liberação", "", "", "Observações", ""}
        ' Math.Min stops the loop at whichever is shorter, the captions or the grid columns. Only
        ' column 0 stays editable.
        For i As Integer = 0 To Math.Min(titulos.Length, GridView1.Columns.Count) - 1
            GridView1.Columns(i).Caption = titulos(i)
            GridView1.Columns(i).Visible = titulos(i) <> ""
            GridView1.Columns(i).OptionsColumn.AllowEdit = (i = 0)
        Next
    End Sub

    Private Sub ChTodos_Click(sender As Object, e As EventArgs) Handles ChTodos.Click
        MarcarTodas(ChTodos.Checked)
    End Sub

    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        ' Commits a checkbox edit still in progress, so the tick on the current row is read below.
        GridView1.PostEditor()
        GridView1.UpdateCurrentRow()
        Dim encerradas As Integer = 0
        For i As Integer = 0 To GridView1.DataRowCount - 1
            If CBool(GridView1.GetRowCellValue(i, "Seleção")) Then
                ' The same conclusion date and note go to every ticked order. Only calls that
                ' return True are counted, so zero means either nothing was ticked or no closing
                ' succeeded.
                If objIptuOS.EncerrarOS(CInt(GridView1.GetRowCellValue(i, "id")), txtDataConclusao.Value, txtObservacao.Text) = True Then encerradas += 1
            End If
        Next
        If encerradas = 0 Then
            MsgBox("Nenhuma ordem de serviço selecionada!")
            Exit Sub
        End If
        MsgBox("Ordem(s) de serviço(s) encerrada(s) com sucesso!")
        ' Clears the filters, the grid and the closing note after a successful run.
        LimparCabecalho()
        LimparInfoOS()
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        LimparCabecalho()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        LimparInfoOS()
    End Sub

End Class
