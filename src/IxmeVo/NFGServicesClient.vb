' Gives the caller string-in, string-out access to a three-operation service contract over WCF.
' Each convenience method copies its argument into a new request object and calls the contract
' member through the interface. The explicitly implemented member then passes the request to
' ClientBase.Channel, and the reply's return field goes back to the caller. Every call is
' synchronous and shares the channel held by the instance. A failure on the channel or a service
' fault is raised to the caller without handling.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.ServiceModel

Namespace IxmeVo

    ''' <summary>
    ''' Client for the IxmeVo NFGServices contract, with print, insert and cancel calls. The
    ''' debugger steps over its members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFGServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.IxmeVo.NFGServices)
        Implements Arrecadacao.IxmeVo.NFGServices

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' endpointConfigurationName must match an endpoint name in the configuration file, which
        ''' supplies both binding and address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Same as the string overload, but it accepts an EndpointAddress, which can also carry
        ''' identity and headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Ignores configuration entirely. The given binding and address must agree on transport,
        ''' or opening the channel fails.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Explicit contract implementation. It forwards the request to the channel with no change,
        ''' and Advanced browsability keeps it out of default IntelliSense lists.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function IxmeVo_NFGServices_Wsimpnota(ByVal request As Arrecadacao.IxmeVo.WsimpnotaRequest) As Arrecadacao.IxmeVo.WsimpnotaResponse Implements Arrecadacao.IxmeVo.NFGServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function

        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.IxmeVo.WsimpnotaRequest = New Arrecadacao.IxmeVo.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' Calls through the interface cast to reach the renamed implementing member, since no
            ' Wsimpnota overload on the class accepts a request.
            Dim retVal As Arrecadacao.IxmeVo.WsimpnotaResponse = CType(Me, Arrecadacao.IxmeVo.NFGServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function IxmeVo_NFGServices_Wsinserirnota(ByVal request As Arrecadacao.IxmeVo.WsinserirnotaRequest) As Arrecadacao.IxmeVo.WsinserirnotaResponse Implements Arrecadacao.IxmeVo.NFGServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function

        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.IxmeVo.WsinserirnotaRequest = New Arrecadacao.IxmeVo.WsinserirnotaRequest()
            inValue.Nome = Nome
            ' Nome is the only field set on the request, and the returned WsinserirnotaReturn
            ' string is the whole result.
            Dim retVal As Arrecadacao.IxmeVo.WsinserirnotaResponse = CType(Me, Arrecadacao.IxmeVo.NFGServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function IxmeVo_NFGServices_Wscancelanota(ByVal request As Arrecadacao.IxmeVo.WscancelanotaRequest) As Arrecadacao.IxmeVo.WscancelanotaResponse Implements Arrecadacao.IxmeVo.NFGServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function

        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.IxmeVo.WscancelanotaRequest = New Arrecadacao.IxmeVo.WscancelanotaRequest()
            inValue.Nome = Nome
            ' Cancel follows the same wrap, call and unwrap path with a single Nome field.
            Dim retVal As Arrecadacao.IxmeVo.WscancelanotaResponse = CType(Me, Arrecadacao.IxmeVo.NFGServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
    End Class
End Namespace
