' Gives callers string-in, string-out access to the four operations of
' Arrecadacao.NFSwebservice.NFSServices over WCF. Each public string method builds the matching
' request message and hands it to the contract interface on Me. The interface call resolves to the
' hidden implementation, which forwards the message to the base class channel, and the method then
' reads back the single return field. The constructors only choose where the binding and address
' come from, and nothing is sent until the first operation call opens the channel. All operations
' on one client instance share that channel.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization


Namespace NFSwebservice
    
    ''' <summary>
    ''' Client for the NFSServices contract in Arrecadacao.NFSwebservice. A class with the same name
    ''' and the same four operations lives in NFSFentetra, so the namespace used decides which
    ''' service is called. The open channel holds its connection until Close or Abort. Close throws
    ''' on a faulted client, so use Abort then.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.NFSwebservice.NFSServices)
        Implements Arrecadacao.NFSwebservice.NFSServices
        
        ''' <summary>
        ''' Reads the single endpoint configured for this contract. The base class throws if the
        ''' configuration has none or has several.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The address string replaces the configured address. It must parse as an absolute URI, or
        ''' construction throws.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Lets the caller pass a prebuilt EndpointAddress, such as one carrying an identity or
        ''' headers, while the binding still comes from the named configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' No configuration section is read here, so binding settings such as timeouts and message
        ''' size limits must be set on the binding before the first operation call.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The namespace prefix keeps these member names from clashing with the string overloads.
        ''' The Implements clause, not the name, ties each member to its contract operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFSwebservice_NFSServices_Wsimpnota(ByVal request As Arrecadacao.NFSwebservice.WsimpnotaRequest) As Arrecadacao.NFSwebservice.WsimpnotaResponse Implements Arrecadacao.NFSwebservice.NFSServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.NFSwebservice.WsimpnotaRequest = New Arrecadacao.NFSwebservice.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast is needed because, on the class itself, the name Wsimpnota refers only to
            ' the string overload. The request-taking member is reachable by that name only
            ' through the contract.
            Dim retVal As Arrecadacao.NFSwebservice.WsimpnotaResponse = CType(Me,Arrecadacao.NFSwebservice.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFSwebservice_NFSServices_Wsinserirnota(ByVal request As Arrecadacao.NFSwebservice.WsinserirnotaRequest) As Arrecadacao.NFSwebservice.WsinserirnotaResponse Implements Arrecadacao.NFSwebservice.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function
        
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.NFSwebservice.WsinserirnotaRequest = New Arrecadacao.NFSwebservice.WsinserirnotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.NFSwebservice.WsinserirnotaResponse = CType(Me,Arrecadacao.NFSwebservice.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFSwebservice_NFSServices_Wscancelanota(ByVal request As Arrecadacao.NFSwebservice.WscancelanotaRequest) As Arrecadacao.NFSwebservice.WscancelanotaResponse Implements Arrecadacao.NFSwebservice.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function
        
        ''' <summary>
        ''' Exceptions from the cancel call propagate unchanged, and no retry or fallback is
        ''' attempted.
        ''' </summary>
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.NFSwebservice.WscancelanotaRequest = New Arrecadacao.NFSwebservice.WscancelanotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.NFSwebservice.WscancelanotaResponse = CType(Me,Arrecadacao.NFSwebservice.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFSwebservice_NFSServices_Wsinseriritem(ByVal request As Arrecadacao.NFSwebservice.WsinseriritemRequest) As Arrecadacao.NFSwebservice.WsinseriritemResponse Implements Arrecadacao.NFSwebservice.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function
        
        ''' <summary>
        ''' Like the other wrappers, this call blocks: the calling thread waits until the reply
        ''' arrives or the binding's send timeout expires.
        ''' </summary>
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.NFSwebservice.WsinseriritemRequest = New Arrecadacao.NFSwebservice.WsinseriritemRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.NFSwebservice.WsinseriritemResponse = CType(Me,Arrecadacao.NFSwebservice.NFSServices).Wsinseriritem(inValue)
            ' A Nothing reply field is returned as Nothing, so callers must check it before using
            ' the text.
            Return retVal.WsinseriritemReturn
        End Function
    End Class
End Namespace
