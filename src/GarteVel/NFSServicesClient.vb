' Exposes the GarteVel NFSServices operations through a WCF ClientBase so callers can send a
' string and get a string back. For each operation, a request-typed method implements the contract
' and forwards to the channel, and a same-named string method wraps its argument in that request
' type and returns one field of the response. Constructors pick the endpoint either from
' configuration or from a binding and address given in code, and nothing else is set up here. One
' instance owns one channel, which every operation call shares.
Option Strict On
Option Explicit On


Namespace GarteVel
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.GarteVel.NFSServices)
        Implements Arrecadacao.GarteVel.NFSServices
        
        ''' <summary>
        ''' Needs exactly one client endpoint for GarteVel.NFSServices in configuration; otherwise
        ''' ClientBase throws.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the client endpoint whose configuration name matches; if no entry has that name,
        ''' construction fails.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The string is turned into an EndpointAddress and overrides the address of the named
        ''' endpoint, while its binding and behaviors still come from configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Bypasses configuration entirely, so security, timeouts and message sizes are whatever
        ''' the supplied binding carries.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Forwards the request object untouched; the first use of Channel opens the client if
        ''' needed, and faults or transport errors propagate out of this call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GarteVel_NFSServices_Wsimpnota(ByVal request As Arrecadacao.GarteVel.WsimpnotaRequest) As Arrecadacao.GarteVel.WsimpnotaResponse Implements Arrecadacao.GarteVel.NFSServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        ''' <summary>
        ''' Example: Wsimpnota("x") sets Wkparanentrada to "x", round-trips the request and hands
        ''' back WsimpnotaReturn, so a caller never handles the request or response types.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.GarteVel.WsimpnotaRequest = New Arrecadacao.GarteVel.WsimpnotaRequest
            inValue.Wkparanentrada = Wkparanentrada
            ' Goes through the interface because the operation is implemented by
            ' GarteVel_NFSServices_Wsimpnota. Passing a request object to Wsimpnota would not
            ' compile under Option Strict.
            Dim retVal As Arrecadacao.GarteVel.WsimpnotaResponse = CType(Me,Arrecadacao.GarteVel.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GarteVel_NFSServices_Wsinserirnota(ByVal request As Arrecadacao.GarteVel.WsinserirnotaRequest) As Arrecadacao.GarteVel.WsinserirnotaResponse Implements Arrecadacao.GarteVel.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function
        
        ''' <summary>
        ''' Example: Wsinserirnota("item") sets Nome to "item" and returns WsinserirnotaReturn from
        ''' the reply.
        ''' </summary>
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.GarteVel.WsinserirnotaRequest = New Arrecadacao.GarteVel.WsinserirnotaRequest
            inValue.Nome = Nome
            ' The same interface cast as in Wsimpnota routes this through
            ' GarteVel_NFSServices_Wsinserirnota and on to the channel.
            Dim retVal As Arrecadacao.GarteVel.WsinserirnotaResponse = CType(Me,Arrecadacao.GarteVel.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GarteVel_NFSServices_Wscancelanota(ByVal request As Arrecadacao.GarteVel.WscancelanotaRequest) As Arrecadacao.GarteVel.WscancelanotaResponse Implements Arrecadacao.GarteVel.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function
        
        ''' <summary>
        ''' Wraps Nome in a WscancelanotaRequest; if the channel call throws, no string is returned
        ''' and the exception reaches the caller.
        ''' </summary>
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.GarteVel.WscancelanotaRequest = New Arrecadacao.GarteVel.WscancelanotaRequest
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.GarteVel.WscancelanotaResponse = CType(Me,Arrecadacao.GarteVel.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GarteVel_NFSServices_Wsinseriritem(ByVal request As Arrecadacao.GarteVel.WsinseriritemRequest) As Arrecadacao.GarteVel.WsinseriritemResponse Implements Arrecadacao.GarteVel.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function
        
        ''' <summary>
        ''' Wraps Nome in a WsinseriritemRequest and returns WsinseriritemReturn, the only part of
        ''' the reply it passes back.
        ''' </summary>
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.GarteVel.WsinseriritemRequest = New Arrecadacao.GarteVel.WsinseriritemRequest
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.GarteVel.WsinseriritemResponse = CType(Me,Arrecadacao.GarteVel.NFSServices).Wsinseriritem(inValue)
            Return retVal.WsinseriritemReturn
        End Function
    End Class
End Namespace
