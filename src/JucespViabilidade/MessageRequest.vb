' Defines the data contracts exchanged with a viability service: a MessageRequest base that
' carries an AuthenticationHeader, request and result classes derived from it, and the Item code
' and description pair that they reference. Each class is marked for both DataContractSerializer
' and the classic [Serializable] runtime. Each one keeps unrecognised XML in ExtensionData, so a
' read and write round trip keeps elements this contract does not know. Setters store a value and
' raise PropertyChanged only when it differs from the current one. They compare strings, arrays
' and objects by reference, and Date, Boolean and nullable values with Equals. Derived classes
' report changes through the event and the protected helper they inherit from MessageRequest.
Namespace JucespViabilidade
    
    ''' <summary>
    ''' The KnownType list lets the serializer read or write any of these subclasses wherever a
    ''' MessageRequest is declared. A subclass that is not listed here fails as an unexpected type
    ''' when sent through such a member. Members are qualified by the namespace of the contract that
    ''' declares them, so AuthenticationHeader is written in this base namespace and comes before
    ''' every derived member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="MessageRequest", [Namespace]:="Jucesp.Services.Viabilidades.Data/01"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ConsultarStatusViabilidadeIn)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InformarAnaliseViabilidadeIn)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ListarProtcolosViabilidadeIn)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ListarTodosProtocolosViabilidadeIn)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ListarTodosProtocolosViabilidadeOut)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ListarProtocolosViabilidadeFilialOut)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(LiberarCCMIn)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ConsultarSituacaoInscricaoMunicipalIn)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ListarProtocolosAnaliseDispensaIn)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ConsultarDadosProtocoloViabilidadeIn))>  _
    Public Class MessageRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Collects XML elements the contract does not recognise while DataContractSerializer
        ''' reads, and writes them back on the next write. NonSerialized makes the [Serializable]
        ''' runtime formatters skip it, because ExtensionDataObject cannot be formatted that way.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a [Serializable] stream that lacks this field still deserialize; the
        ''' header is then left as Nothing instead of causing a failure.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AuthenticationHeaderField As AuthenticationHeader
        
        ''' <summary>
        ''' Raised only by RaisePropertyChanged. When no handler is attached, RaiseEvent does
        ''' nothing, so a setter can fire it after any change without checking for listeners.
        ''' </summary>
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The serializer reads and assigns this during its own work. The setter raises no change
        ''' notification and does no comparison, unlike the data-member setters.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AuthenticationHeader() As AuthenticationHeader
            Get
                Return Me.AuthenticationHeaderField
            End Get
            Set
                ' Compared by reference: assigning the same header instance again does nothing. A
                ' different instance with identical Username and Password still counts as a change
                ' and notifies. Edits made inside the header raise the header's own event, not
                ' this one.
                If (Object.ReferenceEquals(Me.AuthenticationHeaderField, value) <> true) Then
                    Me.AuthenticationHeaderField = value
                    ' The name passed must match the property name exactly, because listeners use
                    ' it to decide which value to read again.
                    Me.RaisePropertyChanged("AuthenticationHeader")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Protected so that every derived request class can report changes to its own properties
        ''' through this class's single event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds the credentials carried by each MessageRequest. Its contract namespace is shared with
    ''' Item and differs from the request namespaces.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AuthenticationHeader", [Namespace]:="Jucesp.Services.Data/01")>  _
    Public Class AuthenticationHeader
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsernameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Username has no Order and Password has Order 1. Unordered members are written first, so
        ''' the element order is Username, then Password.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Username() As String
            Get
                Return Me.UsernameField
            End Get
            Set
                ' Strings are compared by reference. Assigning equal text held in a different
                ' string instance still notifies, while reassigning the same instance, or Nothing
                ' over Nothing, does not.
                If (Object.ReferenceEquals(Me.UsernameField, value) <> true) Then
                    Me.UsernameField = value
                    Me.RaisePropertyChanged("Username")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern as the helper in MessageRequest. AuthenticationHeader is not a
        ''' MessageRequest, so it keeps its own event and helper.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A request naming one protocol. In the serialized body, its Protocolo element follows the
    ''' inherited AuthenticationHeader.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarStatusViabilidadeIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class ConsultarStatusViabilidadeIn
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloField As String
        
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
    End Class
    
    ''' <summary>
    ''' Reports an analysis result. Unordered members are written first in alphabetical order, then
    ''' the ordered ones by Order. The element order after the inherited header is
    ''' ProtocoloViabilidade, ValidadeViabilidade, ResultadoAnalise (2), Restricoes, Indeferimentos,
    ''' EnderecoViabilidade, CnaeAnalises, AuxiliarAnalises and AreaImovel (8).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InformarAnaliseViabilidadeIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class InformarAnaliseViabilidadeIn
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloViabilidadeField As String
        
        ''' <summary>
        ''' This Date is not nullable. If it is never assigned it stays at Date.MinValue, and that
        ''' value is still written, because the member does not turn off emitting default values.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValidadeViabilidadeField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoAnaliseField As Item
        
        ''' <summary>
        ''' Arrays are kept as the very reference assigned. Replacing an element in place changes
        ''' what gets serialized but raises no PropertyChanged; only assigning another array
        ''' notifies.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RestricoesField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IndeferimentosField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EnderecoViabilidadeField As EnderecoViabilidade
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CnaeAnalisesField() As CnaeAnalise
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AuxiliarAnalisesField() As AuxiliarAnalise
        
        ''' <summary>
        ''' Nullable so that an absent area can be expressed. Nothing is written as a nil element
        ''' instead of zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AreaImovelField? As Decimal
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ProtocoloViabilidade() As String
            Get
                Return Me.ProtocoloViabilidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ProtocoloViabilidadeField, value) <> true) Then
                    Me.ProtocoloViabilidadeField = value
                    Me.RaisePropertyChanged("ProtocoloViabilidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ValidadeViabilidade() As Date
            Get
                Return Me.ValidadeViabilidadeField
            End Get
            Set
                ' Date.Equals compares ticks only. Assigning the same instant with a different
                ' Kind therefore raises nothing and keeps the stored Kind.
                If (Me.ValidadeViabilidadeField.Equals(value) <> true) Then
                    Me.ValidadeViabilidadeField = value
                    Me.RaisePropertyChanged("ValidadeViabilidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property ResultadoAnalise() As Item
            Get
                Return Me.ResultadoAnaliseField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResultadoAnaliseField, value) <> true) Then
                    Me.ResultadoAnaliseField = value
                    Me.RaisePropertyChanged("ResultadoAnalise")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property Restricoes() As Item()
            Get
                Return Me.RestricoesField
            End Get
            Set
                ' For example, copying Restricoes into a new array with the same Items and
                ' assigning it notifies, because the two array references differ even though the
                ' contents match.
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property EnderecoViabilidade() As EnderecoViabilidade
            Get
                Return Me.EnderecoViabilidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EnderecoViabilidadeField, value) <> true) Then
                    Me.EnderecoViabilidadeField = value
                    Me.RaisePropertyChanged("EnderecoViabilidade")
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=8)>  _
        Public Property AreaImovel() As Decimal?
            Get
                Return Me.AreaImovelField
            End Get
            Set
                ' Nullable Equals treats Nothing as equal to Nothing and compares Decimal values
                ' numerically. With 1.0 stored, assigning 1.00 raises nothing and leaves 1.0 in
                ' the field, so the scale that gets serialized does not change.
                If (Me.AreaImovelField.Equals(value) <> true) Then
                    Me.AreaImovelField = value
                    Me.RaisePropertyChanged("AreaImovel")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Date-range query. Both bounds are nullable, so either one can be left out. The contract
    ''' Name, not the class name, is what appears on the wire, so the class can be renamed only
    ''' while Name stays the same.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarProtcolosViabilidadeIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class ListarProtcolosViabilidadeIn
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataInicialField? As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataFinalField? As Date
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DataInicial() As Date?
            Get
                Return Me.DataInicialField
            End Get
            Set
                ' With DataInicial at Nothing, assigning Nothing compares equal and raises
                ' nothing. Assigning a date makes HasValue differ and notifies.
                If (Me.DataInicialField.Equals(value) <> true) Then
                    Me.DataInicialField = value
                    Me.RaisePropertyChanged("DataInicial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property DataFinal() As Date?
            Get
                Return Me.DataFinalField
            End Get
            Set
                If (Me.DataFinalField.Equals(value) <> true) Then
                    Me.DataFinalField = value
                    Me.RaisePropertyChanged("DataFinal")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds no members. Its serialized form holds the inherited AuthenticationHeader and any
    ''' retained ExtensionData, and the contract Name alone tells it apart from other requests.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarTodosProtocolosViabilidadeIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class ListarTodosProtocolosViabilidadeIn
        Inherits MessageRequest
    End Class
    
    ''' <summary>
    ''' Although it carries a protocol list and a result, it derives from MessageRequest. It
    ''' therefore also carries an AuthenticationHeader, and it appears in the base KnownType list.
    ''' Neither member has an Order, so they are written alphabetically: Protocolos, then Resultado.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarTodosProtocolosViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class ListarTodosProtocolosViabilidadeOut
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocolosField() As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoField As RequestResult
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Protocolos() As String()
            Get
                Return Me.ProtocolosField
            End Get
            Set
                ' Compared by reference like the other arrays. Assigning the same array after
                ' changing its entries raises nothing.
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
    End Class
    
    ''' <summary>
    ''' Same shape as ListarTodosProtocolosViabilidadeOut, but its protocol entries are
    ''' ProtocoloStatusViabilidade objects instead of strings. The element names are the same, so
    ''' the two are told apart by contract Name and element content.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarProtocolosViabilidadeFilialOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class ListarProtocolosViabilidadeFilialOut
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocolosField() As ProtocoloStatusViabilidade
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoField As RequestResult
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Protocolos() As ProtocoloStatusViabilidade()
            Get
                Return Me.ProtocolosField
            End Get
            Set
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
    End Class
    
    ''' <summary>
    ''' Its three members have no Order and are written in ordinal alphabetical order after the
    ''' header: CCM, CNPJ, Fg_ccm_liberado.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="LiberarCCMIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class LiberarCCMIn
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CCMField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CNPJField As String
        
        ''' <summary>
        ''' Boolean defaults to False. A request built without setting this flag still sends an
        ''' explicit False element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Fg_ccm_liberadoField As Boolean
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CCM() As String
            Get
                Return Me.CCMField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CCMField, value) <> true) Then
                    Me.CCMField = value
                    Me.RaisePropertyChanged("CCM")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Fg_ccm_liberado() As Boolean
            Get
                Return Me.Fg_ccm_liberadoField
            End Get
            Set
                ' Uses Boolean.Equals, so assigning the current value raises nothing and only a
                ' flip from False to True, or back, notifies.
                If (Me.Fg_ccm_liberadoField.Equals(value) <> true) Then
                    Me.Fg_ccm_liberadoField = value
                    Me.RaisePropertyChanged("Fg_ccm_liberado")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same single-Protocolo shape as ConsultarStatusViabilidadeIn and
    ''' ConsultarDadosProtocoloViabilidadeIn. The three are still not interchangeable when
    ''' serialized, because each has its own contract Name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarSituacaoInscricaoMunicipalIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class ConsultarSituacaoInscricaoMunicipalIn
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloField As String
        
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
    End Class
    
    ''' <summary>
    ''' Same members as ListarProtcolosViabilidadeIn, separated only by contract Name. DataInicial
    ''' is written before DataFinal because it has no Order and DataFinal has Order 1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ListarProtocolosAnaliseDispensaIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class ListarProtocolosAnaliseDispensaIn
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataInicialField? As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataFinalField? As Date
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DataInicial() As Date?
            Get
                Return Me.DataInicialField
            End Get
            Set
                If (Me.DataInicialField.Equals(value) <> true) Then
                    Me.DataInicialField = value
                    Me.RaisePropertyChanged("DataInicial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property DataFinal() As Date?
            Get
                Return Me.DataFinalField
            End Get
            Set
                ' Same nullable comparison as DataInicial. Setting DataFinal to the date it
                ' already holds raises nothing, and clearing it to Nothing notifies.
                If (Me.DataFinalField.Equals(value) <> true) Then
                    Me.DataFinalField = value
                    Me.RaisePropertyChanged("DataFinal")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Asks for the data of one protocol. Besides the header, its body carries a single Protocolo
    ''' element, which stays Nothing unless assigned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarDadosProtocoloViabilidadeIn", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>  _
    Public Class ConsultarDadosProtocoloViabilidadeIn
        Inherits MessageRequest
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloField As String
        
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
    End Class
    
    ''' <summary>
    ''' Code and description pair that InformarAnaliseViabilidadeIn uses for its analysis result and
    ''' for each entry in Restricoes and Indeferimentos. It derives from Object, not MessageRequest,
    ''' so it carries no header and has its own event. Its two unordered members are written as
    ''' Codigo, then Descricao.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Item", [Namespace]:="Jucesp.Services.Data/01")>  _
    Public Class Item
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescricaoField As String
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Codigo() As String
            Get
                Return Me.CodigoField
            End Get
            Set
                ' Editing an Item that already sits in a request's array notifies only listeners
                ' on this Item. The request holding it raises nothing.
                If (Object.ReferenceEquals(Me.CodigoField, value) <> true) Then
                    Me.CodigoField = value
                    Me.RaisePropertyChanged("Codigo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Descricao() As String
            Get
                Return Me.DescricaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescricaoField, value) <> true) Then
                    Me.DescricaoField = value
                    Me.RaisePropertyChanged("Descricao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Protected helper for the Codigo and Descricao setters. The name passed must match the
        ''' property name exactly for listeners to reread the right value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
