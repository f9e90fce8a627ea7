' Defines SOAP message shapes for a web service, with three request classes and five response
' classes that mirror wire elements field for field and have no behaviour of their own. Each class
' is a wrapped message contract: its body fields are written inside one element named by
' WrapperName, and the Order values fix their sequence. Every response ends with ResultCode and
' ResultDescription, after an array of results at Order 0. Each request carries
' AuthenticationHeader in the SOAP header, apart from its body fields. The caller fills a request,
' sends it, and reads the matching response that the serializer builds.
Option Strict On
Option Explicit On


Namespace SILOperacionais_webservice
    
    ''' <summary>
    ''' Wrapped response contract. The serializer builds it through the parameterless constructor
    ''' and then sets the public fields from the body elements. The DebuggerStepThrough attribute
    ''' makes the debugger step over its members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="CancelarCassacaoLicencaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class CancelarCassacaoLicencaResponse
        
        ''' <summary>
        ''' Order 0 puts this array first inside the wrapper. Renumbering any Order value changes
        ''' the expected element sequence and breaks agreement with the other endpoint.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Resultados() As ItemTransacao
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        ''' <summary>
        ''' The parameterless constructor is required so the serializer can create an empty instance
        ''' before it fills the fields.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns the three fields without checks. The array is stored by reference, so later
        ''' changes the caller makes to it show through this message.
        ''' </summary>
        Public Sub New(ByVal Resultados() As ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Resultados = Resultados
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Has the same body layout as CancelarCassacaoLicencaResponse; only WrapperName differs, and
    ''' that name is what tells the two messages apart on the wire.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConfirmarViabilidadeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConfirmarViabilidadeResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Resultados() As ItemTransacao
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Resultados() As ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Resultados = Resultados
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Its Order 0 field holds StatusViabilidade items rather than ItemTransacao. The lowercase
    ''' field name becomes the element name, so renaming it changes the wire format.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarStatusViabilidadeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarStatusViabilidadeResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public status() As StatusViabilidade
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal status() As StatusViabilidade, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.status = status
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Request whose body carries three lookup values in the order protocolo, nire, cnpj; the
    ''' header field sits outside the body.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarViabilidadePreviaRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarViabilidadePreviaRequest
        
        ''' <summary>
        ''' MessageHeader places this object in the SOAP header rather than the wrapped body, so it
        ''' has no Order and is unaffected by body ordering.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        ''' <summary>
        ''' Nullable(Of Long) lets the caller leave protocolo unset. With IsNullable true, Nothing
        ''' is written as an element marked nil rather than being left out.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public protocolo As System.Nullable(Of Long)
        
        ''' <summary>
        ''' A plain String is used here, unlike protocolo, so its absence is represented by Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public nire As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public cnpj As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The parameters follow header-then-body order; every value is copied into the field of
        ''' the same name unchanged.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal protocolo As System.Nullable(Of Long), ByVal nire As String, ByVal cnpj As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.protocolo = protocolo
            Me.nire = nire
            Me.cnpj = cnpj
        End Sub
    End Class
    
    ''' <summary>
    ''' Returns an array of Viabilidade at Order 0 under the field name dadosViabilidade, followed
    ''' by the shared ResultCode and ResultDescription pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarViabilidadePreviaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarViabilidadePreviaResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public dadosViabilidade() As Viabilidade
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal dadosViabilidade() As Viabilidade, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.dadosViabilidade = dadosViabilidade
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Request that carries a date range in the body, dataInicial before dataFinal, plus the
    ''' authentication header.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarProtocolosViabilidadePreviaRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarProtocolosViabilidadePreviaRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        ''' <summary>
        ''' Both dates are Nullable(Of Date) marked IsNullable, so either end of the range can be
        ''' sent as a nil element. Nothing here checks that dataInicial precedes dataFinal.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dataInicial As System.Nullable(Of Date)
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dataFinal As System.Nullable(Of Date)
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the header and both dates as given; a Nothing date stays Nothing and is not
        ''' replaced by a default.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal dataInicial As System.Nullable(Of Date), ByVal dataFinal As System.Nullable(Of Date))
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.dataInicial = dataInicial
            Me.dataFinal = dataFinal
        End Sub
    End Class
    
    ''' <summary>
    ''' Its Order 0 field is a plain String array named protocolos, unlike the structured arrays in
    ''' the other responses.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarProtocolosViabilidadePreviaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarProtocolosViabilidadePreviaResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public protocolos() As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal protocolos() As String, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.protocolos = protocolos
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    ''' <summary>
    ''' Same three-field layout as the other ItemTransacao responses. WrapperName alone
    ''' distinguishes it, so copying this class for a new operation requires changing that name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="InformarResultadoViabilidadePreviaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class InformarResultadoViabilidadePreviaResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Resultados() As ItemTransacao
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Resultados() As ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Resultados = Resultados
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
End Namespace
