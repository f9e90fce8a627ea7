Namespace JucespViabilidade
    
#If False Then ' AnaliseOrgao: a repeat of the class in EstruturaViabilidade.vb, which the build takes (README).
    ''' <summary>
    ''' Data contract for one agency's analysis. Its Name and Namespace set the XML element the
    ''' serializer reads and writes; the class name does not. Both must stay exactly as the service
    ''' publishes them. Unlike the other contracts here, this one sits in the
    ''' "Jucesp.Services.Data/01" namespace, and a mismatch leaves incoming elements unbound.
    ''' Serializable also allows runtime serialization, which works on the private fields rather
    ''' than on the properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AnaliseOrgao", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class AnaliseOrgao
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds XML elements the contract does not declare, so a message that is read and then
        ''' written back keeps them. NonSerialized keeps this field out of runtime field
        ''' serialization. Only the data-contract serializer fills it, through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets runtime deserialization succeed when a stored stream lacks this
        ''' field, leaving it at Nothing. The type is Nullable, so an absent date stays Nothing
        ''' instead of becoming the minimum Date value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValidadeOrgaoField As System.Nullable(Of Date)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoAnaliseField As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrgaoField As Item
        
        ''' <summary>
        ''' Arrays of items from the service. The field is Nothing when the element is missing and
        ''' an empty array when the element arrives with no children, so callers must check for
        ''' Nothing before looping.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RestricoesField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IndeferimentosField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EnderecosViabilidadeField() As EnderecoViabilidade
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CnaeAnalisesField() As CnaeAnalise
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AuxiliarAnalisesField() As AuxiliarAnalise
        
        ''' <summary>
        ''' Browsable(false) hides this property from property grids and designers. The
        ''' data-contract serializer reaches it through IExtensibleDataObject and swaps the stored
        ''' object in and out without raising PropertyChanged.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DataMember with no Order is written before every ordered member, so ValidadeOrgao
        ''' leads the element, followed by Orders 1 through 7 as declared. Members without
        ''' IsRequired may be absent on the wire, which leaves the property at Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ValidadeOrgao() As System.Nullable(Of Date)
            Get
                Return Me.ValidadeOrgaoField
            End Get
            Set
                ' Nullable Equals compares values. Nothing against Nothing, or a date against the
                ' same date, counts as equal and raises nothing. Going from Nothing to a date, or
                ' between two different dates, assigns the value and raises one event. Ticks are
                ' compared, so the same day with a different time of day counts as a change.
                If (Me.ValidadeOrgaoField.Equals(value) = false) Then
                    Me.ValidadeOrgaoField = value
                    ' The field is updated before the event fires, so a handler that reads
                    ' ValidadeOrgao sees the new value.
                    Me.RaisePropertyChanged("ValidadeOrgao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property ResultadoAnalise() As Item
            Get
                Return Me.ResultadoAnaliseField
            End Get
            Set
                ' ReferenceEquals compares identity, not content. Assigning a different Item
                ' instance with the same data still raises PropertyChanged, while changing the
                ' Item already held raises nothing here. Setting Nothing when the field is already
                ' Nothing is skipped.
                If (Object.ReferenceEquals(Me.ResultadoAnaliseField, value) <> true) Then
                    Me.ResultadoAnaliseField = value
                    Me.RaisePropertyChanged("ResultadoAnalise")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property Orgao() As Item
            Get
                Return Me.OrgaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrgaoField, value) <> true) Then
                    Me.OrgaoField = value
                    Me.RaisePropertyChanged("Orgao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the array held by the object, not a copy. Writing into its elements
        ''' changes this contract without any notification; only assigning a different array raises
        ''' Restricoes.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property Restricoes() As Item()
            Get
                Return Me.RestricoesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RestricoesField, value) <> true) Then
                    Me.RestricoesField = value
                    Me.RaisePropertyChanged("Restricoes")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property Indeferimentos() As Item()
            Get
                Return Me.IndeferimentosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IndeferimentosField, value) <> true) Then
                    Me.IndeferimentosField = value
                    Me.RaisePropertyChanged("Indeferimentos")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order values fix the sequence of elements on the wire. The reader expects elements in
        ''' this sequence, so moving a member or changing its Order changes where it appears in the
        ''' XML the service exchanges.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property EnderecosViabilidade() As EnderecoViabilidade()
            Get
                Return Me.EnderecosViabilidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EnderecosViabilidadeField, value) <> true) Then
                    Me.EnderecosViabilidadeField = value
                    Me.RaisePropertyChanged("EnderecosViabilidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>  _
        Public Property CnaeAnalises() As CnaeAnalise()
            Get
                Return Me.CnaeAnalisesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CnaeAnalisesField, value) <> true) Then
                    Me.CnaeAnalisesField = value
                    Me.RaisePropertyChanged("CnaeAnalises")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>  _
        Public Property AuxiliarAnalises() As AuxiliarAnalise()
            Get
                Return Me.AuxiliarAnalisesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AuxiliarAnalisesField, value) <> true) Then
                    Me.AuxiliarAnalisesField = value
                    Me.RaisePropertyChanged("AuxiliarAnalises")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each class declares its own event. Handlers run synchronously inside the setter that
        ''' caused the change, on the caller's thread. An exception thrown by a handler propagates
        ''' out of that setter after the field has already been changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters can call this before any
        ''' listener exists, including while the serializer fills the object. The method is
        ''' Protected so a derived class can raise notifications for its own members.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
#End If
    
    ''' <summary>
    ''' Response contract whose Resultado holds an array of RequestResult, whereas the other
    ''' responses below carry a single one. It uses the namespace shared by all the contracts that
    ''' follow, so the Namespace string must match across them exactly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InformarAnaliseViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Public Class InformarAnaliseViabilidadeOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoField() As RequestResult
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the only member and has no Order. An absent element leaves Resultado as Nothing,
        ''' which callers must tell apart from an empty array before iterating.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Resultado() As RequestResult()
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The Name value must match the service's element name letter for letter, spelling included,
    ''' so change it only to follow what the service actually publishes. The class name can differ
    ''' from Name without effect on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarProtcolosViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Public Class ListarProtcolosViabilidadeOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Protocol strings kept in the order the XML delivers them. Nothing here checks for
        ''' duplicates, Nothing entries or empty strings.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocolosField() As String
        
        ''' <summary>
        ''' Travels beside the protocol list in the same response. Either member may be absent
        ''' independently, so one can be Nothing while the other is filled.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoField As RequestResult
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Neither member sets Order, so the serializer writes them alphabetically: Protocolos
        ''' first, then Resultado. Renaming either property without giving its DataMember an
        ''' explicit Name would change both its element name and its position.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Protocolos() As String()
            Get
                Return Me.ProtocolosField
            End Get
            Set
                ' An array counts as changed only when a different array instance is assigned.
                ' Building a new array with identical strings still raises Protocolos.
                If (Object.ReferenceEquals(Me.ProtocolosField, value) <> true) Then
                    Me.ProtocolosField = value
                    Me.RaisePropertyChanged("Protocolos")
                End If
            End Set
        End Property
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Request contract carrying one protocol string. DebuggerStepThrough makes the debugger step
    ''' over these accessors instead of into them, so step-by-step tracing passes straight through
    ''' the properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarProtocolosViabilidadeFilialIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Public Class ListarProtocolosViabilidadeFilialIn
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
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
                ' ReferenceEquals on strings compares instances. Equal text built separately, for
                ' example "123" read from two sources, counts as a change and raises Protocolo.
                ' Assigning the same instance again raises nothing. The setter does no trimming or
                ' format checking.
                If (Object.ReferenceEquals(Me.ProtocoloField, value) <> true) Then
                    Me.ProtocoloField = value
                    Me.RaisePropertyChanged("Protocolo")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Request that records a status for one protocol. Members go out in the order Protocolo, CNPJ,
    ''' StatusDBE, ReciboSolicitacao, IdentificacaoSolicitacao, because Protocolo has no Order and
    ''' the rest use 1 through 4.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GravarStatusViabilidadeIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Public Class GravarStatusViabilidadeIn
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloField As String
        
        ''' <summary>
        ''' Kept as a string, so leading zeros and any punctuation survive exactly as assigned.
        ''' Nothing in this class normalises, validates or limits its length.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CNPJField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusDBEField As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReciboSolicitacaoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdentificacaoSolicitacaoField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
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
        ''' The Item is written in whatever state it holds at serialization time. Edits made to it
        ''' after assignment are sent too, though they raise no event here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property StatusDBE() As Item
            Get
                Return Me.StatusDBEField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusDBEField, value) <> true) Then
                    Me.StatusDBEField = value
                    Me.RaisePropertyChanged("StatusDBE")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' An absent or nil element deserializes to Nothing, while an empty element gives an empty
        ''' string. Code that reads this value should treat the two cases separately if the
        ''' difference matters.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Response with a single RequestResult. A Nothing Resultado after deserialization means the
    ''' element was absent or nil in the reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GravarStatusViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Public Class GravarStatusViabilidadeOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoField As RequestResult
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                ' Only a new instance raises Resultado. A listener watching this object will not
                ' see changes made inside the RequestResult it already holds.
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> true) Then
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
    ''' Has the same shape as GravarStatusViabilidadeOut but is a separate contract with its own
    ''' Name. The serializer maps each class to its own element name, so one cannot be read in place
    ''' of the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="LiberarCCMOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Public Class LiberarCCMOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoField As RequestResult
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                ' Same identity rule as the other setters: assigning Nothing over a held
                ' RequestResult raises one event, and assigning Nothing again raises none.
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> true) Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The string passed must match the property name exactly. A listener that compares
        ''' PropertyName against a property name will miss any notification whose text differs,
        ''' including by case.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
