'------------------------------------------------------------------------------
' Message contracts of the auxiliary lookups service (IAuxiliares) that the proxy's client calls
' and the generated folder lacks: one request per operation, in the style of the responses beside
' them (AtividadePaisCep.vb, ResponseContracts.vb, DadosResponseContracts.vb), and the AtividadeAuxiliar data type.
'------------------------------------------------------------------------------
Namespace GalmeVel
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AtividadeAuxiliar
        Inherits Atividade
        
        ''' <summary>
        ''' Backing store for Nome. The property below is its only reader and writer, so every
        ''' change goes through the notification in the setter.
        ''' </summary>
        Private nomeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Nome() As String
            Get
                ' Returns the stored value as is, with no trimming or default. When the Nome
                ' element is absent from the XML being read, the setter is never called and this
                ' stays Nothing.
                Return Me.nomeField
            End Get
            Set
                ' The value is stored before the notification is raised. A handler that reads Nome
                ' while handling the notification therefore sees the new value, and swapping the
                ' two lines would show it the old one.
                Me.nomeField = value
                ' RaisePropertyChanged comes from the Atividade base. The string must match the
                ' property name exactly, because listeners bound by name ignore any other string.
                ' There is no equality check, so assigning the same value notifies again, and so
                ' does the XmlSerializer's own assignment while reading.
                Me.RaisePropertyChanged("Nome")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarDeclaracoesRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarDeclaracoesRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Leaves AuthenticationHeader as Nothing, so the caller must assign it before sending.
            ' This request has no body members, so the header is all it carries and the body is
            ' only the empty ConsultarDeclaracoesRequest wrapper element.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            ' Builds a ready-to-send request in one step. The argument is stored as given, with no
            ' null check, so passing Nothing has the same result as the parameterless constructor.
            MyBase.New
            ' The MessageHeaderAttribute on this field puts its value in the SOAP header, not
            ' inside the wrapper element in the body.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPerguntasRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarPerguntasRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Header-only request like the one above. The wrapper element's name and namespace
            ' come from the MessageContractAttribute, so renaming the class does not change the
            ' XML sent.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            ' Runs the base Object constructor first; no other state is set up here.
            MyBase.New
            ' Me is needed because the parameter has the same name as the field, and Visual Basic
            ' ignores case. Without Me the parameter would be assigned to itself and the field
            ' would stay Nothing.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarOrientacoesRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarOrientacoesRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' The members are public fields rather than properties, so a caller can assign or
            ' replace AuthenticationHeader at any time after construction and before the call.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' The header object is stored by reference. Changes made to it after this assignment,
            ' but before sending, are part of what gets serialized.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarRestricoesOperacaoViabilidadeRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarRestricoesOperacaoViabilidadeRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' EditorBrowsableState.Advanced only hides this type from default IntelliSense lists.
            ' The class stays public and can be created directly.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Header is the only member, so this constructor fully initializes the request.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarRestricoesOperacaoLicenciamentoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarRestricoesOperacaoLicenciamentoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' DebuggerStepThrough on the class makes the debugger step over these constructors
            ' instead of stopping inside them.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Same pattern as the other header-only requests: one assignment, no validation.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMotivosCassacaoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMotivosCassacaoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Parameterless form, for callers that set AuthenticationHeader afterwards. Until then
            ' the request carries no header.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Stores the header that the SOAP header of this operation will carry.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMotivosCancelamentoCassacaoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMotivosCancelamentoCassacaoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Header-only request. The body is just the empty
            ' ConsultarMotivosCancelamentoCassacaoRequest wrapper.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Stores the header, with no null check.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPorCepRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarPorCepRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public nCep As String
        
        '''<remarks/>
        Public Sub New()
            ' Leaves both AuthenticationHeader and nCep as Nothing. MessageBodyMemberAttribute
            ' with Order 0 places nCep as the first and only element inside the
            ' ConsultarPorCepRequest wrapper, named exactly nCep.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal nCep As String)
            ' The parameters follow the fields' order, header first and then the body value. Both
            ' must be passed, because this overload has no optional arguments.
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' The CEP string goes into the body as given. No formatting, padding or digit check
            ' happens here, so a value such as "01310-100" is sent with its hyphen.
            Me.nCep = nCep
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPaisRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarPaisRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Header-only request. Callers set AuthenticationHeader after using this constructor.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Single assignment; the body wrapper stays empty.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarAtividadesCNAERequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarAtividadesCNAERequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Descricao As String
        
        '''<remarks/>
        Public Sub New()
            ' Leaves Descricao as Nothing. Order 0 makes Descricao the first and only element in
            ' the body wrapper.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Descricao As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' The description text is passed through unchanged, so any case or trimming the
            ' service expects must be applied by the caller.
            Me.Descricao = Descricao
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarAtividadesAuxiliaresRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarAtividadesAuxiliaresRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Header-only request with an empty body wrapper.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Stores the header; nothing else to set.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarNaturezasJuridicasRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarNaturezasJuridicasRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Header-only request like the others in this group.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Stores the header, with no null check.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarStatusSolicitacaoLicencaRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarStatusSolicitacaoLicencaRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Parameterless form; the header must be assigned before the call.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' The only member, so the request is complete after this line.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarStatusLicenciamentoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarStatusLicenciamentoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Header-only request. Its wrapper name is the only part of the body.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Stores the header as given.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMotivosIndeferimentoMunicipalRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMotivosIndeferimentoMunicipalRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Parameterless form for header-only requests.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Single header assignment; no body members exist.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarIrregularidadesLicenciamentoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarIrregularidadesLicenciamentoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        Public Sub New()
            ' Header-only request. AuthenticationHeader starts as Nothing.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader)
            MyBase.New
            ' Stores the header for the SOAP header.
            Me.AuthenticationHeader = AuthenticationHeader
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMunicipiosRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMunicipiosRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Nome As String
        
        '''<remarks/>
        Public Sub New()
            ' Leaves Nome as Nothing. Nome is the one body element, placed first by Order 0.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Nome As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' The name is sent exactly as passed; no normalization happens here.
            Me.Nome = Nome
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMunicipiosCONCLARequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMunicipiosCONCLARequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public IdCONCLA As Integer
        
        '''<remarks/>
        Public Sub New()
            ' IdCONCLA is an Integer, so it cannot be Nothing. With this constructor it stays 0,
            ' and 0 is what would be sent, so an unset id cannot be told apart from an id of 0.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal IdCONCLA As Integer)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' Copies the id into the body member. Any Integer, negative or zero included, is
            ' accepted.
            Me.IdCONCLA = IdCONCLA
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarDadosCertificadoDigitalRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarDadosCertificadoDigitalRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public CPF As String
        
        '''<remarks/>
        Public Sub New()
            ' Leaves CPF as Nothing. CPF is the single body element, first by Order 0.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal CPF As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' The CPF string is sent exactly as given. Whether it has punctuation is decided by
            ' the caller, since nothing here strips or checks it.
            Me.CPF = CPF
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarLicencaRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarLicencaRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Protocolo As String
        
        '''<remarks/>
        Public Sub New()
            ' Leaves Protocolo as Nothing. It is the only body element, first by Order 0.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Protocolo As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            ' The protocol string is stored without validation, so an empty string is sent as is.
            Me.Protocolo = Protocolo
        End Sub
    End Class
    
End Namespace
