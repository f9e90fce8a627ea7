' Six classes carry address data and per-activity analysis data across a DataContractSerializer
' boundary, and they can also go through the Serializable formatters. EnderecoViabilidade holds
' arrays of Complemento and InscricaoImovel, CnaeAnalise wraps a Cnae, and AuxiliarAnalise wraps
' an AtividadeAuxiliar; both analysis classes add Restricoes, Indeferimentos and ResultadoAnalise.
' Every class uses one pattern: a private backing field per member, and a property setter that
' stores the value and then calls RaisePropertyChanged, but only when the value differs from the
' stored one. Each class also has an ExtensionData slot that keeps unknown wire elements.
' DataContractSerializer reads and writes the members through these properties, while the
' Serializable formatters work on the fields directly. No class validates, computes or links
' members; callers may set properties in any order.
Option Strict On
Option Explicit On


Namespace JucespViabilidade
    
    ''' <summary>
    ''' The contract Name and Namespace, not the VB class name, are what appear on the wire.
    ''' Renaming the class keeps matching as long as Name stays, but changing Name or Namespace
    ''' stops the other side from recognising the element. DebuggerStepThrough makes the debugger
    ''' step over these accessors.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EnderecoViabilidade", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class EnderecoViabilidade
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps any elements from incoming data that this contract does not declare, so they are
        ''' written back out when the same instance is serialized again. NonSerialized keeps it out
        ''' of the Serializable formatter path, so only the data-contract path carries it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the Serializable formatters read older streams that lack this field
        ''' without throwing, leaving the field at Nothing. The same applies to every field below
        ''' that carries the attribute.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoLogradouroField As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LogradouroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumeroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ComplementosField() As Complemento
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BairroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CEPField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MunicipioField As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReferenciaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResponsavelInformacaoField As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InscricaoSetorQuadraLotesField() As InscricaoImovel
        
        ''' <summary>
        ''' Browsable(False) hides this from designer property grids. Unlike the data properties,
        ''' its setter raises no PropertyChanged, so handlers never see it change.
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
        ''' This member has no Order, so DataContractSerializer writes it before every ordered
        ''' member. That gives the wire sequence TipoLogradouro, Logradouro (1), Numero (2), and so
        ''' on up to InscricaoSetorQuadraLotes (10).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoLogradouro() As Item
            Get
                Return Me.TipoLogradouroField
            End Get
            Set
                ' The guard compares references, not contents. Assigning the very same object, or
                ' Nothing when the field is already Nothing, raises nothing. Assigning a different
                ' instance raises the event even when it holds identical data.
                If (Object.ReferenceEquals(Me.TipoLogradouroField, value) <> true) Then
                    Me.TipoLogradouroField = value
                    Me.RaisePropertyChanged("TipoLogradouro")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property Logradouro() As String
            Get
                Return Me.LogradouroField
            End Get
            Set
                ' Strings also pass through the reference comparison. A new String with the same
                ' text as the current one, such as one built by concatenation, still raises
                ' PropertyChanged, while reassigning the same instance or the same interned
                ' literal does not.
                If (Object.ReferenceEquals(Me.LogradouroField, value) <> true) Then
                    Me.LogradouroField = value
                    Me.RaisePropertyChanged("Logradouro")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property Numero() As String
            Get
                Return Me.NumeroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumeroField, value) <> true) Then
                    Me.NumeroField = value
                    Me.RaisePropertyChanged("Numero")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' For an array member the event fires only when a different array instance is assigned.
        ''' Changing an element of the current array in place raises nothing, so a change a listener
        ''' must see needs a new array assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property Complementos() As Complemento()
            Get
                Return Me.ComplementosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ComplementosField, value) <> true) Then
                    Me.ComplementosField = value
                    Me.RaisePropertyChanged("Complementos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property Bairro() As String
            Get
                Return Me.BairroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BairroField, value) <> true) Then
                    Me.BairroField = value
                    Me.RaisePropertyChanged("Bairro")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Stored exactly as given: no format or length is checked for this or any other string
        ''' member. Nothing is written as a nil element because EmitDefaultValue is left at its
        ''' default of True, and an empty string goes out as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property CEP() As String
            Get
                Return Me.CEPField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CEPField, value) <> true) Then
                    Me.CEPField = value
                    Me.RaisePropertyChanged("CEP")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This holds a reference to an Item, so changes made inside that Item do not raise
        ''' Municipio here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>  _
        Public Property Municipio() As Item
            Get
                Return Me.MunicipioField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MunicipioField, value) <> true) Then
                    Me.MunicipioField = value
                    Me.RaisePropertyChanged("Municipio")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>  _
        Public Property UF() As String
            Get
                Return Me.UFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UFField, value) <> true) Then
                    Me.UFField = value
                    Me.RaisePropertyChanged("UF")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=8)>  _
        Public Property Referencia() As String
            Get
                Return Me.ReferenciaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReferenciaField, value) <> true) Then
                    Me.ReferenciaField = value
                    Me.RaisePropertyChanged("Referencia")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=9)>  _
        Public Property ResponsavelInformacao() As Item
            Get
                Return Me.ResponsavelInformacaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResponsavelInformacaoField, value) <> true) Then
                    Me.ResponsavelInformacaoField = value
                    Me.RaisePropertyChanged("ResponsavelInformacao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This has the highest Order, so it is the last element written. A new member given an
        ''' Order above 10 would follow it, while one with no Order would join TipoLogradouro at the
        ''' front, ranked alphabetically among unordered members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=10)>  _
        Public Property InscricaoSetorQuadraLotes() As InscricaoImovel()
            Get
                Return Me.InscricaoSetorQuadraLotesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InscricaoSetorQuadraLotesField, value) <> true) Then
                    Me.InscricaoSetorQuadraLotesField = value
                    Me.RaisePropertyChanged("InscricaoSetorQuadraLotes")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with the hidden field PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly instead of using RaiseEvent.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The delegate is copied into a local before it is tested, so a handler removed on another
        ''' thread between the test and the call cannot leave a null delegate to invoke. A handler
        ''' added after the copy misses that one notification. The method is Protected so a subclass
        ''' can report its own members by name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the setter's thread, after the field has been
                ' written. If a handler throws, the exception leaves the setter, but the new value
                ' stays stored.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This class lives in a different contract namespace from the four Data classes, yet it holds
    ''' a Cnae. Member elements take the namespace of the class that declares them, so the Cnae
    ''' element is in this namespace while its Codigo, Descricao and other children are in Cnae's
    ''' namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CnaeAnalise", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Public Class CnaeAnalise
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CnaeField As Cnae
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RestricoesField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IndeferimentosField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoAnaliseField As Item
        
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
        ''' Cnae and Restricoes both lack an Order, so they are written first, alphabetically,
        ''' followed by Indeferimentos (2) and ResultadoAnalise (3). No member uses Order 1, which
        ''' is allowed because orders only need to sort, not run contiguously.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Cnae() As Cnae
            Get
                Return Me.CnaeField
            End Get
            Set
                ' Only assigning a different Cnae object fires this. Setting properties on the
                ' Cnae already held raises events on that Cnae, not on this CnaeAnalise.
                If (Object.ReferenceEquals(Me.CnaeField, value) <> true) Then
                    Me.CnaeField = value
                    Me.RaisePropertyChanged("Cnae")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing and an empty array stay distinct on the wire. Nothing becomes a nil element,
        ''' while an empty array becomes an element with no children, so readers that test for
        ''' Nothing will not treat the two alike.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The names passed in are the property names as literal strings. Renaming a property
        ''' without changing its string here leaves listeners matched to the old name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as CnaeAnalise except for the first member's type. The two classes share no base
    ''' type or interface beyond the framework ones, so code that handles both must handle each
    ''' separately.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AuxiliarAnalise", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Public Class AuxiliarAnalise
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AtividadeAuxiliarField As AtividadeAuxiliar
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RestricoesField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IndeferimentosField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoAnaliseField As Item
        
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
        ''' This member is unordered like Restricoes, and AtividadeAuxiliar sorts first
        ''' alphabetically. The wire order is therefore AtividadeAuxiliar, Restricoes,
        ''' Indeferimentos, ResultadoAnalise.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AtividadeAuxiliar() As AtividadeAuxiliar
            Get
                Return Me.AtividadeAuxiliarField
            End Get
            Set
                ' This holds the AtividadeAuxiliar by reference, so the event fires only when
                ' another instance is assigned, never for changes inside it.
                If (Object.ReferenceEquals(Me.AtividadeAuxiliarField, value) <> true) Then
                    Me.AtividadeAuxiliarField = value
                    Me.RaisePropertyChanged("AtividadeAuxiliar")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property ResultadoAnalise() As Item
            Get
                Return Me.ResultadoAnaliseField
            End Get
            Set
                ' ResultadoAnalise holds a single Item, while Restricoes and Indeferimentos hold
                ' arrays. Every setter here treats both kinds the same way, comparing by
                ' reference.
                If (Object.ReferenceEquals(Me.ResultadoAnaliseField, value) <> true) Then
                    Me.ResultadoAnaliseField = value
                    Me.RaisePropertyChanged("ResultadoAnalise")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' One call is made per accepted assignment. Setting four members in a row raises four
        ''' separate events, in the order the setters run.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' EnderecoViabilidade carries zero or more of these in its Complementos array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Complemento", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class Complemento
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescricaoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValorField As String
        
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
        ''' None of the three members has an Order, so they are written alphabetically: Codigo,
        ''' Descricao, Valor. Renaming a property here therefore reorders the wire output unless an
        ''' explicit Name keeps the old element name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Codigo() As String
            Get
                Return Me.CodigoField
            End Get
            Set
                ' Codigo is a String here but a Long in Cnae; the two classes share only the
                ' member name.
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Valor() As String
            Get
                Return Me.ValorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ValorField, value) <> true) Then
                    Me.ValorField = value
                    Me.RaisePropertyChanged("Valor")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' EnderecoViabilidade holds an array of these in InscricaoSetorQuadraLotes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InscricaoImovel", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class InscricaoImovel
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoInscricaoImovelField As Item
        
        ''' <summary>
        ''' This is a value-type field. When the element is missing from incoming data it stays
        ''' False, so a missing element cannot be told apart from an explicit False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PrincipalField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InscricaoImovelMemberField As String
        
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
        Public Property TipoInscricaoImovel() As Item
            Get
                Return Me.TipoInscricaoImovelField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TipoInscricaoImovelField, value) <> true) Then
                    Me.TipoInscricaoImovelField = value
                    Me.RaisePropertyChanged("TipoInscricaoImovel")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property Principal() As Boolean
            Get
                Return Me.PrincipalField
            End Get
            Set
                ' Booleans are compared by value through Equals, not by reference. Setting True
                ' twice in a row therefore raises exactly one Principal notification.
                If (Me.PrincipalField.Equals(value) <> true) Then
                    Me.PrincipalField = value
                    Me.RaisePropertyChanged("Principal")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Name maps this property to the wire element InscricaoImovel, which is also the class's
        ''' contract name, while the VB property carries the Member suffix. The setter below reports
        ''' InscricaoImovelMember, so listeners must use the property name, not the wire name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Name:="InscricaoImovel", Order:=2)>  _
        Public Property InscricaoImovelMember() As String
            Get
                Return Me.InscricaoImovelMemberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InscricaoImovelMemberField, value) <> true) Then
                    Me.InscricaoImovelMemberField = value
                    Me.RaisePropertyChanged("InscricaoImovelMember")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Same synchronous, field-first behaviour as the other RaisePropertyChanged
                ' methods: the value is already stored when handlers run.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' EnderecoViabilidade does not use this class directly; CnaeAnalise holds one in its Cnae
    ''' member.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Cnae", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class Cnae
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Because this is a Long, a missing element deserializes to 0, and leading zeros cannot be
        ''' represented. Any fixed-width display of the code has to be produced by the reader.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescricaoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PrincipalField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExercidaNoLocalField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SelecionadaParaLicenciamentoField As Boolean
        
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
        ''' Codigo, Descricao and Principal have no Order and are written first, alphabetically.
        ''' ExercidaNoLocal (3) and SelecionadaParaLicenciamento (4) follow them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Codigo() As Long
            Get
                Return Me.CodigoField
            End Get
            Set
                ' Equals on a Long compares values. Setting 620 when the field already holds 620
                ' raises nothing, while changing 0 to 620 raises one Codigo notification.
                If (Me.CodigoField.Equals(value) <> true) Then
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
        ''' Principal, ExercidaNoLocal and SelecionadaParaLicenciamento are independent Booleans.
        ''' Setting one never changes or notifies another, and all three default to False when
        ''' absent from incoming data.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Principal() As Boolean
            Get
                Return Me.PrincipalField
            End Get
            Set
                If (Me.PrincipalField.Equals(value) <> true) Then
                    Me.PrincipalField = value
                    Me.RaisePropertyChanged("Principal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property ExercidaNoLocal() As Boolean
            Get
                Return Me.ExercidaNoLocalField
            End Get
            Set
                If (Me.ExercidaNoLocalField.Equals(value) <> true) Then
                    Me.ExercidaNoLocalField = value
                    Me.RaisePropertyChanged("ExercidaNoLocal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property SelecionadaParaLicenciamento() As Boolean
            Get
                Return Me.SelecionadaParaLicenciamentoField
            End Get
            Set
                If (Me.SelecionadaParaLicenciamentoField.Equals(value) <> true) Then
                    Me.SelecionadaParaLicenciamentoField = value
                    Me.RaisePropertyChanged("SelecionadaParaLicenciamento")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' A listener attached to a Cnae hears only this class's names (Codigo, Descricao,
        ''' Principal, ExercidaNoLocal, SelecionadaParaLicenciamento). It hears nothing from the
        ''' CnaeAnalise that holds the Cnae.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
