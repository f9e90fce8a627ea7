'------------------------------------------------------------------------------
' Request message contracts of the operational service (IOperacionais) that the proxy's client
' calls and the generated folder lacks, in the style of its requests and responses
' (MessageContracts.vb, PerguntasDeclaracoesOrientacoes.vb, ViabilidadeMessageContracts.vb).
'------------------------------------------------------------------------------
Namespace SILOperacionais_webservice
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarEmpresaPorCNPJRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarEmpresaPorCNPJRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public cnpj As String
        
        '''<remarks/>
        Public Sub New()
            ' The parameterless constructor leaves both the header and cnpj as Nothing, so a
            ' caller using it must fill them before the message is sent.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal cnpj As String)
            MyBase.New
            ' MessageHeader puts AuthenticationHeader in the SOAP envelope header, outside the
            ' ConsultarEmpresaPorCNPJRequest wrapper element.
            Me.AuthenticationHeader = AuthenticationHeader
            ' A single string body part, sent as given; nothing here checks its format or length.
            Me.cnpj = cnpj
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarProtocoloRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarProtocoloRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public protocolos() As String
        
        '''<remarks/>
        Public Sub New()
            ' Leaves protocolos as Nothing, so the body holds no list until a caller assigns one.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal protocolos() As String)
            ' Pairs the header with an array of protocol strings, which is sent as one list in the
            ' body.
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' An array is a reference type, so this keeps the caller's array itself and changes to
            ' its elements before sending show in the message; because IsNullable is false, an
            ' element that is Nothing is left out rather than sent as a nil item.
            Me.protocolos = protocolos
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarProtocoloPorCNPJRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarProtocoloPorCNPJRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public CNPJs() As String
        
        '''<remarks/>
        Public Sub New()
            ' Default construction, for callers that set CNPJs and the header afterwards.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal CNPJs() As String)
            ' Builds the request from a header and a list of CNPJ strings.
            MyBase.New
            ' Stored as passed; the constructor does not check it.
            Me.AuthenticationHeader = AuthenticationHeader
            ' Each string becomes one item in the CNPJs list, and Nothing entries are skipped by
            ' the serializer since IsNullable is false.
            Me.CNPJs = CNPJs
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarNumeroProtocolosPorCNPJRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarNumeroProtocolosPorCNPJRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Cnpj As String
        
        '''<remarks/>
        Public Sub New()
            ' Leaves Cnpj and the header unset.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Cnpj As String)
            ' Unlike ConsultarProtocoloPorCNPJRequest, this request takes one CNPJ string, not an
            ' array.
            MyBase.New
            ' Header part, kept as the caller passed it.
            Me.AuthenticationHeader = AuthenticationHeader
            ' The field is spelled Cnpj here but cnpj in ConsultarEmpresaPorCNPJRequest; the body
            ' element takes its name from the field, so the case must match what each operation
            ' expects.
            Me.Cnpj = Cnpj
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="InformarResultadoViabilidadeRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class InformarResultadoViabilidadeRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Parametros() As InformarResultadoViabilidadeParameters
        
        '''<remarks/>
        Public Sub New()
            ' Parametros stays Nothing until a caller sets it.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros() As InformarResultadoViabilidadeParameters)
            ' Takes the header and a batch of InformarResultadoViabilidadeParameters objects.
            MyBase.New
            ' Goes into the SOAP header, not the wrapped body.
            Me.AuthenticationHeader = AuthenticationHeader
            ' Each object becomes one item of the Parametros list, so one call can report several
            ' results; Nothing items are dropped because IsNullable is false.
            Me.Parametros = Parametros
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="InformarInicioLicenciamentoAltoRiscoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class InformarInicioLicenciamentoAltoRiscoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Parametros() As InformarInicioLicenciamentoAltoRiscoParameters
        
        '''<remarks/>
        Public Sub New()
            ' Leaves the header and the parameter array unset.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros() As InformarInicioLicenciamentoAltoRiscoParameters)
            ' Fills the header and the array of InformarInicioLicenciamentoAltoRiscoParameters in
            ' one step.
            MyBase.New
            ' Same tempuri header part as the other requests.
            Me.AuthenticationHeader = AuthenticationHeader
            ' The array is kept by reference; its items go out in order inside the
            ' InformarInicioLicenciamentoAltoRiscoRequest wrapper, with Nothing items left out.
            Me.Parametros = Parametros
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="InformarResultadoLicenciamentoAltoRiscoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class InformarResultadoLicenciamentoAltoRiscoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Parametros() As InformarResultadoLicenciamentoAltoRiscoParameters
        
        '''<remarks/>
        Public Sub New()
            ' No fields are set, so both stay Nothing.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros() As InformarResultadoLicenciamentoAltoRiscoParameters)
            ' Takes the header and a batch of InformarResultadoLicenciamentoAltoRiscoParameters.
            MyBase.New
            ' Header part, stored unchecked.
            Me.AuthenticationHeader = AuthenticationHeader
            ' Stores the caller's array; an element set to Nothing before sending is skipped, not
            ' written as a nil item.
            Me.Parametros = Parametros
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="InformarResultadoLicenciamentoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class InformarResultadoLicenciamentoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Parametros As InformarResultadoLicenciamentoParameters
        
        '''<remarks/>
        Public Sub New()
            ' Parametros is a single object here, left Nothing by this constructor.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros As InformarResultadoLicenciamentoParameters)
            ' Unlike the other Informar requests, this one takes one
            ' InformarResultadoLicenciamentoParameters object, not an array.
            MyBase.New
            ' Carried in the SOAP header.
            Me.AuthenticationHeader = AuthenticationHeader
            ' With no XmlArrayItem attribute and no array, the object is serialized directly as
            ' the one body part.
            Me.Parametros = Parametros
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="CassarLicencaAtivaRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class CassarLicencaAtivaRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Parametros() As CassarLicencaAtivaParameters
        
        '''<remarks/>
        Public Sub New()
            ' Default construction, leaving both members Nothing.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros() As CassarLicencaAtivaParameters)
            ' Builds the request from the header and an array of CassarLicencaAtivaParameters.
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' Each array element becomes one list item in the body; Nothing elements are omitted
            ' because IsNullable is false.
            Me.Parametros = Parametros
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="LiberarLicencaCassadaRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class LiberarLicencaCassadaRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Parametros() As LiberarLicencaCassadaParameters
        
        '''<remarks/>
        Public Sub New()
            ' Leaves the header and the array Nothing.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros() As LiberarLicencaCassadaParameters)
            ' Takes the header and a batch of LiberarLicencaCassadaParameters.
            MyBase.New
            ' Stored as passed, with no check for Nothing.
            Me.AuthenticationHeader = AuthenticationHeader
            ' Keeps the caller's array rather than a copy, so edits to it before the call are
            ' sent.
            Me.Parametros = Parametros
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="CancelarCassacaoLicencaRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class CancelarCassacaoLicencaRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Parametros() As CancelarCassacaoLicencaParameters
        
        '''<remarks/>
        Public Sub New()
            ' Neither member is set by this constructor.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros() As CancelarCassacaoLicencaParameters)
            ' Builds the request from a header and an array of CancelarCassacaoLicencaParameters.
            MyBase.New
            ' Travels outside the CancelarCassacaoLicencaRequest wrapper, in the SOAP header.
            Me.AuthenticationHeader = AuthenticationHeader
            ' Array body part; Nothing items are skipped when it is written.
            Me.Parametros = Parametros
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConfirmarViabilidadeRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConfirmarViabilidadeRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Parametros() As ConfirmarViabilidadeParameters
        
        '''<remarks/>
        Public Sub New()
            ' Leaves Parametros and the header Nothing.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros() As ConfirmarViabilidadeParameters)
            ' Takes the header and a batch of ConfirmarViabilidadeParameters, sent as one list.
            MyBase.New
            ' Header part, unchecked.
            Me.AuthenticationHeader = AuthenticationHeader
            ' The array is kept by reference, and each non-Nothing element is written as one item.
            Me.Parametros = Parametros
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarStatusViabilidadeRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarStatusViabilidadeRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public protocolo As String
        
        '''<remarks/>
        Public Sub New()
            ' Default construction; protocolo stays Nothing.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal protocolo As String)
            ' Takes a single protocol string, unlike ConsultarProtocoloRequest, which takes an
            ' array.
            MyBase.New
            ' Same header part as every other request here.
            Me.AuthenticationHeader = AuthenticationHeader
            ' Sent as the one body part, named protocolo in lower case.
            Me.protocolo = protocolo
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="InformarResultadoViabilidadePreviaRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class InformarResultadoViabilidadePreviaRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Parametros() As InformarResultadoViabilidadePreviaParameters
        
        '''<remarks/>
        Public Sub New()
            ' Leaves both members unset.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Parametros() As InformarResultadoViabilidadePreviaParameters)
            ' Builds the request from the header and an array of
            ' InformarResultadoViabilidadePreviaParameters.
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' Array body part sharing the caller's array; elements that are Nothing are left out,
            ' and the rest keep their order.
            Me.Parametros = Parametros
        End Sub
    End Class
    
End Namespace
