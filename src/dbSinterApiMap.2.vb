' Defines the data shapes exchanged with a remote Sinter API, serialized with Json.NET: a token
' response, client configuration, a property payload built from nested sections, and the success
' and validation-error replies. An outgoing record flows from an ImovelEnvio row into a
' PayloadSinter tree, whose JsonProperty attributes fix the wire key names. Optional members carry
' NullValueHandling.Ignore, so a member left as Nothing is dropped from the JSON instead of being
' sent as null. Replies deserialize into RetornoSinter or RetornoAlteracaoSinter, are wrapped with
' the HTTP status in ResultadoEnvioSinter, and are flattened into LogSinterImovel for storage.
Imports Newtonsoft.Json

Public Class dbSinterApiMap

    ''' <summary>
    ''' Receives the token endpoint's reply; any key absent from the reply leaves its property at
    ''' Nothing or 0 instead of raising an error.
    ''' </summary>
    Public Class TokenSinterGet
        <JsonProperty("access_token")>
        Public Property AccessToken() As String

        <JsonProperty("expires_in")>
        Public Property ExpiresIn() As Integer

        <JsonProperty("refresh_expires_in")>
        Public Property RefreshExpiresIn() As Integer

        <JsonProperty("token_type")>
        Public Property TokenType() As String

        ''' <summary>
        ''' The wire key contains hyphens, which a VB identifier cannot, so only this attribute
        ''' links the JSON key to the property.
        ''' </summary>
        <JsonProperty("not-before-policy")>
        Public Property NotBeforePolicy() As Integer

        <JsonProperty("scope")>
        Public Property Scope() As String

    End Class

    ''' <summary>
    ''' Has no JsonProperty attributes, so if Json.NET reads or writes it, the keys are the property
    ''' names exactly as spelled here, in lower camel case.
    ''' </summary>
    Public Class SinterApiConfig
        Public Property id() As Integer
        Public Property clientId() As String
        Public Property clientSecret() As String
        Public Property tokenEndpoint() As String
        Public Property urlApi() As String
        Public Property appKey() As String
        Public Property data() As DateTime
#If DEBUG Then
        ''' <summary>
        ''' These three properties exist only in DEBUG builds; any code that reads them must also
        ''' sit inside an If DEBUG block, or Release builds will not compile.
        ''' </summary>
        Public Property data_exclusao() As DateTime
        Public Property DataEnvio() As DateTime
        Public Property DataAlteracao() As DateTime
