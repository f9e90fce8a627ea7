Imports System.Runtime.Serialization
<DataContract()>
Public Class Resposta
    <DataMember(Name:="resposta")>
    Public Property RespostaData As RespostaData
End Class
<DataContract()>
Public Class RespostaData
    <DataMember(Name:="@xsi:type")>
    Public Property XsiType As String
    <DataMember(Name:="relatorio")>
    Public Property Relatorio As Relatorio
End Class
<DataContract()>
Public Class Relatorio
    <DataMember(Name:="@uf")>
    Public Property Uf As String
    <DataMember(Name:="@nome_arquivo")>
    Public Property NomeArquivo As String
    <DataMember(Name:="comarcas")>
    Public Property Comarcas As Comarcas
End Class
<DataContract()>
Public Class Comarcas
    <DataMember(Name:="comarca")>
    Public Property Comarca As Comarca
End Class
<DataContract()>
Public Class Comarca
    <DataMember(Name:="@codigo")>
    Public Property Codigo As String
    <DataMember(Name:="datahora")>
    Public Property DataHora As String
    <DataMember(Name:="ocorrencias")>
    Public Property Ocorrencias As Ocorrencias
End Class
<DataContract()>
Public Class Ocorrencias
    <DataMember(Name:="ocorrencia")>
    Public Property Ocorrencia As Ocorrencia
End Class
<DataContract()>
Public Class Ocorrencia
    <DataMember(Name:="datahora")>
    Public Property DataHora As String
    <DataMember(Name:="codigo")>
    Public Property Codigo As String
    <DataMember(Name:="ocorrencia")>
    Public Property Descricao As String
    <DataMember(Name:="total_titulos")>
    Public Property TotalTitulos As String
    <DataMember(Name:="titulos_indicacao")>
    Public Property TitulosIndicacao As String
    <DataMember(Name:="titulos_indicacao_com_documento")>
    Public Property TitulosIndicacaoComDocumento As String
    <DataMember(Name:="titulos_originais")>
    Public Property TitulosOriginais As String
End Class
