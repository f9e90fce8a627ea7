' Declares the client-side WCF contract for a SOAP service with four operations, each taking one
' request message object and returning one response message object. The interface imposes no call
' order or shared state, and the serializer settings on each method decide the wire format.
Imports System.Xml.Serialization

Namespace TFRwebservice
    
    ''' <summary>
    ''' WCF matches ConfigurationName against the contract attribute of an endpoint in
    ''' configuration, so renaming it breaks endpoint lookup.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://203.0.113.10:8081/nfsecliente/webservices/NFSServices.jws", ConfigurationName:="TFRwebservice.NFSServices")>  _
    Public Interface NFSServices
        
        ''' <summary>
        ''' An empty Action sends an empty SOAPAction header, and ReplyAction "*" accepts any reply
        ''' action; SupportFaults lets XmlSerializer read SOAP faults.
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
        
        ''' <summary>
        ''' Uses the same RPC/Encoded XmlSerializer settings as the other three operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsinseriritem(ByVal request As WsinseriritemRequest) As WsinseriritemResponse
    End Interface
    
End Namespace
