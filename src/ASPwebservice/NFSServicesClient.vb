' A WCF client for the NFSServices contract, exposing four remote operations on invoices and
' items: Wsimpnota, Wsinserirnota, Wscancelanota and Wsinseriritem. Each operation comes in two
' forms. One is an interface implementation that takes the typed request message and sends it over
' the ClientBase channel. The other is a public overload that takes one string, wraps it in a
' request, calls through the interface and returns the single string field of the response. The
' constructor overload used decides whether the endpoint comes from configuration or from code.
Option Strict On
Option Explicit On

Imports System.ServiceModel

Namespace ASPwebservice
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.ASPwebservice.NFSServices)
        Implements Arrecadacao.ASPwebservice.NFSServices
        
        ''' <summary>
        ''' Reads the endpoint for this contract from configuration; ClientBase throws if that
        ''' configuration has no endpoint for the contract or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The name picks the endpoint element by its name attribute when the configuration holds
        ''' several endpoints for this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The string address replaces the address in the named configuration entry, while binding
        ''' settings still come from configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Does not read configuration; the binding and the address are both supplied by the
        ''' caller.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ASPwebservice_NFSServices_Wsimpnota(ByVal request As Arrecadacao.ASPwebservice.WsimpnotaRequest) As Arrecadacao.ASPwebservice.WsimpnotaResponse Implements Arrecadacao.ASPwebservice.NFSServices.Wsimpnota
            ' The channel comes from the ClientBase factory, so a communication failure or a
            ' service fault reaches the caller as an exception rather than an empty response.
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        ''' <summary>
        ''' Wraps one input string into the request message and unwraps the response into a plain
        ''' string.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.ASPwebservice.WsimpnotaRequest = New Arrecadacao.ASPwebservice.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast to the interface is needed because Me.Wsimpnota would bind to this string
            ' overload and recurse; the interface member is the message-based method above.
            Dim retVal As Arrecadacao.ASPwebservice.WsimpnotaResponse = CType(Me,Arrecadacao.ASPwebservice.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ASPwebservice_NFSServices_Wsinserirnota(ByVal request As Arrecadacao.ASPwebservice.WsinserirnotaRequest) As Arrecadacao.ASPwebservice.WsinserirnotaResponse Implements Arrecadacao.ASPwebservice.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function
        
        ''' <summary>
        ''' Same wrap, send and unwrap pattern as Wsimpnota, with the input carried in the request's
        ''' Nome field.
        ''' </summary>
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.ASPwebservice.WsinserirnotaRequest = New Arrecadacao.ASPwebservice.WsinserirnotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.ASPwebservice.WsinserirnotaResponse = CType(Me,Arrecadacao.ASPwebservice.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ASPwebservice_NFSServices_Wscancelanota(ByVal request As Arrecadacao.ASPwebservice.WscancelanotaRequest) As Arrecadacao.ASPwebservice.WscancelanotaResponse Implements Arrecadacao.ASPwebservice.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function
        
        ''' <summary>
        ''' The cancel call uses the same single Nome field, so the caller packs everything the
        ''' service needs into that one string.
        ''' </summary>
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.ASPwebservice.WscancelanotaRequest = New Arrecadacao.ASPwebservice.WscancelanotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.ASPwebservice.WscancelanotaResponse = CType(Me,Arrecadacao.ASPwebservice.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ASPwebservice_NFSServices_Wsinseriritem(ByVal request As Arrecadacao.ASPwebservice.WsinseriritemRequest) As Arrecadacao.ASPwebservice.WsinseriritemResponse Implements Arrecadacao.ASPwebservice.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function
        
        ''' <summary>
        ''' Adding an item also passes only Nome; any structure inside that string is defined by the
        ''' service, not by this client.
        ''' </summary>
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.ASPwebservice.WsinseriritemRequest = New Arrecadacao.ASPwebservice.WsinseriritemRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.ASPwebservice.WsinseriritemResponse = CType(Me,Arrecadacao.ASPwebservice.NFSServices).Wsinseriritem(inValue)
            Return retVal.WsinseriritemReturn
        End Function
        
    End Class
End Namespace
