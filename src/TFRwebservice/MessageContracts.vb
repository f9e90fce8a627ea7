''' Request and response messages of the TFRwebservice.NFSServices contract: each request is wrapped in the operation's
''' element and carries one string; each response carries the operation's return string in an element
''' of the service's namespace.
Namespace TFRwebservice
    
    ''' <summary>
    ''' Wraps the request body in a Wsimpnota element of the request namespace, which is not the
    ''' namespace the responses use; the wrapper name and namespace must match what the service
    ''' expects.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsimpnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsimpnotaRequest
        
        ''' <summary>
        ''' No Name is given, so the element on the wire is named after the field. Namespace ""
        ''' leaves that element unqualified inside the qualified wrapper, and renaming the field
        ''' changes the message.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Wkparanentrada As String
        
        ''' <summary>
        ''' The field starts as Nothing and must be set before the message is sent.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply is expected in a WsimpnotaResponse wrapper qualified by the service's own
    ''' namespace, not the request namespace used by Wsimpnota.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsimpnotaResponse", WrapperNamespace:="http://203.0.113.10:8081/nfsecliente/webservices/NFSServices.jws", IsWrapped:=true)>  _
    Public Class WsimpnotaResponse
        
        ''' <summary>
        ''' The returned text is taken from an unqualified child element named WsimpnotaReturn, the
        ''' field's own name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsimpnotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as WsimpnotaRequest, but its single member is named Nome rather than
    ''' Wkparanentrada.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsinserirnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsinserirnotaRequest
        
        ''' <summary>
        ''' The element is called Nome because no Name is set, and it is unqualified for the same
        ''' reason as Wkparanentrada.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Nome As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply wrapper pairs with Wsinserirnota by name and uses the service namespace, as every
    ''' response here does.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsinserirnotaResponse", WrapperNamespace:="http://203.0.113.10:8081/nfsecliente/webservices/NFSServices.jws", IsWrapped:=true)>  _
    Public Class WsinserirnotaResponse
        
        ''' <summary>
        ''' Carries the whole result as one string, unqualified, under the element
        ''' WsinserirnotaReturn.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsinserirnotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The cancel request carries one unqualified Nome element, the same member
    ''' WsinserirnotaRequest sends.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wscancelanota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WscancelanotaRequest
        
        ''' <summary>
        ''' Empty or Nothing content is not checked here; the service receives whatever the caller
        ''' set.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Nome As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply wrapper for Wscancelanota, qualified by the service namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WscancelanotaResponse", WrapperNamespace:="http://203.0.113.10:8081/nfsecliente/webservices/NFSServices.jws", IsWrapped:=true)>  _
    Public Class WscancelanotaResponse
        
        ''' <summary>
        ''' The element name WscancelanotaReturn has to match the service's reply for the value to
        ''' be read.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WscancelanotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' The item request follows the same pattern as the other requests: a wrapper in the request
    ''' namespace with one Nome member.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsinseriritem", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsinseriritemRequest
        
        ''' <summary>
        ''' Order 0 only fixes this field's position, and it is the only member.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Nome As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs with Wsinseriritem, and, like the other responses, its wrapper uses the service
    ''' namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsinseriritemResponse", WrapperNamespace:="http://203.0.113.10:8081/nfsecliente/webservices/NFSServices.jws", IsWrapped:=true)>  _
    Public Class WsinseriritemResponse
        
        ''' <summary>
        ''' Holds the item operation's return string from an unqualified WsinseriritemReturn
        ''' element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsinseriritemReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
End Namespace
