' Defines the data contracts that a DataContractSerializer reads and writes for several request
' and response messages of one service, all in the same contract namespace. The Name in each
' DataContractAttribute, not the class name, sets the XML element name: renaming a class is
' harmless, but editing a Name breaks matching with the service's XML. Every class follows one
' pattern. A getter returns its backing field, and a setter stores a value only when it differs,
' then calls that class's own RaisePropertyChanged, which passes the property name to any
' PropertyChanged subscribers. ExtensionData lets the serializer keep unknown elements on read and
' write them again on send. Option Strict Off permits implicit narrowing and late binding, so type
' mismatches here show up at run time, not compile time.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace JucespViabilidade

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InformarAnaliseViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Partial Public Class InformarAnaliseViabilidadeOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds elements the service sent that this contract does not declare, so they are written
        ''' back when the object is re-sent. The setter raises no PropertyChanged.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns whatever the serializer stored during the last read, or Nothing on an
                ' object built in code whose extension data was never assigned.
                Return Me.extensionDataField
            End Get
            Set
                ' The serializer calls this setter while reading. Assigning Nothing from code
                ' drops any retained unknown elements, so they are not written on the next send.
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' With no IsRequired, an absent element leaves this Nothing rather than an empty array.
        ''' Check for Nothing before indexing or looping.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Resultado() As RequestResult()
            Get
                ' Returns the stored array itself, not a copy, so a caller that changes its
                ' elements alters this object's state without going through the setter.
                Return Me.ResultadoField
            End Get
            Set
                ' Only assigning a different array instance raises PropertyChanged. Changing
                ' elements inside the current array raises nothing.
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> true) Then
                    ' The new reference is stored before the event is raised, so a handler that
                    ' reads Resultado sees the new array.
                    Me.ResultadoField = value
                    ' The literal must match the property name exactly. If the property were
                    ' renamed and this string left alone, listeners waiting for the new name would
                    ' never hear of the change.
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler is copied to a local so that a handler removed on another thread between
            ' the check and the call cannot leave a Nothing delegate being invoked.
            ' PropertyChangedEvent is the hidden backing field Visual Basic creates for the event.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscriber the local is Nothing and the call is skipped, so setting
            ' properties before any handler is attached has no effect beyond storing the value.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the caller's thread, inside the property setter.
                ' An exception from a handler therefore comes out of the assignment, after the
                ' field has already been updated.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarProtcolosViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Partial Public Class ListarProtcolosViabilidadeOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' A plain pass-through like the other ExtensionData properties, with no change check and
        ''' no notification.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Neither member here sets Order, so both are written in alphabetical order: Protocolos,
        ''' then Resultado.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Protocolos() As String()
            Get
                ' Returns the stored array reference. It stays Nothing when the response left out
                ' the element, because no IsRequired is set.
                Return Me.ProtocolosField
            End Get
            Set
                ' Comparison is by reference, so a new array with the same contents still counts
                ' as a change.
                If (Object.ReferenceEquals(Me.ProtocolosField, value) <> true) Then
                    Me.ProtocolosField = value
                    ' Raised with "Protocolos" rather than "Resultado", so a listener can tell
                    ' which of the two members changed.
                    Me.RaisePropertyChanged("Protocolos")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Here Resultado is a single RequestResult, unlike the array in
        ''' InformarAnaliseViabilidadeOut. Code shared between response types cannot assume one
        ''' shape for Resultado.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                ' This is a reference check, so changing the held RequestResult in place raises
                ' nothing for this object.
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> true) Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Each class carries its own copy of this method, so any change to notification behavior
        ''' has to be repeated in every class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarProtocolosViabilidadeFilialIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Partial Public Class ListarProtocolosViabilidadeFilialIn
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing is not rejected here. With EmitDefaultValue at its default of True, an unset
        ''' Protocolo is written as a nil element, and nothing in this class requires it before
        ''' sending.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Protocolo() As String
            Get
                ' Returns the stored reference, which is Nothing until it is assigned or read from
                ' a message that carries the element.
                Return Me.ProtocoloField
            End Get
            Set
                ' Strings are compared by reference here, not by text. Assigning an equal string
                ' held in a different instance still stores it and raises PropertyChanged.
                If (Object.ReferenceEquals(Me.ProtocoloField, value) <> true) Then
                    Me.ProtocoloField = value
                    Me.RaisePropertyChanged("Protocolo")
                End If
            End Set
        End Property

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GravarStatusViabilidadeIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Partial Public Class GravarStatusViabilidadeIn
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Members without Order default to -1 and are written before every ordered member.
        ''' Protocolo is therefore always the first element, ahead of CNPJ (1), StatusDBE (2),
        ''' ReciboSolicitacao (3) and IdentificacaoSolicitacao (4).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Protocolo() As String
            Get
                Return Me.ProtocoloField
            End Get
            Set
                ' Worked case: assigning Nothing over a stored string counts as a change and
                ' raises the event. Assigning Nothing over Nothing does not, because
                ' ReferenceEquals of two Nothing values is True.
                If (Object.ReferenceEquals(Me.ProtocoloField, value) <> true) Then
                    Me.ProtocoloField = value
                    Me.RaisePropertyChanged("Protocolo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing or removing an Order value reorders the XML elements. A DataContractSerializer
        ''' reading elements out of the expected sequence leaves the later members unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property CNPJ() As String
            Get
                Return Me.CNPJField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CNPJField, value) <> true) Then
                    Me.CNPJField = value
                    Me.RaisePropertyChanged("CNPJ")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Because the setter compares references, replacing StatusDBE with a new Item that has the
        ''' same contents still notifies. Editing the Item already held raises nothing here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property StatusDBE() As Item
            Get
                Return Me.StatusDBEField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusDBEField, value) <> true) Then
                    ' Only the reference is kept. The caller's Item object is shared, not copied,
                    ' so later edits the caller makes to it show up through this property.
                    Me.StatusDBEField = value
                    Me.RaisePropertyChanged("StatusDBE")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Orders 3 and 4 keep these members after StatusDBE. A new member should take Order 5 or
        ''' higher, so the elements already in place do not shift.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property ReciboSolicitacao() As String
            Get
                Return Me.ReciboSolicitacaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReciboSolicitacaoField, value) <> true) Then
                    Me.ReciboSolicitacaoField = value
                    Me.RaisePropertyChanged("ReciboSolicitacao")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property IdentificacaoSolicitacao() As String
            Get
                Return Me.IdentificacaoSolicitacaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IdentificacaoSolicitacaoField, value) <> true) Then
                    Me.IdentificacaoSolicitacaoField = value
                    Me.RaisePropertyChanged("IdentificacaoSolicitacao")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Within this class it is called only from the setters, each time after the backing field
        ''' has already changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GravarStatusViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Partial Public Class GravarStatusViabilidadeOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' With one data member, the default Order has no effect on where the element is placed.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> true) Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is Me, so a handler attached to several message objects can tell
                ' which one changed.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="LiberarCCMOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Partial Public Class LiberarCCMOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Same shape as GravarStatusViabilidadeOut.Resultado. The two contracts differ only in
        ''' their contract Name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> true) Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarSituacaoInscricaoMunicipalOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Partial Public Class ConsultarSituacaoInscricaoMunicipalOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Response with the current municipal registration status. The wire order is Protocolo (no
        ''' Order), then CNPJ 1, NrInscricaoMunicipal 2, SituacaoAnalise 3, Observacoes 4, Resultado
        ''' 5, fg_ccm_liberado 6 and dt_ccm 7.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Protocolo() As String
            Get
                Return Me.ProtocoloField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ProtocoloField, value) <> true) Then
                    Me.ProtocoloField = value
                    Me.RaisePropertyChanged("Protocolo")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property CNPJ() As String
            Get
                Return Me.CNPJField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CNPJField, value) <> true) Then
                    Me.CNPJField = value
                    Me.RaisePropertyChanged("CNPJ")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Kept as String, so leading zeros and any formatting in the number pass through a round
        ''' trip unchanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property NrInscricaoMunicipal() As String
            Get
                Return Me.NrInscricaoMunicipalField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NrInscricaoMunicipalField, value) <> true) Then
                    Me.NrInscricaoMunicipalField = value
                    Me.RaisePropertyChanged("NrInscricaoMunicipal")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property SituacaoAnalise() As Item
            Get
                Return Me.SituacaoAnaliseField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SituacaoAnaliseField, value) <> true) Then
                    Me.SituacaoAnaliseField = value
                    Me.RaisePropertyChanged("SituacaoAnalise")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property Observacoes() As String
            Get
                Return Me.ObservacoesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ObservacoesField, value) <> true) Then
                    Me.ObservacoesField = value
                    Me.RaisePropertyChanged("Observacoes")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> true) Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Nullable lets the message tell an absent or nil flag (Nothing) apart from an explicit
        ''' False. Check HasValue before reading Value, because Value throws
        ''' InvalidOperationException on Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>  _
        Public Property fg_ccm_liberado() As System.Nullable(Of Boolean)
            Get
                ' Returns a copy of the Nullable structure, so changing the copy does not touch
                ' the stored flag.
                Return Me.fg_ccm_liberadoField
            End Get
            Set
                ' Nullable Equals compares values, unlike the reference checks above. Setting True
                ' over True, or Nothing over Nothing, raises nothing. Moving between Nothing and
                ' False does raise the event.
                If (Me.fg_ccm_liberadoField.Equals(value) <> true) Then
                    ' Assigning Nothing clears the flag. Since EmitDefaultValue is left at True,
                    ' the serializer then writes a nil element for it.
                    Me.fg_ccm_liberadoField = value
                    Me.RaisePropertyChanged("fg_ccm_liberado")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Check HasValue before reading Value here too. Date equality compares ticks only, so two
        ''' values for the same instant that differ only in Kind count as equal, and switching Kind
        ''' alone raises no event.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>  _
        Public Property dt_ccm() As System.Nullable(Of Date)
            Get
                Return Me.dt_ccmField
            End Get
            Set
                ' Equality covers the date and time value, so assigning the same instant again
                ' raises no PropertyChanged.
                If (Me.dt_ccmField.Equals(value) <> true) Then
                    Me.dt_ccmField = value
                    Me.RaisePropertyChanged("dt_ccm")
                End If
            End Set
        End Property

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' PropertyChangedEventArgs carries only the name. A handler reads the new value
                ' back from the sender through the matching property.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
