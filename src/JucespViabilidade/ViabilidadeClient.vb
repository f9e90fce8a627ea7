'------------------------------------------------------------------------------
' The viability service's contract (IViabilidade) and its client, with the three operations the
' RedeSim company query calls, and the data contracts that JucespViabilidade.vb names and the
' generated folder lacks. The endpoint is named in app.config (Jucesp_BasicHttpBinding).
'------------------------------------------------------------------------------
Namespace JucespViabilidade

    ''' <summary>
    ''' Contract for the viability service. It has no XmlSerializerFormat attribute, so WCF's
    ''' default data-contract serializer handles the messages. Each operation names an explicit
    ''' Action and ReplyAction, and the service dispatches on those strings rather than on the .NET
    ''' method names.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01", ConfigurationName:="JucespViabilidade.IViabilidade")> _
    Public Interface IViabilidade

        ''' <summary>
        ''' The Action string must match the service exactly, including the spelling "Protcolos".
        ''' The FaultContract makes a service fault arrive as FaultException(Of JucespFault) instead
        ''' of a plain FaultException.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ListarProtcolosViabilidade", ReplyAction:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ListarProtcolosViabilidadeResponse"), _
         System.ServiceModel.FaultContractAttribute(GetType(JucespFault), Action:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ListarProtcolosViabilidadeJucespFaultFault", Name:="JucespFault")> _
        Function ListarProtcolosViabilidade(ByVal request As ListarProtcolosViabilidadeIn) As ListarProtcolosViabilidadeOut

        ''' <summary>
        ''' Same pattern as the list operation: explicit request and reply actions under the
        ''' IViabilidade prefix, plus a typed JucespFault fault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ConsultarDadosProtocoloViabilidade", ReplyAction:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ConsultarDadosProtocoloViabilidadeResponse"), _
         System.ServiceModel.FaultContractAttribute(GetType(JucespFault), Action:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ConsultarDadosProtocoloViabilidadeJucespFaultFault", Name:="JucespFault")> _
        Function ConsultarDadosProtocoloViabilidade(ByVal request As ConsultarDadosProtocoloViabilidadeIn) As ConsultarDadosProtocoloViabilidadeOut

        ''' <summary>
        ''' Status query. A fault is thrown to the caller as FaultException(Of JucespFault) under
        ''' the fault action shown.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ConsultarStatusViabilidade", ReplyAction:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ConsultarStatusViabilidadeResponse"), _
         System.ServiceModel.FaultContractAttribute(GetType(JucespFault), Action:="Jucesp.Services.Viabilidades.Viabilidade/01/IViabilidade/ConsultarStatusViabilidadeJucespFaultFault", Name:="JucespFault")> _
        Function ConsultarStatusViabilidade(ByVal request As ConsultarStatusViabilidadeIn) As ConsultarStatusViabilidadeOut

    End Interface

    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Partial Public Class ViabilidadeClient
        Inherits System.ServiceModel.ClientBase(Of JucespViabilidade.IViabilidade)
        Implements JucespViabilidade.IViabilidade

        ''' <summary>
        ''' ClientBase loads the binding and address from the configuration endpoint with this name.
        ''' That endpoint's contract attribute must equal the contract's ConfigurationName, or
        ''' construction throws.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Each client method forwards straight to the channel that ClientBase creates. The channel
        ''' opens on the first call, and faults or transport errors propagate as exceptions with no
        ''' handling here.
        ''' </summary>
        Public Function ListarProtcolosViabilidade(ByVal request As ListarProtcolosViabilidadeIn) As ListarProtcolosViabilidadeOut Implements JucespViabilidade.IViabilidade.ListarProtcolosViabilidade
            Return MyBase.Channel.ListarProtcolosViabilidade(request)
        End Function

        ''' <summary>
        ''' Passes the request through to the service unchanged and returns whatever the channel
        ''' deserialises.
        ''' </summary>
        Public Function ConsultarDadosProtocoloViabilidade(ByVal request As ConsultarDadosProtocoloViabilidadeIn) As ConsultarDadosProtocoloViabilidadeOut Implements JucespViabilidade.IViabilidade.ConsultarDadosProtocoloViabilidade
            Return MyBase.Channel.ConsultarDadosProtocoloViabilidade(request)
        End Function

        ''' <summary>
        ''' Same pass-through as the other two operations. A failed call can leave the client in the
        ''' Faulted state, after which further calls through this instance fail.
        ''' </summary>
        Public Function ConsultarStatusViabilidade(ByVal request As ConsultarStatusViabilidadeIn) As ConsultarStatusViabilidadeOut Implements JucespViabilidade.IViabilidade.ConsultarStatusViabilidade
            Return MyBase.Channel.ConsultarStatusViabilidade(request)
        End Function

    End Class

    ''' <summary>
    ''' Code-and-message pair in the service's data-contract namespace. IExtensibleDataObject keeps
    ''' elements this class does not know so they survive a round trip, and INotifyPropertyChanged
    ''' lets bound UI follow changes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="MessageDetail", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class MessageDetail
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Marked NonSerialized so Serializable-based serialization skips it. It only matters to
        ''' the data-contract serializer through the ExtensionData property.
        ''' </summary>
        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField lets Serializable-based deserialization accept a stream that lacks this
        ''' field, leaving it Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CodigoField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private MensagemField As String

        ''' <summary>
        ''' Filled by the data-contract serializer with unknown members on read and written back out
        ''' on serialization. Browsable(False) hides it from property grids.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' DataMember with no explicit name, so the element name is the property name and renaming
        ''' the property changes the wire format.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Codigo() As String
            Get
                Return Me.CodigoField
            End Get
            Set
                ' The guard compares references, not text. Assigning an equal string from another
                ' instance still raises PropertyChanged, while assigning the same instance, or
                ' Nothing over Nothing, does not.
                If Object.ReferenceEquals(Me.CodigoField, value) <> True Then
                    Me.CodigoField = value
                    Me.RaisePropertyChanged("Codigo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The message text of the pair, serialized under the element name Mensagem.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Mensagem() As String
            Get
                Return Me.MensagemField
            End Get
            Set
                ' Same reference-equality guard as Codigo, so a notification fires only when a
                ' different object is stored.
                If Object.ReferenceEquals(Me.MensagemField, value) <> True Then
                    Me.MensagemField = value
                    Me.RaisePropertyChanged("Mensagem")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raised from each setter with the property's name as a literal string, so a rename must
        ''' update that string too.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' RaiseEvent with no subscribers does nothing in Visual Basic, so no null check is needed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Risk classification with a code and a description, used as the nested Risco of
    ''' ConsultarRiscoAvaliacoesAtividadeAuxiliar.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarRiscoAvaliacoesRisco", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ConsultarRiscoAvaliacoesRisco
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Kept out of Serializable-based serialization; the data-contract serializer uses it
        ''' through ExtensionData.
        ''' </summary>
        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Optional in older serialized streams, where it defaults to Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CodigoField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private DescricaoField As String

        <Global.System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized as the element Codigo in the contract namespace.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Codigo() As String
            Get
                Return Me.CodigoField
            End Get
            Set
                ' Reference comparison: an equal but distinct string still counts as a change and
                ' notifies.
                If Object.ReferenceEquals(Me.CodigoField, value) <> True Then
                    Me.CodigoField = value
                    Me.RaisePropertyChanged("Codigo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Serialized as the element Descricao, the readable counterpart of Codigo.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Descricao() As String
            Get
                Return Me.DescricaoField
            End Get
            Set
                ' Notifies only when the stored reference changes.
                If Object.ReferenceEquals(Me.DescricaoField, value) <> True Then
                    Me.DescricaoField = value
                    Me.RaisePropertyChanged("Descricao")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Auxiliary activity entry: its own code plus a nested ConsultarRiscoAvaliacoesRisco.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarRiscoAvaliacoesAtividadeAuxiliar", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ConsultarRiscoAvaliacoesAtividadeAuxiliar
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CodigoField As String

        ''' <summary>
        ''' Nested risk object. It stays Nothing when the reply has no Risco element, so readers
        ''' must check before using its Codigo or Descricao.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private RiscoField As ConsultarRiscoAvaliacoesRisco

        <Global.System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Codigo() As String
            Get
                Return Me.CodigoField
            End Get
            Set
                If Object.ReferenceEquals(Me.CodigoField, value) <> True Then
                    Me.CodigoField = value
                    Me.RaisePropertyChanged("Codigo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Serialized as a nested element. Replacing the whole object raises Risco here, but
        ''' changing a property of the existing risk object raises only that object's own event.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Risco() As ConsultarRiscoAvaliacoesRisco
            Get
                Return Me.RiscoField
            End Get
            Set
                ' For an object reference this is identity: reassigning the same instance raises
                ' nothing.
                If Object.ReferenceEquals(Me.RiscoField, value) <> True Then
                    Me.RiscoField = value
                    Me.RaisePropertyChanged("Risco")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Any subscriber receives the property name as a plain string, so renames must keep these
        ''' literals in step.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
