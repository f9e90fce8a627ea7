' Defines data objects that the XmlSerializer writes to and reads from XML, and that notify
' listeners whenever a property is assigned. Each class keeps one private backing field per
' property. Every setter stores the value and then calls the class's own RaisePropertyChanged with
' the property's name, which fires PropertyChanged to any subscribers. NaturezaJuridica embeds a
' TipoNaturezaJuridica. The CNAE classes nest in a chain: CNAEClasse holds a CNAEGrupo, which
' holds a CNAEDivisao, which holds a CNAESecao, and each level also carries its parent's key as a
' separate string. RiscoAtividade and StatusSolicitacaoLicenca stand alone.
Namespace GalmeVel

    ''' <summary>
    ''' A flat record of integer keys, two Boolean flags and one string. Every member except CpfAut
    ''' is a value type, so an instance with unassigned fields still serializes those elements,
    ''' written as 0 or false rather than left out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class RiscoAtividade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing fields should be changed only through the properties below, because writing a
        ''' field directly skips the change notification that bound listeners rely on.
        ''' </summary>
        Private idRiscoAtividadeField As Integer

        Private idOrgaoField As Integer

        Private idCnaeField As Integer

        Private idAtividadeAuxiliarField As Integer

        Private meiField As Boolean

        Private demaisField As Boolean

        Private idRiscoField As Integer

        Private codRiscoAtividadeField As Integer

        Private cpfAutField As String

        ''' <summary>
        ''' The Order values fix the sequence of child elements in the XML. XmlSerializer requires
        ''' that once any element member of a type carries Order, all of them do, so a property
        ''' added here needs an Order too, for example 9 after CpfAut's 8.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdRiscoAtividade() As Integer
            Get
                Return Me.idRiscoAtividadeField
            End Get
            Set
                ' The value is stored before the event fires, so a handler that reads
                ' IdRiscoAtividade from the sender already sees the new value.
                Me.idRiscoAtividadeField = value
                ' No comparison with the old value is made, so assigning the same number again
                ' still raises the event. Every assignment made by the deserializer while it fills
                ' the object also goes through this setter.
                Me.RaisePropertyChanged("IdRiscoAtividade")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property IdCnae() As Integer
            Get
                Return Me.idCnaeField
            End Get
            Set
                Me.idCnaeField = value
                Me.RaisePropertyChanged("IdCnae")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property IdAtividadeAuxiliar() As Integer
            Get
                Return Me.idAtividadeAuxiliarField
            End Get
            Set
                Me.idAtividadeAuxiliarField = value
                Me.RaisePropertyChanged("IdAtividadeAuxiliar")
            End Set
        End Property

        ''' <summary>
        ''' Mei and Demais are independent flags; nothing here stops both from being True or both
        ''' False at once.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Mei() As Boolean
            Get
                Return Me.meiField
            End Get
            Set
                Me.meiField = value
                Me.RaisePropertyChanged("Mei")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Demais() As Boolean
            Get
                Return Me.demaisField
            End Get
            Set
                Me.demaisField = value
                Me.RaisePropertyChanged("Demais")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property IdRisco() As Integer
            Get
                Return Me.idRiscoField
            End Get
            Set
                Me.idRiscoField = value
                Me.RaisePropertyChanged("IdRisco")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property CodRiscoAtividade() As Integer
            Get
                Return Me.codRiscoAtividadeField
            End Get
            Set
                Me.codRiscoAtividadeField = value
                Me.RaisePropertyChanged("CodRiscoAtividade")
            End Set
        End Property

        ''' <summary>
        ''' CpfAut is the only reference-typed member of this class. While it is Nothing, the
        ''' serializer leaves its element out instead of writing an empty one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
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
        ''' VB backs this event with a hidden field named PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly instead of using RaiseEvent.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate into a local before the test means that a handler removed on
            ' another thread between the check and the call cannot leave a null delegate being
            ' invoked.
            Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (changedHandler) Is Nothing) Then
                ' Handlers run synchronously on the thread that ran the setter. The name passed in
                ' must match the property name exactly, because binding code looks the property up
                ' by that string. Renaming a property without changing its string silently stops
                ' updates for it.
                changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Pairs a status text with an integer Id. The Id is written as an XML attribute on the
    ''' element, and the status is written as a child element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class StatusSolicitacaoLicenca
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private statusField As String

        Private idField As Integer

        ''' <summary>
        ''' Status is the only child element, so its Order of 0 is the whole element sequence of
        ''' this type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
                Me.RaisePropertyChanged("Status")
            End Set
        End Property

        ''' <summary>
        ''' Attribute members are not part of the element Order sequence, which is why Id has no
        ''' Order. The Id is always written, as 0 when unassigned, because it is a value type.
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
        ''' This is the same pattern as in RiscoAtividade. The classes in this file share no base
        ''' type, so a change to how notifications are raised has to be repeated in each class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (changedHandler) Is Nothing) Then
                changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A name with an integer Id attribute. It can be serialized alone or appear nested as the
    ''' TipoNaturezaJuridica element of NaturezaJuridica.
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
        ''' If no handler is attached, the null test makes this a no-op, so setting properties on an
        ''' unbound instance costs only the field write.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (changedHandler) Is Nothing) Then
                changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Describes a legal nature with text fields, a licensing flag and an embedded type object. The
    ''' embedded object is serialized inline as a full child element, not as a reference to a
    ''' separate record.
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
        ''' Codigo is held as a string, so the value is kept exactly as given and is never parsed or
        ''' validated here.
        ''' </summary>
        Private codigoField As String

        ''' <summary>
        ''' Licenciavel defaults to False, and because it is a Boolean it is always written to the
        ''' XML, even when never set.
        ''' </summary>
        Private licenciavelField As Boolean

        Private cpfAutField As String

        ''' <summary>
        ''' This field holds a reference to a separate object that has its own PropertyChanged
        ''' event.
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

        ''' <summary>
        ''' With Order 4, the nested type element comes after CpfAut and before nothing else, since
        ''' Id is an attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property TipoNaturezaJuridica() As TipoNaturezaJuridica
            Get
                Return Me.tipoNaturezaJuridicaField
            End Get
            Set
                Me.tipoNaturezaJuridicaField = value
                ' Only replacing the whole reference raises TipoNaturezaJuridica here. Editing
                ' NomeNatJuridica on the object already held fires the event on that object, not
                ' on this NaturezaJuridica, so a listener needing both must subscribe to both.
                Me.RaisePropertyChanged("TipoNaturezaJuridica")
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
            Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (changedHandler) Is Nothing) Then
                changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The top level of the CNAE chain. It has no parent link, and its key is a string Id attribute
    ''' rather than the integer used by the non-CNAE classes.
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

        ''' <summary>
        ''' All four CNAE levels use string Ids, so comparisons between levels, such as matching
        ''' idSecao to a section's Id, are string comparisons and depend on exact text.
        ''' </summary>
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

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (changedHandler) Is Nothing) Then
                changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The second level of the chain. It links to its section twice: by key in idSecao and by the
    ''' full object in CNAESecao.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CNAEDivisao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' idSecao and the CNAESecao reference are independent fields. Setting one neither updates
        ''' nor checks the other, so code that moves a division to another section must set both to
        ''' keep them consistent.
        ''' </summary>
        Private idSecaoField As String

        Private cNAESecaoField As CNAESecao

        Private descricaoField As String

        Private notasExplicativasField As String

        Private idField As String

        ''' <summary>
        ''' This property name starts in lowercase, and the XML element is named exactly idSecao.
        ''' XML names are case-sensitive, so changing the case to match IdDivisao or IdGrupo would
        ''' change the element name and stop existing documents from filling it.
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

        ''' <summary>
        ''' When serialized, the whole section is written inline inside the division, so each
        ''' division carries its own copy of the section's Descricao and NotasExplicativas, not just
        ''' the key.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CNAESecao() As CNAESecao
            Get
                Return Me.cNAESecaoField
            End Get
            Set
                Me.cNAESecaoField = value
                ' As with NaturezaJuridica, edits made inside the held CNAESecao do not raise this
                ' event; only assigning a different object does.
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
            Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (changedHandler) Is Nothing) Then
                changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The third level of the chain. It holds its division by key in IdDivisao and by object in
    ''' CNAEDivisao, and the two are kept in step only by the code that sets them.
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

        ''' <summary>
        ''' Serializing a group writes its division and, inside that, the division's section. For
        ''' example, a group yields the element sequence IdDivisao, CNAEDivisao (containing idSecao,
        ''' CNAESecao, Descricao, NotasExplicativas), Descricao, NotasExplicativas, with Id as an
        ''' attribute at each level.
        ''' </summary>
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

        ''' <summary>
        ''' Any nested level left as Nothing is omitted from the XML, so a group can be written with
        ''' only its IdDivisao key and no division object.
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
            Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (changedHandler) Is Nothing) Then
                changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The bottom level of the chain. It differs from the other levels in element order: the parent
    ''' object CNAEGrupo comes first at Order 0 and its key IdGrupo second at Order 1, the reverse
    ''' of CNAEDivisao and CNAEGrupo.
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
        ''' Holding a CNAEGrupo means one serialized class carries the whole path down to its
        ''' section, so its XML contains four nested levels when all references are set.
        ''' </summary>
        Private cNAEGrupoField As CNAEGrupo

        Private idGrupoField As String

        Private descricaoField As String

        ''' <summary>
        ''' Compreende, TambemCompreende and NaoCompreende are three separate free-text fields with
        ''' no structure imposed here. Each is omitted from the XML when Nothing.
        ''' </summary>
        Private compreendeField As String

        Private tambemCompreendeField As String

        Private naoCompreendeField As String

        Private notasExplicativasField As String

        Private idField As String

        ''' <summary>
        ''' Swapping the Order numbers of CNAEGrupo and IdGrupo would change the element sequence,
        ''' and documents written in the current order would no longer line up with what the
        ''' serializer expects.
        ''' </summary>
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

        ''' <summary>
        ''' NotasExplicativas sits at Order 6, after the three scope texts. Any new element member
        ''' must take 7 or higher, or the existing numbers must be shifted together.
        ''' </summary>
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

        ''' <summary>
        ''' This is the last copy of the notification helper in the file. It behaves exactly like
        ''' the others, returning without action when nothing is subscribed, and otherwise passing
        ''' this instance as sender with the given property name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim changedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (changedHandler) Is Nothing) Then
                changedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

End Namespace
