' Exposes a four-operation service contract through a WCF ClientBase: print, insert, cancel and
' item insert. Each operation has two layers. A public method takes one string and builds the
' request message. An explicitly implemented contract member sends that message on the channel the
' base class holds. The string method reaches the contract member by casting the client to the
' interface, then returns the one string field of the reply. Calls on one instance share that
' channel and run one after another. Exceptions from the transport or from service faults pass
' straight to the caller.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.ServiceModel

Namespace SeldeLia

    ''' <summary>
    ''' Client for the SeldeLia invoice service. Each public call opens the channel on first use and
    ''' waits for the reply. DebuggerStepThrough makes the debugger step over these members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.SeldeLia.NFSServices)
        Implements Arrecadacao.SeldeLia.NFSServices

        ''' <summary>
        ''' With no arguments, the base class expects exactly one endpoint for this contract in
        ''' configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' The configured endpoint gives the binding, and remoteAddress overrides its address, for
        ''' example to point the same binding at another host.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Needs no configuration; the caller provides both binding and EndpointAddress.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Named differently from the contract member it implements, so it is found only through
        ''' the interface. It forwards the message to the channel as is.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SeldeLia_NFSServices_Wsimpnota(ByVal request As Arrecadacao.SeldeLia.WsimpnotaRequest) As Arrecadacao.SeldeLia.WsimpnotaResponse Implements Arrecadacao.SeldeLia.NFSServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function

        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.SeldeLia.WsimpnotaRequest = New Arrecadacao.SeldeLia.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast is what routes the call to the member above. Calling Wsimpnota on the class
            ' with a request would not compile, because the only class overload takes a string.
            Dim retVal As Arrecadacao.SeldeLia.WsimpnotaResponse = CType(Me, Arrecadacao.SeldeLia.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SeldeLia_NFSServices_Wsinserirnota(ByVal request As Arrecadacao.SeldeLia.WsinserirnotaRequest) As Arrecadacao.SeldeLia.WsinserirnotaResponse Implements Arrecadacao.SeldeLia.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function

        ''' <summary>
        ''' Wraps Nome in a new request, sends it through the contract and returns the reply's
        ''' WsinserirnotaReturn text.
        ''' </summary>
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.SeldeLia.WsinserirnotaRequest = New Arrecadacao.SeldeLia.WsinserirnotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.SeldeLia.WsinserirnotaResponse = CType(Me, Arrecadacao.SeldeLia.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SeldeLia_NFSServices_Wscancelanota(ByVal request As Arrecadacao.SeldeLia.WscancelanotaRequest) As Arrecadacao.SeldeLia.WscancelanotaResponse Implements Arrecadacao.SeldeLia.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function

        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.SeldeLia.WscancelanotaRequest = New Arrecadacao.SeldeLia.WscancelanotaRequest()
            inValue.Nome = Nome
            ' Same pattern as insert: one Nome field in the request and one string returned from
            ' the reply.
            Dim retVal As Arrecadacao.SeldeLia.WscancelanotaResponse = CType(Me, Arrecadacao.SeldeLia.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function

        ''' <summary>
        ''' Explicit implementation of the item insert operation. It passes the request to the
        ''' channel and returns the response object untouched.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SeldeLia_NFSServices_Wsinseriritem(ByVal request As Arrecadacao.SeldeLia.WsinseriritemRequest) As Arrecadacao.SeldeLia.WsinseriritemResponse Implements Arrecadacao.SeldeLia.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function

        ''' <summary>
        ''' Only this client has an item insert call; the BraleTor and IxmeVo clients have no
        ''' Wsinseriritem.
        ''' </summary>
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.SeldeLia.WsinseriritemRequest = New Arrecadacao.SeldeLia.WsinseriritemRequest()
            inValue.Nome = Nome
            ' Dispatches through the contract cast, which lands in the member above and then on
            ' the channel.
            Dim retVal As Arrecadacao.SeldeLia.WsinseriritemResponse = CType(Me, Arrecadacao.SeldeLia.NFSServices).Wsinseriritem(inValue)
            Return retVal.WsinseriritemReturn
        End Function
    End Class
End Namespace
