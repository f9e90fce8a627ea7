' Defines WCF message contracts for a SOAP service whose operations mostly return a list of
' records plus a status. Each response class is a wrapped message whose body holds three members
' in fixed order: an array of records, an Integer ResultCode and a String ResultDescription. The
' two request classes instead carry an AuthenticationHeader in the SOAP header and their query
' arguments in the body. WCF creates these objects through the parameterless constructor when
' reading a message and then fills the public fields. Calling code can use the full constructor to
' build a message in one step. No class holds logic or shared state beyond its own fields.
Option Strict On
Option Explicit On


Namespace GalmeVel
    
    ''' <summary>
    ''' Wrapped contract: the three body members are serialized inside a
    ''' ConsultarMotivosCassacaoResponse element in the tempuri.org namespace. The wrapper name and
    ''' namespace must match what the service sends, or WCF will not recognize the body.
    ''' DebuggerStepThrough makes the debugger skip over these members, and EditorBrowsable Advanced
    ''' can hide the class from code completion.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMotivosCassacaoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMotivosCassacaoResponse
        
        ''' <summary>
        ''' Order fixes the element position in the body: 0 for the record array, then 1 and 2 for
        ''' the status fields. Changing these numbers changes the expected XML order and can break
        ''' deserialization. The array stays Nothing if the parameterless constructor is used and
        ''' nothing fills it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Motivos() As MotivoCassacao
        
        ''' <summary>
        ''' Integer result status. It defaults to 0 when nothing assigns it, so a 0 read here cannot
        ''' be told apart from an unset field.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        ''' <summary>
        ''' Free-text companion to ResultCode. It stays Nothing unless the message or the
        ''' constructor supplies it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        ''' <summary>
        ''' WCF needs this constructor: it creates an empty instance and then assigns the body
        ''' fields while reading a reply.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores each argument directly. The array is kept by reference, so later changes to the
        ''' caller's array show through Motivos. No argument is checked, so Nothing or an empty
        ''' array is accepted as is.
        ''' </summary>
        Public Sub New(ByVal Motivos() As MotivoCassacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Motivos = Motivos
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Same three-part shape as the class above, but the body is wrapped in
    ''' ConsultarMotivosCancelamentoCassacaoResponse and the array holds MotivoCancelamentoCassacao
    ''' items.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMotivosCancelamentoCassacaoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMotivosCancelamentoCassacaoResponse
        
        ''' <summary>
        ''' Record array at body position 0. WCF expects it before the status pair, which follows at
        ''' Order values 1 and 2.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Motivos() As MotivoCancelamentoCassacao
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns the fields without validation or copying. Callers building a reply by hand pass
        ''' the records, code and description in the same order as the body.
        ''' </summary>
        Public Sub New(ByVal Motivos() As MotivoCancelamentoCassacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Motivos = Motivos
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps a Cep lookup result. Unlike most of the other classes, its array field shares its name
    ''' with its element type Cep.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPorCepResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarPorCepResponse
        
        ''' <summary>
        ''' The field and its element type are both named Cep. Inside the constructor below, Me.Cep
        ''' is the field and the bare Cep is the parameter.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Cep() As Cep
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The parameter Cep shadows the field, which is why the assignment targets Me.Cep.
        ''' </summary>
        Public Sub New(ByVal Cep() As Cep, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Cep = Cep
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Response holding a Pais array at body position 0, followed by the usual status pair in the
    ''' same wrapped layout.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPaisResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarPaisResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Pais() As Pais
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' As with Cep, the parameter and the field share the name Pais, so Me.Pais selects the
        ''' field.
        ''' </summary>
        Public Sub New(ByVal Pais() As Pais, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Pais = Pais
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries AtividadeCNAE records. The wrapper name ConsultarAtividadesCNAEResponse must stay
    ''' identical, including letter case, because XML element names are case-sensitive.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarAtividadesCNAEResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarAtividadesCNAEResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public AtividadesCNAE() As AtividadeCNAE
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal AtividadesCNAE() As AtividadeCNAE, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.AtividadesCNAE = AtividadesCNAE
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Returns AtividadeAuxiliar records in the usual order: array, code, description.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarAtividadesAuxiliaresResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarAtividadesAuxiliaresResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public AtividadesAuxiliares() As AtividadeAuxiliar
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal AtividadesAuxiliares() As AtividadeAuxiliar, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.AtividadesAuxiliares = AtividadesAuxiliares
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Response whose array holds NaturezaJuridica items, followed by ResultCode and
    ''' ResultDescription.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarNaturezasJuridicasResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarNaturezasJuridicasResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public NaturezasJuridicas() As NaturezaJuridica
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal NaturezasJuridicas() As NaturezaJuridica, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.NaturezasJuridicas = NaturezasJuridicas
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Request contract, unlike the response classes around it. It carries one SOAP header member
    ''' and one optional body argument, wrapped in ConsultarOrgaosRequest.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarOrgaosRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarOrgaosRequest
        
        ''' <summary>
        ''' MessageHeader places AuthenticationHeader in the SOAP envelope header rather than the
        ''' body, which is why it has no Order value.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        ''' <summary>
        ''' The Nullable Integer lets a caller leave Orgao without a value. When XmlSerializer is
        ''' the serializer in use, IsNullable set to true makes Nothing appear as an element marked
        ''' xsi:nil rather than being left out.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Orgao As System.Nullable(Of Integer)
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Orgao may be Nothing or a value such as 5. Either is stored unchanged, and the header is
        ''' assigned alongside it.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Orgao As System.Nullable(Of Integer))
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.Orgao = Orgao
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply paired by name with ConsultarOrgaosRequest: Orgao records at position 0, then the
    ''' status pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarOrgaosResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarOrgaosResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Orgaos() As Orgao
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Orgaos() As Orgao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Orgaos = Orgaos
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' The array field shares its name with its element type StatusSolicitacaoLicenca, as Cep and
    ''' Pais do above.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarStatusSolicitacaoLicencaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarStatusSolicitacaoLicencaResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public StatusSolicitacaoLicenca() As StatusSolicitacaoLicenca
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal StatusSolicitacaoLicenca() As StatusSolicitacaoLicenca, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            ' Me selects the field because the parameter StatusSolicitacaoLicenca hides it inside
            ' this constructor.
            Me.StatusSolicitacaoLicenca = StatusSolicitacaoLicenca
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' The array field StatusLicencimento holds StatusInformarLicenca items. The body element takes
    ''' the field's name, not the type name, so renaming the field changes the XML this class
    ''' expects.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarStatusLicenciamentoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarStatusLicenciamentoResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public StatusLicencimento() As StatusInformarLicenca
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal StatusLicencimento() As StatusInformarLicenca, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.StatusLicencimento = StatusLicencimento
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Response listing MotivoIndeferimentoMunicipal items, followed by the same status pair as the
    ''' other responses.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMotivosIndeferimentoMunicipalResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMotivosIndeferimentoMunicipalResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public MotivosIndeferimentoMunicipal() As MotivoIndeferimentoMunicipal
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal MotivosIndeferimentoMunicipal() As MotivoIndeferimentoMunicipal, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.MotivosIndeferimentoMunicipal = MotivosIndeferimentoMunicipal
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Irregularidade records plus status. The layout matches the other responses; only the wrapper
    ''' name and the array type differ.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarIrregularidadesLicenciamentoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarIrregularidadesLicenciamentoResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Irregularidades() As Irregularidade
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Irregularidades() As Irregularidade, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Irregularidades = Irregularidades
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Municipio records plus status, wrapped in ConsultarMunicipiosResponse.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMunicipiosResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMunicipiosResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Municipios() As Municipio
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Municipios() As Municipio, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Municipios = Municipios
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Second request contract: header authentication plus two Integer body arguments, wrapped in
    ''' ConsultarRiscoPorCnaeRequest.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarRiscoPorCnaeRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarRiscoPorCnaeRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        ''' <summary>
        ''' A plain Integer, not Nullable, so it cannot be absent. An instance from the
        ''' parameterless constructor carries 0 here unless the field is assigned.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Cnae As Integer
        
        ''' <summary>
        ''' Body position 1, after Cnae. The element takes the field name idMunicipio exactly as
        ''' written, with its lower-case first letter.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public idMunicipio As Integer
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' For example, passing a header, 10 and 20 stores Cnae = 10 and idMunicipio = 20. The
        ''' values are not range-checked, so 0 or negatives are accepted.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal Cnae As Integer, ByVal idMunicipio As Integer)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.Cnae = Cnae
            Me.idMunicipio = idMunicipio
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply paired by name with ConsultarRiscoPorCnaeRequest. Its array field riscos is
    ''' lower-case, and that spelling becomes the body element name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarRiscoPorCnaeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarRiscoPorCnaeResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public riscos() As RiscoAtividade
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Me.riscos is the field, because the parameter riscos shadows it. The array reference is
        ''' stored without a copy.
        ''' </summary>
        Public Sub New(ByVal riscos() As RiscoAtividade, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.riscos = riscos
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
End Namespace
