' Defines WCF message contracts that shape the SOAP messages exchanged with the SILOperacionais
' service. Most classes are responses that pair one payload member with a ResultCode and a
' ResultDescription. Two classes are requests: each puts an AuthenticationHeader into the SOAP
' header and its query values into the body. Every class is wrapped in an element named by its
' WrapperName in the tempuri.org namespace, and the Order values fix the sequence of body elements
' inside that wrapper. The classes share no state, and their constructors only store what they are
' given.
Imports System.Xml.Serialization
Imports System.ServiceModel

Namespace SILOperacionais_webservice


''' <summary>
''' Response holding a single Empresa. IsWrapped:=True makes the three body members child elements
''' of one ConsultarEmpresaPorIdResponse element instead of placing them directly under the SOAP
''' Body. DebuggerStepThrough makes the debugger step over these members. EditorBrowsable Advanced
''' can hide the class from IntelliSense lists.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarEmpresaPorIdResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class ConsultarEmpresaPorIdResponse

    ''' <summary>
    ''' Order 0 puts Empresa first inside the wrapper. The Order values must match the service's
    ''' message layout, because reordering them changes the message on the wire.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public Empresa As Empresa

    ''' <summary>
    ''' ResultCode is a value type, so an instance made with the parameterless constructor carries 0
    ''' until the serializer or a caller sets it.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    ''' <summary>
    ''' Stays Nothing unless the message or the caller supplies a description.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    ''' <summary>
    ''' Leaves every member at its default (Nothing or 0) so the serializer can create an empty
    ''' instance and then fill it from an incoming message.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the three arguments as given, without validation; a Nothing Empresa is accepted and
    ''' kept.
    ''' </summary>
    Public Sub New(ByVal Empresa As Empresa, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.Empresa = Empresa
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Has the same three members and order as ConsultarEmpresaPorIdResponse, so on the wire the two
''' differ only in the outer wrapper element's name.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarEmpresaPorCNPJResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class ConsultarEmpresaPorCNPJResponse

    ''' <summary>
    ''' Declared with the unqualified Empresa type, the same type the by-id response uses.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public Empresa As Empresa

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the arguments unchanged, exactly as the by-id constructor does.
    ''' </summary>
    Public Sub New(ByVal Empresa As Empresa, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.Empresa = Empresa
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Response carrying full Solicitacao records. These attribute lines end without " _" because VB
''' allows an implicit line continuation after an attribute block; both forms compile the same.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarProtocoloResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)>
Public Class ConsultarProtocoloResponse

    ''' <summary>
    ''' Nothing and an empty array are different values here, so code reading this field should test
    ''' for Nothing before looping over it.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>
    Public solicitacoes() As Arrecadacao.SILOperacionais_webservice.Solicitacao

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the array reference itself, not a copy, so later changes the caller makes to the
    ''' array elements are seen through this response.
    ''' </summary>
    Public Sub New(ByVal solicitacoes() As Arrecadacao.SILOperacionais_webservice.Solicitacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.solicitacoes = solicitacoes
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Same payload and member order as ConsultarProtocoloResponse, but under the
''' ConsultarProtocoloPorCNPJResponse wrapper name.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarProtocoloPorCNPJResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class ConsultarProtocoloPorCNPJResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public solicitacoes() As Arrecadacao.SILOperacionais_webservice.Solicitacao

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Like the constructor above, it keeps the caller's array reference rather than a copy.
    ''' </summary>
    Public Sub New(ByVal solicitacoes() As Arrecadacao.SILOperacionais_webservice.Solicitacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.solicitacoes = solicitacoes
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Request contract that combines one SOAP header member with seven ordered body members: a date
''' range plus five optional filters.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarNumeroProtocolosRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class ConsultarNumeroProtocolosRequest

    ''' <summary>
    ''' MessageHeaderAttribute places this object in the SOAP header instead of inside the wrapper
    ''' element. For that reason it has no Order and is not one of the seven body members.
    ''' </summary>
    <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")> _
    Public AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader

    ''' <summary>
    ''' Date is a value type, so if it is never set it is sent as Date.MinValue rather than being
    ''' left out of the message.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public DataInicial As Date

    ''' <summary>
    ''' The constructor assigns DataInicial and DataFinal without checking that the start comes
    ''' before the end.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public DataFinal As Date

    ''' <summary>
    ''' IsNullable:=True means that, when XmlSerializer handles this contract, a Nothing value is
    ''' written as an empty element marked xsi:nil. The filter element therefore stays present in
    ''' the body instead of being dropped.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public StatusLicenca As System.Nullable(Of Integer)

    ''' <summary>
    ''' Works like StatusLicenca: Nothing means no value for this filter and is sent as a nil
    ''' element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public StatusSolicitacao As System.Nullable(Of Integer)

    ''' <summary>
    ''' An Integer? rather than a String, so only numeric values can be supplied for this filter.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public Cnae As System.Nullable(Of Integer)

    ''' <summary>
    ''' Nothing leaves this filter unset, in the same way as the other nullable members.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public idMunicipio As System.Nullable(Of Integer)

    ''' <summary>
    ''' Nullable(Of Boolean) gives three states: True, False, and Nothing. Nothing is sent as nil
    ''' and is distinct from False.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6), _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public Risco As System.Nullable(Of Boolean)

    ''' <summary>
    ''' Leaves the dates at Date.MinValue and every nullable filter at Nothing, so a request built
    ''' this way and sent as-is carries nil for all five filters.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Takes the arguments in the same order as the body Order values, with the header first.
    ''' Passing Nothing for a nullable argument produces a nil element, not 0 or False.
    ''' </summary>
    Public Sub New(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal DataInicial As Date, ByVal DataFinal As Date, ByVal StatusLicenca As System.Nullable(Of Integer), ByVal StatusSolicitacao As System.Nullable(Of Integer), ByVal Cnae As System.Nullable(Of Integer), ByVal idMunicipio As System.Nullable(Of Integer), ByVal Risco As System.Nullable(Of Boolean))
        MyBase.New()
        Me.AuthenticationHeader = AuthenticationHeader
        Me.DataInicial = DataInicial
        Me.DataFinal = DataFinal
        Me.StatusLicenca = StatusLicenca
        Me.StatusSolicitacao = StatusSolicitacao
        Me.Cnae = Cnae
        Me.idMunicipio = idMunicipio
        Me.Risco = Risco
    End Sub
End Class

''' <summary>
''' Response whose payload is a String array, not the Solicitacao records used by the
''' ConsultarProtocolo responses.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarNumeroProtocolosResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class ConsultarNumeroProtocolosResponse

    ''' <summary>
    ''' Carries bare strings, so each element gives only its string value with none of the other
    ''' Solicitacao fields.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public solicitacoes() As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Keeps the caller's String array reference unchanged.
    ''' </summary>
    Public Sub New(ByVal solicitacoes() As String, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.solicitacoes = solicitacoes
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Same layout as ConsultarNumeroProtocolosResponse; only the wrapper name differs.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarNumeroProtocolosPorCNPJResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class ConsultarNumeroProtocolosPorCNPJResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public solicitacoes() As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the arguments unchanged, as the other response constructors do.
    ''' </summary>
    Public Sub New(ByVal solicitacoes() As String, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.solicitacoes = solicitacoes
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Request identified by a Protocolo and a CNPJ, with authentication carried in the header as in
''' ConsultarNumeroProtocolosRequest.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPendenciasViabilidadeRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class ConsultarPendenciasViabilidadeRequest

    ''' <summary>
    ''' Sent in the SOAP header outside the wrapper element, so it has no Order value.
    ''' </summary>
    <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")> _
    Public AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader

    ''' <summary>
    ''' Kept as a String, so any leading zeros or punctuation in the value pass through unchanged.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public Protocolo As String

    ''' <summary>
    ''' Also a String, for the same reason: formatting in the value is sent exactly as given.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public CNPJ As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The argument order is header, Protocolo, CNPJ, which matches the Order values of the two
    ''' body members.
    ''' </summary>
    Public Sub New(ByVal AuthenticationHeader As Arrecadacao.SILOperacionais_webservice.AuthenticationHeader, ByVal Protocolo As String, ByVal CNPJ As String)
        MyBase.New()
        Me.AuthenticationHeader = AuthenticationHeader
        Me.Protocolo = Protocolo
        Me.CNPJ = CNPJ
    End Sub
End Class

''' <summary>
''' Shares the String-array response layout used by the ConsultarNumeroProtocolos responses, under
''' its own wrapper name.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarPendenciasViabilidadeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class ConsultarPendenciasViabilidadeResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public solicitacoes() As String

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The array is stored by reference, as in the other response constructors.
    ''' </summary>
    Public Sub New(ByVal solicitacoes() As String, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.solicitacoes = solicitacoes
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Response that returns an array of ItemTransacao results along with the usual ResultCode and
''' ResultDescription.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="InformarResultadoViabilidadeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class InformarResultadoViabilidadeResponse

    ''' <summary>
    ''' Nothing and an empty array are different values here, so callers should check for Nothing
    ''' before iterating.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.Resultados = Resultados
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Same ItemTransacao-array layout as InformarResultadoViabilidadeResponse, under the
''' InformarInicioLicenciamentoAltoRiscoResponse wrapper name.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="InformarInicioLicenciamentoAltoRiscoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class InformarInicioLicenciamentoAltoRiscoResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.Resultados = Resultados
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Same ItemTransacao-array layout again. Like ConsultarProtocoloResponse, it uses implicit line
''' continuation after its attributes.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="InformarResultadoLicenciamentoAltoRiscoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)>
Public Class InformarResultadoLicenciamentoAltoRiscoResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>
    Public Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.Resultados = Resultados
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Unlike the other Informar and licence responses in this file, Resultados here is one
''' ItemTransacao, not an array. Code that handles these responses together cannot treat this field
''' the same way.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="InformarResultadoLicenciamentoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class InformarResultadoLicenciamentoResponse

    ''' <summary>
    ''' A single object: code that assigns an array to this field or passes one to the constructor
    ''' will not compile.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public Resultados As Arrecadacao.SILOperacionais_webservice.ItemTransacao

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the single ItemTransacao reference as given; passing Nothing is allowed.
    ''' </summary>
    Public Sub New(ByVal Resultados As Arrecadacao.SILOperacionais_webservice.ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.Resultados = Resultados
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Response for CassarLicencaAtiva, using the ItemTransacao-array payload followed by ResultCode
''' and ResultDescription.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CassarLicencaAtivaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class CassarLicencaAtivaResponse

    ''' <summary>
    ''' The array member at Order 0 comes before the result fields, as in the other array-returning
    ''' responses.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.Resultados = Resultados
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

''' <summary>
''' Response for LiberarLicencaCassada, with the same layout and member order as
''' CassarLicencaAtivaResponse.
''' </summary>
<System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="LiberarLicencaCassadaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=True)> _
Public Class LiberarLicencaCassadaResponse

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)> _
    Public ResultCode As Integer

    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)> _
    Public ResultDescription As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Keeps the caller's array reference and the two result values unchanged, like every other
    ''' response constructor here.
    ''' </summary>
    Public Sub New(ByVal Resultados() As Arrecadacao.SILOperacionais_webservice.ItemTransacao, ByVal ResultCode As Integer, ByVal ResultDescription As String)
        MyBase.New()
        Me.Resultados = Resultados
        Me.ResultCode = ResultCode
        Me.ResultDescription = ResultDescription
    End Sub
End Class

End Namespace
