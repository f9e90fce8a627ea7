' Defines data contract classes that DataContractSerializer reads from and writes to XML elements
' under one shared contract namespace; the Serializable attribute also lets the formatter path
' handle them. Each class keeps private backing fields and exposes them through DataMember
' properties. Each setter stores a value only when it differs from the current one, then raises
' PropertyChanged through the class's own RaisePropertyChanged. Each class also has an
' ExtensionData slot that keeps elements the contract does not know, so they survive a
' read-then-write round trip. Estabelecimento is the composite and holds a DadosComplementares
' instance plus arrays of other contract types, while nothing in this file references Socio, RG or
' Endereco. No call order is required, and the only shared state is each instance's own fields and
' its PropertyChanged subscribers.
Namespace JucespViabilidade
    
    ''' <summary>
    ''' Holds one flag, six references or arrays of other contract types, and the
    ''' DadosComplementares object defined below. Estabelecido has no Order, so it serializes first,
    ''' followed by Order 1 through 7 in the sequence the properties are listed. Renumbering or
    ''' reordering an Order changes the element sequence on the wire, and a peer that checks
    ''' sequence would then reject or skip elements. DebuggerStepThrough makes the debugger step
    ''' over these accessors, so put breakpoints in callers instead.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Estabelecimento", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class Estabelecimento
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds XML elements that match no DataMember. DataContractSerializer fills it on read and
        ''' writes it back out on write. NonSerialized keeps it out of the Serializable formatter
        ''' path, so that path drops those unknown elements.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the Serializable formatter accept a stream that lacks this field,
        ''' leaving it at its type default: False here, and Nothing for the reference-typed fields
        ''' below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstabelecidoField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EnderecosViabilidadeField() As EnderecoViabilidade
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InformacoesImovelField() As DadosImovel
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoUnidadeField As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormasAtuacaoField() As Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CnaesField() As Cnae
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AtividadeAuxiliaresField() As AtividadeAuxiliar
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DadosComplementaresField As DadosComplementares
        
        ''' <summary>
        ''' Browsable(False) hides this from property grids. Unlike the data properties, its setter
        ''' raises no PropertyChanged.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Replacing this with Nothing discards any unknown elements kept from the last
                ' read, so a later write will not carry them.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember without IsRequired accepts a missing element, and the property then keeps
        ''' False, so an absent flag and an explicit false read the same.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Estabelecido() As Boolean
            Get
                Return Me.EstabelecidoField
            End Get
            Set
                ' Boolean is a value type, so Equals compares values: setting True twice in a row
                ' raises one event, not two.
                If (Me.EstabelecidoField.Equals(value) <> true) Then
                    Me.EstabelecidoField = value
                    Me.RaisePropertyChanged("Estabelecido")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored array itself, and the setter compares references only.
        ''' Writing into an element, such as EnderecosViabilidade(0) = x, changes the data without
        ''' raising PropertyChanged, and reassigning that same array afterwards is ignored too.
        ''' Assign a different array instance to notify listeners. Nothing and a zero-length array
        ''' are distinct values and both are accepted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property InformacoesImovel() As DadosImovel()
            Get
                Return Me.InformacoesImovelField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InformacoesImovelField, value) <> true) Then
                    Me.InformacoesImovelField = value
                    Me.RaisePropertyChanged("InformacoesImovel")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property TipoUnidade() As Item
            Get
                Return Me.TipoUnidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TipoUnidadeField, value) <> true) Then
                    Me.TipoUnidadeField = value
                    Me.RaisePropertyChanged("TipoUnidade")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Uses the same Item type as TipoUnidade, but as an array rather than a single reference.
        ''' Both setters compare by reference.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property FormasAtuacao() As Item()
            Get
                Return Me.FormasAtuacaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FormasAtuacaoField, value) <> true) Then
                    Me.FormasAtuacaoField = value
                    Me.RaisePropertyChanged("FormasAtuacao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Cnaes (Order 5) always precedes AtividadeAuxiliares (Order 6) on the wire, because an
        ''' explicit Order takes precedence over the alphabetical rule.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property Cnaes() As Cnae()
            Get
                Return Me.CnaesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CnaesField, value) <> true) Then
                    Me.CnaesField = value
                    Me.RaisePropertyChanged("Cnaes")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>  _
        Public Property AtividadeAuxiliares() As AtividadeAuxiliar()
            Get
                Return Me.AtividadeAuxiliaresField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AtividadeAuxiliaresField, value) <> true) Then
                    Me.AtividadeAuxiliaresField = value
                    Me.RaisePropertyChanged("AtividadeAuxiliares")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A single nested object rather than an array. Replacing it notifies listeners on this
        ''' object, but changes made inside it raise events only on the inner object, not on this
        ''' Estabelecimento.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>  _
        Public Property DadosComplementares() As DadosComplementares
            Get
                Return Me.DadosComplementaresField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DadosComplementaresField, value) <> true) Then
                    Me.DadosComplementaresField = value
                    Me.RaisePropertyChanged("DadosComplementares")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with the hidden field PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each data setter calls this with the property's name as a literal string. If a property
        ''' is renamed without updating its string, bindings listen for a name that never arrives.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate to a local before testing it means a handler removed on another
            ' thread between the test and the call cannot cause a NullReferenceException.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing, so setting properties on an unbound
            ' object costs only the comparison.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' The two numeric members have no Order, so they come first, sorted by name: Identificacao,
    ''' then TipoIdentificacao. NumeroRegistro (Order 2) and Nome (Order 3) follow. No member uses
    ''' Order 1; the gap is harmless because only relative order matters.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Socio", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class Socio
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Long and Byte cannot be Nothing, so input lacking these members leaves 0, which cannot
        ''' be told apart from a 0 that was actually sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdentificacaoField As Long
        
        ''' <summary>
        ''' Byte limits this value to the range 0 through 255.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoIdentificacaoField As Byte
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumeroRegistroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NomeField As String
        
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
        Public Property Identificacao() As Long
            Get
                Return Me.IdentificacaoField
            End Get
            Set
                ' Equals on Long compares values, so assigning the same number again raises
                ' nothing.
                If (Me.IdentificacaoField.Equals(value) <> true) Then
                    Me.IdentificacaoField = value
                    Me.RaisePropertyChanged("Identificacao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoIdentificacao() As Byte
            Get
                Return Me.TipoIdentificacaoField
            End Get
            Set
                If (Me.TipoIdentificacaoField.Equals(value) <> true) Then
                    Me.TipoIdentificacaoField = value
                    Me.RaisePropertyChanged("TipoIdentificacao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' String setters compare with ReferenceEquals, not by content. A new string whose text
        ''' equals the current one, such as one built by concatenation, is still stored and still
        ''' raises PropertyChanged, so listeners must tolerate events where the visible value did
        ''' not change.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property NumeroRegistro() As String
            Get
                Return Me.NumeroRegistroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumeroRegistroField, value) <> true) Then
                    Me.NumeroRegistroField = value
                    Me.RaisePropertyChanged("NumeroRegistro")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property Nome() As String
            Get
                Return Me.NomeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NomeField, value) <> true) Then
                    Me.NomeField = value
                    Me.RaisePropertyChanged("Nome")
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
    ''' Holds the strings Numero and UF. Neither has an Order, so they serialize in name order:
    ''' Numero, then UF. Neither is required, so either may be Nothing after a read.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RG", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class RG
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumeroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UFField As String
        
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' TipoLogradouro has no Order and serializes first; the other members follow Order 1 through 9
    ''' in listing order. Every member except Telefone is a string that stays Nothing when its
    ''' element is absent.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Endereco", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class Endereco
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoLogradouroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LogradouroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumeroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ComplementoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BairroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MunicipioField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CEPField As String
        
        ''' <summary>
        ''' Nullable(Of Long) lets an absent telephone stay Nothing instead of collapsing to 0, as
        ''' Socio.Identificacao does.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelefoneField As System.Nullable(Of Long)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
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
        ''' The address strings get no format check here; whatever the caller or the peer supplies,
        ''' including empty strings, is stored as is.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoLogradouro() As String
            Get
                Return Me.TipoLogradouroField
            End Get
            Set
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property Complemento() As String
            Get
                Return Me.ComplementoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ComplementoField, value) <> true) Then
                    Me.ComplementoField = value
                    Me.RaisePropertyChanged("Complemento")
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property Municipio() As String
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>  _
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
        ''' Read Value only after checking HasValue, because Value on an empty Nullable throws
        ''' InvalidOperationException.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=8)>  _
        Public Property Telefone() As System.Nullable(Of Long)
            Get
                Return Me.TelefoneField
            End Get
            Set
                ' Nullable.Equals treats two empty values as equal and an empty value as unequal
                ' to any number. So changing Nothing to 0 raises PropertyChanged, while assigning
                ' Nothing over Nothing does not.
                If (Me.TelefoneField.Equals(value) <> true) Then
                    Me.TelefoneField = value
                    Me.RaisePropertyChanged("Telefone")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=9)>  _
        Public Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                    Me.EmailField = value
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Follows the same copy-then-test pattern as the other classes. Each of the five classes
        ''' has its own copy because there is no shared base type, so a change to how events are
        ''' raised has to be repeated in each one.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Reached through Estabelecimento.DadosComplementares. Its two arrays have no Order, so they
    ''' serialize alphabetically: AreaPublicidades before Horarios.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DadosComplementares", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Public Class DadosComplementares
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Either array may be Nothing when its element is absent from the input, so test for
        ''' Nothing before reading Length or looping.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AreaPublicidadesField() As AreaPublicidade
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HorariosField() As Horario
        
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
        Public Property AreaPublicidades() As AreaPublicidade()
            Get
                Return Me.AreaPublicidadesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AreaPublicidadesField, value) <> true) Then
                    Me.AreaPublicidadesField = value
                    Me.RaisePropertyChanged("AreaPublicidades")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' As with the other array members, editing elements of the returned array raises no event;
        ''' only assigning a different array instance does.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Horarios() As Horario()
            Get
                Return Me.HorariosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.HorariosField, value) <> true) Then
                    Me.HorariosField = value
                    Me.RaisePropertyChanged("Horarios")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises events on this object only. Estabelecimento does not subscribe here, so a
        ''' listener on the outer object hears nothing when these arrays are replaced.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
