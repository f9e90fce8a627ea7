Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace SILOperacionais_webservice
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ConfirmarViabilidadeParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Like the other String fields here it starts as Nothing, and XmlSerializer omits the
        ''' element for a Nothing string instead of writing an empty one.
        ''' </summary>
        Private protcoloField As String
        
        Private cnpjField As String
        
        Private nireField As String
        
        ''' <summary>
        ''' Integer fields default to 0 and are always written, so an unset tipoAto goes out as
        ''' &lt;tipoAto&gt;0&lt;/tipoAto&gt;; nothing here tells an unset value apart from an
        ''' explicit zero.
        ''' </summary>
        Private tipoAtoField As Integer
        
        Private statusField As Integer
        
        Private cepField As String
        
        Private logradouroField As String
        
        Private bairroField As String
        
        Private numeroField As String
        
        Private complementoField As String
        
        Private referenciaField As String
        
        Private idMunicipioField As Integer
        
        Private cpfSolicitanteField As String
        
        ''' <summary>
        ''' Nested object reference; while it is Nothing the dadosImovel element is left out of the
        ''' XML entirely.
        ''' </summary>
        Private dadosImovelField As DadosImovel
        
        ''' <summary>
        ''' Starts as Nothing, so no dadosCnae wrapper is written until an array is assigned.
        ''' </summary>
        Private dadosCnaeField() As Cnae
        
        Private dadosAtividadeAuxiliarField() As Auxiliar
        
        Private dadosRespostaField() As RespostaInfo
        
        Private idAplicacaoField As String
        
        ''' <summary>
        ''' The XML element name is taken from the property name exactly as spelled, so renaming the
        ''' property changes the element it reads and writes; Order 0 makes it the first child
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property protcolo() As String
            Get
                Return Me.protcoloField
            End Get
            Set
                ' The field is stored before the event is raised, so handlers that read the
                ' property back see the new value; the event fires on every assignment, even when
                ' the value is unchanged.
                Me.protcoloField = value
                Me.RaisePropertyChanged("protcolo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property cnpj() As String
            Get
                Return Me.cnpjField
            End Get
            Set
                Me.cnpjField = value
                Me.RaisePropertyChanged("cnpj")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property nire() As String
            Get
                Return Me.nireField
            End Get
            Set
                Me.nireField = value
                Me.RaisePropertyChanged("nire")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as a plain integer element; with the default 0, a caller that never sets tipoAto
        ''' still sends a value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property tipoAto() As Integer
            Get
                Return Me.tipoAtoField
            End Get
            Set
                Me.tipoAtoField = value
                Me.RaisePropertyChanged("tipoAto")
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as tipoAto: always serialized, 0 when not assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
                Me.RaisePropertyChanged("status")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property cep() As String
            Get
                Return Me.cepField
            End Get
            Set
                Me.cepField = value
                Me.RaisePropertyChanged("cep")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property logradouro() As String
            Get
                Return Me.logradouroField
            End Get
            Set
                Me.logradouroField = value
                Me.RaisePropertyChanged("logradouro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property bairro() As String
            Get
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
                Me.RaisePropertyChanged("bairro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("numero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property complemento() As String
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
                Me.RaisePropertyChanged("complemento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property referencia() As String
            Get
                Return Me.referenciaField
            End Get
            Set
                Me.referenciaField = value
                Me.RaisePropertyChanged("referencia")
            End Set
        End Property
        
        ''' <summary>
        ''' Integer like tipoAto, so it is sent as 0 unless set; code that builds this object must
        ''' assign it explicitly.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property idMunicipio() As Integer
            Get
                Return Me.idMunicipioField
            End Get
            Set
                Me.idMunicipioField = value
                Me.RaisePropertyChanged("idMunicipio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property cpfSolicitante() As String
            Get
                Return Me.cpfSolicitanteField
            End Get
            Set
                Me.cpfSolicitanteField = value
                Me.RaisePropertyChanged("cpfSolicitante")
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as a nested element whose children come from the DadosImovel type; assigning
        ''' Nothing removes it from the output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property dadosImovel() As DadosImovel
            Get
                Return Me.dadosImovelField
            End Get
            Set
                Me.dadosImovelField = value
                Me.RaisePropertyChanged("dadosImovel")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray writes a dadosCnae wrapper with one child per item, named after the item type
        ''' by default (for example &lt;dadosCnae&gt;&lt;Cnae&gt;…&lt;/Cnae&gt;&lt;/dadosCnae&gt;);
        ''' a Nothing array omits the wrapper, while an empty array writes it with no children.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=14)>  _
        Public Property dadosCnae() As Cnae()
            Get
                ' Returns the stored array itself, so changing its elements alters this object
                ' without raising PropertyChanged; only assigning a new array notifies listeners.
                Return Me.dadosCnaeField
            End Get
            Set
                Me.dadosCnaeField = value
                Me.RaisePropertyChanged("dadosCnae")
            End Set
        End Property
        
        ''' <summary>
        ''' Same wrapper rule as dadosCnae, with Auxiliar item elements inside a
        ''' dadosAtividadeAuxiliar wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=15)>  _
        Public Property dadosAtividadeAuxiliar() As Auxiliar()
            Get
                Return Me.dadosAtividadeAuxiliarField
            End Get
            Set
                Me.dadosAtividadeAuxiliarField = value
                Me.RaisePropertyChanged("dadosAtividadeAuxiliar")
            End Set
        End Property
        
        ''' <summary>
        ''' Wrapper dadosResposta with one RespostaInfo child per item; Order 16 places it after the
        ''' two other arrays.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=16)>  _
        Public Property dadosResposta() As RespostaInfo()
            Get
                Return Me.dadosRespostaField
            End Get
            Set
                Me.dadosRespostaField = value
                Me.RaisePropertyChanged("dadosResposta")
            End Set
        End Property
        
        ''' <summary>
        ''' Order values in this class run 0 to 17 without gaps. Once any member carries an Order,
        ''' XmlSerializer requires every serialized member to have one, so a new property needs one
        ''' too, for example 18 to land after idAplicacao.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property idAplicacao() As String
            Get
                Return Me.idAplicacaoField
            End Get
            Set
                Me.idAplicacaoField = value
                Me.RaisePropertyChanged("idAplicacao")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners subscribe here through the INotifyPropertyChanged interface; the event
        ''' argument carries only the property name, not the old or new value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can signal its own properties. RaiseEvent does nothing when
        ''' no handler is attached, so deserialization, which assigns through these setters, runs
        ''' the same path without listeners.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Id and Descricao pair carried as array items by CancelarCassacaoLicencaParameters. It has
    ''' the same shape as DescricaoMotivoCassacao but is a distinct XML type, so instances of one
    ''' cannot be placed in the other's array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DescricaoMotivoCancelamentoCassacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As Integer
        
        Private descricaoField As String
        
        ''' <summary>
        ''' Element is named Id with capital I, matching the property; Integer, so it is always
        ''' written and is 0 when unset.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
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
        ''' Nothing omits the Descricao element, leaving only Id in the item.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries ProtocoloSil, a list of DescricaoMotivoCancelamentoCassacao items, then
    ''' ProtocoloOrgao, in that element order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CancelarCassacaoLicencaParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private protocoloSilField As String
        
        Private motivoCancelamentoCassacaoField() As DescricaoMotivoCancelamentoCassacao
        
        Private protocoloOrgaoField As String
        
        ''' <summary>
        ''' First element, Order 0; written only when not Nothing, like every String here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ProtocoloSil() As String
            Get
                Return Me.protocoloSilField
            End Get
            Set
                Me.protocoloSilField = value
                Me.RaisePropertyChanged("ProtocoloSil")
            End Set
        End Property
        
        ''' <summary>
        ''' Wrapper MotivoCancelamentoCassacao containing DescricaoMotivoCancelamentoCassacao child
        ''' elements, for example two items give two children each with Id and Descricao.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=1)>  _
        Public Property MotivoCancelamentoCassacao() As DescricaoMotivoCancelamentoCassacao()
            Get
                Return Me.motivoCancelamentoCassacaoField
            End Get
            Set
                Me.motivoCancelamentoCassacaoField = value
                Me.RaisePropertyChanged("MotivoCancelamentoCassacao")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 places ProtocoloOrgao after the array, so in the XML the list sits between the
        ''' two protocol strings.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ProtocoloOrgao() As String
            Get
                Return Me.protocoloOrgaoField
            End Get
            Set
                Me.protocoloOrgaoField = value
                Me.RaisePropertyChanged("ProtocoloOrgao")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds only the two protocol strings, with no list of items; if both are Nothing the type
    ''' serializes as an element with no children.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class LiberarLicencaCassadaParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private protocoloSilField As String
        
        Private protocoloOrgaoField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ProtocoloSil() As String
            Get
                Return Me.protocoloSilField
            End Get
            Set
                Me.protocoloSilField = value
                Me.RaisePropertyChanged("ProtocoloSil")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 here, unlike the classes with a list between the protocol strings, where
        ''' ProtocoloOrgao is Order 2.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ProtocoloOrgao() As String
            Get
                Return Me.protocoloOrgaoField
            End Get
            Set
                Me.protocoloOrgaoField = value
                Me.RaisePropertyChanged("ProtocoloOrgao")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same Id and Descricao layout as DescricaoMotivoCancelamentoCassacao, used as items of
    ''' CassarLicencaAtivaParameters.MotivoCassacao.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DescricaoMotivoCassacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As Integer
        
        Private descricaoField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same three-element layout as CancelarCassacaoLicencaParameters, but its list holds
    ''' DescricaoMotivoCassacao items, so the wrapper and item element names differ.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CassarLicencaAtivaParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private protocoloSilField As String
        
        Private motivoCassacaoField() As DescricaoMotivoCassacao
        
        Private protocoloOrgaoField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ProtocoloSil() As String
            Get
                Return Me.protocoloSilField
            End Get
            Set
                Me.protocoloSilField = value
                Me.RaisePropertyChanged("ProtocoloSil")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as a MotivoCassacao wrapper with DescricaoMotivoCassacao children; a Nothing
        ''' array omits the wrapper, so between ProtocoloSil and ProtocoloOrgao nothing appears.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=1)>  _
        Public Property MotivoCassacao() As DescricaoMotivoCassacao()
            Get
                Return Me.motivoCassacaoField
            End Get
            Set
                Me.motivoCassacaoField = value
                Me.RaisePropertyChanged("MotivoCassacao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ProtocoloOrgao() As String
            Get
                Return Me.protocoloOrgaoField
            End Get
            Set
                Me.protocoloOrgaoField = value
                Me.RaisePropertyChanged("ProtocoloOrgao")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs an optional numeric code with a description; unlike the Id-based item types, the code
    ''' can be absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class OrientacaoItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nullable(Of Integer) starts with no value rather than 0.
        ''' </summary>
        Private idCodigoField As System.Nullable(Of Integer)
        
        Private descricaoField As String
        
        ''' <summary>
        ''' With IsNullable true, an IdCodigo with no value is still written, as &lt;IdCodigo
        ''' xsi:nil="true" /&gt;, and reading that back yields no value instead of 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property IdCodigo() As System.Nullable(Of Integer)
            Get
                Return Me.idCodigoField
            End Get
            Set
                Me.idCodigoField = value
                Me.RaisePropertyChanged("IdCodigo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as OrientacaoItem but a separate XML type, so the two cannot be swapped in
    ''' serialized data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DeclaracaoItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idCodigoField As System.Nullable(Of Integer)
        
        Private descricaoField As String
        
        ''' <summary>
        ''' Same nil rule as OrientacaoItem.IdCodigo: a missing value is written as an explicit nil
        ''' element, not omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property IdCodigo() As System.Nullable(Of Integer)
            Get
                Return Me.idCodigoField
            End Get
            Set
                Me.idCodigoField = value
                Me.RaisePropertyChanged("IdCodigo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same notification helper as the other classes; each class keeps its own copy because
        ''' they share no base class beyond Object.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
