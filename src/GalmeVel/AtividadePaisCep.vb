' Defines the data exchanged with a SOAP service. It has three bindable records: an activity with
' a derived classified variant, a country, and a postal-code address. It also has WCF message
' contracts for several request and response pairs. Each record keeps every value in a private
' backing field, and each property setter stores the value before raising PropertyChanged with the
' property's own name, so listeners always read the new value. XmlSerializer uses the Order
' settings and the attribute marker on Id to fix the XML shape. The message contracts put the
' authentication header in the SOAP header and the other members, in Order sequence, inside a
' named wrapper element. Every response class pairs one payload array with ResultCode and
' ResultDescription.
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace GalmeVel
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AtividadeAuxiliar)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AtividadeCNAE)),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class Atividade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing field for Descricao, holding Nothing until a value is assigned or read from XML.
        ''' Writes go through the property so that listeners are notified.
        ''' </summary>
        Private descricaoField As String
        
        ''' <summary>
        ''' Backing field for Tipo. Order:=1 on the property places its element right after
        ''' Descricao when serialized.
        ''' </summary>
        Private tipoField As TipoAtividade
        
        ''' <summary>
        ''' Boolean backing field that defaults to False, so a new Atividade reports Excluido as
        ''' False until told otherwise. XmlSerializer always writes it, because a plain Boolean
        ''' cannot be absent.
        ''' </summary>
        Private excluidoField As Boolean
        
        ''' <summary>
        ''' Holds CPFAlteradoPor exactly as given. Nothing here checks its format or length, and
        ''' Nothing is stored as well.
        ''' </summary>
        Private cPFAlteradoPorField As String
        
        ''' <summary>
        ''' Backing field for Id, defaulting to 0. Because the property is marked XmlAttribute, it
        ''' appears as an attribute on the activity element rather than as a child element, and it
        ''' takes no part in the Order sequence.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Descricao() As String
            Get
                ' Getters return the field as it is and raise nothing; only setters produce
                ' notifications.
                Return Me.descricaoField
            End Get
            Set
                ' The field is assigned before the notification, so a handler that reads Descricao
                ' inside PropertyChanged already sees the new value. Swapping these two lines
                ' would hand listeners the old value.
                Me.descricaoField = value
                ' The string must match the property name exactly, because bindings compare it
                ' with the name they watch. A property rename that leaves this literal unchanged
                ' silently stops updates. No old-versus-new comparison is made, so assigning the
                ' same value still raises the event.
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Tipo() As TipoAtividade
            Get
                ' Returns the stored TipoAtividade value unchanged.
                Return Me.tipoField
            End Get
            Set
                ' Once any element-mapped member of a type carries an Order, XmlSerializer
                ' requires all of them to carry one. Any property added to this class therefore
                ' needs its own Order value, or serialization setup fails.
                Me.tipoField = value
                Me.RaisePropertyChanged("Tipo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Excluido() As Boolean
            Get
                ' Reads the flag as stored; no other member of the class consults it.
                Return Me.excluidoField
            End Get
            Set
                Me.excluidoField = value
                ' Raised on every assignment, including False over False, so listeners that react
                ' to deletion state should check the value themselves.
                Me.RaisePropertyChanged("Excluido")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CPFAlteradoPor() As String
            Get
                ' Returns the stored string, which may be Nothing if it was never set.
                Return Me.cPFAlteradoPorField
            End Get
            Set
                Me.cPFAlteradoPorField = value
                ' Uses the exact casing of the property, "CPFAlteradoPor", which listeners must
                ' match.
                Me.RaisePropertyChanged("CPFAlteradoPor")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As Integer
            Get
                ' Returns the integer as stored; 0 is indistinguishable from "never set".
                Return Me.idField
            End Get
            Set
                Me.idField = value
                ' Id changes notify like any other property, even though Id serializes as an
                ' attribute.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        ''' <summary>
        ''' The event lives in Atividade only. VB lets just the declaring class use RaiseEvent on
        ''' it, so AtividadeCNAE has to notify through the Protected helper below instead of raising
        ''' the event itself.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that derived classes share this single event. The name passed in is
        ''' forwarded unchanged, and no check confirms that it names a real property.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' In VB, RaiseEvent with no subscribed handlers does nothing, so setters work before
            ' any listener attaches. The sender is always Me, which lets one handler serve several
            ' instances.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class AtividadeCNAE
        Inherits Atividade
        
        ''' <summary>
        ''' Holds a reference to a CNAEClasse object. Replacing the reference raises a notification,
        ''' but changes made inside that object raise nothing here.
        ''' </summary>
        Private cNAEClasseField As CNAEClasse
        
        ''' <summary>
        ''' String identifier kept separately from the CNAEClasse reference. Nothing here keeps the
        ''' two consistent with each other.
        ''' </summary>
        Private idClasseField As String
        
        ''' <summary>
        ''' Free text for Compreende, serialized as element Order 2 of this class.
        ''' </summary>
        Private compreendeField As String
        
        ''' <summary>
        ''' Free text for TambemCompreende; Nothing when never set.
        ''' </summary>
        Private tambemCompreendeField As String
        
        ''' <summary>
        ''' Free text for NaoCompreende; stored as given with no trimming or validation.
        ''' </summary>
        Private naoCompreendeField As String
        
        ''' <summary>
        ''' Free text for NotasExplicativas, the last element written for this subclass.
        ''' </summary>
        Private notasExplicativasField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CNAEClasse() As CNAEClasse
            Get
                ' The Order values in AtividadeCNAE restart at 0 because ordering is per class.
                ' XmlSerializer writes the inherited Atividade elements first and then these, so
                ' this element follows CPFAlteradoPor.
                Return Me.cNAEClasseField
            End Get
            Set
                ' Assigning replaces only the reference; the previous CNAEClasse object is not
                ' touched.
                Me.cNAEClasseField = value
                ' Goes through the inherited helper, so handlers attached to an AtividadeCNAE
                ' instance receive both the base property names and these subclass names on the
                ' same event.
                Me.RaisePropertyChanged("CNAEClasse")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IdClasse() As String
            Get
                ' Returns the stored identifier string as is.
                Return Me.idClasseField
            End Get
            Set
                Me.idClasseField = value
                ' "IdClasse" must stay in step with the property name for bindings to update.
                Me.RaisePropertyChanged("IdClasse")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Compreende() As String
            Get
                ' Returns the stored text, possibly Nothing.
                Return Me.compreendeField
            End Get
            Set
                Me.compreendeField = value
                ' Notifies under "Compreende", like the other text properties of this subclass.
                Me.RaisePropertyChanged("Compreende")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property TambemCompreende() As String
            Get
                ' Returns the stored text for TambemCompreende.
                Return Me.tambemCompreendeField
            End Get
            Set
                Me.tambemCompreendeField = value
                ' Raised on every assignment, even when the text is unchanged.
                Me.RaisePropertyChanged("TambemCompreende")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property NaoCompreende() As String
            Get
                ' Returns the stored text for NaoCompreende.
                Return Me.naoCompreendeField
            End Get
            Set
                Me.naoCompreendeField = value
                ' The literal name must track any rename of NaoCompreende.
                Me.RaisePropertyChanged("NaoCompreende")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property NotasExplicativas() As String
            Get
                ' Returns the stored notes text.
                Return Me.notasExplicativasField
            End Get
            Set
                Me.notasExplicativasField = value
                ' This is the last property notification in the subclass; new properties here also
                ' need an Order after 5.
                Me.RaisePropertyChanged("NotasExplicativas")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class Pais
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unsigned backing field, so negative values cannot be held. XmlSerializer maps UInteger
        ''' to an unsigned XML integer, and it defaults to 0.
        ''' </summary>
        Private cd_paisField As UInteger
        
        ''' <summary>
        ''' Backing field for ds_pais, kept as given.
        ''' </summary>
        Private ds_paisField As String
        
        ''' <summary>
        ''' Backing field for ds_nacionalidade, Nothing until assigned.
        ''' </summary>
        Private ds_nacionalidadeField As String
        
        ''' <summary>
        ''' Text rather than a number, unlike cd_pais, so any leading zeros or letters are kept
        ''' exactly as received.
        ''' </summary>
        Private cd_pais_meiField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property cd_pais() As UInteger
            Get
                ' Returns the unsigned code; 0 means unset or an actual code of 0, and the two
                ' cannot be told apart.
                Return Me.cd_paisField
            End Get
            Set
                Me.cd_paisField = value
                ' Pais uses lowercase, underscore-separated names, and the notification strings
                ' repeat that casing exactly.
                Me.RaisePropertyChanged("cd_pais")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ds_pais() As String
            Get
                ' Returns the stored name text.
                Return Me.ds_paisField
            End Get
            Set
                Me.ds_paisField = value
                ' Raised even when the same text is assigned again.
                Me.RaisePropertyChanged("ds_pais")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ds_nacionalidade() As String
            Get
                ' Returns the stored text, possibly Nothing.
                Return Me.ds_nacionalidadeField
            End Get
            Set
                Me.ds_nacionalidadeField = value
                ' The literal "ds_nacionalidade" has to match the property name for bindings.
                Me.RaisePropertyChanged("ds_nacionalidade")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property cd_pais_mei() As String
            Get
                ' Returns the stored string code.
                Return Me.cd_pais_meiField
            End Get
            Set
                Me.cd_pais_meiField = value
                ' Last element of Pais (Order 3); later additions need a higher Order.
                Me.RaisePropertyChanged("cd_pais_mei")
            End Set
        End Property
        
        ''' <summary>
        ''' Pais declares its own event and helper rather than inheriting them, so its listeners are
        ''' separate from those of Atividade or Cep.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Sender is the Pais instance; with no handlers attached the call has no effect.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class Cep
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Kept as a string, so leading zeros and any separators survive exactly as received. No
        ''' format is enforced.
        ''' </summary>
        Private cepField As String
        
        ''' <summary>
        ''' Backing field for tipoLogradouro, stored separately from logradouro and never combined
        ''' with it here.
        ''' </summary>
        Private tipoLogradouroField As String
        
        ''' <summary>
        ''' Backing field for logradouro.
        ''' </summary>
        Private logradouroField As String
        
        ''' <summary>
        ''' Backing field for bairro.
        ''' </summary>
        Private bairroField As String
        
        ''' <summary>
        ''' Backing field for municipio, held as text; nothing here links it to numeric municipality
        ''' identifiers used elsewhere.
        ''' </summary>
        Private municipioField As String
        
        ''' <summary>
        ''' Backing field for distrito, Nothing when not supplied.
        ''' </summary>
        Private distritoField As String
        
        ''' <summary>
        ''' Backing field for estado, stored as a free string.
        ''' </summary>
        Private estadoField As String
        
        ''' <summary>
        ''' Boolean that defaults to False and is always serialized, since it cannot be omitted.
        ''' </summary>
        Private conveniadoField As Boolean
        
        ''' <summary>
        ''' Stored and sent as an ordinary string; nothing in this class reads or interprets its
        ''' content.
        ''' </summary>
        Private sqlMascaraField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property cep() As String
            Get
                ' The property is named cep in lowercase inside class Cep, and the XML element and
                ' notification use that same lowercase name.
                Return Me.cepField
            End Get
            Set
                Me.cepField = value
                ' Listeners must watch for "cep" in lowercase, not the class name's casing.
                Me.RaisePropertyChanged("cep")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property tipoLogradouro() As String
            Get
                ' Returns the stored text.
                Return Me.tipoLogradouroField
            End Get
            Set
                Me.tipoLogradouroField = value
                ' Notifies with the lowercase-first name used by the property.
                Me.RaisePropertyChanged("tipoLogradouro")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property logradouro() As String
            Get
                ' Returns the stored street text.
                Return Me.logradouroField
            End Get
            Set
                Me.logradouroField = value
                ' Raised after the field update, so handlers see the new value.
                Me.RaisePropertyChanged("logradouro")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property bairro() As String
            Get
                ' Returns the stored text.
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
                ' Raised on every assignment.
                Me.RaisePropertyChanged("bairro")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property municipio() As String
            Get
                ' Returns the stored text.
                Return Me.municipioField
            End Get
            Set
                Me.municipioField = value
                ' Notification name must track the property name.
                Me.RaisePropertyChanged("municipio")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property distrito() As String
            Get
                ' Returns the stored text, possibly Nothing.
                Return Me.distritoField
            End Get
            Set
                Me.distritoField = value
                ' Raised even when the value is unchanged.
                Me.RaisePropertyChanged("distrito")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property estado() As String
            Get
                ' Returns the stored text.
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
                ' Notifies under "estado".
                Me.RaisePropertyChanged("estado")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property conveniado() As Boolean
            Get
                ' Returns the flag as stored.
                Return Me.conveniadoField
            End Get
            Set
                Me.conveniadoField = value
                ' A False-to-False assignment still notifies.
                Me.RaisePropertyChanged("conveniado")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property SqlMascara() As String
            Get
                ' Returns the stored text.
                Return Me.sqlMascaraField
            End Get
            Set
                Me.sqlMascaraField = value
                ' Unlike the other Cep members this name starts with a capital letter, and the
                ' notification string keeps that casing.
                Me.RaisePropertyChanged("SqlMascara")
            End Set
        End Property
        
        ''' <summary>
        ''' Cep has its own event, separate from those of Pais and Atividade.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same helper shape as in the other record classes. Subclasses of Cep could call it, since
        ''' it is Protected.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Raising with no handlers attached is harmless in VB.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarEmpresasLicenciadasRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarEmpresasLicenciadasRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Data As Date
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public AltoRisco As System.Nullable(Of Boolean)
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Cnae As System.Nullable(Of Integer)
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public idMunicipio As System.Nullable(Of Integer)
        
        '''<remarks/>
        Public Sub New()
            ' Leaves every member at its default: the header is Nothing, Data holds Date's default
            ' value, and the three nullable filters hold no value. The instance still needs those
            ' members filled in before it is sent.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Data As Date, ByVal AltoRisco As System.Nullable(Of Boolean), ByVal Cnae As System.Nullable(Of Integer), ByVal idMunicipio As System.Nullable(Of Integer))
            ' Each parameter has the same name as a field, so the Me qualifier below is what
            ' directs each assignment to the field rather than back to the parameter.
            MyBase.New
            ' The header is stored by reference, so it is the same object the caller passed, not a
            ' copy.
            Me.AuthenticationHeader = AuthenticationHeader
            Me.Data = Data
            ' A Nothing here means no value. With IsNullable:=True, XmlSerializer writes the
            ' element marked nil instead of leaving it out, so the receiver sees an explicit empty
            ' filter.
            Me.AltoRisco = AltoRisco
            ' Nullable like AltoRisco; a supplied value of 0 is sent as 0, which is distinct from
            ' no value.
            Me.Cnae = Cnae
            ' Same nil handling when no municipality filter is given.
            Me.idMunicipio = idMunicipio
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarEmpresasLicenciadasResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarEmpresasLicenciadasResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public CNPJs() As String
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        '''<remarks/>
        Public Sub New()
            ' Leaves CNPJs Nothing, ResultCode 0 and ResultDescription Nothing until they are
            ' filled in.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal CNPJs() As String, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            ' Stores the caller's array reference without copying, so later changes to that array
            ' show through this object.
            Me.CNPJs = CNPJs
            ' Any integer is accepted; no range is checked here.
            Me.ResultCode = ResultCode
            ' Stored as given, possibly Nothing.
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarDeclaracoesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarDeclaracoesResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Declaracoes() As Declaracao
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        '''<remarks/>
        Public Sub New()
            ' Empty response with every member at its default.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal Declaracoes() As Declaracao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            ' Array reference kept as passed; a Nothing array stays Nothing.
            Me.Declaracoes = Declaracoes
            ' Placed after the payload in the body, following Order 1.
            Me.ResultCode = ResultCode
            ' Description text stored unchanged.
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPerguntasResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarPerguntasResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Perguntas() As Pergunta
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        '''<remarks/>
        Public Sub New()
            ' Members start at their defaults: no array, code 0, no description.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal Perguntas() As Pergunta, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            ' Shares the Pergunta array with the caller rather than copying it.
            Me.Perguntas = Perguntas
            ' Stored without validation.
            Me.ResultCode = ResultCode
            ' Stored without validation.
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPerguntasSimulacaoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarPerguntasSimulacaoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Cnae As Integer
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public idMunicipio As Integer
        
        '''<remarks/>
        Public Sub New()
            ' Cnae and idMunicipio are plain Integers in this request, unlike the nullable filters
            ' above, so they are always sent and default to 0 when left unset.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Cnae As Integer, ByVal idMunicipio As Integer)
            ' Me is again needed because each parameter shadows the field of the same name.
            MyBase.New
            ' The header goes into the SOAP header, not the body.
            Me.AuthenticationHeader = AuthenticationHeader
            ' Written as body element Order 0.
            Me.Cnae = Cnae
            ' Written as body element Order 1, after Cnae.
            Me.idMunicipio = idMunicipio
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPerguntasSimulacaoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarPerguntasSimulacaoResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Perguntas() As Pergunta
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        '''<remarks/>
        Public Sub New()
            ' Default instance with an empty payload slot.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal Perguntas() As Pergunta, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            ' Keeps the same array object the caller supplied.
            Me.Perguntas = Perguntas
            ' Stored as given.
            Me.ResultCode = ResultCode
            ' Stored as given.
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarOrientacoesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarOrientacoesResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Orientacoes() As Orientacao
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        '''<remarks/>
        Public Sub New()
            ' Members remain at their defaults until they are assigned.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal Orientacoes() As Orientacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            ' Array reference kept without copying.
            Me.Orientacoes = Orientacoes
            ' Stored as given.
            Me.ResultCode = ResultCode
            ' Stored as given.
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarRestricoesOperacaoViabilidadeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarRestricoesOperacaoViabilidadeResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Restricoes() As RestricaoViabilidade
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        '''<remarks/>
        Public Sub New()
            ' Members remain at their defaults until they are assigned.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal Restricoes() As RestricaoViabilidade, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            ' Holds RestricaoViabilidade items. The member name Restricoes matches the licensing
            ' response below but the element type differs, so the two responses cannot be swapped.
            Me.Restricoes = Restricoes
            ' Stored as given.
            Me.ResultCode = ResultCode
            ' Stored as given.
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarRestricoesOperacaoLicenciamentoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarRestricoesOperacaoLicenciamentoResponse
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Restricoes() As RestricaoOperacao
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        '''<remarks/>
        Public Sub New()
            ' Members remain at their defaults until they are assigned.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal Restricoes() As RestricaoOperacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            ' Holds RestricaoOperacao items, stored by reference.
            Me.Restricoes = Restricoes
            ' Stored as given.
            Me.ResultCode = ResultCode
            ' Stored as given.
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
End Namespace
