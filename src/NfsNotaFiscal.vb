''' <summary>
''' Holds one NFS record as a flat set of auto-properties: the invoice, the provider, the taker and
''' the intermediary, RPS data, tax bases, rates and amounts, status and payment additions. Nothing
''' here validates, loads or saves the values, and unset numbers stay at 0 and unset strings at
''' Nothing. Only two members compute anything. OptanteSimplesNacional maps the SimplesNacional text
''' to a 1/2 code, and ValorSugerido adds the payment adjustments to ValorRecolher.
''' </summary>
Public Class NfsNotaFiscal

    ''' <summary>
    ''' The states of nfs_nota.Status (and nfs_log.NfsStatus): open until the month is closed,
    ''' cancelled, or closed into the month's slip.
    ''' </summary>
    Public Enum NfsNotaFiscalStatus
        ''' <summary>
        ''' Stored as integers. No member is 2, so a stored 2 casts to an unnamed enum value rather
        ''' than failing.
        ''' </summary>
        Aberta = 0
        Cancelada = 1
        Fechada = 3
    End Enum

    ''' <summary>
    ''' Plain Integer, so an instance that was never assigned an ID reads as 0.
    ''' </summary>
    Public Property ID() As Integer

    Public Property NumeroNfs As Integer
    Public Property CodigoVerificacao As String

    Public Property DataEmissaoNfs As DateTime
    Public Property NumeroNfsSubstituida As String
    Public Property OutrasInformacoes As String

    Public Property ValorIss As Decimal
    Public Property ValorCredito As Decimal

    Public Property PrestadorRazaoSocial As String
    Public Property PrestadorNomeFantasia As String
    Public Property PrestadorEndereco As String
    Public Property PrestadorEnderecoNumero As String
    Public Property PrestadorEnderecoComplemento As String
    Public Property PrestadorEnderecoBairro As String
    ''' <summary>
    ''' Nullable, unlike the non-nullable TomadorEnderecoCidade, so a missing provider city is
    ''' Nothing rather than 0.
    ''' </summary>
    Public Property PrestadorEnderecoCidade As Nullable(Of Integer)
    Public Property PrestadorEnderecoUf As String
    Public Property PrestadorEnderecoPais As Nullable(Of Integer)
    Public Property PrestadorEnderecoCep As String
    Public Property PrestadorEmail As String
    Public Property PrestadorTelefone As String
    Public Property CodigoMunicipioGerador As Integer
    Public Property UfMunicipioGerador As String

    ' Rps
    Public Property NumeroRps As Nullable(Of Integer)
    Public Property SerieRps As String
    Public Property TipoRps As Nullable(Of Integer)
    Public Property DataEmissaoRps As Nullable(Of DateTime)
    Public Property StatusRps As Nullable(Of Integer)

    ' Rps Substituido
    Public Property NumeroRpsSubstituido As Nullable(Of Integer)
    Public Property SerieRpsSubstituido As String
    Public Property TipoRpsSubstituido As Nullable(Of Integer)

    Public Property Competencia As DateTime

    Public Property ValorServicos As Decimal
    Public Property ValorDeducoes As Decimal

    Public Property BaseCalculoPis As Decimal
    Public Property AliquotaPis As Decimal
    Public Property ValorPis As Decimal
    Public Property BaseCalculoCofins As Decimal
    Public Property AliquotaCofins As Decimal
    Public Property ValorCofins As Decimal
    Public Property BaseCalculoInss As Decimal
    Public Property AliquotaInss As Decimal
    Public Property ValorInss As Decimal
    Public Property BaseCalculoIr As Decimal
    Public Property AliquotaIr As Decimal
    Public Property ValorIr As Decimal
    Public Property BaseCalculoCsll As Decimal
    Public Property AliquotaCsll As Decimal
    Public Property ValorCsll As Decimal
    Public Property OutrasRetencoes As Decimal
    Public Property ValorTotalTributos As Decimal
    Public Property AliquotaServicos As Decimal
    Public Property DescontoIncondicionado As Decimal
    Public Property DescontoCondicionado As Decimal

    ''' <summary>
    ''' Kept as an Integer code, not a Boolean, so it is copied through as given with no conversion
    ''' here.
    ''' </summary>
    Public Property IssRetido As Integer
    Public Property ResponsavelRetencao As String

    Public Property ItemListaServico As String
    Public Property ItemListaServicoDescricao As String
    Public Property CodigoCnae As Nullable(Of Integer)
    ''' <summary>
    ''' Text kept beside CodigoCnae with no link between them, so setting one never updates the
    ''' other; the same holds for the other String/numeric pairs.
    ''' </summary>
    Public Property CodigoCnaeString As String
    Public Property CodigoTributacaoMunicipio As String
    Public Property CodigoNbs As String

    Public Property MunicipioPrestacaoServico As Integer
    Public Property MunicipioPrestacaoServicoCod As Integer
    Public Property UFPrestacaoSigla As String

    Public Property PaisPrestacaoServico As Integer
    Public Property ExigibilidadeIss As Integer
    Public Property ExigibilidadeIssString As String
    Public Property MunicipioIncidencia As Nullable(Of Integer)
    Public Property MunicipioIncidenciaCod As Nullable(Of Integer)
    Public Property UFIncidenciaSigla As String
    Public Property NumeroProcesso As String
    Public Property RegimeEspecialTributacao As Integer
    Public Property RegimeEspecialTributacaoString As String
    Public Property SimplesNacional As String
    ''' <summary>
    ''' Matches exactly "SIM" or "S", case-sensitive and untrimmed. "sim", " S", "N" and Nothing all
    ''' give 2; only those two strings give 1.
    ''' </summary>
    Public ReadOnly Property OptanteSimplesNacional As Integer
        Get
            If SimplesNacional = "SIM" OrElse SimplesNacional = "S" Then
                Return 1

            Else
                Return 2
            End If

        End Get
    End Property
    Public Property IncentivoFiscal As Integer

    Public Property PrestadorCpfCnpj As String
    Public Property PrestadorInscricaoMunicipal As String

    Public Property TomadorCpfCnpj As String

    Public Property CodigoObra As String
    Public Property Art As String

    Public Property OutrosDescontos As Decimal

    Public Property PrestadorInscricaoEstadual As String

    Public Property BaseCalculo As Decimal
    Public Property ValorLiquidoNfs As Decimal
    Public Property ValorIssRetido As Decimal


    'Novos Campos 6.3.4
    Public Property ValorRecolher As Decimal
    ''' <summary>
    ''' Declared as Integer, not NfsNotaFiscalStatus, so compare it against CInt of the enum member.
    ''' </summary>
    Public Property Status As Integer
    Public Property DataVencimento As DateTime

    Public Property TomadorRazaoSocial As String
    Public Property TomadorInscricaoMunicipal As String
    Public Property TomadorInscricaoEstadual As String
    Public Property TomadorEndereco As String
    Public Property TomadorEnderecoNumero As String
    Public Property TomadorEnderecoComplemento As String
    Public Property TomadorEnderecoBairro As String
    ''' <summary>
    ''' Defaults to 0 when unset, while TomadorEnderecoCidadeCod can be Nothing, so callers must
    ''' tell "no city" apart by these two different empty values.
    ''' </summary>
    Public Property TomadorEnderecoCidade As Integer
    Public Property TomadorEnderecoCidadeCod As Nullable(Of Integer)
    Public Property TomadorEnderecoCidadeNome As String
    Public Property TomadorEnderecoUf As String
    Public Property TomadorEnderecoCep As String
    Public Property TomadorEmail As String
    Public Property TomadorTelefone As String

    Public Property IntermediarioCpfCnpj As String
    Public Property IntermediarioInscricaoMunicipal As String
    Public Property IntermediarioRazaoSocial As String
    Public Property IntermediarioCidade As Integer

    Public Property SistemaTerceiros As Boolean
    Public Property TomadorNif As String
    Public Property TomadorPais As Nullable(Of Integer)

    ''' <summary>
    ''' Nullable, so a record with no closing id reads as Nothing instead of 0.
    ''' </summary>
    Public Property IdEncerramento As Nullable(Of Integer)

    Public Property IDCancelamento As Integer
    Public Property CodigoCancelamento As Integer

    Public Property Correcao As Decimal
    Public Property Multa As Decimal
    Public Property Juros As Decimal
    Public Property Desconto As Decimal

    ''' <summary>
    ''' Recomputed on every read from the five stored amounts. For example, ValorRecolher 100,
    ''' Correcao 2, Multa 5, Juros 1 and Desconto 3 give 105. There is no lower bound, so a Desconto
    ''' larger than the sum returns a negative value.
    ''' </summary>
    Public ReadOnly Property ValorSugerido As Decimal
        Get
            Return (ValorRecolher + Correcao + Multa + Juros) - Desconto
        End Get
    End Property

    Public Property GeraRelatorio As Boolean
End Class
