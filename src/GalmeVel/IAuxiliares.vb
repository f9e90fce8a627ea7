' Declares the WCF client contract for a SOAP service of 26 operations, plus a TipoAtividade enum
' in the same XML namespace. Every operation takes one request object and returns one response
' object, except VerifyHashToken, which takes a String and returns a Boolean directly. All
' operations use XmlSerializer in its default document style, with explicit Action and ReplyAction
' strings. Each operation registers CNPJPerfil3 and Atividade as known types, so instances of them
' can travel where a more general type is declared. Nothing here holds state, and each call is an
' independent, synchronous request and reply made through a proxy built on this interface.
Namespace GalmeVel
    
    ''' <summary>
    ''' XmlSerializer writes each member by its name, so renaming a member changes what is sent and
    ''' makes any reply that still uses the old name fail to read. The numbers only matter inside
    ''' .NET. A value with no member, such as CType(7, TipoAtividade), compiles but throws when a
    ''' message holding it is serialized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Enum TipoAtividade
        
        ''' <summary>
        ''' Zero is the default for any field of this type, so a field that is never assigned holds
        ''' NaoInformado and goes out under that name.
        ''' </summary>
        NaoInformado = 0
        
        CNAE = 1
        
        ''' <summary>
        ''' The values run 0 to 3 without gaps. A new member can take 4 without moving the existing
        ''' ones, but reusing a number would send CType conversions to the wrong member.
        ''' </summary>
        Auxiliar = 2
        
        ''' <summary>
        ''' The enum has no Flags attribute, so Todas is a value of its own and is sent as its own
        ''' name. CNAE Or Auxiliar gives 1 Or 2 = 3, which is Todas here and is written as "Todas",
        ''' not as two names.
        ''' </summary>
        Todas = 3
    End Enum
    
    ''' <summary>
    ''' The contract namespace is left at the WCF default, which is the same prefix every Action
    ''' below begins with. ConfigurationName is the key a configured client endpoint has to
    ''' reference.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="GalmeVel.IAuxiliares")>  _
    Public Interface IAuxiliares
        
        ''' <summary>
        ''' Each Action is spelled out as contract name, slash and operation name, and ReplyAction
        ''' adds Response. Because the Action is explicit, renaming the VB method leaves the SOAP
        ''' action unchanged. Editing the string changes what the service receives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarEmpresasLicenciadas", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarEmpresasLicenciadasResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarEmpresasLicenciadas(ByVal request As ConsultarEmpresasLicenciadasRequest) As ConsultarEmpresasLicenciadasResponse
        
        ''' <summary>
        ''' ServiceKnownType applies only to the operation it decorates. That is why CNPJPerfil3 and
        ''' Atividade are listed again on every operation: a type registered on one is unknown to
        ''' the others.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarDeclaracoes", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarDeclaracoesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarDeclaracoes(ByVal request As ConsultarDeclaracoesRequest) As ConsultarDeclaracoesResponse
        
        ''' <summary>
        ''' ConsultarPerguntas and ConsultarPerguntasSimulacao are separate operations with separate
        ''' Action strings and separate request and response types. A response of one cannot be read
        ''' as the other.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarPerguntas", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarPerguntasResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarPerguntas(ByVal request As ConsultarPerguntasRequest) As ConsultarPerguntasResponse
        
        ''' <summary>
        ''' This Action only extends the one above with Simulacao. A shared prefix gives no shared
        ''' handling, because each action string is compared whole.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarPerguntasSimulacao", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarPerguntasSimulacaoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarPerguntasSimulacao(ByVal request As ConsultarPerguntasSimulacaoRequest) As ConsultarPerguntasSimulacaoResponse
        
        ''' <summary>
        ''' SupportFaults tells WCF to use XmlSerializer for fault details as well, so faults and
        ''' ordinary messages go through the same serializer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarOrientacoes", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarOrientacoesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarOrientacoes(ByVal request As ConsultarOrientacoesRequest) As ConsultarOrientacoesResponse
        
        ''' <summary>
        ''' This operation and the next differ only in the last word of their Action strings,
        ''' Viabilidade against Licenciamento. Passing one's request to the other will not compile,
        ''' since each signature names its own type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarRestricoesOperacaoViabilidade", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarRestricoesOperacaoViabilidadeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarRestricoesOperacaoViabilidade(ByVal request As ConsultarRestricoesOperacaoViabilidadeRequest) As ConsultarRestricoesOperacaoViabilidadeResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarRestricoesOperacaoLicenciamento", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarRestricoesOperacaoLicenciamentoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarRestricoesOperacaoLicenciamento(ByVal request As ConsultarRestricoesOperacaoLicenciamentoRequest) As ConsultarRestricoesOperacaoLicenciamentoResponse
        
        ''' <summary>
        ''' ConsultarMotivosCassacao and ConsultarMotivosCancelamentoCassacao share most of their
        ''' names but have distinct actions. At the protocol level the longer one is not a variant
        ''' of this one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarMotivosCassacao", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarMotivosCassacaoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarMotivosCassacao(ByVal request As ConsultarMotivosCassacaoRequest) As ConsultarMotivosCassacaoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarMotivosCancelamentoCassacao", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarMotivosCancelamentoCassacaoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarMotivosCancelamentoCassacao(ByVal request As ConsultarMotivosCancelamentoCassacaoRequest) As ConsultarMotivosCancelamentoCassacaoResponse
        
        ''' <summary>
        ''' Like every operation here, this call is synchronous. It blocks the calling thread until
        ''' the reply arrives or the binding timeout expires.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarPorCep", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarPorCepResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarPorCep(ByVal request As ConsultarPorCepRequest) As ConsultarPorCepResponse
        
        ''' <summary>
        ''' The request and response types pair one to one with the operation. This holds for every
        ''' operation in the contract except VerifyHashToken.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarPais", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarPaisResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarPais(ByVal request As ConsultarPaisRequest) As ConsultarPaisResponse
        
        ''' <summary>
        ''' Atividade is registered on this operation, so an Atividade instance can appear in its
        ''' messages in place of a more general declared type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarAtividadesCNAE", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarAtividadesCNAEResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarAtividadesCNAE(ByVal request As ConsultarAtividadesCNAERequest) As ConsultarAtividadesCNAEResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarAtividadesAuxiliares", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarAtividadesAuxiliaresResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarAtividadesAuxiliares(ByVal request As ConsultarAtividadesAuxiliaresRequest) As ConsultarAtividadesAuxiliaresResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarNaturezasJuridicas", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarNaturezasJuridicasResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarNaturezasJuridicas(ByVal request As ConsultarNaturezasJuridicasRequest) As ConsultarNaturezasJuridicasResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarOrgaos", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarOrgaosResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarOrgaos(ByVal request As ConsultarOrgaosRequest) As ConsultarOrgaosResponse
        
        ''' <summary>
        ''' ConsultarStatusSolicitacaoLicenca and ConsultarStatusLicenciamento are different
        ''' operations. Their Action strings differ in more than a suffix, so any Action copied
        ''' between them has to be checked in full.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarStatusSolicitacaoLicenca", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarStatusSolicitacaoLicencaResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarStatusSolicitacaoLicenca(ByVal request As ConsultarStatusSolicitacaoLicencaRequest) As ConsultarStatusSolicitacaoLicencaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarStatusLicenciamento", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarStatusLicenciamentoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarStatusLicenciamento(ByVal request As ConsultarStatusLicenciamentoRequest) As ConsultarStatusLicenciamentoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarMotivosIndeferimentoMunicipal", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarMotivosIndeferimentoMunicipalResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarMotivosIndeferimentoMunicipal(ByVal request As ConsultarMotivosIndeferimentoMunicipalRequest) As ConsultarMotivosIndeferimentoMunicipalResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarIrregularidadesLicenciamento", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarIrregularidadesLicenciamentoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarIrregularidadesLicenciamento(ByVal request As ConsultarIrregularidadesLicenciamentoRequest) As ConsultarIrregularidadesLicenciamentoResponse
        
        ''' <summary>
        ''' ConsultarMunicipios and ConsultarMunicipiosCONCLA are separate actions, each with its
        ''' own request type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarMunicipios", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarMunicipiosResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarMunicipios(ByVal request As ConsultarMunicipiosRequest) As ConsultarMunicipiosResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarRiscoPorCnae", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarRiscoPorCnaeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarRiscoPorCnae(ByVal request As ConsultarRiscoPorCnaeRequest) As ConsultarRiscoPorCnaeResponse
        
        ''' <summary>
        ''' The uppercase CONCLA is part of the Action, and the action is compared as an exact
        ''' string. Changing its case would make it a different action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarMunicipiosCONCLA", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarMunicipiosCONCLAResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarMunicipiosCONCLA(ByVal request As ConsultarMunicipiosCONCLARequest) As ConsultarMunicipiosCONCLAResponse
        
        ''' <summary>
        ''' Unlike the others, this operation has no request wrapper. In document style the string
        ''' goes out as a child element named token inside a VerifyHashToken element, and the
        ''' Boolean comes back as VerifyHashTokenResult, so renaming the parameter or the method
        ''' changes the XML.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/VerifyHashToken", ReplyAction:="http://tempuri.org/IAuxiliares/VerifyHashTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function VerifyHashToken(ByVal token As String) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarDadosEmpreendimento", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarDadosEmpreendimentoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarDadosEmpreendimento(ByVal request As ConsultarDadosEmpreendimentoRequest) As ConsultarDadosEmpreendimentoResponse
        
        ''' <summary>
        ''' The method name and the Action spell Ceritificado, while the request and response types
        ''' spell Certificado. The Action is what is sent, so its spelling has to stay whatever the
        ''' service expects, independent of the type names.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarDadosCeritificadoDigital", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarDadosCeritificadoDigitalResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarDadosCeritificadoDigital(ByVal request As ConsultarDadosCertificadoDigitalRequest) As ConsultarDadosCertificadoDigitalResponse
        
        ''' <summary>
        ''' Any channel exception, such as a timeout or a fault, propagates from this call to the
        ''' caller. Nothing in the contract catches or retries.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAuxiliares/ConsultarLicenca", ReplyAction:="http://tempuri.org/IAuxiliares/ConsultarLicencaResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CNPJPerfil3)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Atividade))>  _
        Function ConsultarLicenca(ByVal request As ConsultarLicencaRequest) As ConsultarLicencaResponse
    End Interface
    
End Namespace
