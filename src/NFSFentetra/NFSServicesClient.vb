' Exposes the four NFSServices operations of Arrecadacao.NFSFentetra through a WCF client that
' trades plain strings, and three of them share their names with the NFI client. Each string
' method wraps its argument in a request object and dispatches it through the contract interface.
' That call reaches an implementation that sends it on the base class channel, and the method then
' returns one field of the reply. All calls share one channel, held by ClientBase until the client
' is closed or aborted. After a fault that channel cannot be reused, so a new client is needed.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization


Namespace NFSFentetra
    
    ''' <summary>
    ''' Debugger step-through stops stepping and breakpoints from landing inside these wrappers, but
    ''' errors raised by the channel still reach the caller.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.NFSFentetra.NFSServices)
        Implements Arrecadacao.NFSFentetra.NFSServices
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named configuration's binding but sends to the given address string instead of
        ''' the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' MyBase.Channel is created by the base class on first access, so constructing the client
        ''' does not contact the service.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFSFentetra_NFSServices_Wsimpnota(ByVal request As Arrecadacao.NFSFentetra.WsimpnotaRequest) As Arrecadacao.NFSFentetra.WsimpnotaResponse Implements Arrecadacao.NFSFentetra.NFSServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        ''' <summary>
        ''' Wkparanentrada is copied into the request as it is. Its format is not checked here, so a
        ''' malformed value only shows up in the service reply or as a fault.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.NFSFentetra.WsimpnotaRequest = New Arrecadacao.NFSFentetra.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            Dim retVal As Arrecadacao.NFSFentetra.WsimpnotaResponse = CType(Me,Arrecadacao.NFSFentetra.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFSFentetra_NFSServices_Wsinserirnota(ByVal request As Arrecadacao.NFSFentetra.WsinserirnotaRequest) As Arrecadacao.NFSFentetra.WsinserirnotaResponse Implements Arrecadacao.NFSFentetra.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function
        
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.NFSFentetra.WsinserirnotaRequest = New Arrecadacao.NFSFentetra.WsinserirnotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.NFSFentetra.WsinserirnotaResponse = CType(Me,Arrecadacao.NFSFentetra.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFSFentetra_NFSServices_Wscancelanota(ByVal request As Arrecadacao.NFSFentetra.WscancelanotaRequest) As Arrecadacao.NFSFentetra.WscancelanotaResponse Implements Arrecadacao.NFSFentetra.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function
        
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.NFSFentetra.WscancelanotaRequest = New Arrecadacao.NFSFentetra.WscancelanotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.NFSFentetra.WscancelanotaResponse = CType(Me,Arrecadacao.NFSFentetra.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
        
        ''' <summary>
        ''' Wsinseriritem is the one operation this client has beyond the NFI client. Like the
        ''' others, it passes the request straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFSFentetra_NFSServices_Wsinseriritem(ByVal request As Arrecadacao.NFSFentetra.WsinseriritemRequest) As Arrecadacao.NFSFentetra.WsinseriritemResponse Implements Arrecadacao.NFSFentetra.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function
        
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.NFSFentetra.WsinseriritemRequest = New Arrecadacao.NFSFentetra.WsinseriritemRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.NFSFentetra.WsinseriritemResponse = CType(Me,Arrecadacao.NFSFentetra.NFSServices).Wsinseriritem(inValue)
            ' The reply field is handed back unchanged, and an empty or Nothing result reaches the
            ' caller without a check.
            Return retVal.WsinseriritemReturn
        End Function
    End Class
End Namespace
