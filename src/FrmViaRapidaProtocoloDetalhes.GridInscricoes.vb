' Handles a click on the first column of the inscription-situation grid by reading the situation
' code from the second column, finding the matching situation in the loaded protocol data, copying
' its reasons into flat grid rows and showing them in a modal detail form.
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraGrid.Views.Grid
Partial Public Class FrmViaRapidaProtocoloDetalhes
    Inherits System.Windows.Forms.Form

#Region "Grid de Detalhes das Inscrições"
    Private Sub GridViewSituacoesInscricao_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles GridViewSituacoesInscricao.RowCellClick


        ' Clicks on any other column do nothing.
        If (e.Column.AbsoluteIndex = 0) Then

            Dim chaveAcessoSituacao As String = GridViewSituacoesInscricao.GetRowCellValue(e.RowHandle, GridViewSituacoesInscricao.Columns(1)).ToString()
            Dim situacao As dbViaRapidaApiMap.SituacaoInscricao = _DadosProtocolo.situacoesInscricao.FirstOrDefault(Function(x) x.codigoSituacao = chaveAcessoSituacao)
            'Aqui vamos buscar a Lista de Motivos de Situacao

            Dim listaMotivoSituacao As List(Of dbViaRapidaApiMap.MotivoSituacaoGrid) = New List(Of dbViaRapidaApiMap.MotivoSituacaoGrid)()

            Dim motivosituacao As dbViaRapidaApiMap.MotivoSituacaoGrid = New dbViaRapidaApiMap.MotivoSituacaoGrid

            If (objViaRapidaProtocoloDetalhes.TemItensValidos(Of dbViaRapidaApiMap.MotivoSituacao)(situacao.motivoSituacao)) Then
                For Each condicao As dbViaRapidaApiMap.MotivoSituacao In situacao.motivoSituacao
                    ' Each reason gets its own new row object, so list entries stay distinct.
                    motivosituacao = New dbViaRapidaApiMap.MotivoSituacaoGrid()
                    motivosituacao.codigo = condicao.codigo
                    motivosituacao.descricao = condicao.descricao

                    ' The nested type is copied into two plain fields so the grid can show it.
                    motivosituacao.codigoTipo = condicao.tipo.codigo
                    motivosituacao.descricaoTipo = condicao.tipo.descricao
                    listaMotivoSituacao.Add(motivosituacao)
                Next
            End If
            Dim frmMotivoSituacao As FrmViaRapidaMotivoSituacaoDetalhes = New FrmViaRapidaMotivoSituacaoDetalhes()
            ' When no valid reasons exist, the list stays empty and the form opens without rows.
            frmMotivoSituacao.DadosMotivoSituacao = listaMotivoSituacao
            frmMotivoSituacao.ShowDialog()
            ' A form shown modally is not disposed on close, so it is released here.
            frmMotivoSituacao.Dispose()


        End If

    End Sub
#End Region


End Class
