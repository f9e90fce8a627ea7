Option Strict On
Option Explicit On


Namespace GalmeVel
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class RestricaoViabilidade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing store for IdOrgao, defaulting to 0. An object filled by XmlSerializer keeps 0
        ''' when the IdOrgao element is absent, so 0 cannot be told apart from "not sent".
        ''' </summary>
        Private idOrgaoField As Integer
        
        ''' <summary>
        ''' Starts as Nothing. XmlSerializer omits the Titulo element while it is Nothing, but
        ''' writes an empty element for an empty string, so the two values round-trip differently.
        ''' </summary>
        Private tituloField As String
        
        Private textoField As String
        
        Private codigoField As Integer
        
        Private excluidoField As Boolean
        
        ''' <summary>
        ''' No format or length is enforced on this string; whatever the caller or the incoming XML
        ''' supplies is stored as is.
        ''' </summary>
        Private cPFAlteradoPorField As String
        
        ''' <summary>
        ''' Defaults to 0. Unlike the other fields, it is carried as an XML attribute rather than as
        ''' a child element.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Order 0 makes IdOrgao the first child element. The Order values 0 to 5 fix the sequence
        ''' that a reader of this layout expects. Once any member has an Order, XmlSerializer
        ''' requires one on every element member, so a new property needs one too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                ' The field is written before the notification, so a handler that reads IdOrgao
                ' gets the new value. No comparison with the old value is made, so assigning the
                ' same number still raises PropertyChanged.
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        ''' <summary>
        ''' Accepts Nothing or any length of text. The setter does not trim or validate the value.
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
        ''' A plain flag. No member of this class reads it, and nothing here hides or filters the
        ''' record when it is True.
        ''' </summary>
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
        ''' XmlAttribute places Id on the element itself, so it takes no Order and does not affect
        ''' the child sequence. As an Integer, it is always written, even when 0.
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
        ''' Declared to satisfy INotifyPropertyChanged. Data-binding code attaches here to learn
        ''' which property changed by its name.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so a derived class can announce its own properties through the same event.
        ''' Property names arrive as string literals, so renaming a property without changing its
        ''' literal leaves listeners waiting for a name that no longer exists.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no null check is needed. The
            ' handlers run synchronously on the caller's thread before the setter returns.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Has the same members, types, element order and namespace as RestricaoViabilidade, differing
    ''' only in XML type name. A layout change made to one class is not picked up by the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class MotivoIndeferimentoMunicipal
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing store for IdOrgao, defaulting to 0. It stays 0 after deserialization when the
        ''' element is missing.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
        Private codigoField As Integer
        
        ''' <summary>
        ''' Defaults to False. It is written to XML as a Boolean element even when False, because
        ''' value types are always serialized.
        ''' </summary>
        Private excluidoField As Boolean
        
        Private cPFAlteradoPorField As String
        
        Private idField As Integer
        
        ''' <summary>
        ''' Order 0 keeps IdOrgao first among the child elements, matching the position it has in
        ''' the sibling record types of this namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                ' Stores first and notifies second, so handlers observe the updated value. An
                ' unchanged assignment still raises the event.
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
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
        ''' Written as an attribute of the element rather than as a child, so the Order sequence 0
        ''' to 5 covers only the other six properties.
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
        ''' Raises PropertyChanged synchronously with the given name. A handler that throws
        ''' propagates out of whichever setter triggered it, after the field has already been
        ''' changed.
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
    Public Class RestricaoOperacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Defaults to 0 and is not range-checked, so negative values are stored and serialized as
        ''' given.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
        Private codigoField As Integer
        
        Private excluidoField As Boolean
        
        Private cPFAlteradoPorField As String
        
        Private idField As Integer
        
        ''' <summary>
        ''' Order 0. Keeping the same Order numbers across these sibling types keeps their XML
        ''' shapes parallel.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                ' Assignment precedes notification, so listeners read the value just set. There is
                ' no equality check, so every assignment raises the event.
                Me.idOrgaoField = value
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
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
        ''' Serialized as an attribute, so it is written even when 0 and never appears among the
        ''' ordered child elements.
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
        ''' Builds a new PropertyChangedEventArgs for each call and passes Me as the sender, so one
        ''' handler can serve several instances and tell them apart.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds the same types in the same positions as the other records, but under different names.
    ''' Descricao and Detalhamento take the places of Titulo and Texto, Excluida replaces Excluido,
    ''' and CpfAut replaces CPFAlteradoPor. Code copying values between this type and the others
    ''' must map these names explicitly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Irregularidade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Defaults to 0, and keeps 0 after deserialization when the IdOrgao element is absent.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private descricaoField As String
        
        Private detalhamentoField As String
        
        Private codigoField As Integer
        
        Private excluidaField As Boolean
        
        ''' <summary>
        ''' Same role and type as CPFAlteradoPor in the sibling classes, but stored and serialized
        ''' under the name CpfAut.
        ''' </summary>
        Private cpfAutField As String
        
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
        ''' Order 1 puts Descricao where the sibling types put Titulo. The element name differs, so
        ''' XML from those types does not fill this property.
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
        
        ''' <summary>
        ''' The flag is named Excluida here. The notification string matches this name, so bindings
        ''' must listen for "Excluida", not "Excluido".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Excluida() As Boolean
            Get
                Return Me.excluidaField
            End Get
            Set
                Me.excluidaField = value
                Me.RaisePropertyChanged("Excluida")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5 makes CpfAut the last child element. The notification uses the literal "CpfAut",
        ''' which must stay in step with the property name.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CpfAut() As String
            Get
                Return Me.cpfAutField
            End Get
            Set
                Me.cpfAutField = value
                Me.RaisePropertyChanged("CpfAut")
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
        ''' Raises PropertyChanged with the name supplied by the setter and Me as the sender. It
        ''' does nothing when no handler is attached.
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
    Public Class MotivoCassacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Defaults to 0 until a setter or the deserializer assigns a value.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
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
        
        ''' <summary>
        ''' Order 3 places Codigo between Texto and Excluido. It is written as an element even when
        ''' 0.
        ''' </summary>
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
                ' Stores the flag before notifying. Setting the same value twice raises the event
                ' twice.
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
        ''' Raises PropertyChanged for the named property. Listeners receive only the name, not the
        ''' old or new value, and must read the property to get it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The only type here without Codigo, so Excluido moves to Order 3 and CPFAlteradoPor to Order
    ''' 4. A Codigo element in incoming XML has no property to fill and is skipped by the
    ''' deserializer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class MotivoCancelamentoCassacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Defaults to 0. Like the other types, there is no range check on this value.
        ''' </summary>
        Private idOrgaoField As Integer
        
        Private tituloField As String
        
        Private textoField As String
        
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
        
        ''' <summary>
        ''' Order 3 here, one position earlier than in the other types, because this type has no
        ''' Codigo element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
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
        ''' Order 4 makes this the last child element of this type. Any new element must take a
        ''' higher Order number to keep the existing positions.
        ''' </summary>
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
        
        ''' <summary>
        ''' Carried as an attribute, so it is unaffected by this type's shorter element sequence.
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
        ''' Same notification pattern as the other types: the name literal is passed through as
        ''' given, and handlers run before the setter returns.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
