''' <summary>
''' Installment-agreement query (Consulta Parcelamento): lists the agreements that match the
''' filters and, for the one chosen, its debts and address reference. dbConsultaParcelamento fills
''' and clears this screen's default instance.
''' </summary>
Public Class FrmConsultaParcelamento
    Protected objConsultaParcelamento As New dbConsultaParcelamento

    Private Sub FrmConsultaParcelamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objConsultaParcelamento.AlimentaContribuinte()
        objConsultaParcelamento.AlimentaSistema()
        objConsultaParcelamento.Limpar()
    End Sub

    ''' <summary>
    ''' Serves both TxtContribuinte and TxtCadastro; a key is swallowed whenever
    ''' ValidaTextBox.SoNumeros returns 0 for its character code.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress, TxtCadastro.KeyPress
        If ValidaTextBox.SoNumeros(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' An empty string from BuscaContribuinte is the found case, so the combo is moved to
            ' that code; any other return clears the box and keeps focus there.
            If objConsultaParcelamento.BuscaContribuinte(CInt(TxtContribuinte.Text)) = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' A combo left with no selection (index -1) leaves the typed code alone.
        If CmbContribuinte.SelectedIndex >= 0 Then TxtContribuinte.Text = CmbContribuinte.SelectedValue
    End Sub

    Private Sub BtConsultar_Click(sender As Object, e As EventArgs) Handles BtConsultar.Click
        ' Only a filled start date triggers the check, and then both start and end must parse as
        ' dates; a start date with an empty end is rejected.
        If TxtDataIni.Text <> "" And Not (IsDate(TxtDataIni.Text) And IsDate(TxtDataFin.Text)) Then
            MsgBox("Período Inválido!")
            TxtDataIni.Focus()
            Exit Sub
        End If
        Dim sistema As String = ""
        ' With no system chosen, an empty string goes to Consulta.
        If CmbSistema.SelectedIndex >= 0 Then sistema = CmbSistema.SelectedValue
        objConsultaParcelamento.Consulta(GridParcelamentos, TxtDataIni.Text, TxtDataFin.Text, sistema, TxtCadastro.Text, TxtContribuinte.Text, ChExclusao.Checked)
        ' The details grid and debt label belonged to the previously clicked agreement, so they
        ' are emptied after each new search.
        GridDetalhes.DataSource = Nothing
        LblDebitos.Text = ""
    End Sub

    Private Sub GridParcelamentos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridParcelamentos.CellClick
        ' Clicking a column header gives RowIndex -1.
        If e.RowIndex < 0 Then Exit Sub
        Dim linha As DataGridViewRow = GridParcelamentos.Rows(e.RowIndex)
        ' Column 0 carries the key passed to both DetalhamentoParcelamento and LerParcelados;
        ' columns 7, 9 and 10 go to endereco_parcelado.
        objConsultaParcelamento.DetalhamentoParcelamento(GridDetalhes, linha.Cells(0).Value)
        LblDebitos.Text = objConsultaParcelamento.LerParcelados(linha.Cells(0).Value) & vbCrLf &
            objConsultaParcelamento.endereco_parcelado(linha.Cells(7).Value, linha.Cells(9).Value, linha.Cells(10).Value.ToString)
    End Sub

    Private Sub BtLimpar_Click(sender As Object, e As EventArgs) Handles BtLimpar.Click
        ' Limpar resets the filters, while the two grids and the label are emptied here.
        objConsultaParcelamento.Limpar()
        GridParcelamentos.DataSource = Nothing
        GridDetalhes.DataSource = Nothing
        LblDebitos.Text = ""
    End Sub

    Private Sub BtSair_Click(sender As Object, e As EventArgs) Handles BtSair.Click
        Close()
    End Sub

End Class
