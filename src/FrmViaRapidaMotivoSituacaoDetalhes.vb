''' <summary>
''' Fills the form's grid at load time with the rows set in DadosMotivoSituacao, which must be
''' assigned before the form loads, using a dbViaRapidaProtocoloDetalhes helper to check and load
''' them.
''' </summary>
Public Class FrmViaRapidaMotivoSituacaoDetalhes
    Protected objViaRapidaProtocoloDetalhes As New dbViaRapidaProtocoloDetalhes
    Public Property DadosMotivoSituacao As List(Of dbViaRapidaApiMap.MotivoSituacaoGrid)

    Private Sub FrmViaRapidaMotivoSituacaoDetalhes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarGrid(_DadosMotivoSituacao)
    End Sub

    Private Sub CarregarGrid(motivo As List(Of dbViaRapidaApiMap.MotivoSituacaoGrid))
        ' If the check fails, the grid is left unfilled.
        If objViaRapidaProtocoloDetalhes.TemItensValidos(motivo) Then
            objViaRapidaProtocoloDetalhes.AlimentaGridMotivoSituacao(GridControlMotivoSituacao, GridViewMotivoSituacao, motivo)
        End If
    End Sub
End Class
