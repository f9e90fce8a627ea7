''' <summary>
''' The licences of one licensing request (a row of the Via Rápida company query): the request's
''' protocol, company, applicant and status, and one grid row a licence with its agency, number,
''' situation, dates and risk.
''' </summary>
Public Class FrmViaRapida_DetalhesLicenca

    Private ReadOnly _solicitacao As SILOperacionais_webservice.Solicitacao

    Public Sub New(ByVal solicitacao As Object)
        InitializeComponent()
        _solicitacao = TryCast(solicitacao, SILOperacionais_webservice.Solicitacao)
    End Sub

    Private Sub FrmViaRapida_DetalhesLicenca_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If _solicitacao Is Nothing Then Exit Sub
        txtProtocolo.Text = _solicitacao.NumeroProtocolo
        txtEmpresa.Text = _solicitacao.Empresa?.NomeEmpresa
        txtCNPJ.Text = _solicitacao.Empresa?.Cpnj
        txtSolicitante.Text = _solicitacao.NomeSolicitante
        txtStatus.Text = _solicitacao.StatusSolicitacao?.Status
        If _solicitacao.Licencas Is Nothing Then Exit Sub
        For Each licenca In _solicitacao.Licencas
            GridLicencas.Rows.Add(licenca.Orgao?.Nome, licenca.Numero, licenca.SituacaoLicenca?.Descricao,
                                  If(licenca.DataEmissao.HasValue, licenca.DataEmissao.Value.ToString("dd/MM/yyyy"), ""),
                                  If(licenca.DataValidade.HasValue, licenca.DataValidade.Value.ToString("dd/MM/yyyy"), ""),
                                  If(licenca.Risco, "Alto", "Baixo"))
        Next
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Close()
    End Sub

End Class
