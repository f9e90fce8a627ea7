' Declares a WCF client contract with the same four operations, request types and serialization
' settings as CybeLia.NFSServices. It differs only in its XML namespace and configuration name.
' Each call goes out as an RPC-style, SOAP-encoded message built by XmlSerializer and blocks until
' the reply or a fault arrives.
Namespace GarteVel
    
    ''' <summary>
    ''' A client endpoint has to name GarteVel.NFSServices as its contract to use this interface.
    ''' The distinct Namespace here is what makes its messages differ on the wire from those of the
    ''' CybeLia interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://203.0.113.14:8082/nfsedorlazo/webservices/NFSServices.jws", ConfigurationName:="GarteVel.NFSServices")>  _
    Public Interface NFSServices
        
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
        ''' SupportFaults makes WCF read fault details with XmlSerializer too, the same serializer
        ''' that reads the messages. This applies to all four operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true, Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function Wsinseriritem(ByVal request As WsinseriritemRequest) As WsinseriritemResponse
    End Interface
    
End Namespace
