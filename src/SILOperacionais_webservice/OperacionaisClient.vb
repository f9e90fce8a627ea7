' Forwards each IOperacionais operation to a remote service over a single WCF channel, one request
' and one reply per call. For every operation a message-form method hands its request object
' straight to that channel. A matching overload builds the request from plain arguments, reaches
' the message form through an interface cast, and splits the reply into two ByRef status values
' and a returned payload. The only state shared across calls is the channel held by the ClientBase
' base, so every call on one instance shares that channel's open, faulted or closed state. An
' instance must be constructed with an endpoint, from configuration or given directly, before any
' call, and closed or aborted when done. Option Strict Off relaxes implicit conversion checks in
' this file only, and the one cast below is written explicitly with CType anyway.
Option Strict Off
Option Explicit On

Imports System
Imports System.ServiceModel

Namespace SILOperacionais_webservice
    
    ''' <summary>
    ''' WCF client for the IOperacionais contract. Every operation comes in two forms. One takes and
    ''' returns the request and response message objects. The other is a plain overload that builds
    ''' the request from arguments and unpacks the response. An instance holds one channel. Once
    ''' that channel faults it cannot be reused, and it should be aborted rather than closed, since
    ''' Close on a faulted channel throws.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class OperacionaisClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.SILOperacionais_webservice.IOperacionais)
        Implements Arrecadacao.SILOperacionais_webservice.IOperacionais
        
        ''' <summary>
        ''' Reads the endpoint for IOperacionais from the application configuration. Construction
        ''' fails if no endpoint, or more than one, is configured for the contract.
        ''' </summary>
        Public Sub New()
            ' Construction does not contact the service. A wrong address or an unreachable host
            ' therefore shows up only at the first operation call, not here.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects one endpoint by its configuration name. Use this when several endpoints for the
        ''' contract are configured.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            ' The name must match the name of a configured client endpoint whose contract is
            ' IOperacionais. A name with no match fails here at construction rather than at the
            ' first call.
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Binding and behaviours come from the named configuration entry, while remoteAddress
        ''' replaces the address written there.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            ' The base class turns this string into an EndpointAddress, so a string that is not a
            ' valid absolute URI fails at construction.
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload above, but it takes a ready EndpointAddress, which can carry
        ''' an identity and address headers along with the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Uses no configuration at all, so the caller must set up the binding and address
        ''' completely.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' Credentials and endpoint behaviours are not read from configuration here. They must
            ' be set through ClientCredentials or Endpoint after construction and before the first
            ' call opens the channel.
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Message-form implementation of the contract, hidden from IntelliSense by default. It
        ''' passes the request to the channel unchanged. Every convenience overload below reaches
        ''' the service through one of these methods.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarEmpresaPorId(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorIdRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorIdResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarEmpresaPorId
            ' The base class creates the channel on first access, and a call on a client not yet
            ' opened opens it implicitly. No method in this class catches anything, so any
            ' exception, including a FaultException from the service, reaches the caller
            ' unchanged.
            Return MyBase.Channel.ConsultarEmpresaPorId(request)
        End Function
        
        ''' <summary>
        ''' Convenience form: wraps the arguments in a request message and calls the message form.
        ''' It then copies ResultCode and ResultDescription out and returns only the payload. The
        ''' remaining operations follow the same shape.
        ''' </summary>
        Public Function ConsultarEmpresaPorId(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal idEmpresa As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.Empresa
            ' A fresh request object is built on every call, so no request data carries over
            ' between calls on the same client, even for the same operation.
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorIdRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorIdRequest()
            ' The header is placed on the request as given. This method neither creates nor
            ' inspects it, so the caller must supply whatever header content the service expects.
            inValue.AuthenticationHeader = AuthenticationHeader
            ' idEmpresa is an Integer and so always has a value. Zero is sent as the number zero,
            ' not as an absent identifier.
            inValue.idEmpresa = idEmpresa
            ' The call goes through the IOperacionais interface so that it lands on the
            ' message-form implementation and not on this overload of the same name.
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorIdResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarEmpresaPorId(inValue)
            ' These assignments run only after a reply arrives. A fault or communication error
            ' throws first and leaves the caller's ResultCode and ResultDescription as they were.
            ResultCode = retVal.ResultCode
            ' No defaulting happens here: whatever the reply holds for the description, including
            ' Nothing, is what the caller receives.
            ResultDescription = retVal.ResultDescription
            ' The payload is returned whatever ResultCode says. Nothing here compares ResultCode
            ' with a success value, so the caller must check it before relying on the returned
            ' Empresa.
            Return retVal.Empresa
        End Function
        
        ''' <summary>
        ''' Still public despite the attribute. A caller who builds a ConsultarEmpresaPorCNPJRequest
        ''' directly can call this method and read the whole response, not only the three values the
        ''' overload unpacks.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarEmpresaPorCNPJ(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorCNPJRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorCNPJResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarEmpresaPorCNPJ
            ' The Implements clause on this method is what makes the interface cast in the
            ' overload below land here. The two methods share a name and differ only in their
            ' parameter lists.
            Return MyBase.Channel.ConsultarEmpresaPorCNPJ(request)
        End Function
        
        ''' <summary>
        ''' Returns the same Empresa type as ConsultarEmpresaPorId but is keyed by cnpj instead of
        ''' idEmpresa. The string is forwarded exactly as given.
        ''' </summary>
        Public Function ConsultarEmpresaPorCNPJ(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal cnpj As String, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.Empresa
            ' The request type belongs to this operation alone, so a request built for
            ' ConsultarEmpresaPorId cannot be passed here even though both operations yield an
            ' Empresa.
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorCNPJRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorCNPJRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' For example, a CNPJ written with dots and a slash and the same digits written
            ' without them reach the service as two different strings, because no normalisation is
            ' applied here.
            inValue.cnpj = cnpj
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarEmpresaPorCNPJResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarEmpresaPorCNPJ(inValue)
            ' ResultCode is assigned on every successful return, including replies that report a
            ' failure, so its value always comes from the latest reply.
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' Only the Empresa leaves this method. The response object is local and goes out of
            ' reach after this line, so any other response member is available only through the
            ' message form.
            Return retVal.Empresa
        End Function
        
        ''' <summary>
        ''' Like every message form here, it adds no headers, timeouts or retries of its own, so
        ''' whatever the binding and endpoint configure applies unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarProtocolo(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarProtocolo
            ' However long the protocolos array is, the whole request travels in one message, so
            ' the binding's message size quotas apply to the total request and reply.
            Return MyBase.Channel.ConsultarProtocolo(request)
        End Function
        
        ''' <summary>
        ''' Several protocolos go out in one request, and the reply comes back as one Solicitacao
        ''' array.
        ''' </summary>
        Public Function ConsultarProtocolo(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal protocolos() As String, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.Solicitacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' The array is stored on the request unchanged, whether it is Nothing, empty or holds
            ' duplicates. Two equal protocolos are both sent, since nothing here removes repeats.
            inValue.protocolos = protocolos
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarProtocolo(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The results are not matched back to the input here. The order and count of
            ' solicitacoes are whatever the reply holds, so element i need not belong to
            ' protocolos(i).
            Return retVal.solicitacoes
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarProtocoloPorCNPJ(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloPorCNPJRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloPorCNPJResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarProtocoloPorCNPJ
            ' Every operation uses the same channel, so a fault raised by this call leaves the
            ' client unusable for all other operations too, not only this one.
            Return MyBase.Channel.ConsultarProtocoloPorCNPJ(request)
        End Function
        
        ''' <summary>
        ''' Takes an array of CNPJs, unlike ConsultarEmpresaPorCNPJ and
        ''' ConsultarNumeroProtocolosPorCNPJ, which take a single value.
        ''' </summary>
        Public Function ConsultarProtocoloPorCNPJ(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal CNPJs() As String, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.Solicitacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloPorCNPJRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloPorCNPJRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' The array travels as a whole, and each CNPJ string inside it is forwarded without
            ' any formatting or duplicate check.
            inValue.CNPJs = CNPJs
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarProtocoloPorCNPJResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarProtocoloPorCNPJ(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The result type is Solicitacao(), the same as ConsultarProtocolo's, so results from
            ' lookup by protocolo and lookup by CNPJ can be handled by the same caller code.
            Return retVal.solicitacoes
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarNumeroProtocolos(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarNumeroProtocolos
            Return MyBase.Channel.ConsultarNumeroProtocolos(request)
        End Function
        
        ''' <summary>
        ''' DataInicial and DataFinal are always sent. The five Nullable filters may be Nothing and
        ''' are copied to the request unchanged. Nothing here checks that the date range is in
        ''' order.
        ''' </summary>
        Public Function ConsultarNumeroProtocolos(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal DataInicial As Date, ByVal DataFinal As Date, ByVal StatusLicenca As System.Nullable(Of Integer), ByVal StatusSolicitacao As System.Nullable(Of Integer), ByVal Cnae As System.Nullable(Of Integer), ByVal idMunicipio As System.Nullable(Of Integer), ByVal Risco As System.Nullable(Of Boolean), <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As String()
            ' The header and seven argument values are copied one by one onto the request before
            ' the single call. None is derived from another, and none is checked against the
            ' others.
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' Date is a value type, so DataInicial cannot be absent. A VB caller that passes
            ' Nothing gets Date.MinValue, and that is sent as a real start date.
            inValue.DataInicial = DataInicial
            ' The time-of-day part of both Date values is sent as well, because nothing here
            ' truncates them to midnight.
            inValue.DataFinal = DataFinal
            ' The Nullable is assigned as it stands. A value with HasValue False reaches the
            ' request as Nothing, not as zero.
            inValue.StatusLicenca = StatusLicenca
            inValue.StatusSolicitacao = StatusSolicitacao
            ' Cnae and idMunicipio are Nullable so that absent and zero stay distinct. Nothing
            ' leaves the filter without a value, while 0 sends the number 0.
            inValue.Cnae = Cnae
            inValue.idMunicipio = idMunicipio
            ' Risco has three states: Nothing, True and False. False is a filter value in its own
            ' right and is not the same as leaving Risco as Nothing.
            inValue.Risco = Risco
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarNumeroProtocolos(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The String() result is read from the response member named solicitacoes.
            ' ConsultarNumeroProtocolosPorCNPJ and ConsultarPendenciasViabilidade read theirs the
            ' same way.
            Return retVal.solicitacoes
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarNumeroProtocolosPorCNPJ(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosPorCNPJRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosPorCNPJResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarNumeroProtocolosPorCNPJ
            Return MyBase.Channel.ConsultarNumeroProtocolosPorCNPJ(request)
        End Function
        
        ''' <summary>
        ''' Same shape as ConsultarNumeroProtocolos, but it takes one Cnpj string instead of the
        ''' date range and the five filters, and it again returns String().
        ''' </summary>
        Public Function ConsultarNumeroProtocolosPorCNPJ(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Cnpj As String, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As String()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosPorCNPJRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosPorCNPJRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Cnpj = Cnpj
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarNumeroProtocolosPorCNPJResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarNumeroProtocolosPorCNPJ(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The String() from solicitacoes is returned unchanged, so an empty array and Nothing
            ' both pass through to the caller as they came.
            Return retVal.solicitacoes
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarPendenciasViabilidade(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarPendenciasViabilidadeRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarPendenciasViabilidadeResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarPendenciasViabilidade
            Return MyBase.Channel.ConsultarPendenciasViabilidade(request)
        End Function
        
        ''' <summary>
        ''' Protocolo and CNPJ are both forwarded, and nothing here requires either one to be set.
        ''' </summary>
        Public Function ConsultarPendenciasViabilidade(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Protocolo As String, ByVal CNPJ As String, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As String()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarPendenciasViabilidadeRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarPendenciasViabilidadeRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' For example, Protocolo as Nothing with a CNPJ value sends only the CNPJ populated.
            ' Neither value is derived from or checked against the other.
            inValue.Protocolo = Protocolo
            inValue.CNPJ = CNPJ
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarPendenciasViabilidadeResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarPendenciasViabilidade(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.solicitacoes
        End Function
        
        ''' <summary>
        ''' A caller using this message form gets the whole response and must read ResultCode,
        ''' ResultDescription and Resultados from it directly.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function InformarResultadoViabilidade(ByVal request As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadeRequest) As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadeResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.InformarResultadoViabilidade
            Return MyBase.Channel.InformarResultadoViabilidade(request)
        End Function
        
        ''' <summary>
        ''' The whole Parametros array goes in a single request, and the reply is read from
        ''' Resultados.
        ''' </summary>
        Public Function InformarResultadoViabilidade(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros() As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadeParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadeRequest = New Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadeRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' With N parameter objects, one round trip is made, not N. If that call throws, the
            ' caller receives no Resultados for any of the N entries.
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadeResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).InformarResultadoViabilidade(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' Nothing here checks that Resultados has one entry per Parametros element. Callers
            ' that pair them by index are relying on the order of the reply.
            Return retVal.Resultados
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function InformarInicioLicenciamentoAltoRisco(ByVal request As Arrecadacao.SILOperacionais_webservice.InformarInicioLicenciamentoAltoRiscoRequest) As Arrecadacao.SILOperacionais_webservice.InformarInicioLicenciamentoAltoRiscoResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.InformarInicioLicenciamentoAltoRisco
            Return MyBase.Channel.InformarInicioLicenciamentoAltoRisco(request)
        End Function
        
        ''' <summary>
        ''' Same batch shape as InformarResultadoViabilidade: an array of its own Parameters type
        ''' in, an ItemTransacao array from Resultados out. OutAttribute lets C# callers see the two
        ''' ByRef parameters as out parameters. Any value they held before the call is never read
        ''' and is overwritten on success.
        ''' </summary>
        Public Function InformarInicioLicenciamentoAltoRisco(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros() As Arrecadacao.SILOperacionais_webservice.InformarInicioLicenciamentoAltoRiscoParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.InformarInicioLicenciamentoAltoRiscoRequest = New Arrecadacao.SILOperacionais_webservice.InformarInicioLicenciamentoAltoRiscoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.InformarInicioLicenciamentoAltoRiscoResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).InformarInicioLicenciamentoAltoRisco(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The ItemTransacao array is handed back exactly as the reply carried it, with no
            ' filtering by ResultCode.
            Return retVal.Resultados
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function InformarResultadoLicenciamentoAltoRisco(ByVal request As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoAltoRiscoRequest) As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoAltoRiscoResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.InformarResultadoLicenciamentoAltoRisco
            Return MyBase.Channel.InformarResultadoLicenciamentoAltoRisco(request)
        End Function
        
        ''' <summary>
        ''' Same batch shape again, using InformarResultadoLicenciamentoAltoRiscoParameters. This
        ''' client does not require InformarInicioLicenciamentoAltoRisco to have been called first.
        ''' </summary>
        Public Function InformarResultadoLicenciamentoAltoRisco(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros() As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoAltoRiscoParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoAltoRiscoRequest = New Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoAltoRiscoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoAltoRiscoResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).InformarResultadoLicenciamentoAltoRisco(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Resultados
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function InformarResultadoLicenciamento(ByVal request As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoRequest) As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.InformarResultadoLicenciamento
            Return MyBase.Channel.InformarResultadoLicenciamento(request)
        End Function
        
        ''' <summary>
        ''' This call takes a single Parametros object and returns a single ItemTransacao. The other
        ''' Informar, Cassar, Liberar, Cancelar and Confirmar calls take and return arrays.
        ''' </summary>
        Public Function InformarResultadoLicenciamento(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao
            Dim inValue As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoRequest = New Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' Only one Parametros object fits in this request. For example, reporting three
            ' results takes three calls and three round trips, each with its own ResultCode.
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.InformarResultadoLicenciamentoResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).InformarResultadoLicenciamento(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' In this response Resultados is a single ItemTransacao, so the caller receives one
            ' object and cannot index into it as with the batch calls.
            Return retVal.Resultados
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CassarLicencaAtiva(ByVal request As Arrecadacao.SILOperacionais_webservice.CassarLicencaAtivaRequest) As Arrecadacao.SILOperacionais_webservice.CassarLicencaAtivaResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.CassarLicencaAtiva
            Return MyBase.Channel.CassarLicencaAtiva(request)
        End Function
        
        ''' <summary>
        ''' Batch form: an array of CassarLicencaAtivaParameters goes in one request, and one
        ''' ItemTransacao array comes back from Resultados.
        ''' </summary>
        Public Function CassarLicencaAtiva(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros() As Arrecadacao.SILOperacionais_webservice.CassarLicencaAtivaParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.CassarLicencaAtivaRequest = New Arrecadacao.SILOperacionais_webservice.CassarLicencaAtivaRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.CassarLicencaAtivaResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).CassarLicencaAtiva(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Resultados
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LiberarLicencaCassada(ByVal request As Arrecadacao.SILOperacionais_webservice.LiberarLicencaCassadaRequest) As Arrecadacao.SILOperacionais_webservice.LiberarLicencaCassadaResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.LiberarLicencaCassada
            Return MyBase.Channel.LiberarLicencaCassada(request)
        End Function
        
        ''' <summary>
        ''' Apart from its parameter type it matches CassarLicencaAtiva. Neither method checks or
        ''' depends on the other having been called earlier.
        ''' </summary>
        Public Function LiberarLicencaCassada(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros() As Arrecadacao.SILOperacionais_webservice.LiberarLicencaCassadaParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.LiberarLicencaCassadaRequest = New Arrecadacao.SILOperacionais_webservice.LiberarLicencaCassadaRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.LiberarLicencaCassadaResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).LiberarLicencaCassada(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Resultados
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CancelarCassacaoLicenca(ByVal request As Arrecadacao.SILOperacionais_webservice.CancelarCassacaoLicencaRequest) As Arrecadacao.SILOperacionais_webservice.CancelarCassacaoLicencaResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.CancelarCassacaoLicenca
            Return MyBase.Channel.CancelarCassacaoLicenca(request)
        End Function
        
        ''' <summary>
        ''' Same batch shape, using CancelarCassacaoLicencaParameters. This client keeps no record
        ''' of earlier calls, so each request stands alone.
        ''' </summary>
        Public Function CancelarCassacaoLicenca(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros() As Arrecadacao.SILOperacionais_webservice.CancelarCassacaoLicencaParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.CancelarCassacaoLicencaRequest = New Arrecadacao.SILOperacionais_webservice.CancelarCassacaoLicencaRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.CancelarCassacaoLicencaResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).CancelarCassacaoLicenca(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Resultados
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConfirmarViabilidade(ByVal request As Arrecadacao.SILOperacionais_webservice.ConfirmarViabilidadeRequest) As Arrecadacao.SILOperacionais_webservice.ConfirmarViabilidadeResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConfirmarViabilidade
            Return MyBase.Channel.ConfirmarViabilidade(request)
        End Function
        
        ''' <summary>
        ''' Same batch shape, using ConfirmarViabilidadeParameters: the whole array goes in one
        ''' message, and the ItemTransacao array comes back from Resultados.
        ''' </summary>
        Public Function ConfirmarViabilidade(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros() As Arrecadacao.SILOperacionais_webservice.ConfirmarViabilidadeParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConfirmarViabilidadeRequest = New Arrecadacao.SILOperacionais_webservice.ConfirmarViabilidadeRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConfirmarViabilidadeResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConfirmarViabilidade(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            Return retVal.Resultados
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarStatusViabilidade(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarStatusViabilidadeRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarStatusViabilidadeResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarStatusViabilidade
            Return MyBase.Channel.ConsultarStatusViabilidade(request)
        End Function
        
        ''' <summary>
        ''' Only a single protocolo is sent, yet the reply member named status holds an array of
        ''' StatusViabilidade.
        ''' </summary>
        Public Function ConsultarStatusViabilidade(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal protocolo As String, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.StatusViabilidade()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarStatusViabilidadeRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarStatusViabilidadeRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' protocolo is a String here and is sent unchanged, with no conversion to or from a
            ' number.
            inValue.protocolo = protocolo
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarStatusViabilidadeResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarStatusViabilidade(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The result is an array even though one protocolo was sent. Its length is set by the
            ' reply, so callers should not assume exactly one element.
            Return retVal.status
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarViabilidadePrevia(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarViabilidadePreviaRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarViabilidadePreviaResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarViabilidadePrevia
            Return MyBase.Channel.ConsultarViabilidadePrevia(request)
        End Function
        
        ''' <summary>
        ''' Here protocolo is a Nullable Long, not a String as in ConsultarStatusViabilidade. It is
        ''' forwarded along with nire and cnpj, unchanged.
        ''' </summary>
        Public Function ConsultarViabilidadePrevia(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal protocolo As System.Nullable(Of Long), ByVal nire As String, ByVal cnpj As String, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.Viabilidade()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarViabilidadePreviaRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarViabilidadePreviaRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' A Nullable(Of Long) without a value goes out as Nothing, which lets the request
            ' carry only nire or cnpj. A protocolo of 0 is different and is sent as 0.
            inValue.protocolo = protocolo
            inValue.nire = nire
            inValue.cnpj = cnpj
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarViabilidadePreviaResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarViabilidadePrevia(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' The Viabilidade() result is read from the dadosViabilidade member of the reply and
            ' returned without inspection.
            Return retVal.dadosViabilidade
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ConsultarProtocolosViabilidadePrevia(ByVal request As Arrecadacao.SILOperacionais_webservice.ConsultarProtocolosViabilidadePreviaRequest) As Arrecadacao.SILOperacionais_webservice.ConsultarProtocolosViabilidadePreviaResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.ConsultarProtocolosViabilidadePrevia
            Return MyBase.Channel.ConsultarProtocolosViabilidadePrevia(request)
        End Function
        
        ''' <summary>
        ''' Both dates are Nullable and forwarded unchanged, unlike ConsultarNumeroProtocolos, where
        ''' the range dates are non-nullable.
        ''' </summary>
        Public Function ConsultarProtocolosViabilidadePrevia(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal dataInicial As System.Nullable(Of Date), ByVal dataFinal As System.Nullable(Of Date), <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As String()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.ConsultarProtocolosViabilidadePreviaRequest = New Arrecadacao.SILOperacionais_webservice.ConsultarProtocolosViabilidadePreviaRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            ' Unlike the Date arguments of ConsultarNumeroProtocolos, these can be left empty.
            ' Nothing is copied as Nothing rather than becoming Date.MinValue.
            inValue.dataInicial = dataInicial
            inValue.dataFinal = dataFinal
            Dim retVal As Arrecadacao.SILOperacionais_webservice.ConsultarProtocolosViabilidadePreviaResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).ConsultarProtocolosViabilidadePrevia(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' This String() comes from the reply's protocolos member, whereas
            ' ConsultarNumeroProtocolos reads its String() from solicitacoes.
            Return retVal.protocolos
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function InformarResultadoViabilidadePrevia(ByVal request As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadePreviaRequest) As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadePreviaResponse Implements Arrecadacao.SILOperacionais_webservice.IOperacionais.InformarResultadoViabilidadePrevia
            Return MyBase.Channel.InformarResultadoViabilidadePrevia(request)
        End Function
        
        ''' <summary>
        ''' The last batch call follows the others: InformarResultadoViabilidadePreviaParameters go
        ''' in as one array, and an ItemTransacao array comes back from Resultados.
        ''' </summary>
        Public Function InformarResultadoViabilidadePrevia(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Parametros() As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadePreviaParameters, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultCode As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ResultDescription As String) As Arrecadacao.SILOperacionais_webservice.ItemTransacao()
            Dim inValue As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadePreviaRequest = New Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadePreviaRequest()
            inValue.AuthenticationHeader = AuthenticationHeader
            inValue.Parametros = Parametros
            Dim retVal As Arrecadacao.SILOperacionais_webservice.InformarResultadoViabilidadePreviaResponse = CType(Me,  _
                    Arrecadacao.SILOperacionais_webservice.IOperacionais).InformarResultadoViabilidadePrevia(inValue)
            ResultCode = retVal.ResultCode
            ResultDescription = retVal.ResultDescription
            ' As in every overload here, the status pair is written back before the payload is
            ' returned, and nothing ties the payload's contents to that pair.
            Return retVal.Resultados
        End Function
    End Class
End Namespace
