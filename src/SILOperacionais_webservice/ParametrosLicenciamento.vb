' Defines data classes that XmlSerializer converts to and from XML elements, all in the one
' namespace set on each XmlTypeAttribute. Each class keeps its values in private fields behind
' public properties. Every setter stores the value first and then calls the class's own
' RaisePropertyChanged, which fires PropertyChanged for any bound listener.
' InformarResultadoLicenciamentoParameters holds arrays of the item classes, so one request
' serializes as a single nested element tree. The element order on the wire comes from the Order
' values, not from declaration order, and the element names come from the property names, so
' renaming or reordering a property changes the XML contract. No class checks its input: any
' value, including Nothing, is stored and announced.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace SILOperacionais_webservice
    
    ''' <summary>
    ''' XmlTypeAttribute places this type in the shared namespace. SerializableAttribute also allows
    ''' runtime serialization. DebuggerStepThroughAttribute makes the debugger step over these
    ''' accessors instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class RestricaoOperacaoItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This field is Nullable, so a missing code can be told apart from code 0. Because the
        ''' property sets IsNullable, Nothing is written as an element marked xsi:nil rather than
        ''' being left out.
        ''' </summary>
        Private idCodigoField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' When this is Nothing, the serializer omits the Descricao element entirely, because its
        ''' property does not set IsNullable.
        ''' </summary>
        Private descricaoField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property IdCodigo() As System.Nullable(Of Integer)
            Get
                Return Me.idCodigoField
            End Get
            Set
                ' The field is assigned before the event fires, so a handler that reads IdCodigo
                ' back sees the new value.
                Me.idCodigoField = value
                ' The event fires on every assignment, even when the value is unchanged, since no
                ' comparison is made. The string must match the property name exactly, or bound
                ' listeners will not refresh that property.
                Me.RaisePropertyChanged("IdCodigo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
                ' Deserialization goes through this setter too, so reading an element from XML
                ' also raises the event when a handler is already attached.
                Me.RaisePropertyChanged("Descricao")
            End Set
        End Property
        
        ''' <summary>
        ''' In Visual Basic, declaring the event also creates the hidden PropertyChangedEvent field
        ''' that holds the combined handler delegate, and RaisePropertyChanged reads that field.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter in this class funnels through here. The method is Protected, so a derived
        ''' class can announce its own properties through the same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate into a local first means that a handler removed on another
            ' thread between the check and the call cannot leave a null delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the field is Nothing, and the method returns without doing
            ' anything.
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is this instance. The arguments carry only the property name, so
                ' listeners must read the property again to get its value.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This class has the same shape as RestricaoOperacaoItem: IdCodigo at Order 0, then Descricao
    ''' at Order 1. It is still a separate XML type, so the two lists in
    ''' InformarResultadoLicenciamentoParameters cannot be swapped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class IrregularidadeItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' A Nothing code goes out as a nil element, while 0 goes out as an ordinary value.
        ''' </summary>
        Private idCodigoField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' A Nothing description produces no element at all.
        ''' </summary>
        Private descricaoField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property IdCodigo() As System.Nullable(Of Integer)
            Get
                Return Me.idCodigoField
            End Get
            Set
                Me.idCodigoField = value
                ' This fires even when the same code is assigned again.
                Me.RaisePropertyChanged("IdCodigo")
            End Set
        End Property
        
        '''<remarks/>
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
        
        ''' <summary>
        ''' The backing delegate field is per instance, so handlers attached to one item never hear
        ''' changes to another.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' This uses the same local-copy pattern as the other classes, which guards against a
            ' handler being removed between the check and the call.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This is the widest request here: six scalar values at Order 0 to 5, then four arrays at
    ''' Order 6 to 9. Two of the arrays hold IrregularidadeItem and RestricaoOperacaoItem objects,
    ''' so serializing this object also writes every element of each item.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InformarResultadoLicenciamentoParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Like every string in this class, Protocolo is omitted from the XML when Nothing, because
        ''' none of them sets IsNullable.
        ''' </summary>
        Private protocoloField As String
        
        Private protocoloOrgaoField As String
        
        ''' <summary>
        ''' This is not nullable, so an instance whose Resultado was never set serializes it as 0.
        ''' Any integer is accepted, with no range check.
        ''' </summary>
        Private resultadoField As Integer
        
        Private numeroLicencaField As String
        
        ''' <summary>
        ''' DataEmissao and DataValidade are nullable. Nothing is written as a nil element, and a
        ''' value is written as an xs:dateTime string.
        ''' </summary>
        Private dataEmissaoField As System.Nullable(Of Date)
        
        Private dataValidadeField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Array fields start as Nothing. A Nothing array leaves out its wrapper element, while a
        ''' zero-length array writes an empty wrapper, so receivers can tell the two apart.
        ''' </summary>
        Private irregularidadeListaField() As IrregularidadeItem
        
        Private restricaoOperacaoListaField() As RestricaoOperacaoItem
        
        ''' <summary>
        ''' These arrays are serialized the same way as the other two lists: a wrapper named after
        ''' the property, with one child element per entry.
        ''' </summary>
        Private declaracaoListaField() As DeclaracaoItem
        
        Private orientacaoListaField() As OrientacaoItem
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Protocolo() As String
            Get
                Return Me.protocoloField
            End Get
            Set
                Me.protocoloField = value
                ' The event only reports the change; nothing here checks that the value is
                ' non-empty.
                Me.RaisePropertyChanged("Protocolo")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Resultado() As Integer
            Get
                Return Me.resultadoField
            End Get
            Set
                Me.resultadoField = value
                ' This raises the event whether or not the new value matches the old one.
                Me.RaisePropertyChanged("Resultado")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property NumeroLicenca() As String
            Get
                Return Me.numeroLicencaField
            End Get
            Set
                Me.numeroLicencaField = value
                Me.RaisePropertyChanged("NumeroLicenca")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
        Public Property DataEmissao() As System.Nullable(Of Date)
            Get
                ' For a Nullable, the getter returns the stored value; it is not a copy of any
                ' earlier DateTime object.
                Return Me.dataEmissaoField
            End Get
            Set
                Me.dataEmissaoField = value
                Me.RaisePropertyChanged("DataEmissao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=5)>  _
        Public Property DataValidade() As System.Nullable(Of Date)
            Get
                Return Me.dataValidadeField
            End Get
            Set
                Me.dataValidadeField = value
                Me.RaisePropertyChanged("DataValidade")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=6)>  _
        Public Property IrregularidadeLista() As IrregularidadeItem()
            Get
                ' The getter hands back the stored array itself. A caller that changes its
                ' elements alters this object, and no PropertyChanged fires.
                Return Me.irregularidadeListaField
            End Get
            Set
                Me.irregularidadeListaField = value
                ' Assigning a new array raises the event once for the whole list, never once per
                ' item.
                Me.RaisePropertyChanged("IrregularidadeLista")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=7)>  _
        Public Property RestricaoOperacaoLista() As RestricaoOperacaoItem()
            Get
                Return Me.restricaoOperacaoListaField
            End Get
            Set
                Me.restricaoOperacaoListaField = value
                ' A listener that needs per-item updates must subscribe to each
                ' RestricaoOperacaoItem separately, because item changes do not bubble up to this
                ' class.
                Me.RaisePropertyChanged("RestricaoOperacaoLista")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=8)>  _
        Public Property DeclaracaoLista() As DeclaracaoItem()
            Get
                Return Me.declaracaoListaField
            End Get
            Set
                Me.declaracaoListaField = value
                Me.RaisePropertyChanged("DeclaracaoLista")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=9)>  _
        Public Property OrientacaoLista() As OrientacaoItem()
            Get
                Return Me.orientacaoListaField
            End Get
            Set
                Me.orientacaoListaField = value
                ' OrientacaoLista is Order 9 and the last element, so it is written after all the
                ' other lists.
                Me.RaisePropertyChanged("OrientacaoLista")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Reading the delegate once here keeps one invocation consistent even if handlers are
            ' added or removed meanwhile.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This class shares Protocolo, Resultado, NumeroLicenca and the two dates with
    ''' InformarResultadoLicenciamentoParameters. It has no ProtocoloOrgao, carries one integer
    ''' array instead of the item lists, and ends with IdOrgao. As a result, each shared field's
    ''' Order here is one lower than in that class, for example NumeroLicenca is 2 here and 3 there.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InformarResultadoLicenciamentoAltoRiscoParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private protocoloField As String
        
        Private resultadoField As Integer
        
        Private numeroLicencaField As String
        
        Private dataEmissaoField As System.Nullable(Of Date)
        
        Private dataValidadeField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' This array holds codes only, with no descriptions. Each entry is written as an int child
        ''' element inside the IrregularidadesRestricoes wrapper.
        ''' </summary>
        Private irregularidadesRestricoesField() As Integer
        
        ''' <summary>
        ''' IdOrgao is a plain Integer, so 0 is sent when it was never assigned.
        ''' </summary>
        Private idOrgaoField As Integer
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Resultado() As Integer
            Get
                Return Me.resultadoField
            End Get
            Set
                Me.resultadoField = value
                ' There is no check that Resultado agrees with the dates or the license number.
                ' Any combination is stored.
                Me.RaisePropertyChanged("Resultado")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property NumeroLicenca() As String
            Get
                Return Me.numeroLicencaField
            End Get
            Set
                Me.numeroLicencaField = value
                Me.RaisePropertyChanged("NumeroLicenca")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
        Public Property DataEmissao() As System.Nullable(Of Date)
            Get
                Return Me.dataEmissaoField
            End Get
            Set
                Me.dataEmissaoField = value
                Me.RaisePropertyChanged("DataEmissao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
        Public Property DataValidade() As System.Nullable(Of Date)
            Get
                Return Me.dataValidadeField
            End Get
            Set
                Me.dataValidadeField = value
                Me.RaisePropertyChanged("DataValidade")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=5)>  _
        Public Property IrregularidadesRestricoes() As Integer()
            Get
                ' As with the other arrays, the caller receives the live array, not a snapshot.
                Return Me.irregularidadesRestricoesField
            End Get
            Set
                Me.irregularidadesRestricoesField = value
                Me.RaisePropertyChanged("IrregularidadesRestricoes")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                Me.idOrgaoField = value
                ' IdOrgao is Order 6, the last element, so it follows the
                ' IrregularidadesRestricoes wrapper in the XML.
                Me.RaisePropertyChanged("IdOrgao")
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
    
    ''' <summary>
    ''' No member of this class is Nullable. The date and the integer are therefore always written,
    ''' and only the two strings can be left out, which happens when they are Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InformarInicioLicenciamentoAltoRiscoParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private protocoloField As String
        
        ''' <summary>
        ''' InicioAtendimento is a non-nullable Date. An instance that never sets it serializes the
        ''' Date type's minimum value rather than omitting the element.
        ''' </summary>
        Private inicioAtendimentoField As Date
        
        Private idOrgaoField As Integer
        
        ''' <summary>
        ''' This is a separate string from Protocolo, and both are kept as given without any
        ''' comparison between them.
        ''' </summary>
        Private protocoloAtendimentoField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property InicioAtendimento() As Date
            Get
                Return Me.inicioAtendimentoField
            End Get
            Set
                Me.inicioAtendimentoField = value
                ' The event name uses the property's exact casing, which listeners compare as
                ' text.
                Me.RaisePropertyChanged("InicioAtendimento")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property IdOrgao() As Integer
            Get
                Return Me.idOrgaoField
            End Get
            Set
                Me.idOrgaoField = value
                ' This setter follows the same store-then-notify sequence as every setter in the
                ' file.
                Me.RaisePropertyChanged("IdOrgao")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ProtocoloAtendimento() As String
            Get
                Return Me.protocoloAtendimentoField
            End Get
            Set
                Me.protocoloAtendimentoField = value
                Me.RaisePropertyChanged("ProtocoloAtendimento")
            End Set
        End Property
        
        ''' <summary>
        ''' The event holds references to its subscribers, so an instance kept alive keeps its
        ''' handlers alive too.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This holds one outcome: an identifier as text, an integer result code and a description. The
    ''' class makes no link between the code and the description.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ItemTransacao
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As String
        
        ''' <summary>
        ''' The result code is 0 when unset, and no value is interpreted here.
        ''' </summary>
        Private resultCodeField As Integer
        
        Private resultDescriptionField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                ' Id is text here. In StatusSolicitacaoLicenca, Id is an integer attribute, so the
                ' two are not interchangeable.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ResultCode() As Integer
            Get
                Return Me.resultCodeField
            End Get
            Set
                Me.resultCodeField = value
                Me.RaisePropertyChanged("ResultCode")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ResultDescription() As String
            Get
                Return Me.resultDescriptionField
            End Get
            Set
                Me.resultDescriptionField = value
                ' ResultDescription is omitted from the XML when Nothing, while ResultCode is
                ' always written.
                Me.RaisePropertyChanged("ResultDescription")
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
    
    ''' <summary>
    ''' This is the smallest request: Protocolo and Resultado as elements, followed by an integer
    ''' array wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InformarResultadoViabilidadeParameters
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private protocoloField As String
        
        Private resultadoField As Integer
        
        ''' <summary>
        ''' The field and property keep the lower-case name. Because no ElementName is given, the
        ''' XML wrapper is also named motivosRestricoes, so changing the property's case changes the
        ''' wire format.
        ''' </summary>
        Private motivosRestricoesField() As Integer
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Resultado() As Integer
            Get
                Return Me.resultadoField
            End Get
            Set
                Me.resultadoField = value
                Me.RaisePropertyChanged("Resultado")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=2)>  _
        Public Property motivosRestricoes() As Integer()
            Get
                Return Me.motivosRestricoesField
            End Get
            Set
                Me.motivosRestricoesField = value
                ' The event name repeats the lower-case property name, because handlers match it
                ' literally.
                Me.RaisePropertyChanged("motivosRestricoes")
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
    
    ''' <summary>
    ''' Unlike the other classes, this one writes Id as an XML attribute on its own element, while
    ''' Status stays a child element.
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
        
        ''' <summary>
        ''' XmlSerializer does not order attributes, so Id carries no Order while Status does. Any
        ''' further XmlElement member added here would also need an Order value, or the serializer
        ''' rejects the type.
        ''' </summary>
        Private idField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
                ' Status is free text; any string, including Nothing, is stored and announced.
                Me.RaisePropertyChanged("Status")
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
                ' Id is always written as an attribute, because an Integer cannot be Nothing, so 0
                ' appears when it is unset.
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is the same guarded raise used by every class in the file. The local copy protects
        ''' against a concurrent unsubscribe between the check and the call.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
