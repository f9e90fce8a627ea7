' Wraps the CybeLia NFSServices contract in a WCF client so callers can invoke its four operations
' with plain strings. Each operation appears twice: an interface implementation that hands a
' request object straight to the channel held by ClientBase, and a string overload that builds
' that request, calls the first method through the interface and unwraps the single return field.
' The constructors only decide how the endpoint is found, either from configuration by name or
' from a binding and address supplied in code. Channel and connection state live in ClientBase and
' are shared by every call made on one instance.
Option Strict On
Option Explicit On


Namespace CybeLia
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.CybeLia.NFSServices)
        Implements Arrecadacao.CybeLia.NFSServices
        
        ''' <summary>
        ''' Reads the only endpoint configured for CybeLia.NFSServices. ClientBase throws when
        ''' there is none or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Looks up the client endpoint by this configuration name; if the name is unknown,
        ''' ClientBase throws rather than falling back to another endpoint.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviors of the named configuration but replaces its address with
        ''' this string, which must parse as a URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Reads no configuration at all, so everything the service needs must already be set on
        ''' the binding passed in.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Sends the request unchanged over the channel. The first access to Channel opens the
        ''' client if it is not already open, and any fault or communication error from the service
        ''' reaches the caller unhandled.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CybeLia_NFSServices_Wsimpnota(ByVal request As Arrecadacao.CybeLia.WsimpnotaRequest) As Arrecadacao.CybeLia.WsimpnotaResponse Implements Arrecadacao.CybeLia.NFSServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        ''' <summary>
        ''' Example: Wsimpnota("abc") builds a request whose Wkparanentrada is "abc", sends it
        ''' through the interface method above and returns only the response's WsimpnotaReturn
        ''' string.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.CybeLia.WsimpnotaRequest = New Arrecadacao.CybeLia.WsimpnotaRequest
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast through the interface is what reaches CybeLia_NFSServices_Wsimpnota, so
            ' this call follows the same channel path as a direct contract call.
            Dim retVal As Arrecadacao.CybeLia.WsimpnotaResponse = CType(Me,Arrecadacao.CybeLia.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CybeLia_NFSServices_Wsinserirnota(ByVal request As Arrecadacao.CybeLia.WsinserirnotaRequest) As Arrecadacao.CybeLia.WsinserirnotaResponse Implements Arrecadacao.CybeLia.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function
        
        ''' <summary>
        ''' Follows the same pattern as Wsimpnota, with Nome as the only request field; a Nothing
        ''' argument is passed on to the service unchanged.
        ''' </summary>
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.CybeLia.WsinserirnotaRequest = New Arrecadacao.CybeLia.WsinserirnotaRequest
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.CybeLia.WsinserirnotaResponse = CType(Me,Arrecadacao.CybeLia.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CybeLia_NFSServices_Wscancelanota(ByVal request As Arrecadacao.CybeLia.WscancelanotaRequest) As Arrecadacao.CybeLia.WscancelanotaResponse Implements Arrecadacao.CybeLia.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function
        
        ''' <summary>
        ''' Builds a WscancelanotaRequest carrying only Nome and returns the WscancelanotaReturn
        ''' string of the reply.
        ''' </summary>
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.CybeLia.WscancelanotaRequest = New Arrecadacao.CybeLia.WscancelanotaRequest
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.CybeLia.WscancelanotaResponse = CType(Me,Arrecadacao.CybeLia.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CybeLia_NFSServices_Wsinseriritem(ByVal request As Arrecadacao.CybeLia.WsinseriritemRequest) As Arrecadacao.CybeLia.WsinseriritemResponse Implements Arrecadacao.CybeLia.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function
        
        ''' <summary>
        ''' Builds a WsinseriritemRequest carrying only Nome and returns the WsinseriritemReturn
        ''' string of the reply.
        ''' </summary>
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.CybeLia.WsinseriritemRequest = New Arrecadacao.CybeLia.WsinseriritemRequest
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.CybeLia.WsinseriritemResponse = CType(Me,Arrecadacao.CybeLia.NFSServices).Wsinseriritem(inValue)
            Return retVal.WsinseriritemReturn
        End Function
    End Class
End Namespace
