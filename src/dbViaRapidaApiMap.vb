' Plain data types that Newtonsoft.Json fills from the Via Rápida service, plus the flat shapes
' the screens bind and the records written to the local registers. DadosRetorno is the root of a
' protocol's details. dbViaRapidaImportaProtocolos deserializes it from each consulta answer,
' serializes it whole into viarapida_protocolo.dados and reads it back, so properties added here
' are kept in that stored text. Apart from Validacao.codigo, the service's scalar fields are
' Strings, so dates, areas and flags arrive as text and are parsed only where the incorporation
' uses them.
Imports Newtonsoft.Json

''' <summary>
''' The objects of the Via Rápida (REDESIM) JSON API: a protocol's details as the service returns them
''' (DadosRetorno and its parts), the answer to an analysis (Retorno), the rows the screens' grids
''' show (*Grid), the records an incorporation writes (Contribuinte, CadastroFiscal, SocioCadastro),
''' the local mark of an imported protocol (ViaRapidaProt, table viarapida_protocolo) and the API
''' settings (ViaRapidaConfig, table viarapida_config). JSON names are the property names.
''' </summary>
Public Class dbViaRapidaApiMap

    ''' <summary>
    ''' Loaded by objViaRapidaApi.CarregarConfiguracao. usuario and senha form the token request
    ''' body, and the four url_ fields are the endpoints that ImportaListaProtocolosDetalhados and
    ''' EnviarAnaliseProtocolo call.
    ''' </summary>
    Public Class ViaRapidaConfig
        Public Property id As String
        Public Property usuario As String
        Public Property senha As String
        Public Property url_token As String
        Public Property url_inscricao As String
        Public Property url_consulta As String
        Public Property url_analise As String
        Public Property user_criacao As Integer
    End Class

    ''' <summary>
    ''' CarregarProtocoloMap fills this from a viarapida_protocolo row by matching column names to
    ''' these property names without regard to case, so the names must stay equal to the columns. A
    ''' NULL column leaves the property at its default; MontarListaGrid reads Date.MinValue in the
    ''' two date marks as "not done".
    ''' </summary>
    Public Class ViaRapidaProt
        Public Property id As Integer
        Public Property protocolo As String
        Public Property cnpj As String
        Public Property dados As String
        Public Property data_importacao As Date
        Public Property data_incorporacao As Date
        Public Property data_analise As Date
        Public Property resultado_analise As Integer
    End Class

    ''' <summary>
    ''' solicitacao is the one part the code relies on: protocols without it are skipped when saved,
    ''' merged and listed.
    ''' </summary>
    Public Class DadosRetorno
        Public Property solicitacao As Solicitacao
        Public Property dadosEmpresa As DadosEmpresa
        Public Property dadosEstabelecimento As DadosEstabelecimento
        Public Property representanteIM As RepresentanteIM
        Public Property contador As Contador
        Public Property situacoesInscricao As List(Of SituacaoInscricao)
        Public Property eventos As List(Of Evento)
        Public Property socios As List(Of Socio)
    End Class

    Public Class Solicitacao
        ''' <summary>
        ''' The key that matches a fetched protocol to its stored row and removes duplicates when
        ''' lists are merged.
        ''' </summary>
        Public Property protocoloRedesim As String
        Public Property cnpj As String
        Public Property nrInscricao As String
        Public Property fgBaixa As String
        ''' <summary>
        ''' Shown in the grid only when dadosEmpresa has no dataSolicitacao.
        ''' </summary>
        Public Property dataSolicitacao As String
    End Class

    Public Class DadosEmpresa
        Public Property nomeEmpresarial As String
        Public Property nomeFantasia As String
        ''' <summary>
        ''' Preferred over solicitacao.cnpj when the registers' document is taken.
        ''' </summary>
        Public Property cnpj As String
        Public Property numeroRegistro As String
        Public Property dataSolicitacao As String
        Public Property orgaoRegistro As String
        ''' <summary>
        ''' Parsed with Date.TryParse into the fiscal register's opening date; when it cannot be
        ''' parsed, today's date is used.
        ''' </summary>
        Public Property dataInicioOperacao As String
        Public Property dataCriacao As String
        Public Property enquadramento As String
        Public Property naturezaJuridica As String
        Public Property matriz As String
        Public Property capitalSocial As String
        Public Property empresaTeraEstabelecimento As String
        Public Property objetoSocial As String
        Public Property opcaoSimei As String
        ''' <summary>
        ''' Only the exact text "true" marks the register as optante "S"; any other text, including
        ''' Nothing, gives "N".
        ''' </summary>
        Public Property opcaoSimplesNacional As String
    End Class

    Public Class DadosEstabelecimento
        Public Property telefone As String
        Public Property fax As String
        Public Property email As String
        Public Property areaEstabelecimento As String
        ''' <summary>
        ''' areaEstabelecimento, not this field, becomes the building area; text that does not parse
        ''' gives 0.
        ''' </summary>
        Public Property areaTerreno As String
        Public Property areaImovel As String
        Public Property cumprimentoTestada As String
        Public Property numeroFuncionarios As String
        Public Property tipodeUnidade As String
        ''' <summary>
        ''' Only the first address is used by the incorporation; the others stay in the stored JSON.
        ''' </summary>
        Public Property enderecos As List(Of Endereco)
        Public Property enderecosCorrespondencia As List(Of Endereco)
        Public Property inscricoes As List(Of Inscricao)
        Public Property areaPublicidades As List(Of AreaPublicidade)
        Public Property formasAtuacao As List(Of FormaAtuacao)
        Public Property horariosFuncionamento As List(Of HorarioFuncionamento)
        ''' <summary>
        ''' The principal activity is the first one whose atividadePrincipal reads "True" or "Sim".
        ''' </summary>
        Public Property atividadesEconomicas As List(Of AtividadeEconomica)
        Public Property atividadesAuxiliares As List(Of AtividadeAuxiliar)
    End Class

    ''' <summary>
    ''' Shared by the establishment, the contador and each partner. TextoEndereco joins the type and
    ''' street name and upper-cases them.
    ''' </summary>
    Public Class Endereco
        Public Property tipoLogradouro As TipoLogradouro
        Public Property logradouro As String
        Public Property numero As String
        Public Property cep As String
        Public Property bairro As String
        Public Property municipio As Municipio
        Public Property estado As String
        ''' <summary>
        ''' Each dsComplementoLogradouro is joined with single spaces into one complement text.
        ''' </summary>
        Public Property complementos As List(Of Complemento)
    End Class

    Public Class TipoLogradouro
        Public Property dsTipoLogradouro As String
    End Class

    Public Class Municipio
        Public Property cdMunicipio As String
        Public Property dsMunicipio As String
    End Class

    Public Class Complemento
        Public Property dsComplementoLogradouro As String
        Public Property tipoComplemento As TipoComplemento
    End Class

    Public Class TipoComplemento
        Public Property cdTipoComplementoRfb As String
        Public Property dsTipoComplemento As String
    End Class

    ''' <summary>
    ''' A flat row of a Complemento with its TipoComplemento's two fields, so a grid can show them
    ''' without nested columns.
    ''' </summary>
    Public Class ComplementoGrid
        Public Property dsComplementoLogradouro As String
        Public Property cdTipoComplementoRfb As String
        Public Property dsTipoComplemento As String
    End Class

    Public Class Inscricao
        Public Property tipo As String
        Public Property numero As String
        Public Property principal As String
    End Class

    Public Class AreaPublicidade
        Public Property tipo As String
        Public Property area As String
    End Class

    Public Class FormaAtuacao
        Public Property codigo As String
        Public Property descricao As String
    End Class

    Public Class HorarioFuncionamento
        Public Property diaSemana As String
        Public Property horaInicio As String
        Public Property horaFim As String
    End Class

    Public Class AtividadeEconomica
        Public Property cnae As String
        Public Property descricao As String
        Public Property atividadePrincipal As String
        Public Property atividadeEstabelecidaNoLocal As String
    End Class

    Public Class AtividadeAuxiliar
        Public Property codigo As String
        Public Property descricao As String
        Public Property atividadeAuxiliarPrincipal As String
    End Class

    Public Class RepresentanteIM
        Public Property nome As String
        Public Property cpf As String
        Public Property nomePreposto As String
        Public Property cpfPreposto As String
        Public Property qualificacao As String
        Public Property telefone1 As String
        Public Property telefone2 As String
        Public Property fax As String
        Public Property email As String
    End Class

    Public Class Contador
        Public Property nome As String
        Public Property cpfCnpj As String
        Public Property telefone1 As String
        Public Property fax As String
        Public Property email As String
        Public Property ufCrc As String
        Public Property numeroCrc As String
        Public Property endereco As Endereco
    End Class

    Public Class SituacaoInscricao
        ''' <summary>
        ''' JsonIgnore keeps the image out of both reading and writing, so stored dados never carry
        ''' it and deserialization leaves it Nothing.
        ''' </summary>
        <JsonIgnore>
        Public Property img_detalhes As System.Drawing.Image
        Public Property codigoSituacao As String
        Public Property descricaoSituacao As String
        Public Property dataSituacao As String
        Public Property motivoSituacao As List(Of MotivoSituacao)
    End Class

    Public Class MotivoSituacao
        Public Property codigo As String
        Public Property descricao As String
        Public Property tipo As TipoMotivo
    End Class

    Public Class TipoMotivo
        Public Property codigo As String
        Public Property descricao As String
    End Class

    ''' <summary>
    ''' A flat row of a MotivoSituacao with its TipoMotivo's code and description, for grid binding.
    ''' </summary>
    Public Class MotivoSituacaoGrid
        Public Property codigo As String
        Public Property descricao As String
        Public Property codigoTipo As String
        Public Property descricaoTipo As String
    End Class

    Public Class Evento
        Public Property codigo As String
        Public Property descricao As String
        Public Property data As String
    End Class

    Public Class Socio
        ''' <summary>
        ''' Ignored by JSON for the same reason as in SituacaoInscricao.
        ''' </summary>
        <JsonIgnore>
        Public Property img_detalhes As System.Drawing.Image
        Public Property nome As String
        Public Property cpf As String
        ''' <summary>
        ''' Taken before cpf; a document that reduces to 11 digits makes the partner a person "F",
        ''' and any other length makes it "J".
        ''' </summary>
        Public Property cpfCnpj As String
        Public Property qualificacao As String
        Public Property capitalSocialSocio As String
        Public Property contato As Contato
        Public Property endereco As Endereco
    End Class

    Public Class Contato
        Public Property telefone1 As String
        Public Property fax As String
        Public Property correioEletronico As String
    End Class

    ''' <summary>The answer of the analysis call.</summary>
    Public Class Retorno
        Public Property protocolo As String
        Public Property validacao As Validacao
    End Class

    Public Class Validacao
        ''' <summary>
        ''' The one Integer in the service's answers; the analysis methods here return the Retorno
        ''' without looking at it.
        ''' </summary>
        Public Property codigo As Integer
        Public Property mensagens As List(Of String)
    End Class

    ''' <summary>A row of the import screen's grid: its three action icons, then the protocol.</summary>
    Public Class DadosRetornoGrid
        Public Property img_detalhar As System.Drawing.Image
        Public Property img_incorporar As System.Drawing.Image
        Public Property img_analise As System.Drawing.Image
        Public Property protocolo As String
        Public Property cnpj As String
        Public Property nomeEmpresarial As String
        Public Property dataSolicitacao As String
        ''' <summary>
        ''' incorporado and analisado hold "Sim" or "Não", derived from the stored dates by
        ''' MontarListaGrid.
        ''' </summary>
        Public Property incorporado As String
        Public Property analisado As String
    End Class

    ''' <summary>
    ''' CarregaObjContribuinte and CarregaListaSocios leave codigo at 0. GravarContribuinte inserts
    ''' it as given and AtualizarContribuinte matches on it, so it must be set before either is
    ''' called. cnpj holds digits only, and for partners it also holds a CPF.
    ''' </summary>
    Public Class Contribuinte
        Public Property codigo As Integer
        Public Property nome As String
        Public Property cpf As String
        Public Property cnpj As String
        Public Property pessoa As String
        Public Property logradouro As String
        Public Property numero As String
        Public Property bairro As String
        Public Property complemento As String
        Public Property cep As String
        Public Property cidade As String
        Public Property uf As String
        Public Property telefone As String
        Public Property email As String
    End Class

    ''' <summary>
    ''' CarregaObjCadastroFiscal leaves cadastro and contribuinte at 0 for the caller to fill.
    ''' pessoa here is "J - Jurídica", while Contribuinte uses "J".
    ''' </summary>
    Public Class CadastroFiscal
        Public Property cadastro As Integer
        Public Property contribuinte As Integer
        Public Property razaosocial As String
        Public Property nomefantasia As String
        Public Property cpfcnpj As String
        Public Property pessoa As String
        Public Property data_abertura As Date
        Public Property numero As String
        Public Property bairro As String
        Public Property complemento As String
        Public Property cep As String
        Public Property telefone As String
        Public Property email As String
        Public Property area_predio As Decimal
        Public Property codigo_cnae_principal As String
        Public Property optante_simples As String
        Public Property inscricao As String
    End Class

    ''' <summary>
    ''' CarregaObjSocio sets sistema 3 and the working year. All four fields together are the match
    ''' that ContarSocio counts.
    ''' </summary>
    Public Class SocioCadastro
        Public Property sistema As Integer
        Public Property cadastro As Integer
        Public Property contribuinte As Integer
        Public Property exercicio As Integer
    End Class

End Class
