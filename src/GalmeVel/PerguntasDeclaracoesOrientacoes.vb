' Defines six XML-serializable data classes in three pairs. Orientacao, Declaracao and Pergunta
' hold an item's own fields. OrientacaoAceite, DeclaracaoAceite and PerguntaResposta each record,
' per idSolicitacao, a Boolean (Ciente or Resposta) with DataInclusao and CPFAut, carrying both
' the item's integer id and the whole item object. Nesting reaches three levels, since
' PerguntaResposta embeds a Pergunta that embeds a Declaracao. Every setter stores its value and
' then raises PropertyChanged with the property's name, and XmlSerializer fills instances through
' those same setters, reading child elements in Order sequence and Id as an attribute.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace GalmeVel
    
    ''' <summary>
    ''' All six classes carry the same XmlType namespace, so their elements are qualified
    ''' identically when serialized; changing it on one class alone would make that class's elements
    ''' stop matching the XML the others produce and read. Serializable also allows formatter-based
    ''' serialization of the backing fields, and DebuggerStepThrough makes the debugger step over
    ''' these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class OrientacaoAceite
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields keep the type defaults until set: 0 for the Integer ids, False for
        ''' cienteField, Date.MinValue for dataInclusaoField and Nothing for cPFAutField and
        ''' orientacaoField. XmlSerializer writes these defaults for members never assigned, except
        ''' that Nothing references are left out of the XML.
        ''' </summary>
        Private idSolicitacaoField As Integer
        
        ''' <summary>
        ''' Holds the Orientacao's id separately from orientacaoField; neither setter copies
        ''' Orientacao.Id into this field or the reverse, so a caller that wants them to agree must
        ''' set both.
        ''' </summary>
        Private idOrientacaoField As Integer
        
        Private idOrgaoField As Integer
        
        Private cienteField As Boolean
        
        Private dataInclusaoField As Date
        
        Private cPFAutField As String
        
        ''' <summary>
        ''' Holds a reference to an Orientacao object; edits made through that object raise the
        ''' Orientacao's own PropertyChanged, not this class's, so a listener on OrientacaoAceite
        ''' hears only when the reference itself is replaced.
        ''' </summary>
        Private orientacaoField As Orientacao
        
        ''' <summary>
        ''' Serialized as an XML attribute named Id on the element instead of a child element, which
        ''' is why its property carries no Order value.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idSolicitacao() As Integer
            Get
                ' Order values 0 through 6 fix the child sequence idSolicitacao, idOrientacao,
                ' idOrgao, Ciente, DataInclusao, CPFAut, Orientacao. XmlSerializer requires Order
                ' on every element member once any member has one, so a new element property needs
                ' its own Order value, and renumbering changes the XML shape.
                Return Me.idSolicitacaoField
            End Get
            Set
                Me.idSolicitacaoField = value
                ' Assignment comes before the event, so a handler that reads idSolicitacao while
                ' handling PropertyChanged already sees the new value; the event fires even when
                ' the same value is assigned again, because nothing compares old and new.
                Me.RaisePropertyChanged("idSolicitacao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property idOrientacao() As Integer
            Get
                Return Me.idOrientacaoField
            End Get
            Set
                Me.idOrientacaoField = value
                ' Setting idOrientacao does not touch the Orientacao property, so listeners get
                ' only an idOrientacao notification even when the two are meant to describe the
                ' same item.
                Me.RaisePropertyChanged("idOrientacao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property idOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                Me.idOrgaoField = value
                ' The name passed here is idOrgao with a lowercase i, while Orientacao spells its
                ' member IdOrgao; XML element names are case-sensitive, so the two classes write
                ' different element names for what look like matching values.
                Me.RaisePropertyChanged("idOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Ciente() As Boolean
            Get
                Return Me.cienteField
            End Get
            Set
                Me.cienteField = value
                ' The string must equal the property name exactly, case included, because
                ' listeners such as data bindings match on it; renaming Ciente without updating
                ' this literal would leave its notifications pointing at a property that no longer
                ' exists.
                Me.RaisePropertyChanged("Ciente")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DataInclusao() As Date
            Get
                Return Me.dataInclusaoField
            End Get
            Set
                Me.dataInclusaoField = value
                ' XmlSerializer writes a Date as an xs:dateTime; because Date is a value type, an
                ' unset DataInclusao is written as midnight on the first day of year 1 rather than
                ' omitted.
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
                Me.cPFAutField = value
                ' The string is stored exactly as given, with no trimming, formatting or
                ' validation; a Nothing value is omitted from the XML, while an empty string
                ' produces an empty element.
                Me.RaisePropertyChanged("CPFAut")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Orientacao() As Orientacao
            Get
                Return Me.orientacaoField
            End Get
            Set
                Me.orientacaoField = value
                ' Replacing the whole Orientacao raises a single notification named Orientacao; no
                ' notifications are raised for the nested object's IdOrgao, Titulo or other
                ' members even though their values now differ.
                Me.RaisePropertyChanged("Orientacao")
            End Set
        End Property
        
        '''<remarks/>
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
        ''' Handlers receive Me as sender and a PropertyChangedEventArgs carrying one property name,
        ''' which binding code uses to refresh just that property instead of the whole object.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can raise notifications for properties it adds; every
        ''' setter in this class funnels through here with a literal name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so instances that XmlSerializer
            ' builds or that nobody subscribes to still accept every assignment without error.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Orientacao
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Orientacao is the item record itself; its member names start with a capital letter
        ''' (IdOrgao) while OrientacaoAceite uses idOrgao, and each name becomes the element name,
        ''' so aligning the spellings would change the XML both classes write.
        ''' </summary>
        Private idOrgaoField As Integer
        
        ''' <summary>
        ''' Of the three item classes, only Orientacao has a Titulo, which shifts its later Order
        ''' numbers by one compared with Declaracao.
        ''' </summary>
        Private tituloField As String
        
        Private textoField As String
        
        Private descricaoField As String
        
        Private codigoField As Integer
        
        ''' <summary>
        ''' A plain flag: setting it to True only stores it and notifies, so nothing in these
        ''' classes filters out or skips items that have it set.
        ''' </summary>
        Private excluidoField As Boolean
        
        ''' <summary>
        ''' Like CPFAut in the record classes, this is an unvalidated string that is left out of the
        ''' XML when Nothing.
        ''' </summary>
        Private cPFAlteradoPorField As String
        
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                ' Element order here is IdOrgao 0, Titulo 1, Texto 2, Descricao 3, Codigo 4,
                ' Excluido 5, CPFAlteradoPor 6; Id stays an attribute outside that sequence.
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
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                ' Shares its name with OrientacaoAceite.Id but is a separate value: the record's
                ' own Id attribute and the nested item's Id attribute are written on different
                ' elements.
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DeclaracaoAceite
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' DeclaracaoAceite has the same shape and Order sequence as OrientacaoAceite, with
        ''' idDeclaracao and Declaracao in place of idOrientacao and Orientacao. The two share no
        ''' base type, since each declares its own event and RaisePropertyChanged, so code that
        ''' handles both must treat them as unrelated types.
        ''' </summary>
        Private idSolicitacaoField As Integer
        
        Private idDeclaracaoField As Integer
        
        Private idOrgaoField As Integer
        
        Private cienteField As Boolean
        
        Private dataInclusaoField As Date
        
        Private cPFAutField As String
        
        ''' <summary>
        ''' Holds a Declaracao reference whose own notifications do not reach this object's
        ''' listeners; only assigning a different Declaracao raises one here.
        ''' </summary>
        Private declaracaoField As Declaracao
        
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idSolicitacao() As Integer
            Get
                Return Me.idSolicitacaoField
            End Get
            Set
                Me.idSolicitacaoField = value
                Me.RaisePropertyChanged("idSolicitacao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property idDeclaracao() As Integer
            Get
                Return Me.idDeclaracaoField
            End Get
            Set
                Me.idDeclaracaoField = value
                ' As with idOrientacao, this id is kept apart from Declaracao.Id, and setting it
                ' leaves the Declaracao property unchanged.
                Me.RaisePropertyChanged("idDeclaracao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property idOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("idOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Ciente() As Boolean
            Get
                Return Me.cienteField
            End Get
            Set
                Me.cienteField = value
                Me.RaisePropertyChanged("Ciente")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DataInclusao() As Date
            Get
                Return Me.dataInclusaoField
            End Get
            Set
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
                Me.cPFAutField = value
                Me.RaisePropertyChanged("CPFAut")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Declaracao() As Declaracao
            Get
                Return Me.declaracaoField
            End Get
            Set
                Me.declaracaoField = value
                ' Raises Declaracao, the same literal used by Pergunta's Declaracao setter, so a
                ' handler shared between both types must check the sender's type to know which
                ' object changed.
                Me.RaisePropertyChanged("Declaracao")
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Declaracao
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Declaracao has no Titulo, so its Order runs IdOrgao 0, Texto 1, Descricao 2, Codigo 3,
        ''' Excluido 4, CPFAlteradoPor 5, one lower than the matching Orientacao member from Texto
        ''' onward.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private textoField As String
        
        Private descricaoField As String
        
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
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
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
                ' Same plain flag as Orientacao.Excluido; assigning True does not affect any
                ' Pergunta or DeclaracaoAceite that holds this object.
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
    Public Class PerguntaResposta
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' PerguntaResposta follows the OrientacaoAceite layout but keeps its Boolean under the
        ''' name Resposta at Order 3 instead of Ciente, so its XML differs at that element even
        ''' where the values match.
        ''' </summary>
        Private idSolicitacaoField As Integer
        
        Private idPerguntaField As Integer
        
        Private idOrgaoField As Integer
        
        Private respostaField As Boolean
        
        Private dataInclusaoField As Date
        
        Private cPFAutField As String
        
        ''' <summary>
        ''' Serializing a PerguntaResposta writes this Pergunta and, inside it, the Pergunta's
        ''' Declaracao, so one record can carry three nested levels; if either reference is Nothing,
        ''' that level is omitted.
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
                ' Kept independent of Pergunta.Id; for example, a PerguntaResposta with idPergunta
                ' 5 and a Pergunta whose Id is 7 is accepted and serialized with both numbers as
                ' they are.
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
                Me.respostaField = value
                ' Resposta defaults to False, so an answer never assigned is indistinguishable in
                ' the XML from an explicit False.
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
    Public Class Pergunta
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Pergunta adds Explicacao and an embedded Declaracao to the fields Declaracao has, giving
        ''' eight ordered elements: IdOrgao 0, Texto 1, Descricao 2, Explicacao 3, Declaracao 4,
        ''' Codigo 5, Excluido 6, CPFAlteradoPor 7.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private textoField As String
        
        Private descricaoField As String
        
        Private explicacaoField As String
        
        ''' <summary>
        ''' If one Declaracao object is assigned here and also to a DeclaracaoAceite, XmlSerializer
        ''' writes it once under each parent, and reading the XML back yields two separate objects
        ''' rather than one shared one.
        ''' </summary>
        Private declaracaoField As Declaracao
        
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
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Explicacao() As String
            Get
                Return Me.explicacaoField
            End Get
            Set
                Me.explicacaoField = value
                Me.RaisePropertyChanged("Explicacao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Declaracao() As Declaracao
            Get
                Return Me.declaracaoField
            End Get
            Set
                Me.declaracaoField = value
                ' Replacing the Declaracao notifies listeners on this Pergunta only; a listener on
                ' a PerguntaResposta holding this Pergunta hears neither this change nor edits
                ' inside the Declaracao.
                Me.RaisePropertyChanged("Declaracao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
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
                Me.idField = value
                ' Written as the Id attribute on the Pergunta element, which sits nested under
                ' PerguntaResposta's own element that carries its separate Id attribute.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same pattern as the other five classes: the new value is already stored when
            ' handlers run, and with no handlers attached the call has no effect.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
