''' Client of the NPLwebservice.NPLServices invoice service, with the print operation that
''' dbNotaEletronica_Movimentacao calls, its contract and messages. Its endpoint comes from the
''' application configuration file.
Namespace NPLwebservice
    
    ''' <summary>
    ''' The configuration file's endpoint names this contract through ConfigurationName; renaming
    ''' one side without the other leaves the client with no endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://tempuri.org/NPLwebservice", ConfigurationName:="NPLwebservice.NPLServices")>  _
    Public Interface NPLServices
        
        ''' <summary>
        ''' XmlSerializer writes the message in RPC/encoded form; Action "" means no SOAPAction is
        ''' sent, ReplyAction "*" takes any reply, and a SOAP fault surfaces as a FaultException.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsimpnota(ByVal request As WsimpnotaRequest) As WsimpnotaResponse
    End Interface
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsimpnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsimpnotaRequest
        
        ''' <summary>
        ''' An unqualified part holding the caller's input string unchanged.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Wkparanentrada As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsimpnotaResponse", WrapperNamespace:="http://tempuri.org/NPLwebservice", IsWrapped:=true)>  _
    Public Class WsimpnotaResponse
        
        ''' <summary>
        ''' The single string result; its element name must match the element in the service's
        ''' reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsimpnotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NPLServicesClient
        Inherits System.ServiceModel.ClientBase(Of NPLwebservice.NPLServices)
        Implements NPLwebservice.NPLServices
        
        ''' <summary>
        ''' The endpoint address and binding come from the application configuration file.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NPLwebservice_NPLServices_Wsimpnota(ByVal request As NPLwebservice.WsimpnotaRequest) As NPLwebservice.WsimpnotaResponse Implements NPLwebservice.NPLServices.Wsimpnota
            ' Sends the request through the channel that ClientBase opens on first use.
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        ''' <summary>
        ''' Wraps the string in a request, calls the contract and unwraps the reply's one field, so
        ''' callers never handle the message classes.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As NPLwebservice.WsimpnotaRequest = New NPLwebservice.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast is needed because the interface method is implemented by the differently
            ' named member above.
            Dim retVal As NPLwebservice.WsimpnotaResponse = CType(Me,NPLwebservice.NPLServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
    End Class
End Namespace
