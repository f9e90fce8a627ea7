Option Strict On
Option Explicit On


Namespace SILOperacionais_webservice
    
    ''' <summary>
    ''' XmlSerializer matches incoming elements on both name and namespace, so the XmlType namespace
    ''' must agree with the XML the service exchanges or the values are silently skipped.
    ''' Serializable also permits runtime serialization, and DebuggerStepThrough makes the debugger
    ''' step over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class RestricaoViabilidade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields start at their type defaults (0, Nothing, False) until a setter or the
        ''' deserializer assigns them, so an element missing from incoming XML leaves 0 or False,
        ''' which cannot be told apart from a value actually sent as 0 or false.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
        Private codigoField As Integer
        
        Private excluidoField As Boolean
        
        ''' <summary>
        ''' A Nothing string is left out of the serialized XML entirely, so after a round trip this
        ''' property is Nothing again rather than holding text.
        ''' </summary>
        Private cPFAlteradoPorField As String
        
        ''' <summary>
        ''' Id is the only value mapped to an XML attribute, so it takes no Order and has no place
        ''' in the child element sequence.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                ' Order 0 makes IdOrgao the first child element. XmlSerializer requires that once
                ' any element member of a type carries an Order, every other element member does
                ' too, so a new element property here needs its own Order or the serializer
                ' rejects the type.
                Return Me.idOrgaoField
            End Get
            Set
                ' The value is stored before the event is raised so a handler that reads IdOrgao
                ' back already sees the new value. There is no equality check, so assigning the
                ' current value again still raises PropertyChanged.
                Me.idOrgaoField = value
                ' The string must equal the property name exactly; listeners compare against it,
                ' and a mismatch after a rename would leave them reacting to a name that no longer
                ' exists.
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Titulo() As String
            Get
                Return Me.tituloField
            End Get
            Set
                ' The XML element takes its name from the property, so renaming Titulo changes the
                ' element name and XML from the other side would no longer reach this field.
                Me.tituloField = value
                Me.RaisePropertyChanged("Titulo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Texto() As String
            Get
                Return Me.textoField
            End Get
            Set
                Me.textoField = value
                Me.RaisePropertyChanged("Texto")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Codigo() As Integer
            Get
                Return Me.codigoField
            End Get
            Set
                ' Codigo is an Integer separate from Id: Id goes out as an attribute, Codigo as
                ' the child element at Order 3.
                Me.codigoField = value
                Me.RaisePropertyChanged("Codigo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Excluido() As Boolean
            Get
                Return Me.excluidoField
            End Get
            Set
                ' The Boolean is written as the text true or false, and because it is a value type
                ' it is always written, even when never set.
                Me.excluidoField = value
                Me.RaisePropertyChanged("Excluido")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CPFAlteradoPor() As String
            Get
                Return Me.cPFAlteradoPorField
            End Get
            Set
                Me.cPFAlteradoPorField = value
                Me.RaisePropertyChanged("CPFAlteradoPor")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' Example: with Id = 7 and IdOrgao = 3, the type's element carries the attribute
                ' Id="7" and its first child element is IdOrgao holding 3, followed by the
                ' remaining elements in Order.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        ''' <summary>
        ''' Declared with Implements so code that only knows the INotifyPropertyChanged interface
        ''' can subscribe. Each class declares its own event because none shares a base class other
        ''' than Object.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected rather than Private so a derived class can raise notifications for properties
        ''' it adds. A new PropertyChangedEventArgs is created on every call.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so setters run without error on
            ' fresh objects, including while XmlSerializer fills them during deserialization
            ' before anyone has subscribed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class MotivoIndeferimentoMunicipal
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same members and element order as RestricaoViabilidade: IdOrgao, Titulo, Texto, Codigo,
        ''' Excluido, CPFAlteradoPor, with Id as attribute. Only the XML type name differs, which
        ''' keeps the two distinct types in the XML schema even though their content matches.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
        Private codigoField As Integer
        
        Private excluidoField As Boolean
        
        Private cPFAlteradoPorField As String
        
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                ' Each assignment raises one notification, so code that fills all seven properties
                ' in a row raises seven PropertyChanged events.
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Titulo() As String
            Get
                Return Me.tituloField
            End Get
            Set
                Me.tituloField = value
                Me.RaisePropertyChanged("Titulo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Texto() As String
            Get
                Return Me.textoField
            End Get
            Set
                ' Texto accepts any string, including Nothing; no length or content check is made
                ' in this class.
                Me.textoField = value
                Me.RaisePropertyChanged("Texto")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Codigo() As Integer
            Get
                Return Me.codigoField
            End Get
            Set
                Me.codigoField = value
                Me.RaisePropertyChanged("Codigo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Excluido() As Boolean
            Get
                Return Me.excluidoField
            End Get
            Set
                ' Excluido is an ordinary stored flag; setting it does not clear or change any
                ' other property of the object.
                Me.excluidoField = value
                Me.RaisePropertyChanged("Excluido")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CPFAlteradoPor() As String
            Get
                Return Me.cPFAlteradoPorField
            End Get
            Set
                ' CPFAlteradoPor accepts any string or Nothing; no format or length rule is
                ' applied here.
                Me.cPFAlteradoPorField = value
                Me.RaisePropertyChanged("CPFAlteradoPor")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' Setting Id raises PropertyChanged with "Id"; it is the same value that
                ' XmlSerializer places in the Id attribute.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class RestricaoOperacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Third type with the same seven members and element order as the two classes above it; a
        ''' change to that shared layout has to be repeated in each class, since nothing ties them
        ''' together in code.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
        Private codigoField As Integer
        
        Private excluidoField As Boolean
        
        Private cPFAlteradoPorField As String
        
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                ' Setter order here matches the other classes: store first, then notify with the
                ' matching property name.
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Titulo() As String
            Get
                Return Me.tituloField
            End Get
            Set
                Me.tituloField = value
                Me.RaisePropertyChanged("Titulo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Texto() As String
            Get
                Return Me.textoField
            End Get
            Set
                ' The element for Texto is written after Titulo and before Codigo; XML from the
                ' other side is expected in that sequence.
                Me.textoField = value
                Me.RaisePropertyChanged("Texto")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Codigo() As Integer
            Get
                Return Me.codigoField
            End Get
            Set
                Me.codigoField = value
                Me.RaisePropertyChanged("Codigo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Excluido() As Boolean
            Get
                Return Me.excluidoField
            End Get
            Set
                Me.excluidoField = value
                Me.RaisePropertyChanged("Excluido")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CPFAlteradoPor() As String
            Get
                Return Me.cPFAlteradoPorField
            End Get
            Set
                ' Like every setter in this document, this one only stores and notifies; no
                ' validation is performed before the value is kept.
                Me.cPFAlteradoPorField = value
                Me.RaisePropertyChanged("CPFAlteradoPor")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' Id is written as an attribute of the RestricaoOperacao element rather than as a
                ' child element.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Irregularidade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Carries the same kinds of values as the restriction classes but under different element
        ''' names: Descricao and Detalhamento take the two text positions, Excluida the Boolean and
        ''' CpfAut the string at Order 5. XML shaped for the other classes therefore does not fill
        ''' this one.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private descricaoField As String
        
        Private detalhamentoField As String
        
        Private codigoField As Integer
        
        Private excluidaField As Boolean
        
        ''' <summary>
        ''' cpfAutField backs CpfAut, whose element name differs in letter case from the CPFAut of
        ''' PerguntaResposta; XML names are case-sensitive, so the two never match each other.
        ''' </summary>
        Private cpfAutField As String
        
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                ' The notification string "Descricao" must follow the property name here, not the
                ' Titulo used by the sibling classes.
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Detalhamento() As String
            Get
                Return Me.detalhamentoField
            End Get
            Set
                Me.detalhamentoField = value
                Me.RaisePropertyChanged("Detalhamento")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Codigo() As Integer
            Get
                Return Me.codigoField
            End Get
            Set
                Me.codigoField = value
                Me.RaisePropertyChanged("Codigo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Excluida() As Boolean
            Get
                Return Me.excluidaField
            End Get
            Set
                ' Excluida is raised under its own name; a handler written for the Excluido of the
                ' other classes does not see this change.
                Me.excluidaField = value
                Me.RaisePropertyChanged("Excluida")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CpfAut() As String
            Get
                Return Me.cpfAutField
            End Get
            Set
                ' Accepts any string, including Nothing, which is then left out of the XML.
                Me.cpfAutField = value
                Me.RaisePropertyChanged("CpfAut")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' The Id attribute is read and written independently of Codigo; nothing here keeps
                ' the two related.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class MotivoCassacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Fourth class with the IdOrgao, Titulo, Texto, Codigo, Excluido, CPFAlteradoPor layout
        ''' and Id attribute; its element order matches RestricaoViabilidade position for position.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
        Private codigoField As Integer
        
        Private excluidoField As Boolean
        
        Private cPFAlteradoPorField As String
        
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                ' The setter raises the event even while deserialization assigns the value, but at
                ' that point no handler is attached yet.
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Titulo() As String
            Get
                Return Me.tituloField
            End Get
            Set
                Me.tituloField = value
                Me.RaisePropertyChanged("Titulo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Texto() As String
            Get
                Return Me.textoField
            End Get
            Set
                Me.textoField = value
                Me.RaisePropertyChanged("Texto")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Codigo() As Integer
            Get
                Return Me.codigoField
            End Get
            Set
                ' Codigo sits at Order 3 here; MotivoCancelamentoCassacao, which follows, has no
                ' such member.
                Me.codigoField = value
                Me.RaisePropertyChanged("Codigo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Excluido() As Boolean
            Get
                Return Me.excluidoField
            End Get
            Set
                Me.excluidoField = value
                Me.RaisePropertyChanged("Excluido")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CPFAlteradoPor() As String
            Get
                Return Me.cPFAlteradoPorField
            End Get
            Set
                Me.cPFAlteradoPorField = value
                Me.RaisePropertyChanged("CPFAlteradoPor")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' The Id property name doubles as the XML attribute name, so a rename changes the
                ' attribute name on the wire.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class MotivoCancelamentoCassacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Has no Codigo, so Excluido moves to Order 3 and CPFAlteradoPor to Order 4, giving five
        ''' child elements instead of six. A Codigo element in incoming XML has no member to land in
        ''' and is skipped.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
        ''' <summary>
        ''' Order 3 belongs to this flag in this class, where the other motive classes use Order 3
        ''' for Codigo.
        ''' </summary>
        Private excluidoField As Boolean
        
        Private cPFAlteradoPorField As String
        
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Titulo() As String
            Get
                Return Me.tituloField
            End Get
            Set
                Me.tituloField = value
                Me.RaisePropertyChanged("Titulo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Texto() As String
            Get
                Return Me.textoField
            End Get
            Set
                Me.textoField = value
                Me.RaisePropertyChanged("Texto")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Excluido() As Boolean
            Get
                Return Me.excluidoField
            End Get
            Set
                ' The event is raised under "Excluido", the same name the sibling classes use for
                ' their flag.
                Me.excluidoField = value
                Me.RaisePropertyChanged("Excluido")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CPFAlteradoPor() As String
            Get
                Return Me.cPFAlteradoPorField
            End Get
            Set
                Me.cPFAlteradoPorField = value
                Me.RaisePropertyChanged("CPFAlteradoPor")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' Example: with Id = 7, Titulo set and Texto left Nothing, the element carries
                ' Id="7", and its children are IdOrgao (0 if never set), Titulo, Excluido (false
                ' if never set) and CPFAlteradoPor if set, with Texto omitted.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same null-tolerant raise as in the other classes: with no subscriber the event call
            ' has no effect.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PerguntaResposta
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Pairs a Boolean answer with three integer ids, a Date, a string and a nested Pergunta.
        ''' The ids and the nested Pergunta are independent fields; nothing here keeps idPergunta
        ''' consistent with the Pergunta object that is assigned.
        ''' </summary>
        Private idSolicitacaoField As Integer
        
        Private idPerguntaField As Integer
        
        Private idOrgaoField As Integer
        
        Private respostaField As Boolean
        
        ''' <summary>
        ''' Date is a value type, so an unset DataInclusao holds Date.MinValue and is still written
        ''' to the XML, unlike a Nothing string, which is omitted.
        ''' </summary>
        Private dataInclusaoField As Date
        
        Private cPFAutField As String
        
        ''' <summary>
        ''' When this field is Nothing, XmlSerializer omits the Pergunta element; when set, its
        ''' contents are written according to how the Pergunta type itself is mapped.
        ''' </summary>
        Private perguntaField As Pergunta
        
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idSolicitacao() As Integer
            Get
                Return Me.idSolicitacaoField
            End Get
            Set
                ' Property names in this class start in lower case and become the element names
                ' unchanged, so idSolicitacao must keep that exact case to match the XML the
                ' service uses.
                Me.idSolicitacaoField = value
                Me.RaisePropertyChanged("idSolicitacao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property idPergunta() As Integer
            Get
                Return Me.idPerguntaField
            End Get
            Set
                Me.idPerguntaField = value
                Me.RaisePropertyChanged("idPergunta")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property idOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                ' idOrgao here differs in case from the IdOrgao of the other classes, so its
                ' element and its notification name are both idOrgao.
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("idOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Resposta() As Boolean
            Get
                Return Me.respostaField
            End Get
            Set
                ' Resposta is always written; a False answer and a never-set value look identical
                ' here and in the XML.
                Me.respostaField = value
                Me.RaisePropertyChanged("Resposta")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DataInclusao() As Date
            Get
                Return Me.dataInclusaoField
            End Get
            Set
                ' The stored Date is written in XML date-time form, and its Kind decides whether a
                ' time-zone offset is included, so values from different clocks can shift on the
                ' reading side.
                Me.dataInclusaoField = value
                Me.RaisePropertyChanged("DataInclusao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CPFAut() As String
            Get
                Return Me.cPFAutField
            End Get
            Set
                ' CPFAut is stored as given, with no format check; its element name follows this
                ' exact casing.
                Me.cPFAutField = value
                Me.RaisePropertyChanged("CPFAut")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Pergunta() As Pergunta
            Get
                Return Me.perguntaField
            End Get
            Set
                ' Only the replacement of the Pergunta reference is announced; changes made inside
                ' the Pergunta object itself raise nothing on this class.
                Me.perguntaField = value
                Me.RaisePropertyChanged("Pergunta")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' Id stays an attribute here as well, outside the Order 0 to 6 element sequence of
                ' this class.
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The event carries Me as sender, so a handler shared across several objects can tell
            ' which instance changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
