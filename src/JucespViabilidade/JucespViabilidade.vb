' Defines the data contracts for the results of several service operations under one XML contract
' namespace. The data contract serializer and the Serializable formatters use these classes to
' turn service payloads into objects and back. A risk query result nests as
' ConsultarRiscoPrevioOut, then ConsultarRiscoPrevioOrgao, then ConsultarRiscoAvaliacoes, then
' ConsultarRiscoAvaliacoesCnae, and its validation outcome sits in ValidationModelDetail. Each
' class keeps elements it does not recognise in ExtensionData so they survive a round trip. Every
' property setter raises PropertyChanged only when its comparison sees a change.
Namespace JucespViabilidade
    ''' <summary>
    ''' The DataContract Name fixes the XML element name on the wire, so renaming the class does not
    ''' change the contract. Renaming the Name or Namespace argument does, and then payloads from
    ''' the other side stop matching. Serializable lets formatter-based serialization work alongside
    ''' the data contract serializer. DebuggerStepThrough makes the debugger step over these
    ''' accessors.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarSituacaoInscricaoMunicipalOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ConsultarSituacaoInscricaoMunicipalOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds elements from an incoming payload that match no DataMember, so they can be written
        ''' back out unchanged. NonSerialized leaves this field out of formatter serialization only;
        ''' the data contract serializer handles it through IExtensibleDataObject.
        ''' </summary>
        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField lets formatter deserialization accept a stream that lacks this field and
        ''' leave it Nothing instead of failing. Every data field below carries the same marker for
        ''' the same reason.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ProtocoloField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CNPJField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private NrInscricaoMunicipalField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SituacaoAnaliseField As Item

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ObservacoesField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ResultadoField As RequestResult

        ''' <summary>
        ''' Nullable, so a payload that leaves the flag out stays Nothing and is not read as False.
        ''' Callers must check HasValue before reading Value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private fg_ccm_liberadoField As System.Nullable(Of Boolean)

        ''' <summary>
        ''' Nullable for the same reason as the flag above: a missing date stays Nothing and never
        ''' turns into Date.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private dt_ccmField As System.Nullable(Of Date)

        ''' <summary>
        ''' Browsable(False) hides this from property grids. Its setter raises no PropertyChanged,
        ''' because the serializer manages it and it is not part of the data.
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
        ''' A DataMember with no Order sorts before every member that has one. On the wire this
        ''' class therefore runs Protocolo, CNPJ (1), NrInscricaoMunicipal (2), SituacaoAnalise (3),
        ''' Observacoes (4), Resultado (5), fg_ccm_liberado (6), dt_ccm (7). Changing an Order value
        ''' changes the XML element sequence.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Protocolo() As String
            Get
                Return Me.ProtocoloField
            End Get
            Set
                ' The check compares references, not text. If the field holds one string instance
                ' and an equal but separate instance is assigned, the event still fires. Assigning
                ' the same instance, or Nothing when the field is already Nothing, does nothing.
                ' The string setters that follow behave the same way.
                If Object.ReferenceEquals(Me.ProtocoloField, value) <> True Then
                    Me.ProtocoloField = value
                    Me.RaisePropertyChanged("Protocolo")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)> _
        Public Property CNPJ() As String
            Get
                Return Me.CNPJField
            End Get
            Set
                If Object.ReferenceEquals(Me.CNPJField, value) <> True Then
                    Me.CNPJField = value
                    Me.RaisePropertyChanged("CNPJ")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)> _
        Public Property NrInscricaoMunicipal() As String
            Get
                Return Me.NrInscricaoMunicipalField
            End Get
            Set
                If Object.ReferenceEquals(Me.NrInscricaoMunicipalField, value) <> True Then
                    Me.NrInscricaoMunicipalField = value
                    Me.RaisePropertyChanged("NrInscricaoMunicipal")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The comparison is by reference, so changing properties on the Item already stored here
        ''' raises no event on this object. Only assigning a different instance does.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)> _
        Public Property SituacaoAnalise() As Item
            Get
                Return Me.SituacaoAnaliseField
            End Get
            Set
                If Object.ReferenceEquals(Me.SituacaoAnaliseField, value) <> True Then
                    Me.SituacaoAnaliseField = value
                    Me.RaisePropertyChanged("SituacaoAnalise")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)> _
        Public Property Observacoes() As String
            Get
                Return Me.ObservacoesField
            End Get
            Set
                If Object.ReferenceEquals(Me.ObservacoesField, value) <> True Then
                    Me.ObservacoesField = value
                    Me.RaisePropertyChanged("Observacoes")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)> _
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                ' Same reference rule as the other setters: replacing the RequestResult instance
                ' notifies, while mutating the current one does not.
                If Object.ReferenceEquals(Me.ResultadoField, value) <> True Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)> _
        Public Property fg_ccm_liberado() As System.Nullable(Of Boolean)
            Get
                Return Me.fg_ccm_liberadoField
            End Get
            Set
                ' Nullable.Equals compares values, so Nothing against Nothing counts as equal. For
                ' example, a field holding True with False assigned raises the event, while
                ' assigning True again does not.
                If Me.fg_ccm_liberadoField.Equals(value) <> True Then
                    Me.fg_ccm_liberadoField = value
                    Me.RaisePropertyChanged("fg_ccm_liberado")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)> _
        Public Property dt_ccm() As System.Nullable(Of Date)
            Get
                Return Me.dt_ccmField
            End Get
            Set
                ' Date equality compares ticks, so two values on the same day that differ by one
                ' tick still count as a change and raise the event. Nothing against Nothing raises
                ' nothing.
                If Me.dt_ccmField.Equals(value) <> True Then
                    Me.dt_ccmField = value
                    Me.RaisePropertyChanged("dt_ccm")
                End If
            End Set
        End Property

        ''' <summary>
        ''' With no subscribers, VB's RaiseEvent does nothing, so objects built by the serializer
        ''' can be filled in before anyone listens.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected so that derived contracts such as ConsultarRiscoPrevioOut can notify through
        ''' this event. The string passed in must match the property name exactly: renaming a
        ''' property without changing its literal leaves bound listeners waiting on a name that
        ''' never arrives.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Both data members here have no Order, so the serializer falls back to alphabetical order:
    ''' Protocolos, then Resultado.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarProtocolosAnaliseDispensaOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ListarProtocolosAnaliseDispensaOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' An array of strings. A payload without the element leaves it Nothing rather than an
        ''' empty array, so callers must test for Nothing before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ProtocolosField() As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ResultadoField As RequestResult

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
        Public Property Protocolos() As String()
            Get
                Return Me.ProtocolosField
            End Get
            Set
                ' Only assigning a different array raises the event. Writing into an element of
                ' the current array, as in Protocolos(0) = x, changes the data silently.
                If Object.ReferenceEquals(Me.ProtocolosField, value) <> True Then
                    Me.ProtocolosField = value
                    Me.RaisePropertyChanged("Protocolos")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                If Object.ReferenceEquals(Me.ResultadoField, value) <> True Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' KnownType lets the serializer accept a ConsultarRiscoPrevioOut wherever this type is
    ''' declared, read through the xsi:type on the element. Without it, such a payload would fail to
    ''' deserialize. The class has no data members of its own and exists to be a base contract.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnCallDetail", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ConsultarRiscoPrevioOut)), _
     System.Serializable()> _
    Public Class ReturnCallDetail
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' A derived contract inherits this field, so one ExtensionData store covers unknown
        ''' elements for the whole object, base and derived alike.
        ''' </summary>
        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        <Global.System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Derived classes call this to notify, and the sender passed is the derived instance
        ''' itself.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Inherits ExtensionData, PropertyChanged and RaisePropertyChanged from ReturnCallDetail
    ''' rather than declaring its own. Base members serialize before derived ones, but the base has
    ''' none, so the sequence runs Protocolo, Orgaos (1), Validacao (2).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarRiscoPrevioOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ConsultarRiscoPrevioOut
        Inherits ReturnCallDetail

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ProtocoloField As String

        ''' <summary>
        ''' Holds one entry per ConsultarRiscoPrevioOrgao in the payload. When the element is absent
        ''' it is Nothing, not empty.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private OrgaosField() As ConsultarRiscoPrevioOrgao

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ValidacaoField As ValidationModelDetail

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Protocolo() As String
            Get
                Return Me.ProtocoloField
            End Get
            Set
                If Object.ReferenceEquals(Me.ProtocoloField, value) <> True Then
                    Me.ProtocoloField = value
                    ' Calls the inherited notifier, so handlers attached to the base
                    ' PropertyChanged event see changes from this derived class too.
                    Me.RaisePropertyChanged("Protocolo")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)> _
        Public Property Orgaos() As ConsultarRiscoPrevioOrgao()
            Get
                Return Me.OrgaosField
            End Get
            Set
                If Object.ReferenceEquals(Me.OrgaosField, value) <> True Then
                    Me.OrgaosField = value
                    Me.RaisePropertyChanged("Orgaos")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the validation outcome nested inside this result. Replacing the instance notifies,
        ''' but editing its Codigo or Mensagens notifies on the ValidationModelDetail itself, not
        ''' here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)> _
        Public Property Validacao() As ValidationModelDetail
            Get
                Return Me.ValidacaoField
            End Get
            Set
                If Object.ReferenceEquals(Me.ValidacaoField, value) <> True Then
                    Me.ValidacaoField = value
                    Me.RaisePropertyChanged("Validacao")
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Neither member has an Order, so they serialize alphabetically: Codigo, then Mensagens.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ValidationModelDetail", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ValidationModelDetail
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' A plain Integer, not Nullable. A payload missing this element leaves 0, which cannot be
        ''' told apart from an explicit 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CodigoField As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private MensagensField() As MessageDetail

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
        Public Property Codigo() As Integer
            Get
                Return Me.CodigoField
            End Get
            Set
                ' Integer.Equals compares values. For example, with 3 stored, assigning 3 raises
                ' nothing and assigning 4 raises the event.
                If Me.CodigoField.Equals(value) <> True Then
                    Me.CodigoField = value
                    Me.RaisePropertyChanged("Codigo")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Mensagens() As MessageDetail()
            Get
                Return Me.MensagensField
            End Get
            Set
                ' Compares by reference, so changing elements inside the existing MessageDetail
                ' array raises no event.
                If Object.ReferenceEquals(Me.MensagensField, value) <> True Then
                    Me.MensagensField = value
                    Me.RaisePropertyChanged("Mensagens")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' One entry of ConsultarRiscoPrevioOut.Orgaos, pairing an identifier with its evaluations. On
    ''' the wire the order is IdOrgao, then Avaliacoes (1).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarRiscoPrevioOrgao", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ConsultarRiscoPrevioOrgao
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Nullable Short, so an absent identifier stays Nothing instead of 0. Values outside the
        ''' Short range, -32768 to 32767, cannot be held here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private IdOrgaoField As System.Nullable(Of Short)

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AvaliacoesField As ConsultarRiscoAvaliacoes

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
        Public Property IdOrgao() As System.Nullable(Of Short)
            Get
                Return Me.IdOrgaoField
            End Get
            Set
                ' Value comparison through Nullable.Equals. For example, a field holding 5 with 5
                ' assigned raises nothing, while assigning Nothing raises the event.
                If Me.IdOrgaoField.Equals(value) <> True Then
                    Me.IdOrgaoField = value
                    Me.RaisePropertyChanged("IdOrgao")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)> _
        Public Property Avaliacoes() As ConsultarRiscoAvaliacoes
            Get
                Return Me.AvaliacoesField
            End Get
            Set
                If Object.ReferenceEquals(Me.AvaliacoesField, value) <> True Then
                    Me.AvaliacoesField = value
                    Me.RaisePropertyChanged("Avaliacoes")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Groups the evaluations for one ConsultarRiscoPrevioOrgao. Cnaes has no Order and comes
    ''' first; AtividadesAuxiliares follows with Order 1.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarRiscoAvaliacoes", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ConsultarRiscoAvaliacoes
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Either array may be Nothing when the payload omits it, so code walking the evaluations
        ''' must check both arrays separately.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CnaesField() As ConsultarRiscoAvaliacoesCnae

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AtividadesAuxiliaresField() As ConsultarRiscoAvaliacoesAtividadeAuxiliar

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
        Public Property Cnaes() As ConsultarRiscoAvaliacoesCnae()
            Get
                Return Me.CnaesField
            End Get
            Set
                If Object.ReferenceEquals(Me.CnaesField, value) <> True Then
                    Me.CnaesField = value
                    Me.RaisePropertyChanged("Cnaes")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)> _
        Public Property AtividadesAuxiliares() As ConsultarRiscoAvaliacoesAtividadeAuxiliar()
            Get
                Return Me.AtividadesAuxiliaresField
            End Get
            Set
                If Object.ReferenceEquals(Me.AtividadesAuxiliaresField, value) <> True Then
                    Me.AtividadesAuxiliaresField = value
                    Me.RaisePropertyChanged("AtividadesAuxiliares")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Both members have no Order, so the sequence is alphabetical: Codigo, then Risco. Codigo here
    ''' is a String, unlike the Integer Codigo in ValidationModelDetail, so values such as leading
    ''' zeros survive unchanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarRiscoAvaliacoesCnae", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"), _
     System.Serializable()> _
    Public Class ConsultarRiscoAvaliacoesCnae
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CodigoField As String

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
                ' Reference comparison again: an equal code held in a different string instance
                ' still fires PropertyChanged.
                If Object.ReferenceEquals(Me.CodigoField, value) <> True Then
                    Me.CodigoField = value
                    Me.RaisePropertyChanged("Codigo")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Risco() As ConsultarRiscoAvaliacoesRisco
            Get
                Return Me.RiscoField
            End Get
            Set
                ' Only swapping in another ConsultarRiscoAvaliacoesRisco instance notifies.
                ' Changes made inside the current instance raise nothing here.
                If Object.ReferenceEquals(Me.RiscoField, value) <> True Then
                    Me.RiscoField = value
                    Me.RaisePropertyChanged("Risco")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is always this instance, and the argument names the property that
            ' changed. Listeners read the new value back through that property.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
