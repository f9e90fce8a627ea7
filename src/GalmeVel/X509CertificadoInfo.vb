' Defines data holders that XmlSerializer maps to and from XML: X509CertificadoInfo, CNPJPerfil3
' with its array of Socio entries, and PessoaJuridica, which extends CNPJPerfil3 with one extra
' Date element. Every property setter stores the value in a private backing field and then raises
' PropertyChanged with the property's own name. No setter validates, trims or converts its input.
' The Order values on XmlElement and XmlArray fix the sequence of child elements. Nullable members
' marked IsNullable keep an explicit nil element instead of disappearing. The XmlInclude on
' CNPJPerfil3 lets a PessoaJuridica appear wherever a CNPJPerfil3 is declared, so one serializer
' handles both shapes.
Option Explicit On
Option Strict Off

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace GalmeVel

    ''' <summary>
    ''' X509CertificadoInfo holds twenty independent values, and no property reads or adjusts
    ''' another, so callers may fill any subset. The XmlType namespace qualifies the type in
    ''' serialized output, so XML written under a different namespace will not bind to it.
    ''' DebuggerStepThrough makes the debugger step over these accessors. DesignerCategory("code")
    ''' makes Visual Studio open the file as code rather than in a designer. Serializable permits
    ''' formatter-based serialization of the fields in addition to the XML path.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class X509CertificadoInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields keep values exactly as assigned. A String left as Nothing has no
        ''' XmlElement IsNullable flag, so XmlSerializer omits that element when writing and leaves
        ''' the field Nothing when the element is missing on read.
        ''' </summary>
        Private nomeField As String
        
        Private emailField As String
        
        Private emissorField As String
        
        Private numeroSerialField As String
        
        Private nomeAmigavelField As String
        
        Private impressaoDigitalField As String
        
        ''' <summary>
        ''' Integer, not Nullable, so an unset Versao is 0 and is always written. A reader therefore
        ''' cannot tell "never set" from an explicit zero.
        ''' </summary>
        Private versaoField As Integer
        
        Private cPFField As String
        
        ''' <summary>
        ''' Nullable, so an absent DataNascimento stays Nothing rather than turning into
        ''' Date.MinValue; HasValue distinguishes the two cases.
        ''' </summary>
        Private dataNascimentoField As System.Nullable(Of Date)
        
        Private nISField As String
        
        Private rgField As String
        
        Private orgaoEmissorRGField As String
        
        Private tituloEleitorField As String
        
        ''' <summary>
        ''' Nullable like secaoEleitoralField below, so a missing ZonaEleitoral is Nothing rather
        ''' than 0 and a real zero can still be stored.
        ''' </summary>
        Private zonaEleitoralField As System.Nullable(Of Integer)
        
        Private secaoEleitoralField As System.Nullable(Of Integer)
        
        Private municipioUFEleitoralField As String
        
        Private cEIField As String
        
        Private nomeEmpresarialField As String
        
        Private cNPJField As String
        
        Private nomeResponsavelField As String
        
        ''' <summary>
        ''' Order:=0 opens the element sequence for this type. Once any member of a type uses Order,
        ''' XmlSerializer requires it on every element member, so a new property here needs the next
        ''' free number (20) or building the serializer throws InvalidOperationException.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                ' The field is assigned before the notification, so a handler that reads Nome sees
                ' the new value. No equality check is made, so assigning the same value still
                ' raises the event.
                Me.nomeField = value
                ' The string must match the property name exactly, because listeners that filter
                ' on PropertyName ignore a misspelt one. Renaming the property means renaming this
                ' literal too.
                Me.RaisePropertyChanged("Nome")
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
        Public Property Emissor() As String
            Get
                Return Me.emissorField
            End Get
            Set
                Me.emissorField = value
                Me.RaisePropertyChanged("Emissor")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property NumeroSerial() As String
            Get
                Return Me.numeroSerialField
            End Get
            Set
                Me.numeroSerialField = value
                Me.RaisePropertyChanged("NumeroSerial")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property NomeAmigavel() As String
            Get
                Return Me.nomeAmigavelField
            End Get
            Set
                Me.nomeAmigavelField = value
                Me.RaisePropertyChanged("NomeAmigavel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property ImpressaoDigital() As String
            Get
                Return Me.impressaoDigitalField
            End Get
            Set
                Me.impressaoDigitalField = value
                Me.RaisePropertyChanged("ImpressaoDigital")
            End Set
        End Property
        
        ''' <summary>
        ''' Value type element: XmlSerializer writes it as an xs:int text value, and an empty or
        ''' non-numeric element fails deserialization instead of yielding Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Versao() As Integer
            Get
                Return Me.versaoField
            End Get
            Set
                Me.versaoField = value
                Me.RaisePropertyChanged("Versao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property CPF() As String
            Get
                Return Me.cPFField
            End Get
            Set
                Me.cPFField = value
                Me.RaisePropertyChanged("CPF")
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable:=true makes XmlSerializer write an element carrying xsi:nil="true" when the
        ''' value is Nothing, and read such an element back as Nothing. Without the flag, a Nothing
        ''' value would simply be left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=8)>  _
        Public Property DataNascimento() As System.Nullable(Of Date)
            Get
                Return Me.dataNascimentoField
            End Get
            Set
                ' Assigning Nothing is allowed and still raises the notification, so bound
                ' listeners see the value being cleared.
                Me.dataNascimentoField = value
                Me.RaisePropertyChanged("DataNascimento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property NIS() As String
            Get
                Return Me.nISField
            End Get
            Set
                Me.nISField = value
                Me.RaisePropertyChanged("NIS")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property RG() As String
            Get
                Return Me.rgField
            End Get
            Set
                Me.rgField = value
                Me.RaisePropertyChanged("RG")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property OrgaoEmissorRG() As String
            Get
                Return Me.orgaoEmissorRGField
            End Get
            Set
                Me.orgaoEmissorRGField = value
                Me.RaisePropertyChanged("OrgaoEmissorRG")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property TituloEleitor() As String
            Get
                Return Me.tituloEleitorField
            End Get
            Set
                Me.tituloEleitorField = value
                Me.RaisePropertyChanged("TituloEleitor")
            End Set
        End Property
        
        ''' <summary>
        ''' Same nil handling as DataNascimento. For example, Nothing is written as a nil
        ''' ZonaEleitoral element, while 0 is written as a plain element containing 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=13)>  _
        Public Property ZonaEleitoral() As System.Nullable(Of Integer)
            Get
                Return Me.zonaEleitoralField
            End Get
            Set
                Me.zonaEleitoralField = value
                Me.RaisePropertyChanged("ZonaEleitoral")
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of ZonaEleitoral. Either one can be Nothing while the other holds a number,
        ''' since nothing here pairs them.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=14)>  _
        Public Property SecaoEleitoral() As System.Nullable(Of Integer)
            Get
                Return Me.secaoEleitoralField
            End Get
            Set
                Me.secaoEleitoralField = value
                Me.RaisePropertyChanged("SecaoEleitoral")
            End Set
        End Property
        
        ''' <summary>
        ''' Plain text element, so no format is checked or enforced on the value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property MunicipioUFEleitoral() As String
            Get
                Return Me.municipioUFEleitoralField
            End Get
            Set
                Me.municipioUFEleitoralField = value
                Me.RaisePropertyChanged("MunicipioUFEleitoral")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property CEI() As String
            Get
                Return Me.cEIField
            End Get
            Set
                Me.cEIField = value
                Me.RaisePropertyChanged("CEI")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property NomeEmpresarial() As String
            Get
                Return Me.nomeEmpresarialField
            End Get
            Set
                Me.nomeEmpresarialField = value
                Me.RaisePropertyChanged("NomeEmpresarial")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property CNPJ() As String
            Get
                Return Me.cNPJField
            End Get
            Set
                Me.cNPJField = value
                Me.RaisePropertyChanged("CNPJ")
            End Set
        End Property
        
        ''' <summary>
        ''' Order:=19 is the last element number in this class, so XML readers expect
        ''' NomeResponsavel after CNPJ.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property NomeResponsavel() As String
            Get
                Return Me.nomeResponsavelField
            End Get
            Set
                Me.nomeResponsavelField = value
                Me.RaisePropertyChanged("NomeResponsavel")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners subscribe here. In Visual Basic, RaiseEvent does nothing when no handler is
        ''' attached, so setters work on unobserved objects, including ones XmlSerializer is filling
        ''' during deserialization.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is the single point where notifications are raised. It is Protected because Visual
        ''' Basic lets only the declaring class use RaiseEvent, and this helper is how subclasses
        ''' notify. Handlers run synchronously on the setter's thread before the setter returns.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new PropertyChangedEventArgs is built on each call, with Me as the sender, so one
            ' handler shared by several instances can tell which instance changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' CNPJPerfil3 holds one record of forty-eight serialized members, ordered 0 to 47. Forty-five
    ''' are single strings and three are arrays: CNAESecundario, Sociedade and CNPJSucessora.
    ''' XmlInclude of PessoaJuridica lets XmlSerializer read and write that subtype, tagged with
    ''' xsi:type, where CNPJPerfil3 is the declared type. Without the XmlInclude, serializing a
    ''' PessoaJuridica through a CNPJPerfil3 reference throws.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://infoconv.receita.fazenda.gov.br/ws/cnpj/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaJuridica))>  _
    Public Class CNPJPerfil3
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every member here is a String or an array, so the record carries text exactly as
        ''' received and this class performs no parsing or culture-dependent conversion.
        ''' </summary>
        Private cNPJField As String
        
        Private estabelecimentoField As String
         
        Private nomeEmpresarialField As String
         
        Private nomeFantasiaField As String
         
        Private situacaoCadastralField As String
         
        ''' <summary>
        ''' Kept as String like DataAbertura, DataOpcaoSimples and DataExclusaoSimples. Any value
        ''' round-trips unchanged, even one no date parser would accept, so callers must parse and
        ''' validate it themselves.
        ''' </summary>
        Private dataSituacaoCadastralField As String
         
        Private cidadeExteriorField As String
         
        Private codigoPaisField As String
         
        Private nomePaisField As String
         
        Private naturezaJuridicaField As String
         
        Private dataAberturaField As String
         
        Private cNAEPrincipalField As String
         
        ''' <summary>
        ''' A Nothing array and a zero-length array are distinct states. Only the empty array
        ''' produces an element when written.
        ''' </summary>
        Private cNAESecundarioField() As String
         
        Private tipoLogradouroField As String
         
        Private logradouroField As String
         
        Private numeroLogradouroField As String
         
        Private complementoField As String
         
        Private bairroField As String
         
        Private cEPField As String
        
        Private ufField As String
        
        Private codigoMunicipioField As String
        
        Private nomeMunicipioField As String
        
        Private dDD1Field As String
        
        Private telefone1Field As String
        
        Private dDD2Field As String
        
        Private telefone2Field As String
        
        Private emailField As String
        
        Private cPFResponsavelField As String
        
        Private nomeResponsavelField As String
        
        ''' <summary>
        ''' Text rather than a numeric type, so decimal separators and formatting are preserved as
        ''' received and arithmetic requires explicit conversion.
        ''' </summary>
        Private capitalSocialField As String
        
        ''' <summary>
        ''' An array of Socio objects owned by reference. Each element raises its own
        ''' PropertyChanged, which this class does not forward.
        ''' </summary>
        Private sociedadeField() As Socio
        
        Private tipoCRCContadorPJField As String
        
        Private classificacaoCRCContadorPJField As String
        
        Private numeroCRCContadorPJField As String
        
        Private uFCRCContadorPJField As String
        
        Private cNPJContadorField As String
        
        Private tipoCRCContadorPFField As String
        
        Private classificacaoCRCContadorPFField As String
        
        Private numeroCRCContadorPFField As String
        
        Private uFCRCContadorPFField As String
        
        Private cPFContadorField As String
        
        Private porteField As String
        
        Private opcaoSimplesField As String
        
        Private dataOpcaoSimplesField As String
        
        Private dataExclusaoSimplesField As String
        
        Private cNPJSucedidaField As String
        
        ''' <summary>
        ''' Holds several values, unlike the single-string CNPJSucedida, so it uses XmlArray rather
        ''' than XmlElement.
        ''' </summary>
        Private cNPJSucessoraField() As String
        
        ''' <summary>
        ''' Occupies the last slot, Order 47, after all other members of the record.
        ''' </summary>
        Private erroField As String
        
        ''' <summary>
        ''' The Order numbers here run 0 to 47 without gaps. A member inserted in the middle forces
        ''' renumbering every later one, which changes the expected element sequence for existing
        ''' XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CNPJ() As String
            Get
                Return Me.cNPJField
            End Get
            Set
                Me.cNPJField = value
                Me.RaisePropertyChanged("CNPJ")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Estabelecimento() As String
            Get
                Return Me.estabelecimentoField
            End Get
            Set
                Me.estabelecimentoField = value
                Me.RaisePropertyChanged("Estabelecimento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property NomeEmpresarial() As String
            Get
                Return Me.nomeEmpresarialField
            End Get
            Set
                Me.nomeEmpresarialField = value
                Me.RaisePropertyChanged("NomeEmpresarial")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property NomeFantasia() As String
            Get
                Return Me.nomeFantasiaField
            End Get
            Set
                Me.nomeFantasiaField = value
                Me.RaisePropertyChanged("NomeFantasia")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property SituacaoCadastral() As String
            Get
                Return Me.situacaoCadastralField
            End Get
            Set
                Me.situacaoCadastralField = value
                Me.RaisePropertyChanged("SituacaoCadastral")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property DataSituacaoCadastral() As String
            Get
                Return Me.dataSituacaoCadastralField
            End Get
            Set
                Me.dataSituacaoCadastralField = value
                Me.RaisePropertyChanged("DataSituacaoCadastral")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property CidadeExterior() As String
            Get
                Return Me.cidadeExteriorField
            End Get
            Set
                Me.cidadeExteriorField = value
                Me.RaisePropertyChanged("CidadeExterior")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property CodigoPais() As String
            Get
                Return Me.codigoPaisField
            End Get
            Set
                Me.codigoPaisField = value
                Me.RaisePropertyChanged("CodigoPais")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property NomePais() As String
            Get
                Return Me.nomePaisField
            End Get
            Set
                Me.nomePaisField = value
                Me.RaisePropertyChanged("NomePais")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property NaturezaJuridica() As String
            Get
                Return Me.naturezaJuridicaField
            End Get
            Set
                Me.naturezaJuridicaField = value
                Me.RaisePropertyChanged("NaturezaJuridica")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property DataAbertura() As String
            Get
                Return Me.dataAberturaField
            End Get
            Set
                Me.dataAberturaField = value
                Me.RaisePropertyChanged("DataAbertura")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property CNAEPrincipal() As String
            Get
                Return Me.cNAEPrincipalField
            End Get
            Set
                Me.cNAEPrincipalField = value
                Me.RaisePropertyChanged("CNAEPrincipal")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray writes a wrapper element named CNAESecundario with one child string element per
        ''' entry; for example, an array holding "a" and "b" yields two string children. A Nothing
        ''' array is omitted, while an empty array still writes an empty wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=12)>  _
        Public Property CNAESecundario() As String()
            Get
                Return Me.cNAESecundarioField
            End Get
            Set
                ' The array reference is stored, not copied. Changing an element of the array in
                ' place afterwards raises no notification, so only replacing the whole array
                ' notifies listeners.
                Me.cNAESecundarioField = value
                Me.RaisePropertyChanged("CNAESecundario")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property TipoLogradouro() As String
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
        Public Property NumeroLogradouro() As String
            Get
                Return Me.numeroLogradouroField
            End Get
            Set
                Me.numeroLogradouroField = value
                Me.RaisePropertyChanged("NumeroLogradouro")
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
        
        ''' <summary>
        ''' Stored as String, so leading zeros and any punctuation are preserved exactly, which a
        ''' numeric type would lose.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property CEP() As String
            Get
                Return Me.cEPField
            End Get
            Set
                Me.cEPField = value
                Me.RaisePropertyChanged("CEP")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property UF() As String
            Get
                Return Me.ufField
            End Get
            Set
                Me.ufField = value
                Me.RaisePropertyChanged("UF")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property CodigoMunicipio() As String
            Get
                Return Me.codigoMunicipioField
            End Get
            Set
                Me.codigoMunicipioField = value
                Me.RaisePropertyChanged("CodigoMunicipio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property NomeMunicipio() As String
            Get
                Return Me.nomeMunicipioField
            End Get
            Set
                Me.nomeMunicipioField = value
                Me.RaisePropertyChanged("NomeMunicipio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=22)>  _
        Public Property DDD1() As String
            Get
                Return Me.dDD1Field
            End Get
            Set
                Me.dDD1Field = value
                Me.RaisePropertyChanged("DDD1")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=23)>  _
        Public Property Telefone1() As String
            Get
                Return Me.telefone1Field
            End Get
            Set
                Me.telefone1Field = value
                Me.RaisePropertyChanged("Telefone1")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=24)>  _
        Public Property DDD2() As String
            Get
                Return Me.dDD2Field
            End Get
            Set
                Me.dDD2Field = value
                Me.RaisePropertyChanged("DDD2")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=25)>  _
        Public Property Telefone2() As String
            Get
                Return Me.telefone2Field
            End Get
            Set
                Me.telefone2Field = value
                Me.RaisePropertyChanged("Telefone2")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=26)>  _
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
                Me.RaisePropertyChanged("Email")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=27)>  _
        Public Property CPFResponsavel() As String
            Get
                Return Me.cPFResponsavelField
            End Get
            Set
                Me.cPFResponsavelField = value
                Me.RaisePropertyChanged("CPFResponsavel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=28)>  _
        Public Property NomeResponsavel() As String
            Get
                Return Me.nomeResponsavelField
            End Get
            Set
                Me.nomeResponsavelField = value
                Me.RaisePropertyChanged("NomeResponsavel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=29)>  _
        Public Property CapitalSocial() As String
            Get
                Return Me.capitalSocialField
            End Get
            Set
                Me.capitalSocialField = value
                Me.RaisePropertyChanged("CapitalSocial")
            End Set
        End Property
        
        ''' <summary>
        ''' Each entry is written as a Socio child element inside the Sociedade wrapper, with its
        ''' own six elements in Socio's order. Nothing and empty arrays behave as described for
        ''' CNAESecundario.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=30)>  _
        Public Property Sociedade() As Socio()
            Get
                Return Me.sociedadeField
            End Get
            Set
                ' Replacing the array raises Sociedade once. Later edits to individual Socio
                ' objects notify only through each Socio's own event.
                Me.sociedadeField = value
                Me.RaisePropertyChanged("Sociedade")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=31)>  _
        Public Property TipoCRCContadorPJ() As String
            Get
                Return Me.tipoCRCContadorPJField
            End Get
            Set
                Me.tipoCRCContadorPJField = value
                Me.RaisePropertyChanged("TipoCRCContadorPJ")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=32)>  _
        Public Property ClassificacaoCRCContadorPJ() As String
            Get
                Return Me.classificacaoCRCContadorPJField
            End Get
            Set
                Me.classificacaoCRCContadorPJField = value
                Me.RaisePropertyChanged("ClassificacaoCRCContadorPJ")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=33)>  _
        Public Property NumeroCRCContadorPJ() As String
            Get
                Return Me.numeroCRCContadorPJField
            End Get
            Set
                Me.numeroCRCContadorPJField = value
                Me.RaisePropertyChanged("NumeroCRCContadorPJ")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=34)>  _
        Public Property UFCRCContadorPJ() As String
            Get
                Return Me.uFCRCContadorPJField
            End Get
            Set
                Me.uFCRCContadorPJField = value
                Me.RaisePropertyChanged("UFCRCContadorPJ")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=35)>  _
        Public Property CNPJContador() As String
            Get
                Return Me.cNPJContadorField
            End Get
            Set
                Me.cNPJContadorField = value
                Me.RaisePropertyChanged("CNPJContador")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=36)>  _
        Public Property TipoCRCContadorPF() As String
            Get
                Return Me.tipoCRCContadorPFField
            End Get
            Set
                Me.tipoCRCContadorPFField = value
                Me.RaisePropertyChanged("TipoCRCContadorPF")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=37)>  _
        Public Property ClassificacaoCRCContadorPF() As String
            Get
                Return Me.classificacaoCRCContadorPFField
            End Get
            Set
                Me.classificacaoCRCContadorPFField = value
                Me.RaisePropertyChanged("ClassificacaoCRCContadorPF")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=38)>  _
        Public Property NumeroCRCContadorPF() As String
            Get
                Return Me.numeroCRCContadorPFField
            End Get
            Set
                Me.numeroCRCContadorPFField = value
                Me.RaisePropertyChanged("NumeroCRCContadorPF")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=39)>  _
        Public Property UFCRCContadorPF() As String
            Get
                Return Me.uFCRCContadorPFField
            End Get
            Set
                Me.uFCRCContadorPFField = value
                Me.RaisePropertyChanged("UFCRCContadorPF")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=40)>  _
        Public Property CPFContador() As String
            Get
                Return Me.cPFContadorField
            End Get
            Set
                Me.cPFContadorField = value
                Me.RaisePropertyChanged("CPFContador")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=41)>  _
        Public Property Porte() As String
            Get
                Return Me.porteField
            End Get
            Set
                Me.porteField = value
                Me.RaisePropertyChanged("Porte")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=42)>  _
        Public Property OpcaoSimples() As String
            Get
                Return Me.opcaoSimplesField
            End Get
            Set
                Me.opcaoSimplesField = value
                Me.RaisePropertyChanged("OpcaoSimples")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=43)>  _
        Public Property DataOpcaoSimples() As String
            Get
                Return Me.dataOpcaoSimplesField
            End Get
            Set
                Me.dataOpcaoSimplesField = value
                Me.RaisePropertyChanged("DataOpcaoSimples")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=44)>  _
        Public Property DataExclusaoSimples() As String
            Get
                Return Me.dataExclusaoSimplesField
            End Get
            Set
                Me.dataExclusaoSimplesField = value
                Me.RaisePropertyChanged("DataExclusaoSimples")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=45)>  _
        Public Property CNPJSucedida() As String
            Get
                Return Me.cNPJSucedidaField
            End Get
            Set
                Me.cNPJSucedidaField = value
                Me.RaisePropertyChanged("CNPJSucedida")
            End Set
        End Property
        
        ''' <summary>
        ''' Same wrapper-and-string-children layout as CNAESecundario; the Order 46 slot keeps it
        ''' between CNPJSucedida and Erro.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=46)>  _
        Public Property CNPJSucessora() As String()
            Get
                Return Me.cNPJSucessoraField
            End Get
            Set
                Me.cNPJSucessoraField = value
                Me.RaisePropertyChanged("CNPJSucessora")
            End Set
        End Property
        
        ''' <summary>
        ''' Erro is an ordinary string member with no special handling, and setting it does not
        ''' clear or change any other property.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=47)>  _
        Public Property Erro() As String
            Get
                Return Me.erroField
            End Get
            Set
                Me.erroField = value
                Me.RaisePropertyChanged("Erro")
            End Set
        End Property
        
        ''' <summary>
        ''' Same notification contract as in X509CertificadoInfo. Subclass property setters depend
        ''' on it, since they cannot raise this event directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Kept Protected because PessoaJuridica.DataConsulta calls it. Making it Private would
        ''' break that setter.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' PessoaJuridica inherits all forty-eight base members and the PropertyChanged event, and adds
    ''' one Date element. It declares its own XmlType namespace, separate from the base type's, so
    ''' its xsi:type name is qualified differently from CNPJPerfil3's.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.fazenda.sp.gov.br/")>  _
    Public Class PessoaJuridica
        Inherits CNPJPerfil3
        
        ''' <summary>
        ''' A Date, not Nullable, so an unset value is Date.MinValue and is always written. Readers
        ''' cannot tell an unset value from a real minimum date.
        ''' </summary>
        Private dataConsultaField As Date
        
        ''' <summary>
        ''' It is the only element member declared in this class, so it carries an Order; any
        ''' element added here must carry one too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DataConsulta() As Date
            Get
                Return Me.dataConsultaField
            End Get
            Set
                ' The value is stored first so that handlers read the new date through the getter.
                Me.dataConsultaField = value
                ' Uses the inherited Protected helper, because a derived Visual Basic class cannot
                ' use RaiseEvent on an event declared in its base class.
                Me.RaisePropertyChanged("DataConsulta")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Socio is one entry of CNPJPerfil3.Sociedade, with six string elements ordered 0 to 5, each
    ''' independent of the others. It has its own PropertyChanged and helper, so changes to a Socio
    ''' are not seen by listeners on the containing record.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://infoconv.receita.fazenda.gov.br/ws/cnpj/")>  _
    Public Class Socio
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' All six backing fields are Strings defaulting to Nothing, and unset ones are omitted
        ''' from the Socio element when written.
        ''' </summary>
        Private tipoField As String
        
        Private nomeField As String
        
        Private numeroField As String
        
        Private percentualParticipacaoField As String
        
        Private codigoPaisOrigemField As String
        
        Private nomePaisOrigemField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Tipo() As String
            Get
                Return Me.tipoField
            End Get
            Set
                Me.tipoField = value
                Me.RaisePropertyChanged("Tipo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
                Me.RaisePropertyChanged("Nome")
            End Set
        End Property
        
        ''' <summary>
        ''' Text, not a number, so leading zeros and punctuation survive a round trip unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("Numero")
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as text, so any arithmetic on PercentualParticipacao needs explicit parsing by
        ''' the caller, who must handle the separator and format that arrive.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property PercentualParticipacao() As String
            Get
                Return Me.percentualParticipacaoField
            End Get
            Set
                Me.percentualParticipacaoField = value
                Me.RaisePropertyChanged("PercentualParticipacao")
            End Set
        End Property
        
        ''' <summary>
        ''' CodigoPaisOrigem and NomePaisOrigem are set separately, and nothing here checks that
        ''' they agree.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CodigoPaisOrigem() As String
            Get
                Return Me.codigoPaisOrigemField
            End Get
            Set
                Me.codigoPaisOrigemField = value
                Me.RaisePropertyChanged("CodigoPaisOrigem")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property NomePaisOrigem() As String
            Get
                Return Me.nomePaisOrigemField
            End Get
            Set
                Me.nomePaisOrigemField = value
                Me.RaisePropertyChanged("NomePaisOrigem")
            End Set
        End Property
        
        ''' <summary>
        ''' Each Socio exposes its own event; subscribing to one entry does not cover the other
        ''' entries in the same array.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Identical in behaviour to the helpers in the other classes: it builds the event
        ''' arguments from the given name and raises the event synchronously, with Me as sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
