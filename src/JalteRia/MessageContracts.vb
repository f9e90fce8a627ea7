''' The JalteRia.NFSServices contract and the messages LanveDex/Web_Reference.vb does not hold (RPC
''' style, one string in and one string out per operation).
Namespace JalteRia
    
    ''' <summary>
    ''' Contract for a SOAP service in RPC/encoded style. Every operation takes one wrapper object
    ''' whose body is a single string and returns a wrapper whose body is a single string. The
    ''' ConfigurationName is the key an endpoint's contract attribute in configuration must use to
    ''' bind to this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://203.0.113.10:8082/nfsemunicipio/webservices/NFSServices.jws", ConfigurationName:="JalteRia.NFSServices")>  _
    Public Interface NFSServices
        
        ''' <summary>
        ''' An empty Action sends the request with an empty SOAPAction, and ReplyAction "*" accepts
        ''' a reply carrying any action. Rpc style with Encoded use makes the XmlSerializer write
        ''' the body as a SOAP-encoded operation element instead of document/literal. SupportFaults
        ''' lets SOAP faults be read through the same serializer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsimpnota(ByVal request As WsimpnotaRequest) As WsimpnotaResponse
        
        ''' <summary>
        ''' Same wire settings as the operations around it. Only the wrapper element names, taken
        ''' from the request and response message contracts, tell the service which operation is
        ''' meant.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsinserirnota(ByVal request As WsinserirnotaRequest) As WsinserirnotaResponse
        
        ''' <summary>
        ''' Sends a WscancelanotaRequest wrapping one string and returns the WscancelanotaReturn
        ''' string inside WscancelanotaResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wscancelanota(ByVal request As WscancelanotaRequest) As WscancelanotaResponse
        
        ''' <summary>
        ''' Sends a WsinseriritemRequest wrapping one string and returns the WsinseriritemReturn
        ''' string inside WsinseriritemResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsinseriritem(ByVal request As WsinseriritemRequest) As WsinseriritemResponse
    End Interface
    
    ''' <summary>
    ''' Response wrapper read from an element named WsinserirnotaResponse in the service's own
    ''' namespace. Its single body member is the text the service returns, so changing WrapperName
    ''' or WrapperNamespace makes replies fail to match.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsinserirnotaResponse", WrapperNamespace:="http://203.0.113.10:8082/nfsemunicipio/webservices/NFSServices.jws", IsWrapped:=true)>  _
    Public Class WsinserirnotaResponse
        
        ''' <summary>
        ''' Namespace "" makes the child element unqualified. Order 0 places it as the only part
        ''' under the wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsinserirnotaReturn As String
        
        ''' <summary>
        ''' A public parameterless constructor lets the serializer create the wrapper before filling
        ''' the field.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Request wrapper for the cancel operation. Its wrapper namespace differs from the one the
    ''' responses use, so each side must keep the namespace the service expects.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wscancelanota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WscancelanotaRequest
        
        ''' <summary>
        ''' Whole input of the call as one string. Nothing here validates it; Nothing or an empty
        ''' string is sent as it stands.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Nome As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to the cancel operation, matched by the wrapper name WscancelanotaResponse in the
    ''' service namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WscancelanotaResponse", WrapperNamespace:="http://203.0.113.10:8082/nfsemunicipio/webservices/NFSServices.jws", IsWrapped:=true)>  _
    Public Class WscancelanotaResponse
        
        ''' <summary>
        ''' Text returned by the cancel operation. It stays Nothing if the reply lacks the element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WscancelanotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Request wrapper for the item-insert operation, in the same request namespace as the cancel
    ''' request.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsinseriritem", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsinseriritemRequest
        
        ''' <summary>
        ''' Single unqualified string part carrying the item data to the service.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Nome As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply wrapper for the item-insert operation, in the service namespace like the other
    ''' responses.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsinseriritemResponse", WrapperNamespace:="http://203.0.113.10:8082/nfsemunicipio/webservices/NFSServices.jws", IsWrapped:=true)>  _
    Public Class WsinseriritemResponse
        
        ''' <summary>
        ''' Text returned by the item-insert operation. It is Nothing when the element is absent.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsinseriritemReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
End Namespace
