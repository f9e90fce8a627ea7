' Calls a remote lookup service through a WCF client and defines two XML-serializable data classes
' for a second service namespace. Every service operation on AuxiliaresClient appears twice: a
' message-form method that hands a request object straight to the channel held by ClientBase, and
' a flattened overload that fills a new request from its arguments, calls the message form through
' the IAuxiliares interface, copies ResultCode and ResultDescription into ByRef arguments and
' returns the payload array. The only state shared across calls is that channel, so a client is
' built with one of its constructors, used for any number of calls, and then closed or aborted by
' the caller. The data classes in the second namespace keep plain backing fields and raise
' PropertyChanged after each assignment.
Namespace GalmeVel

    ''' <summary>
    ''' Client proxy whose Channel is created by ClientBase from the binding and address chosen in
    ''' the constructor. It declares no fields of its own, so everything a call needs arrives in its
    ''' arguments, including the AuthenticationHeader carried inside each request. As with any
    ''' ClientBase, an instance whose channel has faulted cannot carry further calls and has to be
    ''' aborted and replaced by a new instance.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Public Class AuxiliaresClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.GalmeVel.IAuxiliares)
        Implements Arrecadacao.GalmeVel.IAuxiliares

        ''' <summary>
        ''' Reads the endpoint for the IAuxiliares contract from application configuration;
        ''' ClientBase throws when configuration has no endpoint for that contract, or has several
        ''' and none is named here.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Picks the configured endpoint whose name attribute equals endpointConfigurationName and
        ''' takes both binding and address from it.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Uses the named configured endpoint for its binding, but the address in remoteAddress
        ''' replaces the configured one, so a single configuration entry can be pointed at different
        ''' hosts.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Same as the string overload, but takes a ready EndpointAddress object instead of a URI
        ''' string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Uses no configuration at all: binding and address are supplied in code, so timeouts,
        ''' quotas and security settings come only from the binding object passed in.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Message-form operation, hidden from ordinary IntelliSense listings by EditorBrowsable
        ''' Advanced; the request object already carries every field, including the header, and the
        ''' whole response object comes back, status and payload together.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarEmpresasLicenciadas(ByVal request As Arrecadacao.GalmeVel.ConsultarEmpresasLicenciadasRequest) As Arrecadacao.GalmeVel.ConsultarEmpresasLicenciadasResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarEmpresasLicenciadas
            ' Synchronous call on the shared channel; transport failures, timeouts and SOAP faults
            ' arrive as exceptions thrown from here, never as a ResultCode value.
            Return MyBase.Channel.ConsultarEmpresasLicenciadas(request)
        End Function

        ''' <summary>
        ''' Flattened form: the three Nullable filters AltoRisco, Cnae and idMunicipio are copied
        ''' into the request unchanged, so Nothing reaches the request as Nothing, while Data is a
        ''' plain Date and always holds a value.
        ''' </summary>
        Public Function ConsultarEmpresasLicenciadas(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal Data As Date, ByVal AltoRisco As System.Nullable(Of Boolean), ByVal Cnae As System.Nullable(Of Integer), ByVal idMunicipio As System.Nullable(Of Integer), ByRef ResultCode As Integer, ByRef ResultDescription As String) As String()
            ' A new request object is built on each call, so two calls never share request state.
            Dim inValue As Arrecadacao.GalmeVel.ConsultarEmpresasLicenciadasRequest = New Arrecadacao.GalmeVel.ConsultarEmpresasLicenciadasRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Data = Data
            inValue.AltoRisco = AltoRisco
            inValue.Cnae = Cnae
            inValue.idMunicipio = idMunicipio
            ' Casting Me to IAuxiliares routes the call to the message-form implementation above,
            ' which forwards it to the channel; if that call throws, the ByRef assignments below
            ' never run and the caller's variables keep their previous values.
            Dim retVal As Arrecadacao.GalmeVel.ConsultarEmpresasLicenciadasResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarEmpresasLicenciadas(inValue)
            ' Status is copied out before the payload is returned, and the payload is returned
            ' whatever ResultCode holds, so the caller decides from ResultCode and
            ' ResultDescription whether the array is meaningful.
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The CNPJs string array is handed back as received, with no copying or filtering.
            Return retVal.CNPJs
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarDeclaracoes(ByVal request As Arrecadacao.GalmeVel.ConsultarDeclaracoesRequest) As Arrecadacao.GalmeVel.ConsultarDeclaracoesResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarDeclaracoes
            ' Same pass-through pattern as every message-form method: no validation or
            ' transformation on either side of the channel call.
            Return MyBase.Channel.ConsultarDeclaracoes(request)
        End Function

        ''' <summary>
        ''' Only the header goes into this request; there is no other input, and the Declaracao
        ''' array is read from the Declaracoes member of the reply.
        ''' </summary>
        Public Function ConsultarDeclaracoes(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Declaracao()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarDeclaracoesRequest = New Arrecadacao.GalmeVel.ConsultarDeclaracoesRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' Same dispatch order as the other flattened methods: interface cast, then status
            ' copied out, then payload returned.
            Dim retVal As Arrecadacao.GalmeVel.ConsultarDeclaracoesResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarDeclaracoes(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Declaracoes
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarPerguntas(ByVal request As Arrecadacao.GalmeVel.ConsultarPerguntasRequest) As Arrecadacao.GalmeVel.ConsultarPerguntasResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarPerguntas
            Return MyBase.Channel.ConsultarPerguntas(request)
        End Function

        ''' <summary>
        ''' Header-only lookup; the Pergunta array comes from the Perguntas member of the reply.
        ''' </summary>
        Public Function ConsultarPerguntas(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Pergunta()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarPerguntasRequest = New Arrecadacao.GalmeVel.ConsultarPerguntasRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarPerguntasResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarPerguntas(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Perguntas
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarPerguntasSimulacao(ByVal request As Arrecadacao.GalmeVel.ConsultarPerguntasSimulacaoRequest) As Arrecadacao.GalmeVel.ConsultarPerguntasSimulacaoResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarPerguntasSimulacao
            Return MyBase.Channel.ConsultarPerguntasSimulacao(request)
        End Function

        ''' <summary>
        ''' Unlike ConsultarEmpresasLicenciadas, Cnae and idMunicipio are plain Integer here, so the
        ''' request always receives a number; a caller variable that was never assigned arrives as
        ''' 0, not as Nothing.
        ''' </summary>
        Public Function ConsultarPerguntasSimulacao(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal Cnae As Integer, ByVal idMunicipio As Integer, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Pergunta()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarPerguntasSimulacaoRequest = New Arrecadacao.GalmeVel.ConsultarPerguntasSimulacaoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Cnae = Cnae
            inValue.idMunicipio = idMunicipio
            Dim retVal As Arrecadacao.GalmeVel.ConsultarPerguntasSimulacaoResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarPerguntasSimulacao(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' Returns the same Pergunta array type as ConsultarPerguntas, so one piece of caller
            ' code can handle the result of either lookup.
            Return retVal.Perguntas
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarOrientacoes(ByVal request As Arrecadacao.GalmeVel.ConsultarOrientacoesRequest) As Arrecadacao.GalmeVel.ConsultarOrientacoesResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarOrientacoes
            Return MyBase.Channel.ConsultarOrientacoes(request)
        End Function

        ''' <summary>
        ''' Header-only lookup; the Orientacao array comes from the Orientacoes member of the reply.
        ''' </summary>
        Public Function ConsultarOrientacoes(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Orientacao()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarOrientacoesRequest = New Arrecadacao.GalmeVel.ConsultarOrientacoesRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarOrientacoesResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarOrientacoes(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Orientacoes
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarRestricoesOperacaoViabilidade(ByVal request As Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoViabilidadeRequest) As Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoViabilidadeResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarRestricoesOperacaoViabilidade
            Return MyBase.Channel.ConsultarRestricoesOperacaoViabilidade(request)
        End Function

        ''' <summary>
        ''' Header-only; it differs from ConsultarRestricoesOperacaoLicenciamento only in its
        ''' request and response types and in returning RestricaoViabilidade rather than
        ''' RestricaoOperacao, though both read a member named Restricoes.
        ''' </summary>
        Public Function ConsultarRestricoesOperacaoViabilidade(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.RestricaoViabilidade()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoViabilidadeRequest = New Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoViabilidadeRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoViabilidadeResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarRestricoesOperacaoViabilidade(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Restricoes
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarRestricoesOperacaoLicenciamento(ByVal request As Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoLicenciamentoRequest) As Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoLicenciamentoResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarRestricoesOperacaoLicenciamento
            Return MyBase.Channel.ConsultarRestricoesOperacaoLicenciamento(request)
        End Function

        ''' <summary>
        ''' Header-only; the RestricaoOperacao array is read from the Restricoes member of the
        ''' reply.
        ''' </summary>
        Public Function ConsultarRestricoesOperacaoLicenciamento(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.RestricaoOperacao()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoLicenciamentoRequest = New Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoLicenciamentoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarRestricoesOperacaoLicenciamentoResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarRestricoesOperacaoLicenciamento(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Restricoes
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarMotivosCassacao(ByVal request As Arrecadacao.GalmeVel.ConsultarMotivosCassacaoRequest) As Arrecadacao.GalmeVel.ConsultarMotivosCassacaoResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarMotivosCassacao
            Return MyBase.Channel.ConsultarMotivosCassacao(request)
        End Function

        ''' <summary>
        ''' Header-only; the MotivoCassacao array comes from the Motivos member.
        ''' </summary>
        Public Function ConsultarMotivosCassacao(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.MotivoCassacao()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarMotivosCassacaoRequest = New Arrecadacao.GalmeVel.ConsultarMotivosCassacaoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarMotivosCassacaoResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarMotivosCassacao(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Motivos
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarMotivosCancelamentoCassacao(ByVal request As Arrecadacao.GalmeVel.ConsultarMotivosCancelamentoCassacaoRequest) As Arrecadacao.GalmeVel.ConsultarMotivosCancelamentoCassacaoResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarMotivosCancelamentoCassacao
            Return MyBase.Channel.ConsultarMotivosCancelamentoCassacao(request)
        End Function

        ''' <summary>
        ''' Header-only; it reads a member also named Motivos, but the element type here is
        ''' MotivoCancelamentoCassacao, so the results of the two motive lookups cannot be mixed in
        ''' one array.
        ''' </summary>
        Public Function ConsultarMotivosCancelamentoCassacao(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.MotivoCancelamentoCassacao()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarMotivosCancelamentoCassacaoRequest = New Arrecadacao.GalmeVel.ConsultarMotivosCancelamentoCassacaoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarMotivosCancelamentoCassacaoResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarMotivosCancelamentoCassacao(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Motivos
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarPorCep(ByVal request As Arrecadacao.GalmeVel.ConsultarPorCepRequest) As Arrecadacao.GalmeVel.ConsultarPorCepResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarPorCep
            Return MyBase.Channel.ConsultarPorCep(request)
        End Function

        ''' <summary>
        ''' nCep is a String copied into the request unchanged; no trimming, digit check or length
        ''' check is done here, so the text reaches the request exactly as given.
        ''' </summary>
        Public Function ConsultarPorCep(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal nCep As String, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Cep()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarPorCepRequest = New Arrecadacao.GalmeVel.ConsultarPorCepRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.nCep = nCep
            Dim retVal As Arrecadacao.GalmeVel.ConsultarPorCepResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarPorCep(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The lookup takes one nCep value yet returns an array, so callers go by the array's
            ' length rather than assume a single entry.
            Return retVal.Cep
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarPais(ByVal request As Arrecadacao.GalmeVel.ConsultarPaisRequest) As Arrecadacao.GalmeVel.ConsultarPaisResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarPais
            Return MyBase.Channel.ConsultarPais(request)
        End Function

        ''' <summary>
        ''' Header-only; the Pais array comes from the member of the same name.
        ''' </summary>
        Public Function ConsultarPais(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Pais()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarPaisRequest = New Arrecadacao.GalmeVel.ConsultarPaisRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarPaisResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarPais(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Pais
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarAtividadesCNAE(ByVal request As Arrecadacao.GalmeVel.ConsultarAtividadesCNAERequest) As Arrecadacao.GalmeVel.ConsultarAtividadesCNAEResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarAtividadesCNAE
            Return MyBase.Channel.ConsultarAtividadesCNAE(request)
        End Function

        ''' <summary>
        ''' Descricao is copied unchanged as the only filter besides the header; the AtividadeCNAE
        ''' array comes from AtividadesCNAE.
        ''' </summary>
        Public Function ConsultarAtividadesCNAE(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal Descricao As String, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.AtividadeCNAE()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarAtividadesCNAERequest = New Arrecadacao.GalmeVel.ConsultarAtividadesCNAERequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Descricao = Descricao
            Dim retVal As Arrecadacao.GalmeVel.ConsultarAtividadesCNAEResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarAtividadesCNAE(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.AtividadesCNAE
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarAtividadesAuxiliares(ByVal request As Arrecadacao.GalmeVel.ConsultarAtividadesAuxiliaresRequest) As Arrecadacao.GalmeVel.ConsultarAtividadesAuxiliaresResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarAtividadesAuxiliares
            Return MyBase.Channel.ConsultarAtividadesAuxiliares(request)
        End Function

        ''' <summary>
        ''' Header-only; the AtividadeAuxiliar array comes from AtividadesAuxiliares.
        ''' </summary>
        Public Function ConsultarAtividadesAuxiliares(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.AtividadeAuxiliar()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarAtividadesAuxiliaresRequest = New Arrecadacao.GalmeVel.ConsultarAtividadesAuxiliaresRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarAtividadesAuxiliaresResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarAtividadesAuxiliares(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.AtividadesAuxiliares
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarNaturezasJuridicas(ByVal request As Arrecadacao.GalmeVel.ConsultarNaturezasJuridicasRequest) As Arrecadacao.GalmeVel.ConsultarNaturezasJuridicasResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarNaturezasJuridicas
            Return MyBase.Channel.ConsultarNaturezasJuridicas(request)
        End Function

        ''' <summary>
        ''' Header-only; the NaturezaJuridica array comes from NaturezasJuridicas.
        ''' </summary>
        Public Function ConsultarNaturezasJuridicas(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.NaturezaJuridica()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarNaturezasJuridicasRequest = New Arrecadacao.GalmeVel.ConsultarNaturezasJuridicasRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarNaturezasJuridicasResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarNaturezasJuridicas(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.NaturezasJuridicas
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarOrgaos(ByVal request As Arrecadacao.GalmeVel.ConsultarOrgaosRequest) As Arrecadacao.GalmeVel.ConsultarOrgaosResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarOrgaos
            Return MyBase.Channel.ConsultarOrgaos(request)
        End Function

        ''' <summary>
        ''' Orgao is Nullable(Of Integer) and copied as is, so passing Nothing leaves the request's
        ''' Orgao as Nothing while a number is set verbatim; the Orgao array comes from Orgaos.
        ''' </summary>
        Public Function ConsultarOrgaos(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal Orgao As System.Nullable(Of Integer), ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Orgao()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarOrgaosRequest = New Arrecadacao.GalmeVel.ConsultarOrgaosRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Orgao = Orgao
            Dim retVal As Arrecadacao.GalmeVel.ConsultarOrgaosResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarOrgaos(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Orgaos
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarStatusSolicitacaoLicenca(ByVal request As Arrecadacao.GalmeVel.ConsultarStatusSolicitacaoLicencaRequest) As Arrecadacao.GalmeVel.ConsultarStatusSolicitacaoLicencaResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarStatusSolicitacaoLicenca
            Return MyBase.Channel.ConsultarStatusSolicitacaoLicenca(request)
        End Function

        ''' <summary>
        ''' Header-only; the StatusSolicitacaoLicenca array comes from the member of the same name.
        ''' </summary>
        Public Function ConsultarStatusSolicitacaoLicenca(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.StatusSolicitacaoLicenca()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarStatusSolicitacaoLicencaRequest = New Arrecadacao.GalmeVel.ConsultarStatusSolicitacaoLicencaRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarStatusSolicitacaoLicencaResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarStatusSolicitacaoLicenca(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.StatusSolicitacaoLicenca
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarStatusLicenciamento(ByVal request As Arrecadacao.GalmeVel.ConsultarStatusLicenciamentoRequest) As Arrecadacao.GalmeVel.ConsultarStatusLicenciamentoResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarStatusLicenciamento
            Return MyBase.Channel.ConsultarStatusLicenciamento(request)
        End Function

        ''' <summary>
        ''' Header-only; the StatusInformarLicenca array is read from the response member named
        ''' StatusLicencimento.
        ''' </summary>
        Public Function ConsultarStatusLicenciamento(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.StatusInformarLicenca()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarStatusLicenciamentoRequest = New Arrecadacao.GalmeVel.ConsultarStatusLicenciamentoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarStatusLicenciamentoResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarStatusLicenciamento(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.StatusLicencimento
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarMotivosIndeferimentoMunicipal(ByVal request As Arrecadacao.GalmeVel.ConsultarMotivosIndeferimentoMunicipalRequest) As Arrecadacao.GalmeVel.ConsultarMotivosIndeferimentoMunicipalResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarMotivosIndeferimentoMunicipal
            Return MyBase.Channel.ConsultarMotivosIndeferimentoMunicipal(request)
        End Function

        ''' <summary>
        ''' Header-only; the MotivoIndeferimentoMunicipal array comes from
        ''' MotivosIndeferimentoMunicipal.
        ''' </summary>
        Public Function ConsultarMotivosIndeferimentoMunicipal(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.MotivoIndeferimentoMunicipal()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarMotivosIndeferimentoMunicipalRequest = New Arrecadacao.GalmeVel.ConsultarMotivosIndeferimentoMunicipalRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarMotivosIndeferimentoMunicipalResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarMotivosIndeferimentoMunicipal(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.MotivosIndeferimentoMunicipal
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarIrregularidadesLicenciamento(ByVal request As Arrecadacao.GalmeVel.ConsultarIrregularidadesLicenciamentoRequest) As Arrecadacao.GalmeVel.ConsultarIrregularidadesLicenciamentoResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarIrregularidadesLicenciamento
            Return MyBase.Channel.ConsultarIrregularidadesLicenciamento(request)
        End Function

        ''' <summary>
        ''' Header-only; the Irregularidade array comes from Irregularidades.
        ''' </summary>
        Public Function ConsultarIrregularidadesLicenciamento(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Irregularidade()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarIrregularidadesLicenciamentoRequest = New Arrecadacao.GalmeVel.ConsultarIrregularidadesLicenciamentoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            Dim retVal As Arrecadacao.GalmeVel.ConsultarIrregularidadesLicenciamentoResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarIrregularidadesLicenciamento(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Irregularidades
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarMunicipios(ByVal request As Arrecadacao.GalmeVel.ConsultarMunicipiosRequest) As Arrecadacao.GalmeVel.ConsultarMunicipiosResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarMunicipios
            Return MyBase.Channel.ConsultarMunicipios(request)
        End Function

        ''' <summary>
        ''' Nome is copied unchanged as the filter; the Municipio array comes from Municipios.
        ''' </summary>
        Public Function ConsultarMunicipios(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal Nome As String, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Municipio()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarMunicipiosRequest = New Arrecadacao.GalmeVel.ConsultarMunicipiosRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.GalmeVel.ConsultarMunicipiosResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarMunicipios(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Municipios
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarRiscoPorCnae(ByVal request As Arrecadacao.GalmeVel.ConsultarRiscoPorCnaeRequest) As Arrecadacao.GalmeVel.ConsultarRiscoPorCnaeResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarRiscoPorCnae
            Return MyBase.Channel.ConsultarRiscoPorCnae(request)
        End Function

        ''' <summary>
        ''' Cnae and idMunicipio are plain Integers, as in ConsultarPerguntasSimulacao, so both
        ''' always carry a number; the RiscoAtividade array is read from the lower-case riscos
        ''' member.
        ''' </summary>
        Public Function ConsultarRiscoPorCnae(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal Cnae As Integer, ByVal idMunicipio As Integer, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.RiscoAtividade()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarRiscoPorCnaeRequest = New Arrecadacao.GalmeVel.ConsultarRiscoPorCnaeRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Cnae = Cnae
            inValue.idMunicipio = idMunicipio
            Dim retVal As Arrecadacao.GalmeVel.ConsultarRiscoPorCnaeResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarRiscoPorCnae(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.riscos
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarMunicipiosCONCLA(ByVal request As Arrecadacao.GalmeVel.ConsultarMunicipiosCONCLARequest) As Arrecadacao.GalmeVel.ConsultarMunicipiosCONCLAResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarMunicipiosCONCLA
            Return MyBase.Channel.ConsultarMunicipiosCONCLA(request)
        End Function

        ''' <summary>
        ''' IdCONCLA is a plain Integer; the result uses the same Municipio element type as
        ''' ConsultarMunicipios, so both lists can share caller code.
        ''' </summary>
        Public Function ConsultarMunicipiosCONCLA(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal IdCONCLA As Integer, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Municipio()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarMunicipiosCONCLARequest = New Arrecadacao.GalmeVel.ConsultarMunicipiosCONCLARequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.IdCONCLA = IdCONCLA
            Dim retVal As Arrecadacao.GalmeVel.ConsultarMunicipiosCONCLAResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarMunicipiosCONCLA(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Municipios
        End Function

        ''' <summary>
        ''' The only operation without request and response objects or a flattened partner: the
        ''' token goes straight to the channel and the Boolean reply is returned, with no
        ''' AuthenticationHeader, ResultCode or ResultDescription involved, and a failed call
        ''' surfaces as an exception rather than as False.
        ''' </summary>
        Public Function VerifyHashToken(ByVal token As String) As Boolean Implements Arrecadacao.GalmeVel.IAuxiliares.VerifyHashToken
            Return MyBase.Channel.VerifyHashToken(token)
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarDadosEmpreendimento(ByVal request As Arrecadacao.GalmeVel.ConsultarDadosEmpreendimentoRequest) As Arrecadacao.GalmeVel.ConsultarDadosEmpreendimentoResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarDadosEmpreendimento
            Return MyBase.Channel.ConsultarDadosEmpreendimento(request)
        End Function

        ''' <summary>
        ''' CNPJ and CPFUsuario are both copied unchanged into the request; the PessoaJuridica array
        ''' comes from the member of the same name.
        ''' </summary>
        Public Function ConsultarDadosEmpreendimento(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal CNPJ As String, ByVal CPFUsuario As String, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.PessoaJuridica()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarDadosEmpreendimentoRequest = New Arrecadacao.GalmeVel.ConsultarDadosEmpreendimentoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.CNPJ = CNPJ
            inValue.CPFUsuario = CPFUsuario
            Dim retVal As Arrecadacao.GalmeVel.ConsultarDadosEmpreendimentoResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarDadosEmpreendimento(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.PessoaJuridica
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarDadosCeritificadoDigital(ByVal request As Arrecadacao.GalmeVel.ConsultarDadosCertificadoDigitalRequest) As Arrecadacao.GalmeVel.ConsultarDadosCertificadoDigitalResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarDadosCeritificadoDigital
            Return MyBase.Channel.ConsultarDadosCeritificadoDigital(request)
        End Function

        ''' <summary>
        ''' The method name is the one declared on the interface and must stay identical for
        ''' Implements to bind, even though the request and response types spell the word
        ''' differently; CPF is copied unchanged and the X509CertificadoInfo array comes from
        ''' Certificado.
        ''' </summary>
        Public Function ConsultarDadosCeritificadoDigital(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal CPF As String, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.X509CertificadoInfo()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarDadosCertificadoDigitalRequest = New Arrecadacao.GalmeVel.ConsultarDadosCertificadoDigitalRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.CPF = CPF
            Dim retVal As Arrecadacao.GalmeVel.ConsultarDadosCertificadoDigitalResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarDadosCeritificadoDigital(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Certificado
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function ConsultarLicenca(ByVal request As Arrecadacao.GalmeVel.ConsultarLicencaRequest) As Arrecadacao.GalmeVel.ConsultarLicencaResponse Implements Arrecadacao.GalmeVel.IAuxiliares.ConsultarLicenca
            Return MyBase.Channel.ConsultarLicenca(request)
        End Function

        ''' <summary>
        ''' Protocolo is copied unchanged; the Licenca array is read from the response member named
        ''' Orientacoes.
        ''' </summary>
        Public Function ConsultarLicenca(ByVal AuthenticationHeader As Arrecadacao.GalmeVel.AuthenticationHeader, ByVal Protocolo As String, ByRef ResultCode As Integer, ByRef ResultDescription As String) As Arrecadacao.GalmeVel.Licenca()
            Dim inValue As Arrecadacao.GalmeVel.ConsultarLicencaRequest = New Arrecadacao.GalmeVel.ConsultarLicencaRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Protocolo = Protocolo
            Dim retVal As Arrecadacao.GalmeVel.ConsultarLicencaResponse = CType(Me, Arrecadacao.GalmeVel.IAuxiliares).ConsultarLicenca(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Orientacoes
        End Function
    End Class
End Namespace

Namespace SILOperacionais_webservice

    ''' <summary>
    ''' Header type for the second namespace, separate from the AuthenticationHeader type the client
    ''' above uses, so an instance of one cannot be passed where the other is expected. It carries
    ''' Username and Password as XML elements in that fixed order and raises PropertyChanged on
    ''' every assignment, including when the new value equals the old one.
    ''' </summary>
    <System.SerializableAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class AuthenticationHeader
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing field; Nothing until Username is assigned.
        ''' </summary>
        Private usernameField As String

        ''' <summary>
        ''' Held as a plain String in memory and serialized as ordinary element text; this class
        ''' applies no hashing or encoding to it.
        ''' </summary>
        Private passwordField As String

        ''' <summary>
        ''' Order values 0 and 1 fix Username before Password in the XML; XmlSerializer requires
        ''' that once any member uses Order, every serialized member does, so a new property here
        ''' needs the next Order value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set(value As String)
                Me.usernameField = value
                ' Fires after the field is updated, so handlers that read Username see the new
                ' value; there is no equality check, so assigning the same value still raises the
                ' event.
                Me.RaisePropertyChanged("Username")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set(value As String)
                Me.passwordField = value
                ' The name string must match the property name exactly, because listeners compare
                ' it literally; renaming the property without updating the string silently stops
                ' notifications for it.
                Me.RaisePropertyChanged("Password")
            End Set
        End Property

        ''' <summary>
        ''' Part of INotifyPropertyChanged; the class itself attaches no handler, so any subscriber
        ''' comes from outside.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected so a subclass can raise the same event for properties it adds.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so setters work without any
            ' subscriber; the sender is always this instance.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Parameter object of three members serialized in Order 0, 1 and 2: Protocolo, Resultado and
    ''' motivosRestricoes. It follows the same notification pattern as AuthenticationHeader, raising
    ''' PropertyChanged after each assignment with no equality check.
    ''' </summary>
    <System.SerializableAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class InformarResultadoViabilidadePreviaParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing field; Nothing until Protocolo is assigned.
        ''' </summary>
        Private protocoloField As String

        ''' <summary>
        ''' Integer field that starts at 0, so an object whose Resultado was never set reads 0 and
        ''' cannot be told apart from one explicitly set to 0.
        ''' </summary>
        Private resultadoField As Integer

        ''' <summary>
        ''' Stores the array reference without copying it; later changes to elements of the caller's
        ''' array change what this object holds, and no event fires for such element changes.
        ''' </summary>
        Private motivosRestricoesField() As Integer

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property Protocolo() As String
            Get
                Return Me.protocoloField
            End Get
            Set(value As String)
                Me.protocoloField = value
                Me.RaisePropertyChanged("Protocolo")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
        Public Property Resultado() As Integer
            Get
                ' Returns the stored Integer; with no setter call it stays at its default of 0.
                Return Me.resultadoField
            End Get
            Set(value As Integer)
                Me.resultadoField = value
                Me.RaisePropertyChanged("Resultado")
            End Set
        End Property

        ''' <summary>
        ''' XmlArray writes the integers inside one wrapper element rather than as repeated sibling
        ''' elements, and the lower-case property name becomes that element's name.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=2)> _
        Public Property motivosRestricoes() As Integer()
            Get
                Return Me.motivosRestricoesField
            End Get
            Set(value As Integer())
                Me.motivosRestricoesField = value
                ' The string matches the lower-case property name exactly, because listeners
                ' compare it literally; replacing the whole array is the only change that raises
                ' the event.
                Me.RaisePropertyChanged("motivosRestricoes")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same raising logic as in AuthenticationHeader: nothing happens when no handler is
            ' attached.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
