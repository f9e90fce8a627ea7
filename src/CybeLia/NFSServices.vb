' Declares the client-side WCF contract for a SOAP service with four operations. Each operation
' takes one request object and returns one response object. All four are written by XmlSerializer
' as RPC-style, SOAP-encoded messages, so the request and response types must keep a shape that
' format can carry. GarteVel.NFSServices declares the same four operations under a different XML
' namespace, so the two interfaces and their message types cannot be used in place of each other.
Namespace CybeLia
    
    ''' <summary>
    ''' Namespace qualifies the XML elements of every message. ConfigurationName is the contract
    ''' name a client endpoint in the application configuration has to give to bind to this
    ''' interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://203.0.113.14:8082/nfsewelvetra/webservices/NFSServices.jws", ConfigurationName:="CybeLia.NFSServices")>  _
    Public Interface NFSServices
        
        ''' <summary>
        ''' An empty Action sends an empty SOAPAction header, and ReplyAction "*" lets the client
        ''' take the reply whatever action it carries. All four operations repeat the same pair.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsimpnota(ByVal request As WsimpnotaRequest) As WsimpnotaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsinserirnota(ByVal request As WsinserirnotaRequest) As WsinserirnotaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wscancelanota(ByVal request As WscancelanotaRequest) As WscancelanotaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsinseriritem(ByVal request As WsinseriritemRequest) As WsinseriritemResponse
    End Interface
    
End Namespace
