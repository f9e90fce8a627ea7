' Offers the JalteRia NFSServices operations as string-in, string-out calls over a WCF ClientBase.
' Every operation is split into a contract implementation that passes a request object to the
' channel and an overload that builds that object from one string, calls the contract method
' through the interface and unwraps one response field. The constructors differ only in where the
' endpoint comes from. All calls on an instance share the channel that ClientBase creates.
Option Strict On
Option Explicit On


Namespace JalteRia
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of Arrecadacao.JalteRia.NFSServices)
        Implements Arrecadacao.JalteRia.NFSServices
        
        ''' <summary>
        ''' Uses the single client endpoint configured for this contract; ClientBase throws if
        ''' configuration holds none or several.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Loads the endpoint with this configuration name and fails on construction if the name is
        ''' missing.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviors from the named endpoint and the address from this string,
        ''' which must parse as a URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Uses no configuration, so the binding and address given here fully define the endpoint.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Passes the request straight to the channel. Opening happens on first use if needed, and
        ''' service faults or communication failures are not caught here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function JalteRia_NFSServices_Wsimpnota(ByVal request As Arrecadacao.JalteRia.WsimpnotaRequest) As Arrecadacao.JalteRia.WsimpnotaResponse Implements Arrecadacao.JalteRia.NFSServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        ''' <summary>
        ''' Example: Wsimpnota("p") fills Wkparanentrada with "p", sends the request and returns
        ''' WsimpnotaReturn.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As Arrecadacao.JalteRia.WsimpnotaRequest = New Arrecadacao.JalteRia.WsimpnotaRequest
            inValue.Wkparanentrada = Wkparanentrada
            ' The cast reaches JalteRia_NFSServices_Wsimpnota, since the public name Wsimpnota on
            ' the class refers to this string overload.
            Dim retVal As Arrecadacao.JalteRia.WsimpnotaResponse = CType(Me,Arrecadacao.JalteRia.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function JalteRia_NFSServices_Wsinserirnota(ByVal request As Arrecadacao.JalteRia.WsinserirnotaRequest) As Arrecadacao.JalteRia.WsinserirnotaResponse Implements Arrecadacao.JalteRia.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function
        
        ''' <summary>
        ''' Puts Nome into a WsinserirnotaRequest and returns WsinserirnotaReturn from the reply.
        ''' </summary>
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.JalteRia.WsinserirnotaRequest = New Arrecadacao.JalteRia.WsinserirnotaRequest
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.JalteRia.WsinserirnotaResponse = CType(Me,Arrecadacao.JalteRia.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function JalteRia_NFSServices_Wscancelanota(ByVal request As Arrecadacao.JalteRia.WscancelanotaRequest) As Arrecadacao.JalteRia.WscancelanotaResponse Implements Arrecadacao.JalteRia.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function
        
        ''' <summary>
        ''' Puts Nome into a WscancelanotaRequest and returns WscancelanotaReturn; a Nothing
        ''' argument is sent as is.
        ''' </summary>
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.JalteRia.WscancelanotaRequest = New Arrecadacao.JalteRia.WscancelanotaRequest
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.JalteRia.WscancelanotaResponse = CType(Me,Arrecadacao.JalteRia.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function JalteRia_NFSServices_Wsinseriritem(ByVal request As Arrecadacao.JalteRia.WsinseriritemRequest) As Arrecadacao.JalteRia.WsinseriritemResponse Implements Arrecadacao.JalteRia.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function
        
        ''' <summary>
        ''' Puts Nome into a WsinseriritemRequest and returns WsinseriritemReturn from the reply.
        ''' </summary>
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As Arrecadacao.JalteRia.WsinseriritemRequest = New Arrecadacao.JalteRia.WsinseriritemRequest
            inValue.Nome = Nome
            Dim retVal As Arrecadacao.JalteRia.WsinseriritemResponse = CType(Me,Arrecadacao.JalteRia.NFSServices).Wsinseriritem(inValue)
            Return retVal.WsinseriritemReturn
        End Function
    End Class
End Namespace
