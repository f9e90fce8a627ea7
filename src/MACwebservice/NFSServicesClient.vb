''' Client of the MACwebservice.NFSServices invoice service, with the print operation that
''' dbNotaEletronica_Movimentacao calls, its contract and messages. Its endpoint comes from the
''' application configuration file.
Namespace MACwebservice
    
    ''' <summary>
    ''' WCF service contract. ConfigurationName is the contract name that the endpoint element in
    ''' the configuration file must carry, or the client finds no endpoint for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://tempuri.org/MACwebservice", ConfigurationName:="MACwebservice.NFSServices")>  _
    Public Interface NFSServices
        
        ''' <summary>
        ''' The reply action is a wildcard, so any reply action is accepted. The XmlSerializer
        ''' writes the message in RPC/encoded SOAP style, and SupportFaults lets SOAP faults arrive
        ''' as FaultException rather than as a deserialization error.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsimpnota(ByVal request As WsimpnotaRequest) As WsimpnotaResponse
    End Interface
    
    ''' <summary>
    ''' Request message: the wrapper element takes the operation's name and holds a single string
    ''' part. Its wrapper namespace differs from the one on the response class, as each attribute
    ''' declares.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsimpnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsimpnotaRequest
        
        ''' <summary>
        ''' The empty namespace leaves the part unqualified inside the wrapper. Order 0 puts it
        ''' first, which only matters if more parts are added.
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
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsimpnotaResponse", WrapperNamespace:="http://tempuri.org/MACwebservice", IsWrapped:=true)>  _
    Public Class WsimpnotaResponse
        
        ''' <summary>
        ''' The reply's single string, which Wsimpnota(String) returns unchanged.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsimpnotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The parameterless constructor takes this contract's endpoint from the configuration file.
    ''' ClientBase throws when no endpoint, or more than one, matches the contract.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of MACwebservice.NFSServices)
        Implements MACwebservice.NFSServices
        
        Public Sub New()
            MyBase.New
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function MACwebservice_NFSServices_Wsimpnota(ByVal request As MACwebservice.WsimpnotaRequest) As MACwebservice.WsimpnotaResponse Implements MACwebservice.NFSServices.Wsimpnota
            ' The channel is created on first use and the call is synchronous. Communication
            ' errors and SOAP faults are not caught here, so they reach the caller.
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As MACwebservice.WsimpnotaRequest = New MACwebservice.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast reaches the interface method, since on Me the name Wsimpnota resolves only
            ' to this String overload.
            Dim retVal As MACwebservice.WsimpnotaResponse = CType(Me,MACwebservice.NFSServices).Wsimpnota(inValue)
            ' If the reply carries no return element, WsimpnotaReturn stays Nothing and Nothing is
            ' returned.
            Return retVal.WsimpnotaReturn
        End Function
    End Class
End Namespace
