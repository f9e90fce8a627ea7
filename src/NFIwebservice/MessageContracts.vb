''' The NFIwebservice.NFIServices contract and its messages (RPC style, one string in and one string out per
''' operation). The service answers in its namespace, here a placeholder of the service's own address.
Namespace NFIwebservice
    
    ''' <summary>
    ''' The contract's Namespace applies to its operations and replies. ConfigurationName is the
    ''' string that an endpoint in the configuration file names as its contract, so changing one
    ''' without the other leaves that endpoint unmatched.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://tempuri.org/NFIwebservice", ConfigurationName:="NFIwebservice.NFIServices")>  _
    Public Interface NFIServices
        
        ''' <summary>
        ''' Each operation sends an empty Action and accepts a reply with any Action. Messages go
        ''' through the XmlSerializer in RPC/encoded form, so only the public fields of the message
        ''' classes below reach the wire. SupportFaults makes the same serializer read the faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsimpnota(ByVal request As WsimpnotaRequest) As WsimpnotaResponse
        
        ''' <summary>
        ''' Wsinserirnota has the same shape as Wsimpnota: one string goes in inside
        ''' WsinserirnotaRequest, and one string comes back in WsinserirnotaReturn.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsinserirnota(ByVal request As WsinserirnotaRequest) As WsinserirnotaResponse
        
        ''' <summary>
        ''' All three operations share the empty Action, so on the wire the requests differ only by
        ''' their wrapper element name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wscancelanota(ByVal request As WscancelanotaRequest) As WscancelanotaResponse
    End Interface
    
    ''' <summary>
    ''' Wsimpnota's request. Its body is wrapped in an element named Wsimpnota in the request
    ''' wrapper namespace. That namespace differs from the service namespace that the response
    ''' wrappers use.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsimpnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsimpnotaRequest
        
        ''' <summary>
        ''' Namespace "" writes this part unqualified. Order 0 makes it the first and only child of
        ''' the wrapper, so the whole input is this one string.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Wkparanentrada As String
        
        ''' <summary>
        ''' Leaves Wkparanentrada as Nothing, so the caller must set it before the call.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wsimpnota's reply. It is read from a wrapper named WsimpnotaResponse in the service
    ''' namespace, not in the request one.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsimpnotaResponse", WrapperNamespace:="http://tempuri.org/NFIwebservice", IsWrapped:=true)>  _
    Public Class WsimpnotaResponse
        
        ''' <summary>
        ''' The single string the service returns for the print operation.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsimpnotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wsinserirnota's request, laid out like the Wsimpnota request except that its part is named
    ''' Nome.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsinserirnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsinserirnotaRequest
        
        ''' <summary>
        ''' Carries the whole input of Wsinserirnota as one unqualified string element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Nome As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wsinserirnota's reply, wrapped in WsinserirnotaResponse in the service namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsinserirnotaResponse", WrapperNamespace:="http://tempuri.org/NFIwebservice", IsWrapped:=true)>  _
    Public Class WsinserirnotaResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsinserirnotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wscancelanota's request. It has the same single Nome part as the Wsinserirnota request, so
    ''' only the wrapper name tells the two apart.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wscancelanota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WscancelanotaRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Nome As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Wscancelanota's reply. Its one string is the operation's whole result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WscancelanotaResponse", WrapperNamespace:="http://tempuri.org/NFIwebservice", IsWrapped:=true)>  _
    Public Class WscancelanotaResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WscancelanotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
End Namespace
