' Holds the records for a viability request and its related data, and lets them be read from and
' written to XML and watched for changes. Viabilidade is the root record: it carries identifiers,
' dates, status, address, areas and object text, plus four arrays of nested Cnae, Auxiliar,
' RespostaInfo and MotivoTipoViabilidade records. StatusViabilidade and DadosImovel stand alone.
' Every class follows one pattern: a private backing field, a public property whose setter stores
' the value and then calls that class's own RaisePropertyChanged with the property name, and an
' XmlElement or XmlArray attribute whose Order sets the element sequence. No setter validates or
' compares values, and no call order is required.
Option Strict On
Option Explicit On


Namespace SILOperacionais_webservice
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MotivoTipoViabilidade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' MotivoTipoViabilidade is one reason entry, reached through Viabilidade.dadosMotivo. As
        ''' an Integer, idMotivo defaults to 0 when its element is missing from incoming XML, so a
        ''' stored 0 cannot be told apart from an absent value.
        ''' </summary>
        Private idMotivoField As Integer
        
        ''' <summary>
        ''' Like every String field here, this stays Nothing when its element is absent, so callers
        ''' must test for Nothing before calling string methods on it.
        ''' </summary>
        Private dsTipoMotivoField As String
        
        Private dsTextoMotivoField As String
        
        ''' <summary>
        ''' Orders 0, 1 and 2 make XmlSerializer write idMotivo, dsTipoMotivo and dsTextoMotivo in
        ''' that sequence and expect that sequence when reading. Once any member of a type has an
        ''' Order, every serialized member of that type needs one, so a new property must take the
        ''' next unused number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idMotivo() As Integer
            Get
                Return Me.idMotivoField
            End Get
            Set
                ' The value is stored before notifying, so a handler that reads idMotivo inside
                ' PropertyChanged already sees the new value. Reversing these two lines would hand
                ' listeners the old value.
                Me.idMotivoField = value
                Me.RaisePropertyChanged("idMotivo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property dsTipoMotivo() As String
            Get
                Return Me.dsTipoMotivoField
            End Get
            Set
                Me.dsTipoMotivoField = value
                Me.RaisePropertyChanged("dsTipoMotivo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property dsTextoMotivo() As String
            Get
                Return Me.dsTextoMotivoField
            End Get
            Set
                Me.dsTextoMotivoField = value
                Me.RaisePropertyChanged("dsTextoMotivo")
            End Set
        End Property
        
        ''' <summary>
        ''' This event satisfies INotifyPropertyChanged, so data binding can refresh when any setter
        ''' runs. VB keeps its subscribers in the hidden PropertyChangedEvent field, which
        ''' RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so only this class and classes derived from it can raise the event. It is not
        ''' an override, because each class in this file declares its own copy.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied into a local before the test. A handler removed on another
            ' thread between the check and the call then cannot leave Nothing to invoke. With no
            ' subscribers the field is Nothing and the method does nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Listeners match propertyName as text, so the string each setter passes must
                ' equal its property name exactly. Renaming a property without changing its string
                ' silently breaks binding for that property.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Viabilidade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' protcolo is a Long, so it holds up to 19 digits but cannot keep leading zeros or
        ''' non-digit characters. StatusViabilidade.nr_protocolo carries a protocol as a String, so
        ''' matching the two needs an explicit conversion.
        ''' </summary>
        Private protcoloField As Long
        
        Private cdAtoField As Integer
        
        Private cnpjField As String
        
        Private nireField As String
        
        ''' <summary>
        ''' A plain Date cannot be Nothing. When its element is missing it stays at Date.MinValue,
        ''' so code must treat that value as "not set".
        ''' </summary>
        Private dtSolicitacaoViabilidadeField As Date
        
        ''' <summary>
        ''' Unlike the request date, this is Nullable(Of Date), so Nothing means no result date has
        ''' been recorded yet.
        ''' </summary>
        Private dtResultadoViabilidaeField As System.Nullable(Of Date)
        
        Private ds_tipoAtoField As String
        
        ''' <summary>
        ''' cdStatus and dsStatus are stored independently. Setting one never updates the other, so
        ''' the caller must keep the code and its text consistent.
        ''' </summary>
        Private cdStatusField As Integer
        
        Private dsStatusField As String
        
        Private cepField As String
        
        Private dsTipoImovelField As String
        
        Private setorQuadraLoteField As String
        
        Private dsLogradouroField As String
        
        Private numeroField As String
        
        Private dsComplementoField As String
        
        Private dsReferenciaField As String
        
        Private dsBairroField As String
        
        Private dsMunicipioField As String
        
        ''' <summary>
        ''' Both area fields are Decimal and default to 0 when absent. No setter rejects negatives
        ''' or checks that areaEstabelecimento is at most areaImovel.
        ''' </summary>
        Private areaEstabelecimentoField As Decimal
        
        Private areaImovelField As Decimal
        
        Private dsObjetoSocialField As String
        
        ''' <summary>
        ''' The four array fields start as Nothing. They hold the nested records that serialize as
        ''' wrapped lists at Orders 21 to 24.
        ''' </summary>
        Private dadosCnaeField() As Cnae
        
        Private dadosAtividadeAuxiliarField() As Auxiliar
        
        Private dadosRespostaField() As RespostaInfo
        
        Private dadosMotivoField() As MotivoTipoViabilidade
        
        ''' <summary>
        ''' Viabilidade uses Orders 0 through 24, one per property. XML element names come from the
        ''' property names exactly as spelled, so renaming any property changes the wire format.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property protcolo() As Long
            Get
                Return Me.protcoloField
            End Get
            Set
                Me.protcoloField = value
                Me.RaisePropertyChanged("protcolo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property cdAto() As Integer
            Get
                Return Me.cdAtoField
            End Get
            Set
                Me.cdAtoField = value
                Me.RaisePropertyChanged("cdAto")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property cnpj() As String
            Get
                Return Me.cnpjField
            End Get
            Set
                Me.cnpjField = value
                Me.RaisePropertyChanged("cnpj")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property nire() As String
            Get
                Return Me.nireField
            End Get
            Set
                Me.nireField = value
                Me.RaisePropertyChanged("nire")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property dtSolicitacaoViabilidade() As Date
            Get
                Return Me.dtSolicitacaoViabilidadeField
            End Get
            Set
                Me.dtSolicitacaoViabilidadeField = value
                Me.RaisePropertyChanged("dtSolicitacaoViabilidade")
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable:=true makes XmlSerializer write this element with xsi:nil="true" when the
        ''' value is Nothing, instead of leaving it out. On reading, a nil element gives back
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=5)>  _
        Public Property dtResultadoViabilidae() As System.Nullable(Of Date)
            Get
                Return Me.dtResultadoViabilidaeField
            End Get
            Set
                Me.dtResultadoViabilidaeField = value
                Me.RaisePropertyChanged("dtResultadoViabilidae")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property ds_tipoAto() As String
            Get
                Return Me.ds_tipoAtoField
            End Get
            Set
                Me.ds_tipoAtoField = value
                Me.RaisePropertyChanged("ds_tipoAto")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property cdStatus() As Integer
            Get
                Return Me.cdStatusField
            End Get
            Set
                Me.cdStatusField = value
                Me.RaisePropertyChanged("cdStatus")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property dsStatus() As String
            Get
                Return Me.dsStatusField
            End Get
            Set
                Me.dsStatusField = value
                Me.RaisePropertyChanged("dsStatus")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property cep() As String
            Get
                Return Me.cepField
            End Get
            Set
                Me.cepField = value
                Me.RaisePropertyChanged("cep")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property dsTipoImovel() As String
            Get
                Return Me.dsTipoImovelField
            End Get
            Set
                Me.dsTipoImovelField = value
                Me.RaisePropertyChanged("dsTipoImovel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property setorQuadraLote() As String
            Get
                Return Me.setorQuadraLoteField
            End Get
            Set
                Me.setorQuadraLoteField = value
                Me.RaisePropertyChanged("setorQuadraLote")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property dsLogradouro() As String
            Get
                Return Me.dsLogradouroField
            End Get
            Set
                Me.dsLogradouroField = value
                Me.RaisePropertyChanged("dsLogradouro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
                Me.RaisePropertyChanged("numero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property dsComplemento() As String
            Get
                Return Me.dsComplementoField
            End Get
            Set
                Me.dsComplementoField = value
                Me.RaisePropertyChanged("dsComplemento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property dsReferencia() As String
            Get
                Return Me.dsReferenciaField
            End Get
            Set
                Me.dsReferenciaField = value
                Me.RaisePropertyChanged("dsReferencia")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property dsBairro() As String
            Get
                Return Me.dsBairroField
            End Get
            Set
                Me.dsBairroField = value
                Me.RaisePropertyChanged("dsBairro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property dsMunicipio() As String
            Get
                Return Me.dsMunicipioField
            End Get
            Set
                Me.dsMunicipioField = value
                Me.RaisePropertyChanged("dsMunicipio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property areaEstabelecimento() As Decimal
            Get
                Return Me.areaEstabelecimentoField
            End Get
            Set
                Me.areaEstabelecimentoField = value
                Me.RaisePropertyChanged("areaEstabelecimento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property areaImovel() As Decimal
            Get
                Return Me.areaImovelField
            End Get
            Set
                Me.areaImovelField = value
                Me.RaisePropertyChanged("areaImovel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property dsObjetoSocial() As String
            Get
                Return Me.dsObjetoSocialField
            End Get
            Set
                Me.dsObjetoSocialField = value
                Me.RaisePropertyChanged("dsObjetoSocial")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray wraps the items in a dadosCnae element. With no XmlArrayItem attribute, each
        ''' child element is named after its type, here Cnae. When the property is Nothing no
        ''' wrapper is written, so readers must test for Nothing before iterating.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=21)>  _
        Public Property dadosCnae() As Cnae()
            Get
                Return Me.dadosCnaeField
            End Get
            Set
                ' The caller's array reference is kept as is. Replacing the whole array raises
                ' PropertyChanged, but changing an element inside it, or a property of one of its
                ' records, raises nothing on Viabilidade.
                Me.dadosCnaeField = value
                Me.RaisePropertyChanged("dadosCnae")
            End Set
        End Property
        
        ''' <summary>
        ''' Items serialize as Auxiliar elements inside a dadosAtividadeAuxiliar wrapper, following
        ''' the same Nothing and reference rules as dadosCnae.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=22)>  _
        Public Property dadosAtividadeAuxiliar() As Auxiliar()
            Get
                Return Me.dadosAtividadeAuxiliarField
            End Get
            Set
                Me.dadosAtividadeAuxiliarField = value
                Me.RaisePropertyChanged("dadosAtividadeAuxiliar")
            End Set
        End Property
        
        ''' <summary>
        ''' Items serialize as RespostaInfo elements inside a dadosResposta wrapper. Each item
        ''' raises its own PropertyChanged, and none of those events reaches Viabilidade.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=23)>  _
        Public Property dadosResposta() As RespostaInfo()
            Get
                Return Me.dadosRespostaField
            End Get
            Set
                Me.dadosRespostaField = value
                Me.RaisePropertyChanged("dadosResposta")
            End Set
        End Property
        
        ''' <summary>
        ''' Items serialize as MotivoTipoViabilidade elements inside a dadosMotivo wrapper. This is
        ''' the last member, at Order 24, so a new property in Viabilidade would take Order 25.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=24)>  _
        Public Property dadosMotivo() As MotivoTipoViabilidade()
            Get
                Return Me.dadosMotivoField
            End Get
            Set
                Me.dadosMotivoField = value
                Me.RaisePropertyChanged("dadosMotivo")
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Cnae
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Cnae is one activity entry inside Viabilidade.dadosCnae. Its Id is an Integer, while
        ''' Codigo and Atividade are text.
        ''' </summary>
        Private idField As Integer
        
        Private codigoField As String
        
        Private atividadeField As String
        
        ''' <summary>
        ''' Principal defaults to False. Nothing in the code makes exactly one entry of a dadosCnae
        ''' array True, so callers that look for the main entry must handle none or several.
        ''' </summary>
        Private principalField As Boolean
        
        ''' <summary>
        ''' The element name is Id, taken from the property and not from the field idField. XML
        ''' names are case-sensitive, so an incoming id element would not bind here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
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
        Public Property Atividade() As String
            Get
                Return Me.atividadeField
            End Get
            Set
                Me.atividadeField = value
                Me.RaisePropertyChanged("Atividade")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer reads "true", "false", "1" and "0" for a Boolean element. Any other text
        ''' makes deserialization throw.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Principal() As Boolean
            Get
                Return Me.principalField
            End Get
            Set
                Me.principalField = value
                Me.RaisePropertyChanged("Principal")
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Auxiliar
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Auxiliar.Id is a Byte, so it holds only 0 to 255, unlike the Integer Id of Cnae. An
        ''' incoming value such as 300 makes deserialization throw instead of wrapping around.
        ''' </summary>
        Private idField As Byte
        
        Private textoField As String
        
        Private atividadeField As String
        
        ''' <summary>
        ''' Auxiliar and Cnae both emit an Id and an Atividade element. They are told apart only by
        ''' the parent element's type name, so the two types cannot be swapped in XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Id() As Byte
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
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
        Public Property Atividade() As String
            Get
                Return Me.atividadeField
            End Get
            Set
                Me.atividadeField = value
                Me.RaisePropertyChanged("Atividade")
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class RespostaInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' RespostaInfo is one answer entry inside Viabilidade.dadosResposta. It pairs Integer
        ''' identifiers with their text: IDSecretaria with Resposta, and IDPergunta with Pergunta.
        ''' </summary>
        Private iDSecretariaField As Integer
        
        Private respostaField As String
        
        Private iDPerguntaField As Integer
        
        Private perguntaField As String
        
        Private orientacaoField As String
        
        ''' <summary>
        ''' idRisco is a Byte in the range 0 to 255, stored apart from the Risco text. Setting one
        ''' never changes the other.
        ''' </summary>
        Private idRiscoField As Byte
        
        Private riscoField As String
        
        ''' <summary>
        ''' IDCnae is a String, while Cnae.Id is an Integer. Comparing the two needs a conversion,
        ''' and a non-numeric value here cannot be parsed into that Id.
        ''' </summary>
        Private iDCnaeField As String
        
        ''' <summary>
        ''' The property is named IDSecretaria while its field starts lower case. The XML element
        ''' follows the property spelling, IDSecretaria, not the field's.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IDSecretaria() As Integer
            Get
                Return Me.iDSecretariaField
            End Get
            Set
                Me.iDSecretariaField = value
                Me.RaisePropertyChanged("IDSecretaria")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Resposta() As String
            Get
                Return Me.respostaField
            End Get
            Set
                Me.respostaField = value
                Me.RaisePropertyChanged("Resposta")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property IDPergunta() As Integer
            Get
                Return Me.iDPerguntaField
            End Get
            Set
                Me.iDPerguntaField = value
                Me.RaisePropertyChanged("IDPergunta")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Pergunta() As String
            Get
                Return Me.perguntaField
            End Get
            Set
                Me.perguntaField = value
                Me.RaisePropertyChanged("Pergunta")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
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
        ''' This is the only member of RespostaInfo whose name starts with lower-case "id", so its
        ''' element is idRisco, unlike the IDPergunta style used by its siblings.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property idRisco() As Byte
            Get
                Return Me.idRiscoField
            End Get
            Set
                Me.idRiscoField = value
                Me.RaisePropertyChanged("idRisco")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Risco() As String
            Get
                Return Me.riscoField
            End Get
            Set
                Me.riscoField = value
                Me.RaisePropertyChanged("Risco")
            End Set
        End Property
        
        ''' <summary>
        ''' This is the last member of RespostaInfo, at Order 7. The element order 0 to 7 must stay
        ''' unchanged for existing XML to keep reading back correctly.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property IDCnae() As String
            Get
                Return Me.iDCnaeField
            End Get
            Set
                Me.iDCnaeField = value
                Me.RaisePropertyChanged("IDCnae")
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class StatusViabilidade
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' StatusViabilidade is a standalone record. nr_protocolo is text, so leading zeros survive
        ''' a round trip, unlike the Long protcolo of Viabilidade.
        ''' </summary>
        Private nr_protocoloField As String
        
        Private tipoAtoField As Integer
        
        ''' <summary>
        ''' sttViabilidade is a Byte, so only 0 to 255 can be carried. dsViabilidade is separate
        ''' text that no setter keeps in step with it.
        ''' </summary>
        Private sttViabilidadeField As Byte
        
        Private dsViabilidadeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property nr_protocolo() As String
            Get
                Return Me.nr_protocoloField
            End Get
            Set
                Me.nr_protocoloField = value
                Me.RaisePropertyChanged("nr_protocolo")
            End Set
        End Property
        
        ''' <summary>
        ''' The element is named TipoAto, after the property, while the field is tipoAtoField.
        ''' Renaming the property alone changes the XML name.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property TipoAto() As Integer
            Get
                Return Me.tipoAtoField
            End Get
            Set
                Me.tipoAtoField = value
                Me.RaisePropertyChanged("TipoAto")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property sttViabilidade() As Byte
            Get
                Return Me.sttViabilidadeField
            End Get
            Set
                Me.sttViabilidadeField = value
                Me.RaisePropertyChanged("sttViabilidade")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property dsViabilidade() As String
            Get
                Return Me.dsViabilidadeField
            End Get
            Set
                Me.dsViabilidadeField = value
                Me.RaisePropertyChanged("dsViabilidade")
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DadosImovel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' DadosImovel is a standalone record. TipoLogradouro is a Short, holding -32768 to 32767,
        ''' and defaults to 0 when absent.
        ''' </summary>
        Private tipoLogradouroField As Short
        
        ''' <summary>
        ''' These areas mirror those in Viabilidade but are capitalized, AreaImovel against
        ''' areaImovel. Since XML names are case-sensitive, one class's XML does not fill the
        ''' other's fields.
        ''' </summary>
        Private areaImovelField As Decimal
        
        Private areaEstabelecimentoField As Decimal
        
        Private setorQuadraLoteField As String
        
        Private objetoSocialField As String
        
        ''' <summary>
        ''' Orders 0 to 4 fix the element sequence TipoLogradouro, AreaImovel, AreaEstabelecimento,
        ''' SetorQuadraLote, ObjetoSocial for both writing and reading.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property TipoLogradouro() As Short
            Get
                Return Me.tipoLogradouroField
            End Get
            Set
                Me.tipoLogradouroField = value
                Me.RaisePropertyChanged("TipoLogradouro")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property AreaImovel() As Decimal
            Get
                Return Me.areaImovelField
            End Get
            Set
                Me.areaImovelField = value
                Me.RaisePropertyChanged("AreaImovel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property AreaEstabelecimento() As Decimal
            Get
                Return Me.areaEstabelecimentoField
            End Get
            Set
                Me.areaEstabelecimentoField = value
                Me.RaisePropertyChanged("AreaEstabelecimento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property SetorQuadraLote() As String
            Get
                Return Me.setorQuadraLoteField
            End Get
            Set
                Me.setorQuadraLoteField = value
                Me.RaisePropertyChanged("SetorQuadraLote")
            End Set
        End Property
        
        ''' <summary>
        ''' ObjetoSocial is plain text with no length limit enforced here. Its Viabilidade
        ''' counterpart is named dsObjetoSocial, so the two serialize under different element names.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ObjetoSocial() As String
            Get
                Return Me.objetoSocialField
            End Get
            Set
                Me.objetoSocialField = value
                Me.RaisePropertyChanged("ObjetoSocial")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This follows the same local-copy pattern as the other classes in the file. Listeners on
        ''' a DadosImovel instance hear only this instance's setters.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
