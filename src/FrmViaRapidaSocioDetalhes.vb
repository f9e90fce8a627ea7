''' <summary>
''' Shows the details of one Socio record in text boxes. The caller assigns DadosSocio before the
''' form loads, and the Load handler copies that record's fields into the controls. When an address
''' is present, the handler also fills the address fields and turns each address complement into a
''' grid row. That list of rows goes to the shared objViaRapidaProtocoloDetalhes helper, which binds
''' it to the grid.
''' </summary>
Public Class FrmViaRapidaSocioDetalhes
    Protected objViaRapidaProtocoloDetalhes As New dbViaRapidaProtocoloDetalhes
    Private _DadosSocio As dbViaRapidaApiMap.Socio
    Property DadosSocio As dbViaRapidaApiMap.Socio
        Get
            Return _DadosSocio
        End Get
        Set(value As dbViaRapidaApiMap.Socio)
            _DadosSocio = value
        End Set
    End Property


    Private Sub FrmViaRapidaSocioDetalhes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' DadosSocio must be set before Load fires, since CarregarCampos reads its members and its
        ' contato without checking for Nothing.
        CarregarCampos(_DadosSocio)
    End Sub

    Private Sub CarregarCampos(socio As dbViaRapidaApiMap.Socio)
        txtNome.Text = socio.nome
        txtCPFCNPJ.Text = socio.cpfCnpj
        txtQualificacao.Text = socio.qualificacao
        txtCapitalSocial.Text = socio.capitalSocialSocio
        txtTelefone.Text = socio.contato.telefone1
        txtFax.Text = socio.contato.fax
        txtEmail.Text = socio.contato.correioEletronico
        If Not IsNothing(socio.endereco) Then
            With socio.endereco
                txtTipoLogradouro.Text() = .tipoLogradouro.dsTipoLogradouro
                txtLogradouro.Text = .logradouro
                txtNumero.Text = .numero
                ' Splits the CEP into its first five and next three characters, so "01310100"
                ' becomes "01310-100".
                txtCEP.Text = (Mid((.cep), 1, 5) & "-" & Mid(.cep, 6, 3))
                txtBairro.Text = .bairro
                txtMunicipio.Text = .municipio.dsMunicipio & " - " & .estado

                ' The grid is only filled when TemItensValidos accepts the complement list;
                ' otherwise it is not touched here.
                If objViaRapidaProtocoloDetalhes.TemItensValidos(Of dbViaRapidaApiMap.Complemento)(socio.endereco.complementos) Then
                    Dim listaComplementoEnd As New List(Of dbViaRapidaApiMap.ComplementoGrid)
                    Dim complementoEnd As New dbViaRapidaApiMap.ComplementoGrid

                    For Each com In socio.endereco.complementos
                        ' Each item needs a fresh ComplementoGrid, because re-adding one instance
                        ' would make every row the same object.
                        complementoEnd = New dbViaRapidaApiMap.ComplementoGrid
                        complementoEnd.dsComplementoLogradouro = com.dsComplementoLogradouro
                        complementoEnd.cdTipoComplementoRfb = com.tipoComplemento.cdTipoComplementoRfb
                        complementoEnd.dsTipoComplemento = com.tipoComplemento.dsTipoComplemento
                        listaComplementoEnd.Add(complementoEnd)
                    Next

                    objViaRapidaProtocoloDetalhes.AlimentaGridComplementoEndereco(GridControlCompEnd, GridViewCompEnd, listaComplementoEnd)
                End If
            End With
        End If
    End Sub
End Class
