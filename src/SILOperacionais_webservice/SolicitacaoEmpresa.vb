' Defines data classes that XmlSerializer maps to and from a web service's XML. A Solicitacao
' holds one Empresa, requester fields and an array of Licenca. An Empresa holds a NaturezaJuridica
' (which holds a TipoNaturezaJuridica), a TipoLogradouro, scalar address and contact fields, and
' several arrays. Each property reads and writes one private backing field; each setter stores the
' value and then raises PropertyChanged with the property's name, even when the new value equals
' the old one. Within each type, XmlElement/XmlArray Order values fix the child-element sequence,
' and Id is written as an XML attribute; the classes need no particular order of assignment before
' serialization.
Namespace SILOperacionais_webservice
    
    ''' <summary>
    ''' Root object of a request: a requester's name, contact fields and flags, plus the Empresa and
    ''' Licenca data. The XmlType attribute places the type in a fixed XML namespace, so XML
    ''' produced or read under another namespace would not match this type. DebuggerStepThrough
    ''' makes the debugger step over these accessors. DesignerCategory("code") makes Visual Studio
    ''' open the file in code view instead of a designer surface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Solicitacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Child object written as a nested Empresa element at Order 0. When it is Nothing,
        ''' XmlSerializer omits the element, and deserializing XML without it leaves this field
        ''' Nothing.
        ''' </summary>
        Private empresaField As Empresa
        
        Private nomeSolicitanteField As String
        
        Private cpfSolicitanteField As String
        
        ''' <summary>
        ''' A Boolean has no "missing" state, so with no matching ...Specified member in this class
        ''' the serializer always writes it, as false when never set.
        ''' </summary>
        Private contabilistaField As Boolean
        
        Private emailSolicitanteField As String
        
        Private numeroProtocoloField As String
        
        ''' <summary>
        ''' Its type, StatusSolicitacaoLicenca, is declared outside this file; here it is only
        ''' stored and serialized as the element at Order 6.
        ''' </summary>
        Private statusSolicitacaoField As StatusSolicitacaoLicenca
        
        ''' <summary>
        ''' Unset, this holds Date.MinValue, and the serializer still writes that value as an
        ''' xs:dateTime element rather than skipping it.
        ''' </summary>
        Private dataHoraInclusaoField As Date
        
        Private pendenteViabilidadeField As Boolean
        
        Private cpfAutField As String
        
        ''' <summary>
        ''' Nothing and an empty array are distinct on the wire: Nothing omits the Licencas wrapper
        ''' element, while a zero-length array writes an empty wrapper.
        ''' </summary>
        Private licencasField() As Licenca
        
        ''' <summary>
        ''' Serialized as an attribute on the Solicitacao element (see the XmlAttribute on Id), so
        ''' it takes no part in the element Order sequence; it defaults to 0 when never assigned.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' XmlSerializer requires that once any element member of a class has an Order, every
        ''' element or array member has one. A new serialized property therefore needs its own
        ''' Order, and the numbers set the sequence in which child elements are written and expected
        ''' on reading.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Empresa() As Empresa
            Get
                ' Returns the stored reference itself; a caller who changes the returned Empresa's
                ' properties changes this Solicitacao's data without this class raising its own
                ' PropertyChanged.
                Return Me.empresaField
            End Get
            Set
                ' The field is assigned before the event is raised, so a handler that reads
                ' Empresa back inside PropertyChanged already sees the new value.
                Me.empresaField = value
                ' The string must match the property name exactly: binding code compares names, so
                ' renaming the property without changing this literal would silently stop change
                ' notifications for it.
                Me.RaisePropertyChanged("Empresa")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NomeSolicitante() As String
            Get
                Return Me.nomeSolicitanteField
            End Get
            Set
                Me.nomeSolicitanteField = value
                Me.RaisePropertyChanged("NomeSolicitante")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CpfSolicitante() As String
            Get
                Return Me.cpfSolicitanteField
            End Get
            Set
                Me.cpfSolicitanteField = value
                Me.RaisePropertyChanged("CpfSolicitante")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Contabilista() As Boolean
            Get
                Return Me.contabilistaField
            End Get
            Set
                Me.contabilistaField = value
                Me.RaisePropertyChanged("Contabilista")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EmailSolicitante() As String
            Get
                Return Me.emailSolicitanteField
            End Get
            Set
                Me.emailSolicitanteField = value
                Me.RaisePropertyChanged("EmailSolicitante")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property NumeroProtocolo() As String
            Get
                Return Me.numeroProtocoloField
            End Get
            Set
                Me.numeroProtocoloField = value
                Me.RaisePropertyChanged("NumeroProtocolo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property StatusSolicitacao() As StatusSolicitacaoLicenca
            Get
                Return Me.statusSolicitacaoField
            End Get
            Set
                Me.statusSolicitacaoField = value
                Me.RaisePropertyChanged("StatusSolicitacao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property DataHoraInclusao() As Date
            Get
                Return Me.dataHoraInclusaoField
            End Get
            Set
                Me.dataHoraInclusaoField = value
                Me.RaisePropertyChanged("DataHoraInclusao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property PendenteViabilidade() As Boolean
            Get
                Return Me.pendenteViabilidadeField
            End Get
            Set
                Me.pendenteViabilidadeField = value
                Me.RaisePropertyChanged("PendenteViabilidade")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property CpfAut() As String
            Get
                Return Me.cpfAutField
            End Get
            Set
                Me.cpfAutField = value
                Me.RaisePropertyChanged("CpfAut")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray wraps the items in a container element named Licencas, with one child element
        ''' per Licenca, placed after the Order 9 element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=10)>  _
        Public Property Licencas() As Licenca()
            Get
                Return Me.licencasField
            End Get
            Set
                ' Only replacing the whole array raises PropertyChanged; assigning into an element
                ' slot of the existing array does not go through this setter, so no notification
                ' fires.
                Me.licencasField = value
                Me.RaisePropertyChanged("Licencas")
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike every other member here, Id is an XML attribute of the owning element, so it has
        ''' no Order and cannot hold a nested object or array.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        ''' <summary>
        ''' Single event shared by all properties of this class; handlers distinguish the changed
        ''' member by PropertyChangedEventArgs.PropertyName.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can raise notifications for its own properties. There is no
        ''' equality check here or in the setters, so a handler may receive repeated events for
        ''' unchanged values.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' VB's RaiseEvent does nothing when no handler is attached, so the setters need no
            ' null test on the event before calling this.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Company record carried inside a Solicitacao, with contact, address, classification, area and
    ''' activity data and lists of Socios and Licencas. Its element Order numbering starts again at
    ''' 0, because Order is counted per class, not across the whole document.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Empresa
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Plain String fields like this one are omitted from the XML when Nothing; an empty string
        ''' is still written as an empty element.
        ''' </summary>
        Private cpfResponsavelField As String
        
        Private emailField As String
        
        Private dDD1Field As String
        
        Private telefone1Field As String
        
        Private dDD2Field As String
        
        Private telefone2Field As String
        
        Private cnpjContadorField As String
        
        Private cpfContadorField As String
        
        Private cpnjField As String
        
        Private nireField As String
        
        Private nomeEmpresaField As String
        
        ''' <summary>
        ''' Nested object whose own type nests a TipoNaturezaJuridica, so one Empresa serializes to
        ''' three levels of elements along this path.
        ''' </summary>
        Private naturezaJuridicaField As NaturezaJuridica
        
        Private setorQuadraLoteField As String
        
        ''' <summary>
        ''' Reference to a TipoLogradouro object (an Id and a name) rather than a plain string,
        ''' written at Order 13 just before the Logradouro text at Order 14.
        ''' </summary>
        Private tipoLogradouroField As TipoLogradouro
        
        Private logradouroField As String
        
        Private numeroField As String
        
        Private complementoField As String
        
        Private bairroField As String
        
        ''' <summary>
        ''' Municipio's type is declared outside this file; it is written as a nested element at
        ''' Order 18 and left Nothing when absent from the XML.
        ''' </summary>
        Private municipioField As Municipio
        
        Private cepField As String
        
        Private referenciaField As String
        
        ''' <summary>
        ''' Like DataHoraInclusao in Solicitacao, an unset value is Date.MinValue and is still
        ''' written.
        ''' </summary>
        Private horaInclusaoField As Date
        
        Private porteField As Porte
        
        ''' <summary>
        ''' Always written, as false when never assigned, because a Boolean cannot be Nothing.
        ''' </summary>
        Private meiField As Boolean
        
        Private cpfAutField As String
        
        ''' <summary>
        ''' Holds an Integer instead of a Solicitacao reference, so the Solicitacao-to-Empresa
        ''' object graph has no back-pointer; XmlSerializer cannot serialize circular references and
        ''' would throw on one.
        ''' </summary>
        Private idSolicitacaoField As Integer
        
        ''' <summary>
        ''' Decimal areas default to 0 and are always written, so a reader cannot tell "not
        ''' informed" from a real zero by looking at the XML.
        ''' </summary>
        Private areaEstabelecimentoField As Decimal
        
        Private areaImovelField As Decimal
        
        ''' <summary>
        ''' Each of the four arrays from here on is serialized inside its own wrapper element
        ''' (Orders 28 to 31); Nothing omits the wrapper, and an empty array writes an empty one.
        ''' </summary>
        Private atividadesCNAEField() As AtividadeCNAE
        
        Private atividadesAuxiliaresField() As AtividadeAuxiliar
        
        Private sociosField() As ResponsavelEmpresa
        
        ''' <summary>
        ''' If the same Licenca objects are also placed in Solicitacao.Licencas, XmlSerializer
        ''' writes them twice and deserializing yields two separate copies, because it keeps no
        ''' object identity across the document.
        ''' </summary>
        Private licencasField() As Licenca
        
        ''' <summary>
        ''' Single nested object written after all the arrays, at the highest Order in this class.
        ''' </summary>
        Private declaracaoBombeiroField As DeclaracaoBombeiro
        
        Private idField As Integer
        
        ''' <summary>
        ''' Order 0 again here, since each class numbers its own children; the XML starts Empresa's
        ''' content with this element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CpfResponsavel() As String
            Get
                Return Me.cpfResponsavelField
            End Get
            Set
                Me.cpfResponsavelField = value
                Me.RaisePropertyChanged("CpfResponsavel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
                Me.RaisePropertyChanged("Email")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property DDD1() As String
            Get
                Return Me.dDD1Field
            End Get
            Set
                Me.dDD1Field = value
                Me.RaisePropertyChanged("DDD1")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Telefone1() As String
            Get
                Return Me.telefone1Field
            End Get
            Set
                Me.telefone1Field = value
                Me.RaisePropertyChanged("Telefone1")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DDD2() As String
            Get
                Return Me.dDD2Field
            End Get
            Set
                Me.dDD2Field = value
                Me.RaisePropertyChanged("DDD2")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Telefone2() As String
            Get
                Return Me.telefone2Field
            End Get
            Set
                Me.telefone2Field = value
                Me.RaisePropertyChanged("Telefone2")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property CnpjContador() As String
            Get
                Return Me.cnpjContadorField
            End Get
            Set
                Me.cnpjContadorField = value
                Me.RaisePropertyChanged("CnpjContador")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property CpfContador() As String
            Get
                Return Me.cpfContadorField
            End Get
            Set
                Me.cpfContadorField = value
                Me.RaisePropertyChanged("CpfContador")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property Cpnj() As String
            Get
                Return Me.cpnjField
            End Get
            Set
                Me.cpnjField = value
                Me.RaisePropertyChanged("Cpnj")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property Nire() As String
            Get
                Return Me.nireField
            End Get
            Set
                Me.nireField = value
                Me.RaisePropertyChanged("Nire")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property NomeEmpresa() As String
            Get
                Return Me.nomeEmpresaField
            End Get
            Set
                Me.nomeEmpresaField = value
                Me.RaisePropertyChanged("NomeEmpresa")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property NaturezaJuridica() As NaturezaJuridica
            Get
                Return Me.naturezaJuridicaField
            End Get
            Set
                Me.naturezaJuridicaField = value
                Me.RaisePropertyChanged("NaturezaJuridica")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property SetorQuadraLote() As String
            Get
                Return Me.setorQuadraLoteField
            End Get
            Set
                Me.setorQuadraLoteField = value
                Me.RaisePropertyChanged("SetorQuadraLote")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property TipoLogradouro() As TipoLogradouro
            Get
                Return Me.tipoLogradouroField
            End Get
            Set
                Me.tipoLogradouroField = value
                Me.RaisePropertyChanged("TipoLogradouro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property Logradouro() As String
            Get
                Return Me.logradouroField
            End Get
            Set
                Me.logradouroField = value
                Me.RaisePropertyChanged("Logradouro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("Numero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property Complemento() As String
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
                Me.RaisePropertyChanged("Complemento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property Bairro() As String
            Get
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
                Me.RaisePropertyChanged("Bairro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property Municipio() As Municipio
            Get
                Return Me.municipioField
            End Get
            Set
                Me.municipioField = value
                Me.RaisePropertyChanged("Municipio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property Cep() As String
            Get
                Return Me.cepField
            End Get
            Set
                Me.cepField = value
                Me.RaisePropertyChanged("Cep")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property Referencia() As String
            Get
                Return Me.referenciaField
            End Get
            Set
                Me.referenciaField = value
                Me.RaisePropertyChanged("Referencia")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property HoraInclusao() As Date
            Get
                Return Me.horaInclusaoField
            End Get
            Set
                Me.horaInclusaoField = value
                Me.RaisePropertyChanged("HoraInclusao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=22)>  _
        Public Property Porte() As Porte
            Get
                Return Me.porteField
            End Get
            Set
                Me.porteField = value
                Me.RaisePropertyChanged("Porte")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=23)>  _
        Public Property Mei() As Boolean
            Get
                Return Me.meiField
            End Get
            Set
                Me.meiField = value
                Me.RaisePropertyChanged("Mei")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=24)>  _
        Public Property CpfAut() As String
            Get
                Return Me.cpfAutField
            End Get
            Set
                Me.cpfAutField = value
                Me.RaisePropertyChanged("CpfAut")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=25)>  _
        Public Property IdSolicitacao() As Integer
            Get
                Return Me.idSolicitacaoField
            End Get
            Set
                Me.idSolicitacaoField = value
                Me.RaisePropertyChanged("IdSolicitacao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=26)>  _
        Public Property AreaEstabelecimento() As Decimal
            Get
                Return Me.areaEstabelecimentoField
            End Get
            Set
                Me.areaEstabelecimentoField = value
                Me.RaisePropertyChanged("AreaEstabelecimento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=27)>  _
        Public Property AreaImovel() As Decimal
            Get
                Return Me.areaImovelField
            End Get
            Set
                Me.areaImovelField = value
                Me.RaisePropertyChanged("AreaImovel")
            End Set
        End Property
        
        ''' <summary>
        ''' With XmlArray, the wrapper element is named after the property and each item inside it
        ''' is named after its item type by default.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=28)>  _
        Public Property AtividadesCNAE() As AtividadeCNAE()
            Get
                Return Me.atividadesCNAEField
            End Get
            Set
                Me.atividadesCNAEField = value
                Me.RaisePropertyChanged("AtividadesCNAE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayAttribute(Order:=29)>  _
        Public Property AtividadesAuxiliares() As AtividadeAuxiliar()
            Get
                Return Me.atividadesAuxiliaresField
            End Get
            Set
                Me.atividadesAuxiliaresField = value
                Me.RaisePropertyChanged("AtividadesAuxiliares")
            End Set
        End Property
        
        ''' <summary>
        ''' The property name Socios, not the item type ResponsavelEmpresa, becomes the wrapper
        ''' element name in the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=30)>  _
        Public Property Socios() As ResponsavelEmpresa()
            Get
                Return Me.sociosField
            End Get
            Set
                Me.sociosField = value
                Me.RaisePropertyChanged("Socios")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayAttribute(Order:=31)>  _
        Public Property Licencas() As Licenca()
            Get
                Return Me.licencasField
            End Get
            Set
                Me.licencasField = value
                Me.RaisePropertyChanged("Licencas")
            End Set
        End Property
        
        ''' <summary>
        ''' Back to XmlElement for a single object; placing it at Order 32 means it must follow the
        ''' Licencas wrapper in the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=32)>  _
        Public Property DeclaracaoBombeiro() As DeclaracaoBombeiro
            Get
                Return Me.declaracaoBombeiroField
            End Get
            Set
                Me.declaracaoBombeiroField = value
                Me.RaisePropertyChanged("DeclaracaoBombeiro")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute of the Empresa element; it is separate from IdSolicitacao, which
        ''' is an ordinary child element at Order 25.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same notification helper as in Solicitacao; each class declares its own event and helper
        ''' because the classes share no base type other than Object.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Lookup-style object describing an Empresa's NaturezaJuridica: a name, a Codigo string, a
    ''' Licenciavel flag, CpfAut and a further TipoNaturezaJuridica. It serializes as the Order 11
    ''' child of Empresa, with its own Id attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class NaturezaJuridica
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private nomeNaturezaJuridicaField As String
        
        ''' <summary>
        ''' Kept as a String, not a number, so any leading zeros or punctuation in the value survive
        ''' the round trip unchanged.
        ''' </summary>
        Private codigoField As String
        
        ''' <summary>
        ''' Always serialized; a NaturezaJuridica read from XML that lacks this element keeps the
        ''' default false.
        ''' </summary>
        Private licenciavelField As Boolean
        
        Private cpfAutField As String
        
        ''' <summary>
        ''' Third-level nesting: Empresa, then NaturezaJuridica, then this object, each written as a
        ''' nested element.
        ''' </summary>
        Private tipoNaturezaJuridicaField As TipoNaturezaJuridica
        
        Private idField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NomeNaturezaJuridica() As String
            Get
                Return Me.nomeNaturezaJuridicaField
            End Get
            Set
                Me.nomeNaturezaJuridicaField = value
                Me.RaisePropertyChanged("NomeNaturezaJuridica")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Codigo() As String
            Get
                Return Me.codigoField
            End Get
            Set
                Me.codigoField = value
                Me.RaisePropertyChanged("Codigo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Licenciavel() As Boolean
            Get
                Return Me.licenciavelField
            End Get
            Set
                Me.licenciavelField = value
                Me.RaisePropertyChanged("Licenciavel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CpfAut() As String
            Get
                Return Me.cpfAutField
            End Get
            Set
                Me.cpfAutField = value
                Me.RaisePropertyChanged("CpfAut")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property TipoNaturezaJuridica() As TipoNaturezaJuridica
            Get
                Return Me.tipoNaturezaJuridicaField
            End Get
            Set
                Me.tipoNaturezaJuridicaField = value
                Me.RaisePropertyChanged("TipoNaturezaJuridica")
            End Set
        End Property
        
        ''' <summary>
        ''' Attribute on the NaturezaJuridica element; since it is separate from Codigo, the object
        ''' carries both a numeric Id and a text code.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Minimal Id-plus-name pair that groups NaturezaJuridica entries; it holds no references of
    ''' its own, so it always serializes as a single flat element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TipoNaturezaJuridica
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private nomeNatJuridicaField As String
        
        Private idField As Integer
        
        ''' <summary>
        ''' Only one element member, so its Order of 0 is the whole sequence; any member added later
        ''' still needs an Order value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NomeNatJuridica() As String
            Get
                Return Me.nomeNatJuridicaField
            End Get
            Set
                Me.nomeNatJuridicaField = value
                Me.RaisePropertyChanged("NomeNatJuridica")
            End Set
        End Property
        
        ''' <summary>
        ''' With a name element and an Id attribute, this class serializes to one element carrying
        ''' the Id attribute and one child element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Id-plus-name pair referenced by Empresa.TipoLogradouro, kept apart from the free-text
    ''' Logradouro string so that a street type and its name travel as separate parts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TipoLogradouro
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private nomeLogradouroField As String
        
        Private idField As Integer
        
        ''' <summary>
        ''' Stored as given, with no trimming or validation; Nothing leaves the NomeLogradouro
        ''' element out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property NomeLogradouro() As String
            Get
                Return Me.nomeLogradouroField
            End Get
            Set
                Me.nomeLogradouroField = value
                Me.RaisePropertyChanged("NomeLogradouro")
            End Set
        End Property
        
        ''' <summary>
        ''' Id defaults to 0 when the attribute is missing from the incoming XML, the same as for
        ''' every Id attribute in these classes.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises the event synchronously on the caller's thread, so a handler runs before the
        ''' setter returns.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
