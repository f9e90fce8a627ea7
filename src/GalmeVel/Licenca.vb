' Defines XML-serializable data classes for a Licenca record and the objects it refers to. Licenca
' holds identifiers, flags, strings, nullable dates and arrays of related items. It points to an
' Orgao, which points to a Municipio (with its Estado) and to an OrgaoEstadual, and its
' SituacaoLicenca property holds a StatusInformarLicenca. XmlSerializer reads and writes every
' class through its public properties: XmlElement Order values fix the child element sequence, and
' XmlAttribute members become attributes. Each setter stores its value and then raises
' PropertyChanged with the property's name, so state is shared only through the object graph these
' reference properties build.
Imports Arrecadacao
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace GalmeVel
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Licenca
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Licenca's backing fields are reached only through their matching properties. Assigning a
        ''' field directly inside the class would change the value without raising PropertyChanged,
        ''' so bound listeners would not see the change.
        ''' </summary>
        Private idSolicitacaoField As Integer
        
        Private idT033Field As Integer
        
        Private idT110Field As Integer
        
        ''' <summary>
        ''' Holds Nothing until assigned. Because the XmlElement on Orgao sets no IsNullable, a
        ''' Nothing reference is left out of the output rather than written as a nil element.
        ''' </summary>
        Private orgaoField As Orgao
        
        Private riscoField As Boolean
        
        ''' <summary>
        ''' Holds a StatusInformarLicenca object, not an enumeration. It is therefore written as a
        ''' nested element carrying its own Descricao child and Id attribute.
        ''' </summary>
        Private situacaoLicencaField As StatusInformarLicenca
        
        Private protocoloField As String
        
        Private numeroField As String
        
        ''' <summary>
        ''' Each of the three dates here is paired with a Boolean Specified field. The pair decides
        ''' together whether an element is written and whether it is nil, as the Specified
        ''' properties describe.
        ''' </summary>
        Private dataValidadeField As System.Nullable(Of Date)
        
        Private dataValidadeFieldSpecified As Boolean
        
        Private dataEmissaoField As System.Nullable(Of Date)
        
        Private dataEmissaoFieldSpecified As Boolean
        
        Private dataProtocoloField As System.Nullable(Of Date)
        
        Private dataProtocoloFieldSpecified As Boolean
        
        Private viabilidadeField As Boolean
        
        ''' <summary>
        ''' Nothing in these classes ties this Integer to the length of RestricoesViabilidade or any
        ''' other array; each is assigned independently.
        ''' </summary>
        Private restricoesField As Integer
        
        Private orientacaoField As String
        
        ''' <summary>
        ''' Array fields start as Nothing and no code here replaces them with empty arrays. Readers
        ''' must handle both Nothing and a zero-length array.
        ''' </summary>
        Private restricoesViabilidadeField() As RestricaoViabilidade
        
        Private motivosIndeferimentoMunicipalField() As MotivoIndeferimentoMunicipal
        
        Private restricoesOperacionaisField() As RestricaoOperacao
        
        Private irregularidadesField() As Irregularidade
        
        Private motivosCassacaoField() As MotivoCassacao
        
        Private motivosCancelamentoCassacaoField() As MotivoCancelamentoCassacao
        
        Private perguntasField() As PerguntaResposta
        
        Private declaracoesField() As DeclaracaoAceite
        
        Private orientacoesField() As OrientacaoAceite
        
        ''' <summary>
        ''' Unlike the other three nullable dates, EndDate has no Specified companion, so its
        ''' element is always written. A value is emitted as a date, and Nothing is emitted as an
        ''' element marked xsi:nil.
        ''' </summary>
        Private endDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Serialized as an attribute of the Licenca element, not as a child, so it takes no part
        ''' in the Order sequence used by the elements.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Order values 0 through 23 fix the sequence in which Licenca's child elements are
        ''' written. Once any member uses Order, XmlSerializer requires it on every element member,
        ''' so a new serialized property needs its own Order value or the serializer cannot be
        ''' built.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdSolicitacao() As Integer
            Get
                Return Me.idSolicitacaoField
            End Get
            Set
                ' The value is stored before the event is raised, so handlers reading the property
                ' see the new value. There is no comparison with the old value, so assigning the
                ' same number again still raises the event.
                Me.idSolicitacaoField = value
                Me.RaisePropertyChanged("IdSolicitacao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IdT033() As Integer
            Get
                Return Me.idT033Field
            End Get
            Set
                Me.idT033Field = value
                Me.RaisePropertyChanged("IdT033")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property IdT110() As Integer
            Get
                Return Me.idT110Field
            End Get
            Set
                Me.idT110Field = value
                Me.RaisePropertyChanged("IdT110")
            End Set
        End Property
        
        ''' <summary>
        ''' Replacing the Orgao object raises PropertyChanged here. Changing a property inside the
        ''' current Orgao raises the event only on that Orgao instance, not on this Licenca.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Orgao() As Orgao
            Get
                Return Me.orgaoField
            End Get
            Set
                Me.orgaoField = value
                Me.RaisePropertyChanged("Orgao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Risco() As Boolean
            Get
                Return Me.riscoField
            End Get
            Set
                Me.riscoField = value
                Me.RaisePropertyChanged("Risco")
            End Set
        End Property
        
        ''' <summary>
        ''' As with Orgao, only assigning a different StatusInformarLicenca object notifies
        ''' Licenca's listeners. Editing Descricao or Id on the existing instance notifies that
        ''' instance's listeners instead.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property SituacaoLicenca() As StatusInformarLicenca
            Get
                Return Me.situacaoLicencaField
            End Get
            Set
                Me.situacaoLicencaField = value
                Me.RaisePropertyChanged("SituacaoLicenca")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Protocolo() As String
            Get
                Return Me.protocoloField
            End Get
            Set
                Me.protocoloField = value
                Me.RaisePropertyChanged("Protocolo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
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
        ''' With IsNullable, a Nothing value is written as an element with xsi:nil. The element is
        ''' written only while DataValidadeSpecified is True, so assigning a date here without also
        ''' setting that flag leaves the date out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=8)>  _
        Public Property DataValidade() As System.Nullable(Of Date)
            Get
                Return Me.dataValidadeField
            End Get
            Set
                Me.dataValidadeField = value
                Me.RaisePropertyChanged("DataValidade")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer treats a Boolean named after a member plus Specified as that member's
        ''' presence switch. False suppresses DataValidade when writing, and the reader sets it to
        ''' True when the element appears. XmlIgnore keeps the flag from becoming an element of its
        ''' own.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DataValidadeSpecified() As Boolean
            Get
                Return Me.dataValidadeFieldSpecified
            End Get
            Set
                Me.dataValidadeFieldSpecified = value
                Me.RaisePropertyChanged("DataValidadeSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern as DataValidade. A date with DataEmissaoSpecified = False writes no element
        ''' at all, while Nothing with DataEmissaoSpecified = True writes an empty element marked
        ''' xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=9)>  _
        Public Property DataEmissao() As System.Nullable(Of Date)
            Get
                Return Me.dataEmissaoField
            End Get
            Set
                Me.dataEmissaoField = value
                Me.RaisePropertyChanged("DataEmissao")
            End Set
        End Property
        
        ''' <summary>
        ''' The flag raises its own property name, so a listener watching only DataEmissao is not
        ''' told when just its presence switch changes.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DataEmissaoSpecified() As Boolean
            Get
                Return Me.dataEmissaoFieldSpecified
            End Get
            Set
                Me.dataEmissaoFieldSpecified = value
                Me.RaisePropertyChanged("DataEmissaoSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' Third date using the Specified pattern. After reading XML without this element,
        ''' DataProtocoloSpecified stays False and DataProtocolo stays Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=10)>  _
        Public Property DataProtocolo() As System.Nullable(Of Date)
            Get
                Return Me.dataProtocoloField
            End Get
            Set
                Me.dataProtocoloField = value
                Me.RaisePropertyChanged("DataProtocolo")
            End Set
        End Property
        
        ''' <summary>
        ''' Setting this flag to False does not clear DataProtocolo; it only stops the stored value
        ''' from being written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DataProtocoloSpecified() As Boolean
            Get
                Return Me.dataProtocoloFieldSpecified
            End Get
            Set
                Me.dataProtocoloFieldSpecified = value
                Me.RaisePropertyChanged("DataProtocoloSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' A Boolean element is always written, since it has no Specified companion. When the
        ''' element is absent on reading, the value stays False, so absence and False cannot be told
        ''' apart.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property Viabilidade() As Boolean
            Get
                Return Me.viabilidadeField
            End Get
            Set
                Me.viabilidadeField = value
                Me.RaisePropertyChanged("Viabilidade")
            End Set
        End Property
        
        ''' <summary>
        ''' An absent element leaves this at 0 after reading, which cannot be told apart from an
        ''' explicit 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property Restricoes() As Integer
            Get
                Return Me.restricoesField
            End Get
            Set
                Me.restricoesField = value
                Me.RaisePropertyChanged("Restricoes")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property Orientacao() As String
            Get
                Return Me.orientacaoField
            End Get
            Set
                Me.orientacaoField = value
                Me.RaisePropertyChanged("Orientacao")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray writes a wrapper element named after the property, with one child per item. A
        ''' Nothing array omits the wrapper, while a zero-length array writes an empty one.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=14)>  _
        Public Property RestricoesViabilidade() As RestricaoViabilidade()
            Get
                Return Me.restricoesViabilidadeField
            End Get
            Set
                Me.restricoesViabilidadeField = value
                Me.RaisePropertyChanged("RestricoesViabilidade")
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning the array replaces the whole reference. The caller's array is stored as given,
        ''' so later edits through that reference show up here without any event.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=15)>  _
        Public Property MotivosIndeferimentoMunicipal() As MotivoIndeferimentoMunicipal()
            Get
                Return Me.motivosIndeferimentoMunicipalField
            End Get
            Set
                Me.motivosIndeferimentoMunicipalField = value
                Me.RaisePropertyChanged("MotivosIndeferimentoMunicipal")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayAttribute(Order:=16)>  _
        Public Property RestricoesOperacionais() As RestricaoOperacao()
            Get
                Return Me.restricoesOperacionaisField
            End Get
            Set
                Me.restricoesOperacionaisField = value
                Me.RaisePropertyChanged("RestricoesOperacionais")
            End Set
        End Property
        
        ''' <summary>
        ''' Changing an item inside the current Irregularidades array raises no event, because only
        ''' the setter raises PropertyChanged.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=17)>  _
        Public Property Irregularidades() As Irregularidade()
            Get
                Return Me.irregularidadesField
            End Get
            Set
                Me.irregularidadesField = value
                Me.RaisePropertyChanged("Irregularidades")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayAttribute(Order:=18)>  _
        Public Property MotivosCassacao() As MotivoCassacao()
            Get
                Return Me.motivosCassacaoField
            End Get
            Set
                Me.motivosCassacaoField = value
                Me.RaisePropertyChanged("MotivosCassacao")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayAttribute(Order:=19)>  _
        Public Property MotivosCancelamentoCassacao() As MotivoCancelamentoCassacao()
            Get
                Return Me.motivosCancelamentoCassacaoField
            End Get
            Set
                Me.motivosCancelamentoCassacaoField = value
                Me.RaisePropertyChanged("MotivosCancelamentoCassacao")
            End Set
        End Property
        
        ''' <summary>
        ''' Array wrappers appear after Orientacao in Order sequence 14 through 22. A new array
        ''' property placed among them would need Order values shifted to keep the intended
        ''' sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=20)>  _
        Public Property Perguntas() As PerguntaResposta()
            Get
                Return Me.perguntasField
            End Get
            Set
                Me.perguntasField = value
                Me.RaisePropertyChanged("Perguntas")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayAttribute(Order:=21)>  _
        Public Property Declaracoes() As DeclaracaoAceite()
            Get
                Return Me.declaracoesField
            End Get
            Set
                Me.declaracoesField = value
                Me.RaisePropertyChanged("Declaracoes")
            End Set
        End Property
        
        ''' <summary>
        ''' Orientacoes (an array at Order 22) and Orientacao (a string at Order 13) are separate
        ''' elements with separate event names; setting one never touches the other.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=22)>  _
        Public Property Orientacoes() As OrientacaoAceite()
            Get
                Return Me.orientacoesField
            End Get
            Set
                Me.orientacoesField = value
                Me.RaisePropertyChanged("Orientacoes")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=23)>  _
        Public Property EndDate() As System.Nullable(Of Date)
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
                Me.RaisePropertyChanged("EndDate")
            End Set
        End Property
        
        ''' <summary>
        ''' Id is an Integer attribute with no Specified companion or default value, so it is always
        ''' written, and a value of 0 still appears as an attribute.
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
        ''' Implementing INotifyPropertyChanged lets data-binding code subscribe. Handlers run
        ''' synchronously inside the setter that raised the event, so a slow or throwing handler
        ''' delays or aborts that assignment.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so derived classes can raise notifications for values they add. The name
        ''' passed must match a property name exactly for binding code to match it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached. Objects created by the
            ' serializer therefore fill their properties without any listener being called.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Orgao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Orgao's backing fields. The Municipio and OrgaoEstadual fields are Nothing until
        ''' assigned, and each nested object raises its own events independently of this Orgao.
        ''' </summary>
        Private nomeField As String
        
        Private municipioField As Municipio
        
        Private orgaoEstadualField As OrgaoEstadual
        
        ''' <summary>
        ''' An Integer with default 0. When the element is missing from the input, 0 remains, with
        ''' no separate flag to show absence.
        ''' </summary>
        Private validadeLicencaBaixoRiscoField As Integer
        
        ''' <summary>
        ''' Orgao uses the property name CpfAlteradoPor while Municipio uses CPFAlteradoPor. Element
        ''' names follow the property names and XML names are case-sensitive, so the two are written
        ''' as different elements.
        ''' </summary>
        Private cpfAlteradoPorField As String
        
        Private excluidoField As Boolean
        
        Private idField As Integer
        
        ''' <summary>
        ''' Orgao's elements follow Order 0 through 5, with Id written as an attribute outside that
        ''' sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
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
        ''' Holding a Municipio reference here does not copy it: two Orgao objects given the same
        ''' instance share one Municipio and see each other's changes to it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Municipio() As Municipio
            Get
                Return Me.municipioField
            End Get
            Set
                Me.municipioField = value
                Me.RaisePropertyChanged("Municipio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property OrgaoEstadual() As OrgaoEstadual
            Get
                Return Me.orgaoEstadualField
            End Get
            Set
                Me.orgaoEstadualField = value
                Me.RaisePropertyChanged("OrgaoEstadual")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ValidadeLicencaBaixoRisco() As Integer
            Get
                Return Me.validadeLicencaBaixoRiscoField
            End Get
            Set
                Me.validadeLicencaBaixoRiscoField = value
                Me.RaisePropertyChanged("ValidadeLicencaBaixoRisco")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CpfAlteradoPor() As String
            Get
                Return Me.cpfAlteradoPorField
            End Get
            Set
                Me.cpfAlteradoPorField = value
                Me.RaisePropertyChanged("CpfAlteradoPor")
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
        
        ''' <summary>
        ''' Same attribute rule as Licenca.Id: the value is always written, including 0.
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
        ''' Each class declares its own event and RaisePropertyChanged, so a notification never
        ''' crosses from a child object to its parent.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Municipio
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Municipio's backing fields. Reference-typed fields (Estado, strings, Brasao) start as
        ''' Nothing, and the value-typed ones start at 0 or False.
        ''' </summary>
        Private nomeField As String
        
        ''' <summary>
        ''' The Estado object and the SiglaEstado string are stored separately. Setting one does not
        ''' update the other, so they can disagree.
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
        
        ''' <summary>
        ''' Raw bytes held by reference; the array assigned is kept as given, and editing its
        ''' contents raises no event.
        ''' </summary>
        Private brasaoField() As Byte
        
        Private cPFAutField As String
        
        Private mesesField As String
        
        Private idField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
                Me.RaisePropertyChanged("Nome")
            End Set
        End Property
        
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
        
        ''' <summary>
        ''' Municipio's Order values skip 5 and 12, but only the relative order is used. Elements
        ''' come out as Nome, Estado, SiglaEstado, Conveniado, CepGeral, CPFAlteradoPor, Excluido
        ''' and so on.
        ''' </summary>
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
        
        ''' <summary>
        ''' An Integer kept alongside the Boolean Conveniado; no code here derives one from the
        ''' other.
        ''' </summary>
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
        ''' DataType base64Binary makes the bytes travel as base64 text and be decoded back to a
        ''' Byte array on reading. For example, three bytes become four base64 characters.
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
        ''' Municipio carries both this Id attribute and the IDMunicipio element; they are
        ''' independent values and are not checked against each other.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Estado
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Estado has two string elements and no Id attribute, unlike Municipio and Orgao. It is
        ''' reached only through Municipio.Estado.
        ''' </summary>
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OrgaoEstadual
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' IdOrgaoEstadual is a child element at Order 0, not an XML attribute like the Id members
        ''' of the other classes.
        ''' </summary>
        Private idOrgaoEstadualField As Integer
        
        Private nomeField As String
        
        Private orgaoIntegradoPoupatempoField As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgaoEstadual() As Integer
            Get
                Return Me.idOrgaoEstadualField
            End Get
            Set
                Me.idOrgaoEstadualField = value
                Me.RaisePropertyChanged("IdOrgaoEstadual")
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
        ''' A Boolean element that defaults to False and is always written; an absent element on
        ''' reading also leaves False.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property OrgaoIntegradoPoupatempo() As Boolean
            Get
                Return Me.orgaoIntegradoPoupatempoField
            End Get
            Set
                Me.orgaoIntegradoPoupatempoField = value
                Me.RaisePropertyChanged("OrgaoIntegradoPoupatempo")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class StatusInformarLicenca
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Descricao is a child element while Id is an attribute, so a status is written as a
        ''' nested element carrying both, not as a bare value.
        ''' </summary>
        Private descricaoField As String
        
        Private idField As Integer
        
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
        
        ''' <summary>
        ''' As in the other classes, Id is written as an attribute even when it is 0, so readers
        ''' cannot use its absence to mean an unset status.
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
    
End Namespace
