' Declares a WCF client contract of nineteen operations, together with its own TipoAtividade enum.
' Each operation takes one request object, returns one response object, and is serialized by
' XmlSerializer in document style under an explicit Action and ReplyAction. Only Atividade is
' registered as a known type on these operations; the GalmeVel contract also registers
' CNPJPerfil3. Calls are synchronous and independent, and the contract declares no order between
' them, so any sequence has to come from the caller or the service.
Namespace SILOperacionais_webservice
    
    ''' <summary>
    ''' This type has the same members and numbers as TipoAtividade in GalmeVel, but
    ''' it is a separate type, and XmlSerializer sends the member name. Converting through the
    ''' number works while both stay aligned: Auxiliar is 2 in each, so CType(2, TipoAtividade) here
    ''' gives Auxiliar.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Enum TipoAtividade
        
        ''' <summary>
        ''' An unassigned field of this enum holds zero, so NaoInformado is sent whenever such a
        ''' field is left at its default.
        ''' </summary>
        NaoInformado = 0
        
        CNAE = 1
        
        Auxiliar = 2
        
        ''' <summary>
        ''' No Flags attribute is applied, so XmlSerializer accepts only the four defined values.
        ''' CType(4, TipoAtividade) compiles but throws when a message holding it is written.
        ''' </summary>
        Todas = 3
    End Enum
    
    ''' <summary>
    ''' With no Namespace set, the contract uses the WCF default, which matches the prefix of every
    ''' Action below. A proxy built from configuration finds this contract only through an endpoint
    ''' whose contract attribute equals ConfigurationName.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="SILOperacionais_webservice.IOperacionais")>  _
    Public Interface IOperacionais
        
        ''' <summary>
        ''' ConsultarEmpresaPorId and ConsultarEmpresaPorCNPJ are separate operations with separate
        ''' request types. Which lookup runs is decided by the method called, not by a field in a
        ''' shared request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarEmpresaPorId", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarEmpresaPorIdResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarEmpresaPorId(ByVal request As ConsultarEmpresaPorIdRequest) As ConsultarEmpresaPorIdResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarEmpresaPorCNPJ", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarEmpresaPorCNPJResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarEmpresaPorCNPJ(ByVal request As ConsultarEmpresaPorCNPJRequest) As ConsultarEmpresaPorCNPJResponse
        
        ''' <summary>
        ''' Atividade is registered with this operation's serializer only. CNPJPerfil3 is not
        ''' listed, so it cannot stand in for a more general declared type in these messages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarProtocolo", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarProtocoloResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarProtocolo(ByVal request As ConsultarProtocoloRequest) As ConsultarProtocoloResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarProtocoloPorCNPJ", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarProtocoloPorCNPJResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarProtocoloPorCNPJ(ByVal request As ConsultarProtocoloPorCNPJRequest) As ConsultarProtocoloPorCNPJResponse
        
        ''' <summary>
        ''' ConsultarNumeroProtocolos and its PorCNPJ form mirror the ConsultarProtocolo pair above,
        ''' each with its own Action and request type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarNumeroProtocolos", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarNumeroProtocolosResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarNumeroProtocolos(ByVal request As ConsultarNumeroProtocolosRequest) As ConsultarNumeroProtocolosResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarNumeroProtocolosPorCNPJ", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarNumeroProtocolosPorCNPJResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarNumeroProtocolosPorCNPJ(ByVal request As ConsultarNumeroProtocolosPorCNPJRequest) As ConsultarNumeroProtocolosPorCNPJResponse
        
        ''' <summary>
        ''' Like every call here, this one blocks until the reply arrives or the binding timeout
        ''' expires.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarPendenciasViabilidade", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarPendenciasViabilidadeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarPendenciasViabilidade(ByVal request As ConsultarPendenciasViabilidadeRequest) As ConsultarPendenciasViabilidadeResponse
        
        ''' <summary>
        ''' A failed call raises an exception from the channel, and nothing here catches or retries
        ''' it. A caller that resends after a timeout may deliver the same request twice, since the
        ''' first one may already have been processed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/InformarResultadoViabilidade", ReplyAction:="http://tempuri.org/IOperacionais/InformarResultadoViabilidadeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function InformarResultadoViabilidade(ByVal request As InformarResultadoViabilidadeRequest) As InformarResultadoViabilidadeResponse
        
        ''' <summary>
        ''' InformarInicioLicenciamentoAltoRisco and InformarResultadoLicenciamentoAltoRisco are
        ''' distinct actions. The contract does not make the first a precondition for the second.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/InformarInicioLicenciamentoAltoRisco", ReplyAction:="http://tempuri.org/IOperacionais/InformarInicioLicenciamentoAltoRiscoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function InformarInicioLicenciamentoAltoRisco(ByVal request As InformarInicioLicenciamentoAltoRiscoRequest) As InformarInicioLicenciamentoAltoRiscoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/InformarResultadoLicenciamentoAltoRisco", ReplyAction:="http://tempuri.org/IOperacionais/InformarResultadoLicenciamentoAltoRiscoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function InformarResultadoLicenciamentoAltoRisco(ByVal request As InformarResultadoLicenciamentoAltoRiscoRequest) As InformarResultadoLicenciamentoAltoRiscoResponse
        
        ''' <summary>
        ''' This differs from InformarResultadoLicenciamentoAltoRisco only by the missing suffix.
        ''' Choosing the wrong method sends a different Action and a different request type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/InformarResultadoLicenciamento", ReplyAction:="http://tempuri.org/IOperacionais/InformarResultadoLicenciamentoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function InformarResultadoLicenciamento(ByVal request As InformarResultadoLicenciamentoRequest) As InformarResultadoLicenciamentoResponse
        
        ''' <summary>
        ''' CassarLicencaAtiva, LiberarLicencaCassada and CancelarCassacaoLicenca are three separate
        ''' operations, and this contract declares no order among them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/CassarLicencaAtiva", ReplyAction:="http://tempuri.org/IOperacionais/CassarLicencaAtivaResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function CassarLicencaAtiva(ByVal request As CassarLicencaAtivaRequest) As CassarLicencaAtivaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/LiberarLicencaCassada", ReplyAction:="http://tempuri.org/IOperacionais/LiberarLicencaCassadaResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function LiberarLicencaCassada(ByVal request As LiberarLicencaCassadaRequest) As LiberarLicencaCassadaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/CancelarCassacaoLicenca", ReplyAction:="http://tempuri.org/IOperacionais/CancelarCassacaoLicencaResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function CancelarCassacaoLicenca(ByVal request As CancelarCassacaoLicencaRequest) As CancelarCassacaoLicencaResponse
        
        ''' <summary>
        ''' ConfirmarViabilidade and ConsultarStatusViabilidade each carry their own request and
        ''' response types, and their Action strings share only the contract prefix.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConfirmarViabilidade", ReplyAction:="http://tempuri.org/IOperacionais/ConfirmarViabilidadeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConfirmarViabilidade(ByVal request As ConfirmarViabilidadeRequest) As ConfirmarViabilidadeResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarStatusViabilidade", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarStatusViabilidadeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarStatusViabilidade(ByVal request As ConsultarStatusViabilidadeRequest) As ConsultarStatusViabilidadeResponse
        
        ''' <summary>
        ''' The three ViabilidadePrevia operations each have their own request type. The compiler
        ''' rejects passing one operation's request or response where another's is expected.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarViabilidadePrevia", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarViabilidadePreviaResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarViabilidadePrevia(ByVal request As ConsultarViabilidadePreviaRequest) As ConsultarViabilidadePreviaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/ConsultarProtocolosViabilidadePrevia", ReplyAction:="http://tempuri.org/IOperacionais/ConsultarProtocolosViabilidadePreviaResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarProtocolosViabilidadePrevia(ByVal request As ConsultarProtocolosViabilidadePreviaRequest) As ConsultarProtocolosViabilidadePreviaResponse
        
        ''' <summary>
        ''' As on every operation here, Atividade is the only known type registered.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IOperacionais/InformarResultadoViabilidadePrevia", ReplyAction:="http://tempuri.org/IOperacionais/InformarResultadoViabilidadePreviaResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function InformarResultadoViabilidadePrevia(ByVal request As InformarResultadoViabilidadePreviaRequest) As InformarResultadoViabilidadePreviaResponse
    End Interface
    
End Namespace
