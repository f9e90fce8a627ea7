' Mirrors records of an XML web service as plain data classes that XmlSerializer reads and writes,
' covering activities, a company's responsible person, licences, the issuing body and its
' state-level body, and a licence status. Licenca is the largest record; it holds an Orgao, which
' holds an OrgaoEstadual, and it also holds a StatusInformarLicenca and arrays of related records,
' each object keeping its own state. Every property setter stores its value and then calls the
' class's RaisePropertyChanged, so a bound view hears about each assignment. Element Order values
' fix the sequence of child elements, and each Id property travels as an XML attribute rather than
' as an element. Option Strict forbids implicit narrowing conversions and late binding in the
' file, and Option Explicit requires every variable to be declared.
Option Strict On
Option Explicit On


Namespace SILOperacionais_webservice
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AtividadeAuxiliar)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AtividadeCNAE)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Atividade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backs Descricao, which is written as the first child element. A string left as Nothing
        ''' is omitted on write, because the element is not marked nullable, so a reader gets
        ''' Nothing back rather than an empty string.
        ''' </summary>
        Private descricaoField As String
        
        ''' <summary>
        ''' Backs Tipo, written as the second child element, ahead of Excluido and CPFAlteradoPor,
        ''' because its Order is 1.
        ''' </summary>
        Private tipoField As TipoAtividade
        
        ''' <summary>
        ''' A Boolean is always written, so an activity whose flag was never set goes out as false,
        ''' and a receiver cannot tell "not set" from "not excluded".
        ''' </summary>
        Private excluidoField As Boolean
        
        ''' <summary>
        ''' Backs CPFAlteradoPor; like Descricao, a Nothing value drops the element entirely on
        ''' write.
        ''' </summary>
        Private cPFAlteradoPorField As String
        
        ''' <summary>
        ''' Backs Id, which becomes an attribute on the activity element instead of a child element.
        ''' An Integer is never absent, so an unsaved object is sent with Id 0.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                ' The field is assigned before the event is raised, so a handler that reads
                ' Descricao back sees the new value. No equality check is made, so assigning the
                ' same text again still raises an event.
                Me.descricaoField = value
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Tipo() As TipoAtividade
            Get
                Return Me.tipoField
            End Get
            Set
                Me.tipoField = value
                Me.RaisePropertyChanged("Tipo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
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
        
        ''' <summary>
        ''' VB backs this event with a hidden field named PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly. The field is Nothing while no handler is attached.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This method is Protected so that AtividadeAuxiliar can raise events for its own
        ''' properties through the same event. The name passed in must match the property name
        ''' exactly, because listeners compare names; renaming a property means changing its string
        ''' too.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler list is copied into a local first. If another thread removes the last
            ' handler between the test and the call, the local still holds the old list, so the
            ' call cannot hit Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AtividadeAuxiliar
        Inherits Atividade
        
        ''' <summary>
        ''' Backs Nome. XmlSerializer writes the inherited Atividade elements first and then this
        ''' one, so its Order of 0 only ranks it among the members declared in this class, not
        ''' before Descricao.
        ''' </summary>
        Private nomeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                ' The setter has no event of its own. It goes through the inherited
                ' RaisePropertyChanged, so a handler attached to an AtividadeAuxiliar through the
                ' base event also hears "Nome".
                Me.nomeField = value
                Me.RaisePropertyChanged("Nome")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ResponsavelEmpresa
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backs IdEmpresa. It is written as an element, not an attribute; only Id gets attribute
        ''' treatment. An unset value goes out as 0.
        ''' </summary>
        Private idEmpresaField As Integer
        
        Private nomeResponsavelField As String
        
        ''' <summary>
        ''' Backs CPFResponsavel. This and the other string fields here lose their element on write
        ''' when they are Nothing.
        ''' </summary>
        Private cPFResponsavelField As String
        
        Private cPFAutField As String
        
        ''' <summary>
        ''' A non-nullable Date is always written. If Inclusao was never assigned, it holds
        ''' Date.MinValue and is sent as 0001-01-01T00:00:00 rather than being left out.
        ''' </summary>
        Private inclusaoField As Date
        
        ''' <summary>
        ''' Backs IdSolicitacao, written last among the elements with Order 5. Nothing in this class
        ''' relates it to IdEmpresa or Id.
        ''' </summary>
        Private idSolicitacaoField As Integer
        
        ''' <summary>
        ''' Backs Id, which is sent as an attribute of the element and as 0 when unset.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdEmpresa() As Integer
            Get
                Return Me.idEmpresaField
            End Get
            Set
                Me.idEmpresaField = value
                Me.RaisePropertyChanged("IdEmpresa")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NomeResponsavel() As String
            Get
                Return Me.nomeResponsavelField
            End Get
            Set
                Me.nomeResponsavelField = value
                Me.RaisePropertyChanged("NomeResponsavel")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CPFResponsavel() As String
            Get
                Return Me.cPFResponsavelField
            End Get
            Set
                Me.cPFResponsavelField = value
                Me.RaisePropertyChanged("CPFResponsavel")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Inclusao() As Date
            Get
                Return Me.inclusaoField
            End Get
            Set
                ' As in every setter here, there is no comparison with the old value, so
                ' reassigning the same date still notifies listeners.
                Me.inclusaoField = value
                Me.RaisePropertyChanged("Inclusao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property IdSolicitacao() As Integer
            Get
                Return Me.idSolicitacaoField
            End Get
            Set
                Me.idSolicitacaoField = value
                Me.RaisePropertyChanged("IdSolicitacao")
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
            ' This uses the same copy-then-test pattern as Atividade, so an unsubscribe racing
            ' with the raise cannot make the call fail on Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Licenca
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backs IdSolicitacao of the licence, the first child element. Like every Integer here, it
        ''' is always written, and its default is 0.
        ''' </summary>
        Private idSolicitacaoField As Integer
        
        Private idT033Field As Integer
        
        Private idT110Field As Integer
        
        ''' <summary>
        ''' The licence holds a reference to an Orgao object. A change made inside that Orgao raises
        ''' the Orgao's own PropertyChanged, not this licence's; only replacing the whole object
        ''' through the Orgao setter notifies here.
        ''' </summary>
        Private orgaoField As Orgao
        
        Private riscoField As Boolean
        
        ''' <summary>
        ''' A reference to a status object that carries its own Id attribute and Descricao. If it is
        ''' Nothing, the element is omitted on write.
        ''' </summary>
        Private situacaoLicencaField As StatusInformarLicenca
        
        Private protocoloField As String
        
        Private numeroField As String
        
        ''' <summary>
        ''' Nullable date, paired with dataValidadeFieldSpecified below. XmlSerializer writes the
        ''' element only when the Specified flag is True, and then writes xsi:nil when the date
        ''' itself is Nothing.
        ''' </summary>
        Private dataValidadeField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' This flag alone decides whether DataValidade appears in the output. On read, the
        ''' serializer sets it to True when the element is present, so it also tells a caller
        ''' whether the service sent the date at all.
        ''' </summary>
        Private dataValidadeFieldSpecified As Boolean
        
        Private dataEmissaoField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' The flag for DataEmissao follows the same rules as the one for DataValidade.
        ''' </summary>
        Private dataEmissaoFieldSpecified As Boolean
        
        Private dataProtocoloField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' The flag for DataProtocolo follows the same rules as the one for DataValidade.
        ''' </summary>
        Private dataProtocoloFieldSpecified As Boolean
        
        ''' <summary>
        ''' Viabilidade is a Boolean that is always written, so false also stands for "never set".
        ''' </summary>
        Private viabilidadeField As Boolean
        
        ''' <summary>
        ''' Restricoes is a plain Integer. Nothing in this class keeps it in step with the length of
        ''' RestricoesViabilidade or any other array below, so the caller must set both.
        ''' </summary>
        Private restricoesField As Integer
        
        Private orientacaoField As String
        
        ''' <summary>
        ''' Each array here is written inside a wrapper element named after its property. A Nothing
        ''' array writes no wrapper at all, while an empty array writes an empty wrapper, so readers
        ''' must handle Nothing as well as zero items.
        ''' </summary>
        Private restricoesViabilidadeField() As RestricaoViabilidade
        
        Private motivosIndeferimentoMunicipalField() As MotivoIndeferimentoMunicipal
        
        Private restricoesOperacionaisField() As RestricaoOperacao
        
        Private irregularidadesField() As Irregularidade
        
        Private motivosCassacaoField() As MotivoCassacao
        
        Private motivosCancelamentoCassacaoField() As MotivoCancelamentoCassacao
        
        ''' <summary>
        ''' This array and the two after it (Declaracoes and Orientacoes) follow the same wrapper
        ''' rules, at Orders 20 to 22.
        ''' </summary>
        Private perguntasField() As PerguntaResposta
        
        Private declaracoesField() As DeclaracaoAceite
        
        Private orientacoesField() As OrientacaoAceite
        
        ''' <summary>
        ''' EndDate is nullable but has no Specified partner. Its element is therefore always
        ''' written, and it goes out as xsi:nil when no date is held.
        ''' </summary>
        Private endDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Backs Id, which is written as an attribute on the licence element.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdSolicitacao() As Integer
            Get
                Return Me.idSolicitacaoField
            End Get
            Set
                Me.idSolicitacaoField = value
                Me.RaisePropertyChanged("IdSolicitacao")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=8)>  _
        Public Property DataValidade() As System.Nullable(Of Date)
            Get
                Return Me.dataValidadeField
            End Get
            Set
                ' Setting the date does not touch DataValidadeSpecified. For example, assigning a
                ' date while the flag stays False sends no DataValidade element at all; the caller
                ' must also set DataValidadeSpecified = True.
                Me.dataValidadeField = value
                Me.RaisePropertyChanged("DataValidade")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DataValidadeSpecified() As Boolean
            Get
                Return Me.dataValidadeFieldSpecified
            End Get
            Set
                ' Changing the flag raises its own "DataValidadeSpecified" event, separate from
                ' the date's event, so a listener watching only DataValidade does not hear it.
                Me.dataValidadeFieldSpecified = value
                Me.RaisePropertyChanged("DataValidadeSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=9)>  _
        Public Property DataEmissao() As System.Nullable(Of Date)
            Get
                Return Me.dataEmissaoField
            End Get
            Set
                ' The same rule applies here: DataEmissaoSpecified must be True for this date to
                ' be sent.
                Me.dataEmissaoField = value
                Me.RaisePropertyChanged("DataEmissao")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=10)>  _
        Public Property DataProtocolo() As System.Nullable(Of Date)
            Get
                Return Me.dataProtocoloField
            End Get
            Set
                ' DataProtocoloSpecified must also be True, or this date is dropped from the
                ' output even though it has a value.
                Me.dataProtocoloField = value
                Me.RaisePropertyChanged("DataProtocolo")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property Restricoes() As Integer
            Get
                Return Me.restricoesField
            End Get
            Set
                ' No check keeps this count non-negative or in line with any array; any Integer is
                ' accepted and sent.
                Me.restricoesField = value
                Me.RaisePropertyChanged("Restricoes")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=14)>  _
        Public Property RestricoesViabilidade() As RestricaoViabilidade()
            Get
                Return Me.restricoesViabilidadeField
            End Get
            Set
                ' The array reference is stored, not copied. Changing an element inside it, or
                ' replacing an item in place, raises no event; only assigning a new array does.
                Me.restricoesViabilidadeField = value
                Me.RaisePropertyChanged("RestricoesViabilidade")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=20)>  _
        Public Property Perguntas() As PerguntaResposta()
            Get
                Return Me.perguntasField
            End Get
            Set
                ' The same holds for Perguntas: edits to items in the stored array are invisible
                ' to PropertyChanged listeners.
                Me.perguntasField = value
                Me.RaisePropertyChanged("Perguntas")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=23)>  _
        Public Property EndDate() As System.Nullable(Of Date)
            Get
                Return Me.endDateField
            End Get
            Set
                ' Assigning Nothing still raises the event, and the next write sends EndDate as a
                ' nil element rather than omitting it.
                Me.endDateField = value
                Me.RaisePropertyChanged("EndDate")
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
            ' This uses the same copy-then-test pattern as the other classes, so a handler removed
            ' on another thread cannot cause a call on Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Orgao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private nomeField As String
        
        ''' <summary>
        ''' A reference to a Municipio object, written as a child element and omitted when Nothing.
        ''' Changes inside it raise no event on this Orgao.
        ''' </summary>
        Private municipioField As Municipio
        
        ''' <summary>
        ''' The nested state-level body is a reference as well. The chain Licenca to Orgao to
        ''' OrgaoEstadual is only notified at the level whose setter is called.
        ''' </summary>
        Private orgaoEstadualField As OrgaoEstadual
        
        ''' <summary>
        ''' A plain Integer that is always written and is 0 when unset. No range is enforced here.
        ''' </summary>
        Private validadeLicencaBaixoRiscoField As Integer
        
        ''' <summary>
        ''' This property is spelled CpfAlteradoPor, unlike CPFAlteradoPor in Atividade, and the
        ''' element name follows the property name, so the two classes emit differently cased
        ''' elements.
        ''' </summary>
        Private cpfAlteradoPorField As String
        
        ''' <summary>
        ''' Excluido comes after the other elements here (Order 5), while in Atividade it is Order
        ''' 2, so position differs between the two types.
        ''' </summary>
        Private excluidoField As Boolean
        
        ''' <summary>
        ''' Backs Id, which is written as an attribute of the element.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OrgaoEstadual
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This class has no Id attribute; its key travels as the first child element,
        ''' IdOrgaoEstadual, so code that looks for an Id attribute on the other types will find
        ''' none here.
        ''' </summary>
        Private idOrgaoEstadualField As Integer
        
        Private nomeField As String
        
        ''' <summary>
        ''' A Boolean that is always written, so false covers both "not integrated" and "never set".
        ''' </summary>
        Private orgaoIntegradoPoupatempoField As Boolean
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        ''' <summary>
        ''' This class has its own event and raise method rather than sharing a base class, so it
        ''' has no link to the event of an Orgao that refers to it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class StatusInformarLicenca
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backs Descricao, written as the only child element and omitted when Nothing.
        ''' </summary>
        Private descricaoField As String
        
        ''' <summary>
        ''' Backs Id, which is written as an attribute, so a status with only an Id set still
        ''' produces an element carrying the attribute.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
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
            ' This uses the same local-copy guard before invoking handlers, so raising while no
            ' handler is attached does nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
