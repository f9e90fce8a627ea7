Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace GalmeVel
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this class's members. EditorBrowsable
    ''' Advanced hides the class from default IntelliSense listings.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarMunicipiosCONCLAResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarMunicipiosCONCLAResponse
        
        ''' <summary>
        ''' With Order 0, Municipios is written first inside the wrapper element, and the element
        ''' takes the field's name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Municipios() As Municipio
        
        ''' <summary>
        ''' Integer is a value type, so ResultCode is written even when never assigned, and then
        ''' carries 0.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The array reference is assigned directly, not copied. Changes the caller later makes to
        ''' its elements show through Municipios.
        ''' </summary>
        Public Sub New(ByVal Municipios() As Municipio, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Municipios = Municipios
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarDadosEmpreendimentoRequest", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarDadosEmpreendimentoRequest
        
        ''' <summary>
        ''' This field travels as a header block, outside the body. It does not take part in the
        ''' body Order numbering.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://tempuri.org/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        ''' <summary>
        ''' CNPJ and CPFUsuario are sent exactly as assigned, because no checking or formatting
        ''' happens here. A Nothing value is still a valid state for the field.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public CNPJ As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public CPFUsuario As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The header object is stored by reference, so one AuthenticationHeader instance can be
        ''' shared across several requests.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal CNPJ As String, ByVal CPFUsuario As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.CNPJ = CNPJ
            Me.CPFUsuario = CPFUsuario
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarDadosEmpreendimentoResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarDadosEmpreendimentoResponse
        
        ''' <summary>
        ''' The field has the same name as its element type. In the constructor, Me.PessoaJuridica
        ''' names the field, while the unqualified name names the parameter.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public PessoaJuridica() As PessoaJuridica
        
        ''' <summary>
        ''' ResultCode and ResultDescription use Orders 1 and 2 in every response here, so a
        ''' consumer reads them after the result array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal PessoaJuridica() As PessoaJuridica, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.PessoaJuridica = PessoaJuridica
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarDadosCertificadoDigitalResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarDadosCertificadoDigitalResponse
        
        ''' <summary>
        ''' Certificado holds X509CertificadoInfo entries. Its element name comes from the field
        ''' name, not from the type.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Certificado() As X509CertificadoInfo
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Passing Nothing for Certificado is accepted, and the field simply stays Nothing.
        ''' </summary>
        Public Sub New(ByVal Certificado() As X509CertificadoInfo, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Certificado = Certificado
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarLicencaResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class ConsultarLicencaResponse
        
        ''' <summary>
        ''' The element is named Orientacoes even though its items are of type Licenca. Renaming the
        ''' field would change the expected message element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Orientacoes() As Licenca
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
        Public ResultCode As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2)>  _
        Public ResultDescription As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The three arguments map one to one onto the three body members, in the same order as
        ''' their Order values.
        ''' </summary>
        Public Sub New(ByVal Orientacoes() As Licenca, ByVal ResultCode As Integer, ByVal ResultDescription As String)
            MyBase.New
            Me.Orientacoes = Orientacoes
            Me.ResultCode = ResultCode
            Me.ResultDescription = ResultDescription
        End Sub
    End Class
End Namespace
