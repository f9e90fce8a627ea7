' Wraps the remote NFIServices operations in a WCF client so callers can pass and receive plain
' strings. Each operation has two layers: a public method that puts its string into a request
' object, and an interface implementation that sends that request over the base class channel. The
' string method reaches the channel by casting Me to the contract, so both layers always send the
' same message. No state is kept here beyond what ClientBase holds, and the base class opens the
' channel on the first call.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization


Namespace NFIwebservice
    
    ''' <summary>
    ''' Inheriting ClientBase supplies channel creation, opening and closing. Also implementing the
    ''' contract lets an instance be passed wherever the contract type is expected.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFIServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.NFIwebservice.NFIServices)
        Implements Arrecadacao.NFIwebservice.NFIServices
        
        ''' <summary>
        ''' Takes this contract's endpoint from the application configuration. The base class throws
        ''' if the configuration holds none or more than one for the contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file, because the binding and the address are both given in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Hidden from IntelliSense by default. It only forwards the request to the channel, so any
        ''' communication error, timeout or service fault reaches the caller here as an exception.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFIwebservice_NFIServices_Wsimpnota(ByVal request As Arrecadacao.NFIwebservice.WsimpnotaRequest) As Arrecadacao.NFIwebservice.WsimpnotaResponse Implements Arrecadacao.NFIwebservice.NFIServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.NFIwebservice.WsimpnotaRequest = New Arrecadacao.NFIwebservice.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' Going through the contract interface routes the call to whichever member implements
            ' Wsimpnota, so a change to that member also changes what this method sends.
            Dim retVal As Arrecadacao.NFIwebservice.WsimpnotaResponse = CType(Me,Arrecadacao.NFIwebservice.NFIServices).Wsimpnota(inValue)
            ' Only the return field is read, and the rest of the response object is dropped.
            Return retVal.WsimpnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFIwebservice_NFIServices_Wsinserirnota(ByVal request As Arrecadacao.NFIwebservice.WsinserirnotaRequest) As Arrecadacao.NFIwebservice.WsinserirnotaResponse Implements Arrecadacao.NFIwebservice.NFIServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function
        
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.NFIwebservice.WsinserirnotaRequest = New Arrecadacao.NFIwebservice.WsinserirnotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.NFIwebservice.WsinserirnotaResponse = CType(Me,Arrecadacao.NFIwebservice.NFIServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function NFIwebservice_NFIServices_Wscancelanota(ByVal request As Arrecadacao.NFIwebservice.WscancelanotaRequest) As Arrecadacao.NFIwebservice.WscancelanotaResponse Implements Arrecadacao.NFIwebservice.NFIServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function
        
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.NFIwebservice.WscancelanotaRequest = New Arrecadacao.NFIwebservice.WscancelanotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.NFIwebservice.WscancelanotaResponse = CType(Me,Arrecadacao.NFIwebservice.NFIServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
    End Class
End Namespace
