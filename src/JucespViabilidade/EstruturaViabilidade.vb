' Declares data-contract classes that the DataContractSerializer maps to and from XML, in two
' contract namespaces. ConsultarStatusViabilidadeOut holds a single result: scalar fields, an
' array of AnaliseOrgao records and several Item values. The other classes are standalone
' contracts built the same way. Every class keeps unknown incoming XML in ExtensionData so it can
' be written back out. Each property setter stores a value only when it differs from the current
' one, then raises PropertyChanged with the property's name. No method depends on any other being
' called first, and nothing is shared between instances.
Option Explicit On
Option Strict On

Namespace JucespViabilidade
    ''' <summary>
    ''' GeneratedCodeAttribute marks this class as tool output, and DebuggerStepThroughAttribute
    ''' makes the debugger step over its accessors. The Name and Namespace in DataContractAttribute,
    ''' not the VB class name, decide the XML element names. Changing either one breaks the match
    ''' with the other side of the exchange.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarStatusViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01")>
    Public Class ConsultarStatusViabilidadeOut

        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds elements that arrive in the XML but match no DataMember here, so that
        ''' re-serializing the object emits them again. NonSerialized leaves the field out of
        ''' Serializable-style serialization; it plays no part in the data-contract round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField lets Serializable-style deserialization accept older payloads that lack
        ''' this field: it stays Nothing instead of causing an error. The same attribute appears on
        ''' every backing field below for the same reason.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ProtocoloViabilidadeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ValidadeViabilidadeField As Date?

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private EventosField() As Item

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ResultadoViabilidadeField As Item

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private AnalisesField() As AnaliseOrgao

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ResultadoField As RequestResult

        ''' <summary>
        ''' Called by the serializer itself. The setter raises no PropertyChanged, unlike the data
        ''' properties.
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
        ''' Has no Order, so it takes the default and is written before every member that has an
        ''' explicit Order. Among the unordered members, names sort alphabetically, so
        ''' ProtocoloViabilidade comes before ValidadeViabilidade.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ProtocoloViabilidade() As String
            Get
                Return Me.ProtocoloViabilidadeField
            End Get
            Set
                ' Compares references, not text. A different String instance with the same
                ' characters still counts as a change and raises the event. Assigning the very
                ' same instance does nothing.
                If (Object.ReferenceEquals(Me.ProtocoloViabilidadeField, value) <> True) Then
                    Me.ProtocoloViabilidadeField = value
                    Me.RaisePropertyChanged("ProtocoloViabilidade")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Nullable date. Nothing means the XML carried no value, which is distinct from any real
        ''' date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ValidadeViabilidade() As Date?
            Get
                Return Me.ValidadeViabilidadeField
            End Get
            Set
                ' Nullable Equals treats two Nothing values as equal and Nothing versus a date as
                ' unequal. Example: if the field is Nothing and the new value is 1 Jan, the dates
                ' differ, so the field is stored and the event is raised. Setting Nothing again
                ' afterwards also counts as a change.
                If (Me.ValidadeViabilidadeField.Equals(value) <> True) Then
                    Me.ValidadeViabilidadeField = value
                    Me.RaisePropertyChanged("ValidadeViabilidade")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 2 places Eventos after the two unordered members and before the members with Order
        ''' 3 to 5. When reading XML, an element out of this sequence is not bound to its property
        ''' and ends up in ExtensionData instead.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>
        Public Property Eventos() As Item()
            Get
                Return Me.EventosField
            End Get
            Set
                ' Only replacing the whole array raises the event. Writing into elements of the
                ' array returned by the getter changes shared state silently, because the getter
                ' hands back the stored array itself.
                If (Object.ReferenceEquals(Me.EventosField, value) <> True) Then
                    Me.EventosField = value
                    Me.RaisePropertyChanged("Eventos")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A single Item, compared by reference like the arrays. A new Item instance with identical
        ''' contents still triggers PropertyChanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>
        Public Property ResultadoViabilidade() As Item
            Get
                Return Me.ResultadoViabilidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResultadoViabilidadeField, value) <> True) Then
                    Me.ResultadoViabilidadeField = value
                    Me.RaisePropertyChanged("ResultadoViabilidade")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Each element carries one AnaliseOrgao record, the nested contract defined next in this
        ''' file. A missing element leaves the property Nothing rather than an empty array.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>
        Public Property Analises() As AnaliseOrgao()
            Get
                Return Me.AnalisesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AnalisesField, value) <> True) Then
                    Me.AnalisesField = value
                    Me.RaisePropertyChanged("Analises")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Has the highest Order in this contract, so it is always the last element written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>
        Public Property Resultado() As RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> True) Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A listener attached here is called once per accepted change, synchronously, on the
        ''' thread that ran the setter.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters work without listeners.
        ''' The name passed in must match the property name exactly, or data-binding clients will
        ''' not match it. Being Protected, it lets derived classes signal their own properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class


    ''' <summary>
    ''' Uses the shared data namespace, unlike the reply class above. An AnaliseOrgao serialized
    ''' under a different namespace would not be recognised when nested inside that reply.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="AnaliseOrgao", [Namespace]:="Jucesp.Services.Data/01")>
    Public Class AnaliseOrgao

        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Same round-trip store as in the reply class. Unknown elements inside each analysis entry
        ''' are kept per instance.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ValidadeOrgaoField As Date?

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ResultadoAnaliseField As Item

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private OrgaoField As Item

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private RestricoesField() As Item

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private IndeferimentosField() As Item

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private EnderecosViabilidadeField() As EnderecoViabilidade

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private CnaeAnalisesField() As CnaeAnalise

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private AuxiliarAnalisesField() As AuxiliarAnalise

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' The only member without an Order, so it is written first. ResultadoAnalise (Order 1)
        ''' through AuxiliarAnalises (Order 7) follow in ascending order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ValidadeOrgao() As Date?
            Get
                Return Me.ValidadeOrgaoField
            End Get
            Set
                ' Same Nothing-aware comparison as ValidadeViabilidade. A repeated assignment of
                ' an equal date raises no event.
                If (Me.ValidadeOrgaoField.Equals(value) <> True) Then
                    Me.ValidadeOrgaoField = value
                    Me.RaisePropertyChanged("ValidadeOrgao")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A reference check, so reassigning the same Item object is ignored. A fresh copy with
        ''' equal content raises PropertyChanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>
        Public Property ResultadoAnalise() As Item
            Get
                Return Me.ResultadoAnaliseField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResultadoAnaliseField, value) <> True) Then
                    Me.ResultadoAnaliseField = value
                    Me.RaisePropertyChanged("ResultadoAnalise")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>
        Public Property Orgao() As Item
            Get
                Return Me.OrgaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrgaoField, value) <> True) Then
                    Me.OrgaoField = value
                    Me.RaisePropertyChanged("Orgao")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Restricoes and Indeferimentos share one element type but are separate members. Each
        ''' keeps its own array, and each array is replaced and notified on its own.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>
        Public Property Restricoes() As Item()
            Get
                Return Me.RestricoesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RestricoesField, value) <> True) Then
                    Me.RestricoesField = value
                    Me.RaisePropertyChanged("Restricoes")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>
        Public Property Indeferimentos() As Item()
            Get
                Return Me.IndeferimentosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IndeferimentosField, value) <> True) Then
                    Me.IndeferimentosField = value
                    Me.RaisePropertyChanged("Indeferimentos")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>
        Public Property EnderecosViabilidade() As EnderecoViabilidade()
            Get
                Return Me.EnderecosViabilidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EnderecosViabilidadeField, value) <> True) Then
                    Me.EnderecosViabilidadeField = value
                    Me.RaisePropertyChanged("EnderecosViabilidade")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Element order in the XML must follow Order 6 here and Order 7 for AuxiliarAnalises. If
        ''' the two elements are swapped, AuxiliarAnalises would not bind and would fall into
        ''' ExtensionData.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>
        Public Property CnaeAnalises() As CnaeAnalise()
            Get
                Return Me.CnaeAnalisesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CnaeAnalisesField, value) <> True) Then
                    Me.CnaeAnalisesField = value
                    Me.RaisePropertyChanged("CnaeAnalises")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Last member of this contract. Adding a new member after it needs Order 8 or higher to
        ''' stay at the end.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>
        Public Property AuxiliarAnalises() As AuxiliarAnalise()
            Get
                Return Me.AuxiliarAnalisesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AuxiliarAnalisesField, value) <> True) Then
                    Me.AuxiliarAnalisesField = value
                    Me.RaisePropertyChanged("AuxiliarAnalises")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Raised by each of the eight data setters, each time with that property's own name.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same helper shape as in the reply class. Every class here declares its own copy, because
        ''' they share no base type beyond Object.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class


    ''' <summary>
    ''' Holds two members: an Item and a nullable decimal written after it. It lives in the shared
    ''' data namespace.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="AreaPublicidade", [Namespace]:="Jucesp.Services.Data/01")>
    Public Class AreaPublicidade

        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private TipoPublicidadeField As Item

        ''' <summary>
        ''' The ? on the field name makes the field Nullable(Of Decimal), the same type the Area
        ''' property exposes.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private AreaField? As Decimal

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property TipoPublicidade() As Item
            Get
                Return Me.TipoPublicidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TipoPublicidadeField, value) <> True) Then
                    Me.TipoPublicidadeField = value
                    Me.RaisePropertyChanged("TipoPublicidade")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>
        Public Property Area() As Decimal?
            Get
                Return Me.AreaField
            End Get
            Set
                ' Decimal equality ignores trailing zeros. Example: if Area holds 12.5 and 12.50
                ' is assigned, Equals returns True, so neither the stored scale nor the event
                ' changes.
                If (Me.AreaField.Equals(value) <> True) Then
                    Me.AreaField = value
                    Me.RaisePropertyChanged("Area")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class


    ''' <summary>
    ''' Three members with no Order attribute, so the serializer writes them alphabetically:
    ''' DiaSemana, HoraAbertura, HoraFechamento.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="Horario", [Namespace]:="Jucesp.Services.Data/01")>
    Public Class Horario
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Nullable byte. Any value from 0 to 255 is accepted, since no range check is applied, and
        ''' Nothing means absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DiaSemanaField? As Byte

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private HoraAberturaField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private HoraFechamentoField As String

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Renaming any of these three properties changes their alphabetical position and therefore
        ''' the expected XML element order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property DiaSemana() As Byte?
            Get
                Return Me.DiaSemanaField
            End Get
            Set
                If (Me.DiaSemanaField.Equals(value) <> True) Then
                    Me.DiaSemanaField = value
                    Me.RaisePropertyChanged("DiaSemana")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property HoraAbertura() As String
            Get
                Return Me.HoraAberturaField
            End Get
            Set
                ' Times are kept as plain strings; no format is parsed or checked. The change test
                ' is by reference, as for the other strings.
                If (Object.ReferenceEquals(Me.HoraAberturaField, value) <> True) Then
                    Me.HoraAberturaField = value
                    Me.RaisePropertyChanged("HoraAbertura")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property HoraFechamento() As String
            Get
                Return Me.HoraFechamentoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.HoraFechamentoField, value) <> True) Then
                    Me.HoraFechamentoField = value
                    Me.RaisePropertyChanged("HoraFechamento")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Two members carried as data: a non-nullable date and a string array.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="JucespFault", [Namespace]:="Jucesp.Services.Data/01")>
    Public Class JucespFault

        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Non-nullable, so an instance that never received a date holds Date.MinValue, not
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DateField As Date

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private MessagesField() As String

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Brackets escape the keyword Date so it can serve as a property name. The contract name
        ''' and the event argument are plain "Date".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property [Date]() As Date
            Get
                Return Me.DateField
            End Get
            Set
                ' Compares by date and time value. Assigning the same moment again, even from a
                ' different variable, raises nothing.
                If (Me.DateField.Equals(value) <> True) Then
                    Me.DateField = value
                    Me.RaisePropertyChanged("Date")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The array may be Nothing or empty. This class never creates one, so readers must check
        ''' both.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Messages() As String()
            Get
                Return Me.MessagesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MessagesField, value) <> True) Then
                    Me.MessagesField = value
                    Me.RaisePropertyChanged("Messages")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Five nullable numbers and one Item, written in Order 0 (default) through 5. AreaImovel,
    ''' having no Order, is written first.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.Runtime.Serialization.DataContractAttribute(Name:="DadosImovel", [Namespace]:="Jucesp.Services.Data/01")>
    Public Class DadosImovel
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Each Area and length field is nullable, so an unsent measurement is Nothing, not zero. A
        ''' value of 0 therefore counts as supplied.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private AreaImovelField? As Decimal

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private AreaEstabelecimentoField? As Decimal

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private AreaTerrenoField? As Decimal

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ComprimentoTestadaField? As Decimal

        ''' <summary>
        ''' Nullable integer. Negative numbers are not rejected here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private NumeroFuncionarioField? As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ResponsavelInformacaoField As Item

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property AreaImovel() As Decimal?
            Get
                Return Me.AreaImovelField
            End Get
            Set
                If (Me.AreaImovelField.Equals(value) <> True) Then
                    Me.AreaImovelField = value
                    Me.RaisePropertyChanged("AreaImovel")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>
        Public Property AreaEstabelecimento() As Decimal?
            Get
                Return Me.AreaEstabelecimentoField
            End Get
            Set
                If (Me.AreaEstabelecimentoField.Equals(value) <> True) Then
                    Me.AreaEstabelecimentoField = value
                    Me.RaisePropertyChanged("AreaEstabelecimento")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>
        Public Property AreaTerreno() As Decimal?
            Get
                Return Me.AreaTerrenoField
            End Get
            Set
                If (Me.AreaTerrenoField.Equals(value) <> True) Then
                    Me.AreaTerrenoField = value
                    Me.RaisePropertyChanged("AreaTerreno")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>
        Public Property ComprimentoTestada() As Decimal?
            Get
                Return Me.ComprimentoTestadaField
            End Get
            Set
                If (Me.ComprimentoTestadaField.Equals(value) <> True) Then
                    Me.ComprimentoTestadaField = value
                    Me.RaisePropertyChanged("ComprimentoTestada")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>
        Public Property NumeroFuncionario() As Integer?
            Get
                Return Me.NumeroFuncionarioField
            End Get
            Set
                ' Nullable Equals again: going from 10 to Nothing, or from Nothing to 0, counts as
                ' a change and raises the event.
                If (Me.NumeroFuncionarioField.Equals(value) <> True) Then
                    Me.NumeroFuncionarioField = value
                    Me.RaisePropertyChanged("NumeroFuncionario")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Highest Order in DadosImovel, so ResponsavelInformacao is written after every numeric
        ''' member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>
        Public Property ResponsavelInformacao() As Item
            Get
                Return Me.ResponsavelInformacaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResponsavelInformacaoField, value) <> True) Then
                    Me.ResponsavelInformacaoField = value
                    Me.RaisePropertyChanged("ResponsavelInformacao")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Runs after the field has been updated, so a handler that reads the property sees the new
        ''' value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
