' Declares the service contract for four remote operations. Each operation takes one request
' message object and returns a matching response object. All four use XmlSerializer with RPC style
' and SOAP encoded use, so the wire format follows the request and response classes and their XML
' attributes rather than DataContract rules.
Option Strict Off
Option Explicit On

Namespace ASPwebservice
''' <summary>
''' ConfigurationName links this contract to client endpoint entries in the application
''' configuration, so renaming it breaks that lookup. The Namespace value becomes the XML namespace
''' of the RPC wrapper elements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(Namespace:="http://203.0.113.14:8080/nfsefenlebex/webservices/NFSServices.jws", ConfigurationName:="ASPwebservice.NFSServices")>  _
Public Interface NFSServices
    
    ''' <summary>
    ''' An empty Action sends an empty SOAPAction header, and ReplyAction "*" accepts a reply with
    ''' any action. SupportFaults lets SOAP faults be read through XmlSerializer.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
    Function Wsimpnota(ByVal request As Arrecadacao.ASPwebservice.WsimpnotaRequest) As Arrecadacao.ASPwebservice.WsimpnotaResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
    Function Wsinserirnota(ByVal request As Arrecadacao.ASPwebservice.WsinserirnotaRequest) As Arrecadacao.ASPwebservice.WsinserirnotaResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
    Function Wscancelanota(ByVal request As Arrecadacao.ASPwebservice.WscancelanotaRequest) As Arrecadacao.ASPwebservice.WscancelanotaResponse
    
    ''' <summary>
    ''' Same message settings as the three operations above, so all four calls share one encoding.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
    Function Wsinseriritem(ByVal request As Arrecadacao.ASPwebservice.WsinseriritemRequest) As Arrecadacao.ASPwebservice.WsinseriritemResponse
End Interface
End Namespace
