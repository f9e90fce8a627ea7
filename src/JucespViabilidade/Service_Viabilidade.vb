' Defines the data contracts exchanged with a viability web service: a query result, the person
' who made the request, an auxiliary activity, a protocol and status pair, and a base entity with
' its result subtype. Each class keeps its values in private fields and exposes them as
' data-member properties. A setter raises PropertyChanged only when the new value differs from the
' stored one. ExtensionData keeps any members the serializer received but did not map, so they can
' be written back out. ConsultarDadosProtocoloViabilidadeOut nests Pessoa, RequestResult and other
' contract types named by their full namespace path, and RequestResult inherits Id and Descricao
' from BaseEntity.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.Serialization

Namespace JucespViabilidade
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AtividadeAuxiliar", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Partial Public Class AtividadeAuxiliar
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements of an incoming message that AtividadeAuxiliar does not declare, so a
        ''' later data-contract serialization can emit them again; NonSerialized keeps this field
        ''' out of the Serializable-attribute formatter path.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the Serializable-path deserializer accept a stream that lacks this
        ''' field without failing; the field is then left at its default, which is Nothing for
        ''' strings.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescricaoField As String
        
        ''' <summary>
        ''' A Boolean missing from a message stays False, so callers cannot tell a received False
        ''' from an absent value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PrincipalField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SelecionadaParaLicenciamentoField As Boolean
        
        ''' <summary>
        ''' Browsable(False) hides this from property grids; the setter stores the object without
        ''' raising PropertyChanged, unlike the data-member setters below.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Overridable Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' No member of this class sets Order, so the data-contract serializer writes them
        ''' alphabetically: Codigo, Descricao, Principal, SelecionadaParaLicenciamento.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Codigo() As String
            Get
                Return Me.CodigoField
            End Get
            Set
                ' Strings are compared by reference, not by text. Assigning a different String
                ' instance with the same characters still counts as a change and raises the event,
                ' while assigning the same instance, or Nothing over Nothing, raises nothing.
                If (Object.ReferenceEquals(Me.CodigoField, value) <> true) Then
                    Me.CodigoField = value
                    ' The event carries the property name as a literal, so renaming the property
                    ' without changing this string would give listeners a name that no longer
                    ' exists.
                    Me.RaisePropertyChanged("Codigo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Descricao() As String
            Get
                Return Me.DescricaoField
            End Get
            Set
                ' Same reference comparison as Codigo: an equal but separate string instance still
                ' triggers a notification.
                If (Object.ReferenceEquals(Me.DescricaoField, value) <> true) Then
                    Me.DescricaoField = value
                    Me.RaisePropertyChanged("Descricao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Principal() As Boolean
            Get
                Return Me.PrincipalField
            End Get
            Set
                ' Value types use Equals, so assigning True when the field already holds True
                ' changes nothing and raises no event.
                If (Me.PrincipalField.Equals(value) <> true) Then
                    Me.PrincipalField = value
                    Me.RaisePropertyChanged("Principal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SelecionadaParaLicenciamento() As Boolean
            Get
                Return Me.SelecionadaParaLicenciamentoField
            End Get
            Set
                ' Like Principal, a repeated assignment of the same Boolean is ignored.
                If (Me.SelecionadaParaLicenciamentoField.Equals(value) <> true) Then
                    Me.SelecionadaParaLicenciamentoField = value
                    Me.RaisePropertyChanged("SelecionadaParaLicenciamento")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners subscribe here; in the code shown, only the data-member setters raise it,
        ''' through RaisePropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Shared by every data-member setter in the class; with no subscribers it does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the delegate field Visual Basic creates for the event.
            ' Copying it to a local reads the handler list once, so a handler removed between the
            ' Nothing check and the call cannot leave a Nothing delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the setter's thread, and the setter returns only
                ' after they finish.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RequestResult", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RequestResult
        Inherits Arrecadacao.JucespViabilidade.BaseEntity
        
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="BaseEntity", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Arrecadacao.JucespViabilidade.RequestResult)),  _
     System.SerializableAttribute()>  _
    Partial Public Class BaseEntity
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unmapped elements received for a BaseEntity or for its RequestResult subtype are kept
        ''' here, because the subtype declares no fields of its own.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Id defaults to 0 when absent, so callers cannot tell a missing Id from an explicit 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescricaoField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Overridable Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Id has no Order and Descricao has Order 1, so Id is written first: the data-contract
        ''' serializer places unordered members before ordered ones.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.IdField
            End Get
            Set
                ' Integer Equals compares values, so setting the same number again raises nothing.
                If (Me.IdField.Equals(value) <> true) Then
                    Me.IdField = value
                    Me.RaisePropertyChanged("Id")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' For a RequestResult, both members come from this base class and are written before any
        ''' subtype members; the subtype adds none.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property Descricao() As String
            Get
                Return Me.DescricaoField
            End Get
            Set
                ' Reference comparison again: a new string instance with identical text still
                ' raises the event.
                If (Object.ReferenceEquals(Me.DescricaoField, value) <> true) Then
                    Me.DescricaoField = value
                    Me.RaisePropertyChanged("Descricao")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same single-read pattern as the other contracts, so a concurrent unsubscribe cannot
            ' cause a call on Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ProtocoloStatusViabilidade", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ProtocoloStatusViabilidade
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Preserves status-message elements this contract does not map, so they survive a
        ''' read-and-write round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Both fields are strings that default to Nothing when the message omits them; the code
        ''' applies no format or length checks.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloViabilidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusViabilidadeField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Overridable Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Neither member sets Order, so ProtocoloViabilidade is written before StatusViabilidade
        ''' because of alphabetical order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ProtocoloViabilidade() As String
            Get
                Return Me.ProtocoloViabilidadeField
            End Get
            Set
                ' A different instance with equal text counts as a change and raises the event.
                If (Object.ReferenceEquals(Me.ProtocoloViabilidadeField, value) <> true) Then
                    Me.ProtocoloViabilidadeField = value
                    Me.RaisePropertyChanged("ProtocoloViabilidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StatusViabilidade() As String
            Get
                Return Me.StatusViabilidadeField
            End Get
            Set
                ' Same rule as ProtocoloViabilidade: only reference identity decides whether the
                ' event fires.
                If (Object.ReferenceEquals(Me.StatusViabilidadeField, value) <> true) Then
                    Me.StatusViabilidadeField = value
                    Me.RaisePropertyChanged("StatusViabilidade")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The local copy guards against the delegate becoming Nothing between the check and
            ' the invocation.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConsultarDadosProtocoloViabilidadeOut", [Namespace]:="Jucesp.Services.Viabilidades.Viabilidade/01"),  _
     System.SerializableAttribute()>  _
    Partial Public Class ConsultarDadosProtocoloViabilidadeOut
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This contract uses a different XML namespace from the nested Pessoa and RequestResult
        ''' contracts. Its own member elements and those of the nested types are therefore qualified
        ''' with different namespaces in the message.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Holds a reference to a nested Pessoa; it stays Nothing when the message carries no
        ''' Solicitante element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SolicitanteField As Arrecadacao.JucespViabilidade.Pessoa
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloViabilidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ProtocoloReconsideracaoField As String
        
        ''' <summary>
        ''' Nullable, so a missing or nil validity date reads as Nothing rather than Date.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValidadeViabilidadeField As System.Nullable(Of Date)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrgaoRegistradorField As Arrecadacao.JucespViabilidade.Item
        
        ''' <summary>
        ''' Nothing when the element is absent, which differs from an empty array produced by a
        ''' present element with no entries.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EventosField() As Arrecadacao.JucespViabilidade.Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CNPJField As String
        
        ''' <summary>
        ''' False both when received as False and when omitted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MatrizField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RazaoSocialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ObjetoSocialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NaturezaJuridicaField As Arrecadacao.JucespViabilidade.Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EnquadramentoField As Arrecadacao.JucespViabilidade.Item
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstabelecimentoField As Arrecadacao.JucespViabilidade.Estabelecimento
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SociosField() As Arrecadacao.JucespViabilidade.Socio
        
        ''' <summary>
        ''' Typed as the derived RequestResult, so its Id and Descricao come from BaseEntity.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultadoField As Arrecadacao.JucespViabilidade.RequestResult
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Overridable Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Solicitante has no Order and is written first. The rest follow by Order from 1 to 14,
        ''' for example ProtocoloViabilidade (1) before ProtocoloReconsideracao (2), with Resultado
        ''' (14) last.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Solicitante() As Arrecadacao.JucespViabilidade.Pessoa
            Get
                Return Me.SolicitanteField
            End Get
            Set
                ' Replacing Solicitante with a new Pessoa raises this event. Changing a property
                ' on the current Pessoa does not raise it here; that raises the Pessoa's own
                ' PropertyChanged instead.
                If (Object.ReferenceEquals(Me.SolicitanteField, value) <> true) Then
                    Me.SolicitanteField = value
                    Me.RaisePropertyChanged("Solicitante")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property ProtocoloViabilidade() As String
            Get
                Return Me.ProtocoloViabilidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ProtocoloViabilidadeField, value) <> true) Then
                    Me.ProtocoloViabilidadeField = value
                    Me.RaisePropertyChanged("ProtocoloViabilidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property ProtocoloReconsideracao() As String
            Get
                Return Me.ProtocoloReconsideracaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ProtocoloReconsideracaoField, value) <> true) Then
                    Me.ProtocoloReconsideracaoField = value
                    Me.RaisePropertyChanged("ProtocoloReconsideracao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property ValidadeViabilidade() As System.Nullable(Of Date)
            Get
                Return Me.ValidadeViabilidadeField
            End Get
            Set
                ' Nullable Equals treats two Nothing values as equal and compares the dates
                ' otherwise. Setting the same date again, or Nothing over Nothing, raises nothing,
                ' while changing Nothing to a date or a date to Nothing does.
                If (Me.ValidadeViabilidadeField.Equals(value) <> true) Then
                    Me.ValidadeViabilidadeField = value
                    Me.RaisePropertyChanged("ValidadeViabilidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property OrgaoRegistrador() As Arrecadacao.JucespViabilidade.Item
            Get
                Return Me.OrgaoRegistradorField
            End Get
            Set
                ' Nested Item references compare by identity, so edits made inside the current
                ' Item go unnoticed by this class.
                If (Object.ReferenceEquals(Me.OrgaoRegistradorField, value) <> true) Then
                    Me.OrgaoRegistradorField = value
                    Me.RaisePropertyChanged("OrgaoRegistrador")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property Eventos() As Arrecadacao.JucespViabilidade.Item()
            Get
                Return Me.EventosField
            End Get
            Set
                ' Arrays compare by reference. Changing an element of the current array raises
                ' nothing, while assigning a new array with identical contents raises the event.
                If (Object.ReferenceEquals(Me.EventosField, value) <> true) Then
                    Me.EventosField = value
                    Me.RaisePropertyChanged("Eventos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>  _
        Public Property CNPJ() As String
            Get
                Return Me.CNPJField
            End Get
            Set
                ' A CNPJ string is stored exactly as received; nothing here strips or validates
                ' its characters.
                If (Object.ReferenceEquals(Me.CNPJField, value) <> true) Then
                    Me.CNPJField = value
                    Me.RaisePropertyChanged("CNPJ")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>  _
        Public Property Matriz() As Boolean
            Get
                Return Me.MatrizField
            End Get
            Set
                ' Boolean Equals, so the event fires only when Matriz actually flips.
                If (Me.MatrizField.Equals(value) <> true) Then
                    Me.MatrizField = value
                    Me.RaisePropertyChanged("Matriz")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=8)>  _
        Public Property RazaoSocial() As String
            Get
                Return Me.RazaoSocialField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RazaoSocialField, value) <> true) Then
                    Me.RazaoSocialField = value
                    Me.RaisePropertyChanged("RazaoSocial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=9)>  _
        Public Property ObjetoSocial() As String
            Get
                Return Me.ObjetoSocialField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ObjetoSocialField, value) <> true) Then
                    Me.ObjetoSocialField = value
                    Me.RaisePropertyChanged("ObjetoSocial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=10)>  _
        Public Property NaturezaJuridica() As Arrecadacao.JucespViabilidade.Item
            Get
                Return Me.NaturezaJuridicaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NaturezaJuridicaField, value) <> true) Then
                    Me.NaturezaJuridicaField = value
                    Me.RaisePropertyChanged("NaturezaJuridica")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=11)>  _
        Public Property Enquadramento() As Arrecadacao.JucespViabilidade.Item
            Get
                Return Me.EnquadramentoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EnquadramentoField, value) <> true) Then
                    Me.EnquadramentoField = value
                    Me.RaisePropertyChanged("Enquadramento")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=12)>  _
        Public Property Estabelecimento() As Arrecadacao.JucespViabilidade.Estabelecimento
            Get
                Return Me.EstabelecimentoField
            End Get
            Set
                ' The same identity rule applies to the nested Estabelecimento as to the other
                ' nested contracts.
                If (Object.ReferenceEquals(Me.EstabelecimentoField, value) <> true) Then
                    Me.EstabelecimentoField = value
                    Me.RaisePropertyChanged("Estabelecimento")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=13)>  _
        Public Property Socios() As Arrecadacao.JucespViabilidade.Socio()
            Get
                Return Me.SociosField
            End Get
            Set
                ' Like Eventos, only assigning a different array instance triggers the
                ' notification.
                If (Object.ReferenceEquals(Me.SociosField, value) <> true) Then
                    Me.SociosField = value
                    Me.RaisePropertyChanged("Socios")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=14)>  _
        Public Property Resultado() As Arrecadacao.JucespViabilidade.RequestResult
            Get
                Return Me.ResultadoField
            End Get
            Set
                ' Replacing the whole RequestResult raises the event; changing its Id or Descricao
                ' raises the RequestResult's own event instead.
                If (Object.ReferenceEquals(Me.ResultadoField, value) <> true) Then
                    Me.ResultadoField = value
                    Me.RaisePropertyChanged("Resultado")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Reads the handler list once, so the Nothing check and the call see the same
            ' delegate.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Pessoa", [Namespace]:="Jucesp.Services.Data/01"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Pessoa
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps Pessoa elements this contract does not map, so a received person can be serialized
        ''' back without losing them.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A Long defaulting to 0 when absent; the code applies no range or check-digit validation.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdentificacaoField As Long
        
        ''' <summary>
        ''' Byte holds 0 to 255. Option Strict Off lets an Integer be assigned without an explicit
        ''' conversion, so a value such as 300 compiles but throws OverflowException at run time.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoIdentificacaoField As Byte
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RGField As Arrecadacao.JucespViabilidade.RG
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NomeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstadoCivilField As Byte
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NacionalidadeField As String
        
        ''' <summary>
        ''' Nullable Long, so a missing telephone is Nothing rather than 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelefoneField As System.Nullable(Of Long)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EnderecoField As Arrecadacao.JucespViabilidade.Endereco
        
        ''' <summary>
        ''' Nullable Integer, so an absent code stays Nothing and can be told apart from 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoTipoRacaField As System.Nullable(Of Integer)
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Overridable Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Identificacao and TipoIdentificacao have no Order, so they are written first, in
        ''' alphabetical order. RG (2), Nome (3) and the rest follow up to CodigoTipoRaca (9); no
        ''' member uses Order 1, and the gap does not change the sequence.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Identificacao() As Long
            Get
                Return Me.IdentificacaoField
            End Get
            Set
                If (Me.IdentificacaoField.Equals(value) <> true) Then
                    Me.IdentificacaoField = value
                    Me.RaisePropertyChanged("Identificacao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoIdentificacao() As Byte
            Get
                Return Me.TipoIdentificacaoField
            End Get
            Set
                ' Byte Equals compares numeric values, so reassigning the same code raises
                ' nothing.
                If (Me.TipoIdentificacaoField.Equals(value) <> true) Then
                    Me.TipoIdentificacaoField = value
                    Me.RaisePropertyChanged("TipoIdentificacao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property RG() As Arrecadacao.JucespViabilidade.RG
            Get
                Return Me.RGField
            End Get
            Set
                ' Identity comparison: a new RG object raises the event even if its contents match
                ' the old one.
                If (Object.ReferenceEquals(Me.RGField, value) <> true) Then
                    Me.RGField = value
                    Me.RaisePropertyChanged("RG")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property Nome() As String
            Get
                Return Me.NomeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NomeField, value) <> true) Then
                    Me.NomeField = value
                    Me.RaisePropertyChanged("Nome")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property EstadoCivil() As Byte
            Get
                Return Me.EstadoCivilField
            End Get
            Set
                ' The same value-type rule as TipoIdentificacao applies to this Byte.
                If (Me.EstadoCivilField.Equals(value) <> true) Then
                    Me.EstadoCivilField = value
                    Me.RaisePropertyChanged("EstadoCivil")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property Nacionalidade() As String
            Get
                Return Me.NacionalidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NacionalidadeField, value) <> true) Then
                    Me.NacionalidadeField = value
                    Me.RaisePropertyChanged("Nacionalidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>  _
        Public Property Telefone() As System.Nullable(Of Long)
            Get
                Return Me.TelefoneField
            End Get
            Set
                ' Nullable Long Equals: Nothing over Nothing, or an equal number, raises no event.
                If (Me.TelefoneField.Equals(value) <> true) Then
                    Me.TelefoneField = value
                    Me.RaisePropertyChanged("Telefone")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>  _
        Public Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                    Me.EmailField = value
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=8)>  _
        Public Property Endereco() As Arrecadacao.JucespViabilidade.Endereco
            Get
                Return Me.EnderecoField
            End Get
            Set
                ' Only replacing the Endereco reference raises the event; edits inside the address
                ' do not.
                If (Object.ReferenceEquals(Me.EnderecoField, value) <> true) Then
                    Me.EnderecoField = value
                    Me.RaisePropertyChanged("Endereco")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=9)>  _
        Public Property CodigoTipoRaca() As System.Nullable(Of Integer)
            Get
                Return Me.CodigoTipoRacaField
            End Get
            Set
                ' Same Nullable comparison as Telefone, applied to an Integer.
                If (Me.CodigoTipoRacaField.Equals(value) <> true) Then
                    Me.CodigoTipoRacaField = value
                    Me.RaisePropertyChanged("CodigoTipoRaca")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copies the event delegate once, so a concurrent unsubscribe cannot make the
            ' invocation below act on Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
