''' <summary>
''' Form for reviewing properties in a grid, validating them and sending selected ones to SINTER
''' through one shared dbValidacaoImovel instance. On load it refreshes existing CIBs and selects
''' the first filter; CarregarGrid then fills the grid using the filter index as a
''' FiltroStatusSinter value. Both action buttons follow the same path: commit pending grid edits,
''' narrow the selection with ObterSelecionadosPermitidos, ask for confirmation, run the operation,
''' then reload the grid. While work runs, the send button is disabled and a loading picture is
''' shown.
''' </summary>
Public Class FrmValidacaoImovel
    ''' <summary>
    ''' One instance serves loading, saving and validating, so any state it keeps carries over
    ''' between those calls.
    ''' </summary>
    Private ReadOnly obj As New dbValidacaoImovel

    Private Sub FrmValidacaoImovel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        obj.AtualizarCibsExistentes()
        cmbFiltro.SelectedIndex = 0
    End Sub

    Private Sub CarregarGrid()
        btnEnviar.Enabled = False

        PictureCarregando.Visible = True
        ' The work below runs on the UI thread, so without an explicit Refresh the loading picture
        ' would not be painted before the call blocks.
        PictureCarregando.Refresh()

        ' The combo box index is cast straight to the enum, so the order of the filter items must
        ' match the enum's values.
        obj.ALIMENTA_GRID(imovelGridControl, imovelGridView, CType(cmbFiltro.SelectedIndex, FiltroStatusSinter))

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        btnEnviar.Enabled = True
    End Sub

    Private Sub SalvarGrid(selecionados As Int32())
        btnEnviar.Enabled = False

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        obj.SALVAR_SELECIONADOS(imovelGridView, selecionados)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        btnEnviar.Enabled = True
    End Sub

    Private Sub ValidarGrid(selecionados As Int32())
        btnEnviar.Enabled = False

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        obj.VALIDAR_SELECIONADOS(imovelGridView, selecionados)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        btnEnviar.Enabled = True
    End Sub

    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click
        ' Commits the cell being edited so the row values read during selection filtering include
        ' the user's latest change.
        imovelGridView.PostEditor()
        imovelGridView.UpdateCurrentRow()
        Dim selecionados = ObterSelecionadosPermitidos(False)

        If selecionados.Length = 0 Then Exit Sub
        If MsgBox("Tem certeza que deseja enviar os imóveis selecionados para o SINTER?" & vbNewLine & "Após o procedimento não será possível reverter.", vbYesNo + vbQuestion) = vbYes Then
            SalvarGrid(selecionados)
            ' Reloads the grid so rows just sent show their new status.
            CarregarGrid()
        End If
    End Sub

    Private Sub btnValidar_Click(sender As Object, e As EventArgs) Handles btnValidar.Click
        imovelGridView.PostEditor()
        imovelGridView.UpdateCurrentRow()
        Dim selecionados = ObterSelecionadosPermitidos(True)

        If selecionados.Length = 0 Then Exit Sub
        If MsgBox("Tem certeza que deseja validar os imóveis selecionados? Os cadastros válidos serão atualizados" & vbNewLine & "Após o procedimento não será possível reverter.", vbYesNo + vbQuestion) = vbYes Then
            ValidarGrid(selecionados)
            CarregarGrid()
        End If
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        CarregarGrid()
    End Sub

    Private Function ObterSelecionadosPermitidos(paraValidacao As Boolean) As Int32()
        ' Negative row handles are group rows in the grid, so only data rows are kept.
        Dim selecionados = imovelGridView.GetSelectedRows().Where(Function(rowHandle) rowHandle >= 0).ToArray
        If selecionados.Length = 0 Then MessageBox.Show("Selecione pelo menos um imóvel.", "SINTER", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return {}
        Dim enviados As New List(Of Int32)
        Dim cadastros As New List(Of String)
        Dim naoValidados As New List(Of String)

        For Each rowHandle In selecionados
            Dim cellValue = imovelGridView.GetRowCellValue(rowHandle, "statusSinter")
            ' A null, DBNull or non-numeric status stays 0, which counts as not yet sent.
            Dim status As Int32 = 0
            If cellValue IsNot Nothing AndAlso cellValue IsNot DBNull.Value Then _
                Int32.TryParse(Convert.ToString(cellValue), status)
            Select Case status
                Case 1
                    enviados.Add(rowHandle) 'JÁ ENVIADO
                    Dim cadastro = Convert.ToString(imovelGridView.GetRowCellValue(rowHandle, "cadastro"))
                    cadastros.Add(cadastro)
                Case Else
                    Dim cellValidado = imovelGridView.GetRowCellValue(rowHandle, "validado")
                    Dim validado As Boolean = False
                    If cellValidado IsNot Nothing AndAlso cellValidado IsNot DBNull.Value Then _
                        Boolean.TryParse(Convert.ToString(cellValidado), validado)
                    ' Unvalidated rows are excluded only when sending; validation accepts them so
                    ' they can be checked.
                    If validado = False Then
                        If Not paraValidacao Then
                            enviados.Add(rowHandle) 'NÃO VALIDADO/IGNORAR
                            Dim cadastro = Convert.ToString(imovelGridView.GetRowCellValue(rowHandle, "cadastro"))
                            naoValidados.Add(cadastro)
                        End If
                    End If
            End Select
        Next

        ' Keeps the selected rows that were not excluded, in their original selection order.
        Dim permitidos As Int32() = selecionados.Where(Function(rowHandle) Not enviados.Contains(rowHandle)).ToArray

        ' Example: sending two already-sent rows and one unvalidated row leaves nothing allowed,
        ' and this message wins over the "all sent" one because it is checked first.
        If Not paraValidacao AndAlso permitidos.Length = 0 AndAlso naoValidados.Count > 0 Then
            MessageBox.Show("Selecione pelo menos um imóvel validado.", "SINTER", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return {}
        End If

        ' In validation mode, only already-sent rows are excluded, so an empty result here means
        ' every selected row was already sent.
        If permitidos.Length = 0 AndAlso cadastros.Count > 0 Then
            MessageBox.Show("Todos os imóveis selecionados já foram enviados.", "SINTER", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return {}
        End If

        Return permitidos
    End Function
End Class
