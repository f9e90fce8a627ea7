''' Client of the NHAwebservice.NFSServices invoice service, with the print operation that
''' dbNotaEletronica_Movimentacao calls, its contract and messages. Its endpoint comes from the
''' application configuration file.
Namespace NHAwebservice
    
    ''' <summary>
    ''' A configured endpoint is matched to this contract by its ConfigurationName. The
    ''' parameterless client constructor below depends on that match to find its address and
    ''' binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://tempuri.org/NHAwebservice", ConfigurationName:="NHAwebservice.NFSServices")>  _
    Public Interface NFSServices
        
        ''' <summary>
        ''' The only operation of this contract. It uses the XmlSerializer in RPC/encoded style,
        ''' with an empty Action and any reply Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsimpnota(ByVal request As WsimpnotaRequest) As WsimpnotaResponse
    End Interface
    
    ''' <summary>
    ''' The request message. Its wrapper is in the request wrapper namespace, which differs from the
    ''' namespace of the reply wrapper.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsimpnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsimpnotaRequest
        
        ''' <summary>
        ''' The single unqualified string part. The convenience Wsimpnota method below copies its
        ''' argument into it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Wkparanentrada As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply message, read from the WsimpnotaResponse wrapper in the service namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsimpnotaResponse", WrapperNamespace:="http://tempuri.org/NHAwebservice", IsWrapped:=true)>  _
    Public Class WsimpnotaResponse
        
        ''' <summary>
        ''' The string that the convenience method hands back to its caller.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsimpnotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Typed client for the print operation. ClientBase creates the channel and holds the endpoint
    ''' settings, and the two methods below both reach the service through that channel.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of NHAwebservice.NFSServices)
        Implements NHAwebservice.NFSServices
        
        ''' <summary>
        ''' Uses ClientBase's parameterless constructor, which takes the endpoint from the
        ''' configuration file entry whose contract matches the ConfigurationName.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Implements the interface method under a different public name, so the public surface of
        ''' the class is the string overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NHAwebservice_NFSServices_Wsimpnota(ByVal request As NHAwebservice.WsimpnotaRequest) As NHAwebservice.WsimpnotaResponse Implements NHAwebservice.NFSServices.Wsimpnota
            ' Forwards the request message unchanged to the channel. Faults and communication
            ' errors raised by the channel propagate to the caller.
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        ''' <summary>
        ''' Wraps the string into a request, calls the service, and returns only the reply's string.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As NHAwebservice.WsimpnotaRequest = New NHAwebservice.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast to the interface is what routes the call to the message-based
            ' implementation above. Without it, the call would resolve to a member of the class by
            ' its own name.
            Dim retVal As NHAwebservice.WsimpnotaResponse = CType(Me,NHAwebservice.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
    End Class
End Namespace
