' Wraps a remote service contract in a WCF ClientBase so that callers pass plain strings and get
' strings back. Each public string method builds a fresh request message and hands it to the
' matching contract member through a cast to the interface. That member forwards the message to
' the base class channel, and the reply message is unwrapped to its single return value. The
' instance owns the channel, so one client can serve several calls in turn. Communication or
' service errors come out of the channel call unchanged, because nothing here catches them.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.ServiceModel

Namespace BraleTor

    ''' <summary>
    ''' Client for the BraleTor service, with print, insert and cancel calls but no item insert. The
    ''' debugger steps over its members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NEVServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.BraleTor.NEVServices)
        Implements Arrecadacao.BraleTor.NEVServices

        ''' <summary>
        ''' Reads the binding and address from the single endpoint for this contract in the
        ''' application configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' The named configuration endpoint supplies the binding, and the given address string
        ''' replaces the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Builds the client from code alone, with no configuration lookup.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Implements the contract member explicitly under a different name. The message-level call
        ''' is hidden from IntelliSense by default and is normally reached through the contract
        ''' type.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BraleTor_NEVServices_Wsimpnota(ByVal request As Arrecadacao.BraleTor.WsimpnotaRequest) As Arrecadacao.BraleTor.WsimpnotaResponse Implements Arrecadacao.BraleTor.NEVServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function

        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.BraleTor.WsimpnotaRequest = New Arrecadacao.BraleTor.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast is required because the class has no Wsimpnota overload that takes a
            ' request message. Going through the contract dispatches to the member above, which
            ' sends on the channel.
            Dim retVal As Arrecadacao.BraleTor.WsimpnotaResponse = CType(Me, Arrecadacao.BraleTor.NEVServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BraleTor_NEVServices_Wsinserirnota(ByVal request As Arrecadacao.BraleTor.WsinserirnotaRequest) As Arrecadacao.BraleTor.WsinserirnotaResponse Implements Arrecadacao.BraleTor.NEVServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function

        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.BraleTor.WsinserirnotaRequest = New Arrecadacao.BraleTor.WsinserirnotaRequest()
            inValue.Nome = Nome
            ' The reply's WsinserirnotaReturn string is returned as is, so the caller must read
            ' any outcome from that text.
            Dim retVal As Arrecadacao.BraleTor.WsinserirnotaResponse = CType(Me, Arrecadacao.BraleTor.NEVServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BraleTor_NEVServices_Wscancelanota(ByVal request As Arrecadacao.BraleTor.WscancelanotaRequest) As Arrecadacao.BraleTor.WscancelanotaResponse Implements Arrecadacao.BraleTor.NEVServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function

        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.BraleTor.WscancelanotaRequest = New Arrecadacao.BraleTor.WscancelanotaRequest()
            inValue.Nome = Nome
            ' The cancel call passes only Nome, so whatever identifies the note must be carried
            ' inside that one string.
            Dim retVal As Arrecadacao.BraleTor.WscancelanotaResponse = CType(Me, Arrecadacao.BraleTor.NEVServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
    End Class
End Namespace
