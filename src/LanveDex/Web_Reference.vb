' Calls a remote SOAP service through a Windows Communication Foundation client and declares the
' message classes that carry its requests and replies. NFSServicesClient offers four operations,
' and each one can be called in three ways: a blocking call, a Begin/End pair, and an event-based
' Async method. Every form wraps one string argument in a request message, sends it through the
' base class Channel, and unwraps the single string field of the response. The event-based form
' runs through ClientBase.InvokeAsync, which chains a private OnBegin, OnEnd and OnCompleted
' method and finally raises the matching Completed event. The classes in the second namespace map
' one string field each onto a wrapped SOAP body.
Option Strict Off
Option Explicit On

Imports System

Namespace LanveDex
    
    ''' <summary>
    ''' Client proxy over the NFSServices contract; its state is the base class channel plus twelve
    ''' lazily created delegates, three per operation, used only by the event-based Async methods.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class NFSServicesClient
        Inherits System.ServiceModel.ClientBase(Of LanveDex.NFSServices)
        Implements LanveDex.NFSServices
        
        ''' <summary>
        ''' Created on the first WsimpnotaAsync call and reused afterwards, so later calls allocate
        ''' no new delegate for the begin step.
        ''' </summary>
        Private onBeginWsimpnotaDelegate As BeginOperationDelegate
        
        ''' <summary>
        ''' Created on the first WsimpnotaAsync call; it converts the typed reply into the object
        ''' array that InvokeAsync hands to the completion callback.
        ''' </summary>
        Private onEndWsimpnotaDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' Created on the first WsimpnotaAsync call; InvokeAsync posts it through the
        ''' synchronization context captured when the call started, so the Completed event fires on
        ''' that context.
        ''' </summary>
        Private onWsimpnotaCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The begin, end and completion delegates for Wsinserirnota follow the same lazy,
        ''' reuse-once-created pattern as those for Wsimpnota.
        ''' </summary>
        Private onBeginWsinserirnotaDelegate As BeginOperationDelegate
        
        Private onEndWsinserirnotaDelegate As EndOperationDelegate
        
        Private onWsinserirnotaCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate triple for Wscancelanota, filled in by WscancelanotaAsync on first use.
        ''' </summary>
        Private onBeginWscancelanotaDelegate As BeginOperationDelegate
        
        Private onEndWscancelanotaDelegate As EndOperationDelegate
        
        Private onWscancelanotaCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate triple for Wsinseriritem, filled in by WsinseriritemAsync on first use.
        ''' </summary>
        Private onBeginWsinseriritemDelegate As BeginOperationDelegate
        
        Private onEndWsinseriritemDelegate As EndOperationDelegate
        
        Private onWsinseriritemCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ClientBase reads the endpoint for this contract from the application configuration;
        ''' construction fails if it finds no such endpoint, or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint element from configuration, which is required when several
        ''' endpoints share this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the binding from the named configuration endpoint but sends to the given address
        ''' string instead of the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, but the address arrives as an EndpointAddress, which can also
        ''' carry identity and headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file; both binding and address come from code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Raised by OnWsimpnotaCompleted once a WsimpnotaAsync call ends; the event args carry the
        ''' reply string, any error, the cancelled flag and the caller's userState.
        ''' </summary>
        Public Event WsimpnotaCompleted As System.EventHandler(Of WsimpnotaCompletedEventArgs)
        
        Public Event WsinserirnotaCompleted As System.EventHandler(Of WsinserirnotaCompletedEventArgs)
        
        Public Event WscancelanotaCompleted As System.EventHandler(Of WscancelanotaCompletedEventArgs)
        
        Public Event WsinseriritemCompleted As System.EventHandler(Of WsinseriritemCompletedEventArgs)
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_Wsimpnota(ByVal request As LanveDex.WsimpnotaRequest) As LanveDex.WsimpnotaResponse Implements LanveDex.NFSServices.Wsimpnota
            Return MyBase.Channel.Wsimpnota(request)
        End Function
        
        ''' <summary>
        ''' Blocks until the reply arrives; a SOAP fault or communication failure surfaces as an
        ''' exception from the channel call and is not caught here.
        ''' </summary>
        Public Function Wsimpnota(ByVal Wkparanentrada As String) As String
            Dim inValue As LanveDex.WsimpnotaRequest = New LanveDex.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            ' Going through the interface is required because the implementing method is public
            ' under a different name; the cast dispatches to LanveDex_NFSServices_Wsimpnota.
            Dim retVal As LanveDex.WsimpnotaResponse = CType(Me,LanveDex.NFSServices).Wsimpnota(inValue)
            Return retVal.WsimpnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_BeginWsimpnota(ByVal request As LanveDex.WsimpnotaRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements LanveDex.NFSServices.BeginWsimpnota
            Return MyBase.Channel.BeginWsimpnota(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Starts the call without blocking; the caller must later pass the returned IAsyncResult
        ''' to EndWsimpnota to get the reply or the exception.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginWsimpnota(ByVal Wkparanentrada As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As LanveDex.WsimpnotaRequest = New LanveDex.WsimpnotaRequest()
            inValue.Wkparanentrada = Wkparanentrada
            Return CType(Me,LanveDex.NFSServices).BeginWsimpnota(inValue, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_EndWsimpnota(ByVal result As System.IAsyncResult) As LanveDex.WsimpnotaResponse Implements LanveDex.NFSServices.EndWsimpnota
            Return MyBase.Channel.EndWsimpnota(result)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndWsimpnota(ByVal result As System.IAsyncResult) As String
            Dim retVal As LanveDex.WsimpnotaResponse = CType(Me,LanveDex.NFSServices).EndWsimpnota(result)
            Return retVal.WsimpnotaReturn
        End Function
        
        ''' <summary>
        ''' InvokeAsync passes back the array built in WsimpnotaAsync, so index 0 is the single
        ''' argument; adding a parameter would need both places changed in the same order.
        ''' </summary>
        Private Function OnBeginWsimpnota(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Wkparanentrada As String = CType(inValues(0),String)
            Return Me.BeginWsimpnota(Wkparanentrada, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The one-element array becomes e.Results in the completion args, so
        ''' WsimpnotaCompletedEventArgs finds the reply string at index 0.
        ''' </summary>
        Private Function OnEndWsimpnota(ByVal result As System.IAsyncResult) As Object()
            Dim WsimpnotaReturn As String = Me.EndWsimpnota(result)
            Return New Object() {WsimpnotaReturn}
        End Function
        
        ''' <summary>
        ''' The state InvokeAsync passes is its InvokeAsyncCompletedEventArgs, so the cast below
        ''' holds for calls started by WsimpnotaAsync.
        ''' </summary>
        Private Sub OnWsimpnotaCompleted(ByVal state As Object)
            ' WsimpnotaCompletedEvent is the hidden backing field of the event; when no handler is
            ' attached, the reply and any error are silently dropped.
            If (Not (Me.WsimpnotaCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of LanveDex.NFSServices).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of LanveDex.NFSServices).InvokeAsyncCompletedEventArgs)
                RaiseEvent WsimpnotaCompleted(Me, New WsimpnotaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so handlers cannot tell
        ''' overlapping calls apart by state.
        ''' </summary>
        Public Overloads Sub WsimpnotaAsync(ByVal Wkparanentrada As String)
            Me.WsimpnotaAsync(Wkparanentrada, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three delegates are created only when still Nothing, so any number of calls share
        ''' one set; userState goes through untouched and returns in the event args.
        ''' </summary>
        Public Overloads Sub WsimpnotaAsync(ByVal Wkparanentrada As String, ByVal userState As Object)
            If (Me.onBeginWsimpnotaDelegate Is Nothing) Then
                Me.onBeginWsimpnotaDelegate = AddressOf Me.OnBeginWsimpnota
            End If
            If (Me.onEndWsimpnotaDelegate Is Nothing) Then
                Me.onEndWsimpnotaDelegate = AddressOf Me.OnEndWsimpnota
            End If
            If (Me.onWsimpnotaCompletedDelegate Is Nothing) Then
                Me.onWsimpnotaCompletedDelegate = AddressOf Me.OnWsimpnotaCompleted
            End If
            ' InvokeAsync runs begin, then end, then posts the completion delegate; the argument
            ' array order must match what OnBeginWsimpnota reads.
            MyBase.InvokeAsync(Me.onBeginWsimpnotaDelegate, New Object() {Wkparanentrada}, Me.onEndWsimpnotaDelegate, Me.onWsimpnotaCompletedDelegate, userState)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_Wsinserirnota(ByVal request As LanveDex.WsinserirnotaRequest) As LanveDex.WsinserirnotaResponse Implements LanveDex.NFSServices.Wsinserirnota
            Return MyBase.Channel.Wsinserirnota(request)
        End Function
        
        ''' <summary>
        ''' Blocking call that puts Nome into the request and returns the WsinserirnotaReturn field
        ''' of the reply; failures propagate as exceptions.
        ''' </summary>
        Public Function Wsinserirnota(ByVal Nome As String) As String
            Dim inValue As LanveDex.WsinserirnotaRequest = New LanveDex.WsinserirnotaRequest()
            inValue.Nome = Nome
            Dim retVal As LanveDex.WsinserirnotaResponse = CType(Me,LanveDex.NFSServices).Wsinserirnota(inValue)
            Return retVal.WsinserirnotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_BeginWsinserirnota(ByVal request As LanveDex.WsinserirnotaRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements LanveDex.NFSServices.BeginWsinserirnota
            Return MyBase.Channel.BeginWsinserirnota(request, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginWsinserirnota(ByVal Nome As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As LanveDex.WsinserirnotaRequest = New LanveDex.WsinserirnotaRequest()
            inValue.Nome = Nome
            Return CType(Me,LanveDex.NFSServices).BeginWsinserirnota(inValue, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_EndWsinserirnota(ByVal result As System.IAsyncResult) As LanveDex.WsinserirnotaResponse Implements LanveDex.NFSServices.EndWsinserirnota
            Return MyBase.Channel.EndWsinserirnota(result)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndWsinserirnota(ByVal result As System.IAsyncResult) As String
            Dim retVal As LanveDex.WsinserirnotaResponse = CType(Me,LanveDex.NFSServices).EndWsinserirnota(result)
            Return retVal.WsinserirnotaReturn
        End Function
        
        ''' <summary>
        ''' Reads Nome from index 0 of the array built in WsinserirnotaAsync.
        ''' </summary>
        Private Function OnBeginWsinserirnota(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim Nome As String = CType(inValues(0),String)
            Return Me.BeginWsinserirnota(Nome, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the reply so the completion args expose it at Results index 0.
        ''' </summary>
        Private Function OnEndWsinserirnota(ByVal result As System.IAsyncResult) As Object()
            Dim WsinserirnotaReturn As String = Me.EndWsinserirnota(result)
            Return New Object() {WsinserirnotaReturn}
        End Function
        
        ''' <summary>
        ''' Does nothing unless a handler is attached to WsinserirnotaCompleted.
        ''' </summary>
        Private Sub OnWsinserirnotaCompleted(ByVal state As Object)
            If (Not (Me.WsinserirnotaCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of LanveDex.NFSServices).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of LanveDex.NFSServices).InvokeAsyncCompletedEventArgs)
                RaiseEvent WsinserirnotaCompleted(Me, New WsinserirnotaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub WsinserirnotaAsync(ByVal Nome As String)
            Me.WsinserirnotaAsync(Nome, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the three delegates once per client, then starts the call through InvokeAsync
        ''' with Nome as the only argument.
        ''' </summary>
        Public Overloads Sub WsinserirnotaAsync(ByVal Nome As String, ByVal userState As Object)
            If (Me.onBeginWsinserirnotaDelegate Is Nothing) Then
                Me.onBeginWsinserirnotaDelegate = AddressOf Me.OnBeginWsinserirnota
            End If
            If (Me.onEndWsinserirnotaDelegate Is Nothing) Then
                Me.onEndWsinserirnotaDelegate = AddressOf Me.OnEndWsinserirnota
            End If
            If (Me.onWsinserirnotaCompletedDelegate Is Nothing) Then
                Me.onWsinserirnotaCompletedDelegate = AddressOf Me.OnWsinserirnotaCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginWsinserirnotaDelegate, New Object() {Nome}, Me.onEndWsinserirnotaDelegate, Me.onWsinserirnotaCompletedDelegate, userState)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_Wscancelanota(ByVal request As LanveDex.WscancelanotaRequest) As LanveDex.WscancelanotaResponse Implements LanveDex.NFSServices.Wscancelanota
            Return MyBase.Channel.Wscancelanota(request)
        End Function
        
        ''' <summary>
        ''' Blocking call that sends Nome and returns the WscancelanotaReturn string; it follows the
        ''' same wrap, cast and unwrap path as Wsimpnota.
        ''' </summary>
        Public Function Wscancelanota(ByVal Nome As String) As String
            Dim inValue As LanveDex.WscancelanotaRequest = New LanveDex.WscancelanotaRequest()
            inValue.Nome = Nome
            Dim retVal As LanveDex.WscancelanotaResponse = CType(Me,LanveDex.NFSServices).Wscancelanota(inValue)
            Return retVal.WscancelanotaReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_BeginWscancelanota(ByVal request As LanveDex.WscancelanotaRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements LanveDex.NFSServices.BeginWscancelanota
            Return MyBase.Channel.BeginWscancelanota(request, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginWscancelanota(ByVal Nome As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As LanveDex.WscancelanotaRequest = New LanveDex.WscancelanotaRequest()
            inValue.Nome = Nome
            Return CType(Me,LanveDex.NFSServices).BeginWscancelanota(inValue, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_EndWscancelanota(ByVal result As System.IAsyncResult) As LanveDex.WscancelanotaResponse Implements LanveDex.NFSServices.EndWscancelanota
            Return MyBase.Channel.EndWscancelanota(result)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndWscancelanota(ByVal result As System.IAsyncResult) As String
            Dim retVal As LanveDex.WscancelanotaResponse = CType(Me,LanveDex.NFSServices).EndWscancelanota(result)
            Return retVal.WscancelanotaReturn
        End Function
        
        Private Function OnBeginWscancelanota(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 holds Nome as placed there by WscancelanotaAsync.
            Dim Nome As String = CType(inValues(0),String)
            Return Me.BeginWscancelanota(Nome, callback, asyncState)
        End Function
        
        Private Function OnEndWscancelanota(ByVal result As System.IAsyncResult) As Object()
            Dim WscancelanotaReturn As String = Me.EndWscancelanota(result)
            Return New Object() {WscancelanotaReturn}
        End Function
        
        ''' <summary>
        ''' Turns the InvokeAsync completion state into WscancelanotaCompletedEventArgs; it is
        ''' skipped when there are no handlers.
        ''' </summary>
        Private Sub OnWscancelanotaCompleted(ByVal state As Object)
            If (Not (Me.WscancelanotaCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of LanveDex.NFSServices).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of LanveDex.NFSServices).InvokeAsyncCompletedEventArgs)
                RaiseEvent WscancelanotaCompleted(Me, New WscancelanotaCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub WscancelanotaAsync(ByVal Nome As String)
            Me.WscancelanotaAsync(Nome, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the other Async methods, here for the Wscancelanota begin,
        ''' end and completion steps.
        ''' </summary>
        Public Overloads Sub WscancelanotaAsync(ByVal Nome As String, ByVal userState As Object)
            If (Me.onBeginWscancelanotaDelegate Is Nothing) Then
                Me.onBeginWscancelanotaDelegate = AddressOf Me.OnBeginWscancelanota
            End If
            If (Me.onEndWscancelanotaDelegate Is Nothing) Then
                Me.onEndWscancelanotaDelegate = AddressOf Me.OnEndWscancelanota
            End If
            If (Me.onWscancelanotaCompletedDelegate Is Nothing) Then
                Me.onWscancelanotaCompletedDelegate = AddressOf Me.OnWscancelanotaCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginWscancelanotaDelegate, New Object() {Nome}, Me.onEndWscancelanotaDelegate, Me.onWscancelanotaCompletedDelegate, userState)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_Wsinseriritem(ByVal request As LanveDex.WsinseriritemRequest) As LanveDex.WsinseriritemResponse Implements LanveDex.NFSServices.Wsinseriritem
            Return MyBase.Channel.Wsinseriritem(request)
        End Function
        
        ''' <summary>
        ''' Blocking call that sends Nome and returns the WsinseriritemReturn string.
        ''' </summary>
        Public Function Wsinseriritem(ByVal Nome As String) As String
            Dim inValue As LanveDex.WsinseriritemRequest = New LanveDex.WsinseriritemRequest()
            inValue.Nome = Nome
            Dim retVal As LanveDex.WsinseriritemResponse = CType(Me,LanveDex.NFSServices).Wsinseriritem(inValue)
            Return retVal.WsinseriritemReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_BeginWsinseriritem(ByVal request As LanveDex.WsinseriritemRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements LanveDex.NFSServices.BeginWsinseriritem
            Return MyBase.Channel.BeginWsinseriritem(request, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginWsinseriritem(ByVal Nome As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim inValue As LanveDex.WsinseriritemRequest = New LanveDex.WsinseriritemRequest()
            inValue.Nome = Nome
            Return CType(Me,LanveDex.NFSServices).BeginWsinseriritem(inValue, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function LanveDex_NFSServices_EndWsinseriritem(ByVal result As System.IAsyncResult) As LanveDex.WsinseriritemResponse Implements LanveDex.NFSServices.EndWsinseriritem
            Return MyBase.Channel.EndWsinseriritem(result)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndWsinseriritem(ByVal result As System.IAsyncResult) As String
            Dim retVal As LanveDex.WsinseriritemResponse = CType(Me,LanveDex.NFSServices).EndWsinseriritem(result)
            Return retVal.WsinseriritemReturn
        End Function
        
        Private Function OnBeginWsinseriritem(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 holds Nome as placed there by WsinseriritemAsync.
            Dim Nome As String = CType(inValues(0),String)
            Return Me.BeginWsinseriritem(Nome, callback, asyncState)
        End Function
        
        Private Function OnEndWsinseriritem(ByVal result As System.IAsyncResult) As Object()
            ' One-element array, so the event args read the reply at Results index 0.
            Dim WsinseriritemReturn As String = Me.EndWsinseriritem(result)
            Return New Object() {WsinseriritemReturn}
        End Function
        
        Private Sub OnWsinseriritemCompleted(ByVal state As Object)
            ' Raises WsinseriritemCompleted only when a handler exists; otherwise the result is
            ' dropped.
            If (Not (Me.WsinseriritemCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of LanveDex.NFSServices).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of LanveDex.NFSServices).InvokeAsyncCompletedEventArgs)
                RaiseEvent WsinseriritemCompleted(Me, New WsinseriritemCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Overloads Sub WsinseriritemAsync(ByVal Nome As String)
            Me.WsinseriritemAsync(Nome, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the delegates once, then queues the call through InvokeAsync; userState comes
        ''' back unchanged in the event args.
        ''' </summary>
        Public Overloads Sub WsinseriritemAsync(ByVal Nome As String, ByVal userState As Object)
            If (Me.onBeginWsinseriritemDelegate Is Nothing) Then
                Me.onBeginWsinseriritemDelegate = AddressOf Me.OnBeginWsinseriritem
            End If
            If (Me.onEndWsinseriritemDelegate Is Nothing) Then
                Me.onEndWsinseriritemDelegate = AddressOf Me.OnEndWsinseriritem
            End If
            If (Me.onWsinseriritemCompletedDelegate Is Nothing) Then
                Me.onWsinseriritemCompletedDelegate = AddressOf Me.OnWsinseriritemCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginWsinseriritemDelegate, New Object() {Nome}, Me.onEndWsinseriritemDelegate, Me.onWsinseriritemCompletedDelegate, userState)
        End Sub
    End Class
End Namespace

Namespace JalteRia
    
    ''' <summary>
    ''' Wrapped message contract: the body is one wrapper element with the name and namespace given
    ''' in the attribute, and the fields become its children.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsimpnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsimpnotaRequest
        
        ''' <summary>
        ''' The empty namespace leaves the child element unqualified, and Order 0 puts it first in
        ''' the wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Wkparanentrada As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Fills the single body field in one step; the blocking and Begin paths in the client set
        ''' the field after using the parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal Wkparanentrada As String)
            MyBase.New
            Me.Wkparanentrada = Wkparanentrada
        End Sub
    End Class
    
    ''' <summary>
    ''' Wrapped reply contract whose wrapper element name and namespace differ from those of the
    ''' request contract.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="WsimpnotaResponse", WrapperNamespace:="http://203.0.113.10:8082/nfsemunicipio/webservices/NFSServices.jws", IsWrapped:=true)>  _
    Public Class WsimpnotaResponse
        
        ''' <summary>
        ''' Holds the string that the client methods return to the caller; deserialization leaves it
        ''' Nothing when the element is absent from the reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public WsimpnotaReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal WsimpnotaReturn As String)
            MyBase.New
            Me.WsimpnotaReturn = WsimpnotaReturn
        End Sub
    End Class
    
    ''' <summary>
    ''' Wrapped request contract with a single Nome field in the body.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Wsinserirnota", WrapperNamespace:="http://DefaultNamespace", IsWrapped:=true)>  _
    Public Class WsinserirnotaRequest
        
        ''' <summary>
        ''' Unqualified child element, first in order.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="", Order:=0)>  _
        Public Nome As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Sets Nome directly, the same value the client's blocking and Begin methods assign after
        ''' construction.
        ''' </summary>
        Public Sub New(ByVal Nome As String)
            MyBase.New
            Me.Nome = Nome
        End Sub
    End Class
End Namespace
