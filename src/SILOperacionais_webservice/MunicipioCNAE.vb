' Defines the data shapes exchanged as XML with a web service: a municipality with its state, a
' size category, and an activity record that nests a class, group, division and section chain.
' Each type is a property bag whose public properties map to XML elements or attributes in the
' namespace given by its XmlType attribute. XmlSerializer creates and reads these objects through
' the public getters and setters, so property names, Order values and the Xml attributes together
' fix the wire format. Every setter stores its value and then raises PropertyChanged with the
' property's name. No method here validates, links or reconciles values; identifier strings and
' the nested objects they describe are set independently.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace SILOperacionais_webservice
    
    ''' <summary>
    ''' Municipality record. Its XmlElement attributes carry Order values, so XmlSerializer writes
    ''' and expects child elements in ascending Order; only the relative order matters, so gaps
    ''' between numbers do not change the sequence. Once Order is used on one element, every
    ''' serialized element of the class needs one, or the serializer rejects the type, so any new
    ''' property must get an Order too.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Municipio
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing field for Nome; XmlSerializer reaches it only through the public property,
        ''' because private fields are not serialized.
        ''' </summary>
        Private nomeField As String
        
        ''' <summary>
        ''' Holds a whole nested Estado object, serialized as a child element with its own Sigla and
        ''' Nome.
        ''' </summary>
        Private estadoField As Estado
        
        Private siglaEstadoField As String
        
        Private conveniadoField As Boolean
        
        Private cepGeralField As Boolean
        
        Private codigoCONCLAField As Integer
        
        Private cPFAlteradoPorField As String
        
        Private excluidoField As Boolean
        
        Private mascaraSQLField As String
        
        Private codigoTOMField As Integer
        
        Private iDMunicipioField As Integer
        
        Private possuiConvenioField As Integer
        
        Private brasaoField() As Byte
        
        Private cPFAutField As String
        
        Private mesesField As String
        
        Private idField As Integer
        
        ''' <summary>
        ''' Element order 0. A string that is Nothing is left out of the XML entirely rather than
        ''' written as an empty element, and when the element is missing on input the field stays
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
                ' Raised after the store, so a handler that reads Nome already sees the new value;
                ' it fires on every assignment, even when the value is unchanged.
                Me.RaisePropertyChanged("Nome")
            End Set
        End Property
        
        ''' <summary>
        ''' When the incoming XML lacks this element, Estado stays Nothing, so callers must check it
        ''' before reading Estado.Sigla or Estado.Nome.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Estado() As Estado
            Get
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
                Me.RaisePropertyChanged("Estado")
            End Set
        End Property
        
        ''' <summary>
        ''' Plain string, independent of Estado.Sigla: assigning one does not change the other, so a
        ''' caller that needs both consistent must set both.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property SiglaEstado() As String
            Get
                Return Me.siglaEstadoField
            End Get
            Set
                Me.siglaEstadoField = value
                Me.RaisePropertyChanged("SiglaEstado")
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean elements are always written, because a value type has no Nothing state; a
        ''' missing element on input reads as False.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Conveniado() As Boolean
            Get
                Return Me.conveniadoField
            End Get
            Set
                Me.conveniadoField = value
                Me.RaisePropertyChanged("Conveniado")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CepGeral() As Boolean
            Get
                Return Me.cepGeralField
            End Get
            Set
                Me.cepGeralField = value
                Me.RaisePropertyChanged("CepGeral")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property CPFAlteradoPor() As String
            Get
                Return Me.cPFAlteradoPorField
            End Get
            Set
                Me.cPFAlteradoPorField = value
                Me.RaisePropertyChanged("CPFAlteradoPor")
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as given; nothing in this class filters, hides or blocks changes to a record when
        ''' this flag is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property Excluido() As Boolean
            Get
                Return Me.excluidoField
            End Get
            Set
                Me.excluidoField = value
                Me.RaisePropertyChanged("Excluido")
            End Set
        End Property
        
        ''' <summary>
        ''' Kept and serialized as plain text; this class neither builds nor checks anything from
        ''' it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property MascaraSQL() As String
            Get
                Return Me.mascaraSQLField
            End Get
            Set
                Me.mascaraSQLField = value
                Me.RaisePropertyChanged("MascaraSQL")
            End Set
        End Property
        
        ''' <summary>
        ''' Integer elements behave like the Boolean ones: always emitted, and 0 when absent from
        ''' the input.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property CodigoTOM() As Integer
            Get
                Return Me.codigoTOMField
            End Get
            Set
                Me.codigoTOMField = value
                Me.RaisePropertyChanged("CodigoTOM")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property IDMunicipio() As Integer
            Get
                Return Me.iDMunicipioField
            End Get
            Set
                Me.iDMunicipioField = value
                Me.RaisePropertyChanged("IDMunicipio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property PossuiConvenio() As Integer
            Get
                Return Me.possuiConvenioField
            End Get
            Set
                Me.possuiConvenioField = value
                Me.RaisePropertyChanged("PossuiConvenio")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType base64Binary makes XmlSerializer encode the byte array as Base64 text inside
        ''' the element; for example the three bytes 1, 2, 3 become the text AQID. A Nothing array
        ''' omits the element. The getter returns the stored array itself, so editing its contents
        ''' changes this object without raising PropertyChanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=13)>  _
        Public Property Brasao() As Byte()
            Get
                Return Me.brasaoField
            End Get
            Set
                Me.brasaoField = value
                Me.RaisePropertyChanged("Brasao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property CPFAut() As String
            Get
                Return Me.cPFAutField
            End Get
            Set
                Me.cPFAutField = value
                Me.RaisePropertyChanged("CPFAut")
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as one string; nothing here splits or parses it into separate values.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property Meses() As String
            Get
                Return Me.mesesField
            End Get
            Set
                Me.mesesField = value
                Me.RaisePropertyChanged("Meses")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an XML attribute named Id on the element rather than as a child element, so
        ''' it takes no Order; as an Integer it is always emitted, with 0 when never set.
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
        ''' Implements INotifyPropertyChanged.PropertyChanged directly, so bindings that look for
        ''' that interface can subscribe; handlers receive this instance as sender.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived types can raise the event with their own property names; the string
        ''' passed must match the property name exactly, or a listener keyed on that name will not
        ''' react.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no Nothing check is needed.
            ' Handlers run synchronously inside the setter, so an exception from a handler comes
            ' out of the setter after the field has already been updated.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' State record used as the type of Municipio.Estado. Its two elements are ordered Sigla then
    ''' Nome, and it has no Id attribute, so these strings are its only identifying data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Estado
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private siglaField As String
        
        Private nomeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Sigla() As String
            Get
                Return Me.siglaField
            End Get
            Set
                Me.siglaField = value
                Me.RaisePropertyChanged("Sigla")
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Size-category record with a text description and an integer key; no other type in this file
    ''' refers to it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Porte
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private descricaoPorteField As String
        
        Private idField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DescricaoPorte() As String
            Get
                Return Me.descricaoPorteField
            End Get
            Set
                Me.descricaoPorteField = value
                Me.RaisePropertyChanged("DescricaoPorte")
            End Set
        End Property
        
        ''' <summary>
        ''' Key written as an XML attribute; unlike the string Id of the classification types it is
        ''' an Integer, so it is always present in the output and defaults to 0.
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
    ''' Activity record that adds classification details to the members it inherits from Atividade.
    ''' It declares no PropertyChanged event or RaisePropertyChanged of its own, so its setters call
    ''' the one it inherits.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class AtividadeCNAE
        Inherits Atividade
        
        ''' <summary>
        ''' Start of the nested chain: the CNAEClasse object holds a CNAEGrupo, which holds a
        ''' CNAEDivisao, which holds a CNAESecao, so one AtividadeCNAE can carry its whole hierarchy
        ''' in a single message. Any level may be Nothing and is then omitted.
        ''' </summary>
        Private cNAEClasseField As CNAEClasse
        
        ''' <summary>
        ''' String key of the class, kept alongside cNAEClasseField; it is not derived from
        ''' CNAEClasse.Id, so the two can disagree if only one is set.
        ''' </summary>
        Private idClasseField As String
        
        Private compreendeField As String
        
        Private tambemCompreendeField As String
        
        Private naoCompreendeField As String
        
        Private notasExplicativasField As String
        
        ''' <summary>
        ''' Assigning a new CNAEClasse raises PropertyChanged for CNAEClasse only; later changes
        ''' inside the nested object raise that object's own event, not this one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CNAEClasse() As CNAEClasse
            Get
                Return Me.cNAEClasseField
            End Get
            Set
                Me.cNAEClasseField = value
                Me.RaisePropertyChanged("CNAEClasse")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IdClasse() As String
            Get
                Return Me.idClasseField
            End Get
            Set
                Me.idClasseField = value
                Me.RaisePropertyChanged("IdClasse")
            End Set
        End Property
        
        ''' <summary>
        ''' Free-text element; an empty string is written as an empty element and reads back as an
        ''' empty string, while Nothing is omitted and reads back as Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Compreende() As String
            Get
                Return Me.compreendeField
            End Get
            Set
                Me.compreendeField = value
                Me.RaisePropertyChanged("Compreende")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property TambemCompreende() As String
            Get
                Return Me.tambemCompreendeField
            End Get
            Set
                Me.tambemCompreendeField = value
                Me.RaisePropertyChanged("TambemCompreende")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property NaoCompreende() As String
            Get
                Return Me.naoCompreendeField
            End Get
            Set
                Me.naoCompreendeField = value
                Me.RaisePropertyChanged("NaoCompreende")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property NotasExplicativas() As String
            Get
                Return Me.notasExplicativasField
            End Get
            Set
                Me.notasExplicativasField = value
                Me.RaisePropertyChanged("NotasExplicativas")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Class level of the classification. It carries the same descriptive texts as AtividadeCNAE
    ''' plus its own Descricao, points upward to a CNAEGrupo, and identifies itself through a string
    ''' Id attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CNAEClasse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Parent group object; pairs with idGrupoField the way the activity pairs its class object
        ''' and key, with no synchronization between the two.
        ''' </summary>
        Private cNAEGrupoField As CNAEGrupo
        
        Private idGrupoField As String
        
        Private descricaoField As String
        
        Private compreendeField As String
        
        Private tambemCompreendeField As String
        
        Private naoCompreendeField As String
        
        Private notasExplicativasField As String
        
        Private idField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CNAEGrupo() As CNAEGrupo
            Get
                Return Me.cNAEGrupoField
            End Get
            Set
                Me.cNAEGrupoField = value
                Me.RaisePropertyChanged("CNAEGrupo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IdGrupo() As String
            Get
                Return Me.idGrupoField
            End Get
            Set
                Me.idGrupoField = value
                Me.RaisePropertyChanged("IdGrupo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Compreende() As String
            Get
                Return Me.compreendeField
            End Get
            Set
                Me.compreendeField = value
                Me.RaisePropertyChanged("Compreende")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property TambemCompreende() As String
            Get
                Return Me.tambemCompreendeField
            End Get
            Set
                Me.tambemCompreendeField = value
                Me.RaisePropertyChanged("TambemCompreende")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property NaoCompreende() As String
            Get
                Return Me.naoCompreendeField
            End Get
            Set
                Me.naoCompreendeField = value
                Me.RaisePropertyChanged("NaoCompreende")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property NotasExplicativas() As String
            Get
                Return Me.notasExplicativasField
            End Get
            Set
                Me.notasExplicativasField = value
                Me.RaisePropertyChanged("NotasExplicativas")
            End Set
        End Property
        
        ''' <summary>
        ''' String key written as an attribute; when Nothing the attribute is omitted, unlike the
        ''' Integer Id of Municipio and Porte.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As String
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
    ''' Group level. Unlike the class level, it puts the parent key IdDivisao before the parent
    ''' object in element order; changing either Order value changes the sequence the serializer
    ''' writes and expects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CNAEGrupo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idDivisaoField As String
        
        ''' <summary>
        ''' Parent division object; it may be Nothing in received data even when IdDivisao is
        ''' filled, since each element is read on its own.
        ''' </summary>
        Private cNAEDivisaoField As CNAEDivisao
        
        Private descricaoField As String
        
        Private notasExplicativasField As String
        
        Private idField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdDivisao() As String
            Get
                Return Me.idDivisaoField
            End Get
            Set
                Me.idDivisaoField = value
                Me.RaisePropertyChanged("IdDivisao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CNAEDivisao() As CNAEDivisao
            Get
                Return Me.cNAEDivisaoField
            End Get
            Set
                Me.cNAEDivisaoField = value
                Me.RaisePropertyChanged("CNAEDivisao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property NotasExplicativas() As String
            Get
                Return Me.notasExplicativasField
            End Get
            Set
                Me.notasExplicativasField = value
                Me.RaisePropertyChanged("NotasExplicativas")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As String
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
    ''' Division level, one step below the group. It has the same layout as the group level: parent
    ''' key, parent object, description, notes, and a string Id attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CNAEDivisao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idSecaoField As String
        
        Private cNAESecaoField As CNAESecao
        
        Private descricaoField As String
        
        Private notasExplicativasField As String
        
        Private idField As String
        
        ''' <summary>
        ''' The lowercase name is also the XML element name and the PropertyChanged name, because
        ''' XmlElement gives no explicit ElementName; renaming the property would change the element
        ''' the serializer writes and looks for.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idSecao() As String
            Get
                Return Me.idSecaoField
            End Get
            Set
                Me.idSecaoField = value
                Me.RaisePropertyChanged("idSecao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CNAESecao() As CNAESecao
            Get
                Return Me.cNAESecaoField
            End Get
            Set
                Me.cNAESecaoField = value
                Me.RaisePropertyChanged("CNAESecao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property NotasExplicativas() As String
            Get
                Return Me.notasExplicativasField
            End Get
            Set
                Me.notasExplicativasField = value
                Me.RaisePropertyChanged("NotasExplicativas")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As String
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
    ''' Section level and end of the classification chain: it holds no parent reference, only a
    ''' description, notes and its string Id.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CNAESecao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private descricaoField As String
        
        Private notasExplicativasField As String
        
        Private idField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NotasExplicativas() As String
            Get
                Return Me.notasExplicativasField
            End Get
            Set
                Me.notasExplicativasField = value
                Me.RaisePropertyChanged("NotasExplicativas")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        ''' <summary>
        ''' Same event pattern as the other classes that inherit from Object; listeners on a
        ''' CNAEDivisao do not see changes made inside the CNAESecao it holds.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