#End If

    End Class

    ''' <summary>
    ''' Holds one row queued for sending; JsonEnviado and DataEnvio record what was sent and when,
    ''' alongside the keys Cadastro and Exercicio.
    ''' </summary>
    Public Class ImovelEnvio
        Public Property RowHandle As Integer
        Public Property Cadastro As Integer
        Public Property Inscricao As String
        Public Property Exercicio As Integer
        ''' <summary>
        ''' This is nullable here, but DadosGeraisImovel.TipoImovel is a plain Integer, so the
        ''' copying code must supply a value; Nothing would have to become 0 or some chosen default.
        ''' </summary>
        Public Property TipoImovel As Nullable(Of Integer)
        Public Property CodigoIBGE As String
        Public Property JsonEnviado As String
        Public Property DataEnvio As DateTime

    End Class

    ''' <summary>
    ''' Forms the root object of the request body; each property becomes a nested JSON object or
    ''' array named by its attribute.
    ''' </summary>
    Public Class PayloadSinter


        ''' <summary>
        ''' Has no Ignore setting, so if this is left as Nothing the body carries
        ''' "DadosGeraisImovel":null instead of omitting the key. EnderecoImovel below behaves the
        ''' same way.
        ''' </summary>
        <JsonProperty("DadosGeraisImovel")>
        Public Property DadosGeraisImovel() As DadosGeraisImovel

        <JsonProperty("AreaConstruidaCompl", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property AreaConstruidaCompl() As AreaConstruidaCompl

        <JsonProperty("EnderecoImovel")>
        Public Property EnderecoImovel() As EnderecoImovel

        ''' <summary>
        ''' A Nothing list drops the key, while an empty list is still sent as "Titular":[]; the two
        ''' states are therefore not interchangeable.
        ''' </summary>
        <JsonProperty("Titular", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Titular() As List(Of Titular)

        <JsonProperty("ServicoRegistroImovel", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property ServicoRegistroImovel() As ServicoRegistroImovel

        <JsonProperty("CartorioNotas", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property CartorioNotas() As CartorioNotas

        <JsonProperty("ITBI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property ITBI() As ITBI

    End Class

    ''' <summary>
    ''' Example: setting only TipoImovel=1 and AreaTerreno=250.5 gives
    ''' {"inscricaoImobiliaria":null,"tipoImovel":1,"areaTerreno":250.5,"temBairro":false}, because
    ''' the non-nullable and non-ignored members are always written and the nullable ignored ones
    ''' vanish.
    ''' </summary>
    Public Class DadosGeraisImovel
        <JsonProperty("inscricaoImobiliaria")>
        Public Property InscricaoImobiliaria() As [String]

        <JsonProperty("tipoImovel")>
        Public Property TipoImovel() As Integer

        <JsonProperty("tpArquitetonico", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property TpArquitetonico() As Nullable(Of Integer)

        <JsonProperty("destinacaoImovel", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property DestinacaoImovel() As Nullable(Of Integer)

        ''' <summary>
        ''' A plain Decimal is always sent, so a missing area goes out as 0 rather than being left
        ''' out.
        ''' </summary>
        <JsonProperty("areaTerreno")>
        Public Property AreaTerreno() As Decimal

        <JsonProperty("areaConstruida", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property AreaConstruida() As Nullable(Of Decimal)

        <JsonProperty("idParcela", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property IdParcela() As [String]

        <JsonProperty("anoConstrutivo", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property AnoConstrutivo() As Nullable(Of Integer)

        <JsonProperty("valorVenal", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property ValorVenal() As Nullable(Of Decimal)

        ''' <summary>
        ''' Dates in this payload are plain strings, so their format is whatever the caller writes;
        ''' nothing here checks or converts it.
        ''' </summary>
        <JsonProperty("dtUltimoValorVenal", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property DtUltimoValorVenal() As [String]

        <JsonProperty("padraoConstrutivo", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property PadraoConstrutivo() As Nullable(Of Integer)

        <JsonProperty("qtdGaragem", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property QtdGaragem() As Nullable(Of Integer)

        <JsonProperty("temPiscina", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property TemPiscina() As Nullable(Of Boolean)

        <JsonProperty("valorRefMercado", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property ValorRefMercado() As Nullable(Of Decimal)

        <JsonProperty("dataUltVlrMercado", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property DataUltVlrMercado() As [String]

        <JsonProperty("bice", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Bice() As Nullable(Of Integer)

        ''' <summary>
        ''' This Boolean is always present on the wire, and an unset value is sent as false.
        ''' </summary>
        <JsonProperty("temBairro")>
        Public Property TemBairro() As Boolean

    End Class

    ''' <summary>
    ''' All three members are optional; an instance whose members are all Nothing serializes as {},
    ''' not as an omitted section.
    ''' </summary>
    Public Class AreaConstruidaCompl
        <JsonProperty("areaPrivativa", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property AreaPrivativa() As Nullable(Of Decimal)

        <JsonProperty("areaComum", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property AreaComum() As Nullable(Of Decimal)

        <JsonProperty("fraIdeal", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property FraIdeal() As Nullable(Of Decimal)

    End Class

    Public Class EnderecoImovel
        <JsonProperty("numeroImovel", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property NumeroImovel() As [String]

        <JsonProperty("complNroImovel", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property ComplNroImovel() As [String]

        <JsonProperty("complEndereco", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property ComplEndereco() As [String]

        ''' <summary>
        ''' Unlike the optional address members, this Integer is always sent, as 0 when unset.
        ''' </summary>
        <JsonProperty("tipoLogradouro")>
        Public Property TipoLogradouro() As Integer

        <JsonProperty("nomeLogradouro")>
        Public Property NomeLogradouro() As [String]

        <JsonProperty("bairro", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Bairro() As [String]

        <JsonProperty("cep")>
        Public Property Cep() As [String]

    End Class

    ''' <summary>
    ''' Each entry in PayloadSinter.Titular is one of these; every member is optional and dropped
    ''' when Nothing.
    ''' </summary>
    Public Class Titular
        <JsonProperty("niTitular", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property NiTitular() As [String]

        <JsonProperty("nomeTitular", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property NomeTitular() As [String]

        <JsonProperty("percTitularidade", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property PercTitularidade() As Nullable(Of Decimal)

        <JsonProperty("dtAquisicaoTitular", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property DtAquisicaoTitular() As [String]

        <JsonProperty("tipoTitularidade", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property TipoTitularidade() As Nullable(Of Integer)

        <JsonProperty("docTitularidade", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property DocTitularidade() As Nullable(Of Integer)

    End Class

    Public Class ServicoRegistroImovel
        <JsonProperty("nomeServentiaRI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property NomeServentiaRI() As [String]

        ''' <summary>
        ''' Unlike the RI name and number fields, this one is numeric; a code that does not fit an
        ''' Integer cannot be stored here.
        ''' </summary>
        <JsonProperty("cnsRI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property CnsRI() As Nullable(Of Integer)

        <JsonProperty("cnmRI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property CnmRI() As [String]

        <JsonProperty("numMatriculaRI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property NumMatriculaRI() As [String]

        <JsonProperty("numUltimoAtoRI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property NumUltimoAtoRI() As [String]

        <JsonProperty("lvCartRI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property LvCartRI() As [String]

        <JsonProperty("flCartRI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property FlCartRI() As [String]

        <JsonProperty("dtUltAtualizacao", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property DtUltAtualizacao() As [String]

    End Class

    Public Class CartorioNotas
        <JsonProperty("nomeServentiaNotas", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property NomeServentiaNotas() As [String]

        <JsonProperty("cnsNotas", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property CnsNotas() As Nullable(Of Integer)

        <JsonProperty("lvCartNotas", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property LvCartNotas() As [String]

        <JsonProperty("flCartNotas", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property FlCartNotas() As [String]

    End Class

    ''' <summary>
    ''' Mixes optional scalar values with two party lists; each list follows the same
    ''' Nothing-versus-empty rule as Titular.
    ''' </summary>
    Public Class ITBI
        <JsonProperty("baseCalculITBI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property BaseCalculITBI() As Nullable(Of Decimal)

        <JsonProperty("valorRefITBI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property ValorRefITBI() As Nullable(Of Decimal)

        <JsonProperty("dtTransacaoITBI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property DtTransacaoITBI() As [String]

        <JsonProperty("tpTransacaoITBI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property TpTransacaoITBI() As Nullable(Of Integer)

        <JsonProperty("percTransacionadoITBI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property PercTransacionadoITBI() As Nullable(Of Decimal)

        <JsonProperty("TransmitenteITBI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property TransmitenteITBI() As List(Of TransmitenteITBI)

        <JsonProperty("AdquirenteITBI", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property AdquirenteITBI() As List(Of AdquirenteITBI)

    End Class

    ''' <summary>
    ''' These members lack the Ignore setting, so an unset name or id is sent as an explicit null.
    ''' </summary>
    Public Class TransmitenteITBI
        <JsonProperty("nomeTransmitenteITBI")>
        Public Property NomeTransmitenteITBI() As [String]

        <JsonProperty("idTransmitenteITBI")>
        Public Property IdTransmitenteITBI() As [String]

    End Class

    Public Class AdquirenteITBI
        <JsonProperty("nomeAdquirenteITBI")>
        Public Property NomeAdquirenteITBI() As [String]

        <JsonProperty("idAdquirenteITBI")>
        Public Property IdAdquirenteITBI() As [String]

        ''' <summary>
        ''' Non-nullable, so an acquirer with no percentage set is sent with 0.
        ''' </summary>
        <JsonProperty("percTransacAdquirenteITBI")>
        Public Property PercTransacAdquirenteITBI() As Decimal

    End Class

    ''' <summary>
    ''' Deserialized from the reply to an inclusion; on a rejection, CamposInvalidos lists each
    ''' failing field, and on success UiIncluida carries the result.
    ''' </summary>
    Public Class RetornoSinter

        <JsonProperty("camposInvalidos")>
        Public Property CamposInvalidos() As List(Of CampoInvalido)

        ''' <summary>
        ''' An id outside the Integer range would make Json.NET fail while reading the reply instead
        ''' of storing a truncated value.
        ''' </summary>
        <JsonProperty("id")>
        Public Property Id() As Integer

        <JsonProperty("uiIncluida")>
        Public Property UiIncluida() As UiIncluida

        <JsonProperty("mensagem")>
        Public Property Mensagem() As String

    End Class

    ''' <summary>
    ''' Shared by both reply types; the fields are kept as strings exactly as received, including
    ''' IdFalha.
    ''' </summary>
    Public Class CampoInvalido
        <JsonProperty("campo")>
        Public Property Campo() As String

        <JsonProperty("erro")>
        Public Property Erro() As String

        <JsonProperty("idFalha")>
        Public Property IdFalha() As String

    End Class

    ''' <summary>
    ''' Pairs the returned Cib with the inscription it was issued for, so the reply can be matched
    ''' to the sent ImovelEnvio.
    ''' </summary>
    Public Class UiIncluida
        <JsonProperty("cib")>
        Public Property Cib() As Cib

        <JsonProperty("inscricaoImobiliaria")>
        Public Property InscricaoImobiliaria() As String
    End Class

    ''' <summary>
    ''' Situacao and Valor stay strings; LogSinterImovel copies them into its Cib and SituacaoCib
    ''' columns.
    ''' </summary>
    Public Class Cib
        <JsonProperty("situacao")>
        Public Property Situacao() As String
        <JsonProperty("valor")>
        Public Property Valor() As String


    End Class

    ''' <summary>
    ''' Keeps the raw response text in Conteudo alongside the parsed Retornos, so the body can still
    ''' be logged when parsing yields nothing.
    ''' </summary>
    Public Class ResultadoEnvioSinter
        Public Property HttpStatus As Integer
        Public Property Conteudo As String
        Public Property Retornos As List(Of RetornoSinter)

    End Class


    ''' <summary>
    ''' Flattens one send attempt into scalar columns, so nested reply parts must be turned into
    ''' text before they are stored here.
    ''' </summary>
    Public Class LogSinterImovel
        Public Property Cadastro As Integer
        Public Property Exercicio As Integer
        Public Property InscricaoImobiliaria As String
        Public Property TipoImovel As Nullable(Of Integer)
        Public Property DataEnvio As DateTime
        Public Property Sucesso As Boolean
        Public Property Cib As String
        Public Property SituacaoCib As String
        ''' <summary>
        ''' Nullable so that a failed send with no id in the reply can be logged without inventing
        ''' one.
        ''' </summary>
        Public Property IdSinter As Nullable(Of Integer)
        Public Property Mensagem As String
        ''' <summary>
        ''' A single string, so the CampoInvalido list has to be joined or serialized into text
        ''' before it is stored here.
        ''' </summary>
        Public Property CamposInvalidos As String
        Public Property PayloadJson As String
        Public Property RetornoJson As String


    End Class


    ''' <summary>
    ''' Matches the reply to an alteration: it has the same shape as RetornoSinter, but its result
    ''' is read from "uiAlterada" and it has no mensagem field.
    ''' </summary>
    Public Class RetornoAlteracaoSinter

        <JsonProperty("camposInvalidos")>
        Public Property CamposInvalidos() As List(Of CampoInvalido)

        <JsonProperty("id")>
        Public Property Id() As Integer

        <JsonProperty("uiAlterada")>
        Public Property UiAlterada() As UiAlterada

    End Class

    ''' <summary>
    ''' Has the same shape as UiIncluida; a separate class keeps each reply's JSON key distinct.
    ''' </summary>
    Public Class UiAlterada
        <JsonProperty("cib")>
        Public Property Cib() As Cib

        <JsonProperty("inscricaoImobiliaria")>
        Public Property InscricaoImobiliaria() As String
    End Class


End Class
