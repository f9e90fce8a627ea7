' Declares the data types a client exchanges with a SOAP web service: Pergunta, Declaracao,
' Orientacao, the two acceptance records DeclaracaoAceite and OrientacaoAceite, the form record
' DeclaracaoBombeiro, and the wrapped request message ConsultarEmpresaPorIdRequest. Each data
' class keeps one private backing field per property. Every setter stores the value and then
' raises PropertyChanged with the property's name, so listeners see each assignment in the order
' the setters run. XmlSerializer writes the elements in their Order numbers, and Id is written as
' an XML attribute, not an element. Pergunta and the acceptance classes hold a nested Declaracao
' or Orientacao object, which becomes a child element when the parent is serialized.
Namespace SILOperacionais_webservice

    ''' <summary>
    ''' Pergunta carries a question's text fields, a link to an organ id and an optional nested
    ''' Declaracao. It is serialized as eight ordered child elements plus an Id attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Pergunta
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' This backing field starts at 0 until the setter runs. The getter returns it directly,
        ''' with no lookup or validation.
        ''' </summary>
        Private idOrgaoField As Integer

        Private textoField As String

        Private descricaoField As String

        Private explicacaoField As String

        ''' <summary>
        ''' Pergunta holds a reference to the Declaracao object itself, not to a copy. Changes made
        ''' to that Declaracao's own properties raise its PropertyChanged, not this class's event.
        ''' Only replacing the whole reference through the setter notifies Pergunta's listeners.
        ''' </summary>
        Private declaracaoField As Declaracao

        Private codigoField As Integer

        ''' <summary>
        ''' Excluido is a plain Boolean flag. Nothing in this class filters or hides a Pergunta when
        ''' it is True; the flag only travels with the data.
        ''' </summary>
        Private excluidoField As Boolean

        Private cPFAlteradoPorField As String

        Private idField As Integer

        ''' <summary>
        ''' The Order values 0 to 7 set the element sequence XmlSerializer writes and expects. Once
        ''' any member of a type uses Order, every serialized element member of that type needs one,
        ''' or XmlSerializer rejects the type. A new element property must take the next number, for
        ''' example 8 here.
        ''' </summary>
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

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Texto() As String
            Get
                Return Me.textoField
            End Get
            Set
                ' Texto is a String, so it may be Nothing. XmlSerializer leaves out the Texto
                ' element for a Nothing value, because this element is not marked IsNullable. On
                ' reading, a missing element leaves the field as Nothing.
                Me.textoField = value
                Me.RaisePropertyChanged("Texto")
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
        Public Property Explicacao() As String
            Get
                Return Me.explicacaoField
            End Get
            Set
                Me.explicacaoField = value
                Me.RaisePropertyChanged("Explicacao")
            End Set
        End Property

        ''' <summary>
        ''' This property is named after its own type, Declaracao. Inside this class, a bare
        ''' Declaracao can refer to either the property or the type, so code that uses it must be
        ''' read with care. When the property is Nothing, the Declaracao element is left out of the
        ''' XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Declaracao() As Declaracao
            Get
                Return Me.declaracaoField
            End Get
            Set
                Me.declaracaoField = value
                Me.RaisePropertyChanged("Declaracao")
            End Set
        End Property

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

        ''' <summary>
        ''' Excluido is element 6 here but element 4 in Declaracao and 5 in Orientacao. Each class
        ''' numbers its own sequence, so one class's Order values say nothing about another's.
        ''' </summary>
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

        ''' <summary>
        ''' Id is mapped to an XML attribute, not an element, so it has no Order number. It appears
        ''' on the Pergunta element itself, for example as Id="7", ahead of all child elements.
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
        ''' This is a field-like event, so RaiseEvent does nothing when no handler is attached.
        ''' Setting properties before anyone subscribes is therefore harmless and sends no
        ''' notification.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Every setter passes its property name as a literal string. That string must match the
        ''' property name exactly, including case, or bound listeners will not connect the change to
        ''' the property. Renaming a property means updating its string as well.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Declaracao has the same layout as Pergunta without Explicacao and the nested object. Because
    ''' of that, Codigo, Excluido and CPFAlteradoPor move to Order 3, 4 and 5.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Declaracao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private idOrgaoField As Integer

        Private textoField As String

        Private descricaoField As String

        Private codigoField As Integer

        Private excluidoField As Boolean

        Private cPFAlteradoPorField As String

        Private idField As Integer

        ''' <summary>
        ''' This element is named IdOrgao with a capital I. The acceptance classes below use idOrgao
        ''' in lower case, and XML element names are case sensitive, so the two are different
        ''' elements on the wire.
        ''' </summary>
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
        Public Property Codigo() As Integer
            Get
                Return Me.codigoField
            End Get
            Set
                Me.codigoField = value
                Me.RaisePropertyChanged("Codigo")
            End Set
        End Property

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

        ''' <summary>
        ''' Id is an XML attribute here as in Pergunta. A Declaracao nested inside Pergunta or
        ''' DeclaracaoAceite therefore carries its own Id attribute on its child element.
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
    ''' DeclaracaoAceite records one acceptance of a Declaracao, tied to an idSolicitacao. It stores
    ''' both the numeric idDeclaracao and a full Declaracao object.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeclaracaoAceite
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private idSolicitacaoField As Integer

        ''' <summary>
        ''' idDeclaracao and the Declaracao property are set independently. Nothing here keeps
        ''' idDeclaracao equal to Declaracao.Id, so code that fills one must fill the other itself
        ''' if both are to agree.
        ''' </summary>
        Private idDeclaracaoField As Integer

        Private idOrgaoField As Integer

        Private cienteField As Boolean

        ''' <summary>
        ''' DataInclusao is a non-nullable Date. It defaults to the minimum Date value and is always
        ''' written to the XML, unlike DataAVCB in DeclaracaoBombeiro, which can be absent.
        ''' </summary>
        Private dataInclusaoField As Date

        Private cPFAutField As String

        Private declaracaoField As Declaracao

        Private idField As Integer

        ''' <summary>
        ''' Property names starting with lower-case letters, such as idSolicitacao, become element
        ''' names exactly as written. The name string in RaisePropertyChanged matches that lower
        ''' case too.
        ''' </summary>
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

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property idDeclaracao() As Integer
            Get
                Return Me.idDeclaracaoField
            End Get
            Set
                Me.idDeclaracaoField = value
                Me.RaisePropertyChanged("idDeclaracao")
            End Set
        End Property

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

        ''' <summary>
        ''' Ciente defaults to False. It is always serialized because Boolean is a value type, so an
        ''' untouched record reports False and not a missing value.
        ''' </summary>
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

        ''' <summary>
        ''' CPFAut is stored and sent as free text. Nothing in this class checks its format or
        ''' length.
        ''' </summary>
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

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Declaracao() As Declaracao
            Get
                Return Me.declaracaoField
            End Get
            Set
                Me.declaracaoField = value
                Me.RaisePropertyChanged("Declaracao")
            End Set
        End Property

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
    ''' OrientacaoAceite mirrors DeclaracaoAceite field for field. It uses idOrientacao and a nested
    ''' Orientacao in place of the declaration pair, and its Order numbers 0 to 6 line up with
    ''' DeclaracaoAceite's.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class OrientacaoAceite
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private idSolicitacaoField As Integer

        Private idOrientacaoField As Integer

        Private idOrgaoField As Integer

        Private cienteField As Boolean

        Private dataInclusaoField As Date

        Private cPFAutField As String

        ''' <summary>
        ''' As with DeclaracaoAceite, this nested object and idOrientacao are kept separately.
        ''' Nothing checks that Orientacao.Id equals idOrientacao.
        ''' </summary>
        Private orientacaoField As Orientacao

        Private idField As Integer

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

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property idOrientacao() As Integer
            Get
                Return Me.idOrientacaoField
            End Get
            Set
                Me.idOrientacaoField = value
                Me.RaisePropertyChanged("idOrientacao")
            End Set
        End Property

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

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Orientacao() As Orientacao
            Get
                Return Me.orientacaoField
            End Get
            Set
                Me.orientacaoField = value
                Me.RaisePropertyChanged("Orientacao")
            End Set
        End Property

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
    ''' Orientacao is laid out like Declaracao with an extra Titulo element at Order 1. This moves
    ''' Texto through CPFAlteradoPor one position later, for example Codigo to Order 4.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Orientacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private idOrgaoField As Integer

        Private tituloField As String

        Private textoField As String

        Private descricaoField As String

        Private codigoField As Integer

        Private excluidoField As Boolean

        Private cPFAlteradoPorField As String

        Private idField As Integer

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

        ''' <summary>
        ''' Titulo exists only on Orientacao. It is inserted as element 1, so Orientacao XML differs
        ''' in sequence from Declaracao XML even for the fields the two share.
        ''' </summary>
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
    ''' DeclaracaoBombeiro is a flat record of fifteen ordered elements plus an Id attribute. It
    ''' mixes text, Decimal areas, an Integer count, Boolean flags and one nullable date, and it
    ''' nests no other type from this document.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeclaracaoBombeiro
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private protocoloField As String

        ''' <summary>
        ''' Decimal is used for both area values, AreaEstabelecimento and AreaImovel, so they keep
        ''' exact decimal digits. Each defaults to 0 and is always written to the XML.
        ''' </summary>
        Private areaEstabelecimentoField As Decimal

        Private proprietarioNomeField As String

        Private proprietarioEmailField As String

        Private proprietarioTelefoneField As String

        Private responsavelNomeField As String

        Private responsavelEmailField As String

        Private responsavelTelefoneField As String

        Private areaImovelField As Decimal

        ''' <summary>
        ''' Pavimentos is an Integer with no range check. A zero or negative count is stored and
        ''' sent unchanged.
        ''' </summary>
        Private pavimentosField As Integer

        ''' <summary>
        ''' Contiguo and OutrosUsos are independent Boolean flags. Each defaults to False and is
        ''' always serialized.
        ''' </summary>
        Private contiguoField As Boolean

        Private outrosUsosField As Boolean

        Private aVCBField As String

        ''' <summary>
        ''' This is the only nullable value field in the document. It lets a DeclaracaoBombeiro
        ''' carry no DataAVCB at all, whereas the Date fields in the acceptance classes always hold
        ''' a value.
        ''' </summary>
        Private dataAVCBField As System.Nullable(Of Date)

        Private numeroFormularioField As String

        Private idField As Integer

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Protocolo() As String
            Get
                Return Me.protocoloField
            End Get
            Set
                Me.protocoloField = value
                Me.RaisePropertyChanged("Protocolo")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property AreaEstabelecimento() As Decimal
            Get
                Return Me.areaEstabelecimentoField
            End Get
            Set
                Me.areaEstabelecimentoField = value
                Me.RaisePropertyChanged("AreaEstabelecimento")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ProprietarioNome() As String
            Get
                Return Me.proprietarioNomeField
            End Get
            Set
                Me.proprietarioNomeField = value
                Me.RaisePropertyChanged("ProprietarioNome")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ProprietarioEmail() As String
            Get
                Return Me.proprietarioEmailField
            End Get
            Set
                Me.proprietarioEmailField = value
                Me.RaisePropertyChanged("ProprietarioEmail")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ProprietarioTelefone() As String
            Get
                Return Me.proprietarioTelefoneField
            End Get
            Set
                Me.proprietarioTelefoneField = value
                Me.RaisePropertyChanged("ProprietarioTelefone")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property ResponsavelNome() As String
            Get
                Return Me.responsavelNomeField
            End Get
            Set
                Me.responsavelNomeField = value
                Me.RaisePropertyChanged("ResponsavelNome")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property ResponsavelEmail() As String
            Get
                Return Me.responsavelEmailField
            End Get
            Set
                Me.responsavelEmailField = value
                Me.RaisePropertyChanged("ResponsavelEmail")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property ResponsavelTelefone() As String
            Get
                Return Me.responsavelTelefoneField
            End Get
            Set
                Me.responsavelTelefoneField = value
                Me.RaisePropertyChanged("ResponsavelTelefone")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property AreaImovel() As Decimal
            Get
                Return Me.areaImovelField
            End Get
            Set
                Me.areaImovelField = value
                Me.RaisePropertyChanged("AreaImovel")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property Pavimentos() As Integer
            Get
                Return Me.pavimentosField
            End Get
            Set
                Me.pavimentosField = value
                Me.RaisePropertyChanged("Pavimentos")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property Contiguo() As Boolean
            Get
                Return Me.contiguoField
            End Get
            Set
                Me.contiguoField = value
                Me.RaisePropertyChanged("Contiguo")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property OutrosUsos() As Boolean
            Get
                Return Me.outrosUsosField
            End Get
            Set
                Me.outrosUsosField = value
                Me.RaisePropertyChanged("OutrosUsos")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property AVCB() As String
            Get
                Return Me.aVCBField
            End Get
            Set
                Me.aVCBField = value
                Me.RaisePropertyChanged("AVCB")
            End Set
        End Property

        ''' <summary>
        ''' Because IsNullable is True, a DataAVCB with no value is still written, as an empty
        ''' element marked xsi:nil rather than being left out. A value is written as an XML
        ''' date-time, and reading an element marked nil gives back Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=13)>  _
        Public Property DataAVCB() As System.Nullable(Of Date)
            Get
                Return Me.dataAVCBField
            End Get
            Set
                Me.dataAVCBField = value
                Me.RaisePropertyChanged("DataAVCB")
            End Set
        End Property

        ''' <summary>
        ''' NumeroFormulario is free text. Its link to AVCB or Protocolo is not enforced here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property NumeroFormulario() As String
            Get
                Return Me.numeroFormularioField
            End Get
            Set
                Me.numeroFormularioField = value
                Me.RaisePropertyChanged("NumeroFormulario")
            End Set
        End Property

        ''' <summary>
        ''' Id is an XML attribute here as in the other data classes. It defaults to 0 when the
        ''' incoming XML does not contain it.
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
        ''' Listeners attached to this event receive the string names used in the setters below,
        ''' such as "AreaImovel" or "DataAVCB".
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' ConsultarEmpresaPorIdRequest is a WCF message contract, not a data class. It wraps its body
    ''' in an element named ConsultarEmpresaPorIdRequest and sends AuthenticationHeader as a SOAP
    ''' header alongside it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarEmpresaPorIdRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)>  _
    Public Class ConsultarEmpresaPorIdRequest

        ''' <summary>
        ''' This public field goes into the SOAP header, not the body. Leaving it Nothing sends the
        ''' request without that header.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader

        ''' <summary>
        ''' idEmpresa is the only body member, at Order 0. Adding another body member needs its own
        ''' Order value to fix its position inside the wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public idEmpresa As Integer

        ''' <summary>
        ''' With this parameterless constructor, the message can be created empty and its two public
        ''' fields assigned afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' This constructor sets the header and the body value in one call. It stores the given
        ''' AuthenticationHeader reference as is and does no null check.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal idEmpresa As Integer)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.idEmpresa = idEmpresa
        End Sub
    End Class
End Namespace
