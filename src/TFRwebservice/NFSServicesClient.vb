' Client proxy built on ClientBase for the remote NFSServices contract. Each of the four
' operations appears twice: an explicit interface member that passes a request object to the
' channel, and a string wrapper. The wrapper builds the request, sets its one field, calls through
' the interface, and returns the one response field. ClientBase owns the channel and its lifetime.
' The constructors decide where the binding and address come from.
Namespace TFRwebservice
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.TFRwebservice.NFSServices)
        Implements Arrecadacao.TFRwebservice.NFSServices

        ''' <summary>
        ''' Uses the client endpoint configured for this contract. ClientBase throws if it cannot
        ''' pick one.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Selects the configured endpoint whose name matches.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Keeps the configured binding but sends calls to the given address instead.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Ignores configuration entirely. The caller supplies both the binding and the address.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function TFRwebservice_NFSServices_Wsimpnota(ByVal request As Arrecadacao.TFRwebservice.WsimpnotaRequest) As Arrecadacao.TFRwebservice.WsimpnotaResponse Implements Arrecadacao.TFRwebservice.NFSServices.Wsimpnota
            ' A remote SOAP fault or transport error reaches the caller as a FaultException or
            ' CommunicationException. Nothing here catches it.
            Return MyBase.Channel.Wsimpnota(request)
        End Function

        ''' <summary>
        ''' The one input string goes into the request's single field, and the reply's single return
        ''' string is passed back unchanged.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.TFRwebservice.WsimpnotaRequest = New Arrecadacao.TFRwebservice.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast is required because the class implements the interface member under another
            ' name. Calling Wsimpnota on Me would resolve to this string overload instead.
            Dim retVal As Arrecadacao.TFRwebservice.WsimpnotaResponse = CType(Me, Arrecadacao.TFRwebservice.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function TFRwebservice_NFSServices_Wsinserirnota(ByVal request As Arrecadacao.TFRwebservice.WsinserirnotaRequest) As Arrecadacao.TFRwebservice.WsinserirnotaResponse Implements Arrecadacao.TFRwebservice.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function

        ''' <summary>
        ''' Same pattern as Wsimpnota, except that the request field is Nome.
        ''' </summary>
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.TFRwebservice.WsinserirnotaRequest = New Arrecadacao.TFRwebservice.WsinserirnotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.TFRwebservice.WsinserirnotaResponse = CType(Me, Arrecadacao.TFRwebservice.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function TFRwebservice_NFSServices_Wscancelanota(ByVal request As Arrecadacao.TFRwebservice.WscancelanotaRequest) As Arrecadacao.TFRwebservice.WscancelanotaResponse Implements Arrecadacao.TFRwebservice.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function

        ''' <summary>
        ''' The cancel call wraps its request and reply the same way.
        ''' </summary>
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.TFRwebservice.WscancelanotaRequest = New Arrecadacao.TFRwebservice.WscancelanotaRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.TFRwebservice.WscancelanotaResponse = CType(Me, Arrecadacao.TFRwebservice.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function TFRwebservice_NFSServices_Wsinseriritem(ByVal request As Arrecadacao.TFRwebservice.WsinseriritemRequest) As Arrecadacao.TFRwebservice.WsinseriritemResponse Implements Arrecadacao.TFRwebservice.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function

        ''' <summary>
        ''' Same wrapping again. A failed remote call throws here rather than returning a value.
        ''' </summary>
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.TFRwebservice.WsinseriritemRequest = New Arrecadacao.TFRwebservice.WsinseriritemRequest()
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.TFRwebservice.WsinseriritemResponse = CType(Me, Arrecadacao.TFRwebservice.NFSServices).Wsinseriritem(inValue)
            Return retVal.WsinseriritemReturn
        End Function
    End Class
End Namespace
