Imports Newtonsoft.Json
Imports RestSharp
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient

''' <summary>
''' Define a estrutura de dados (model) para as configurações da API Sinter.
''' Esta classe é utilizada para padronizar e mapear as informações referentes
''' à configuração necessária para autenticação e acesso à API Sinter, facilitando
''' o transporte e persistência desses dados em camadas de aplicação.
''' </summary>
Public Class dbSinterApiMap
    ''' <summary>
    ''' Holds one row of tb_parametros_sinter. The loader fills properties by matching column
    ''' names exactly, so renaming a property silently stops that column from loading.
    ''' </summary>
    Public Class SinterApiConfig
        ''' <summary>
        ''' Identificador único do registro da configuração da API.
        ''' Geralmente utilizado para persistência em banco de dados.
        ''' </summary>
        Property id As Integer

        ''' <summary>
        ''' URL base da API Sinter.
        ''' Define o endpoint principal para comunicação com o serviço.
        ''' </summary>
        Property urlApi As String

        ''' <summary>
        ''' URL do endpoint de tokens (token endpoint).
        ''' Utilizada para obter credenciais de autenticação (até 48h de validade),
        ''' necessário para a validação das rotas protegidas da API.
        ''' </summary>
        Property tokenEndpoint As String

        ''' <summary>
        ''' Identificador do Client (Client ID).
        ''' Valor responsável por identificar a aplicação que está autorizada a fazer requisições.
        ''' Usado em conjunto com o Client Secret.
        ''' </summary>
        Property clientId As String

        ''' <summary>
        ''' Client Secret (chave secreta).
        ''' Utilizada juntamente com o Client ID para autenticação na API.
        ''' </summary>
        Property clientSecret As String

        ''' <summary>
        ''' Data da última atualização das configurações.
        ''' Pode ser utilizada para controle de versionamento das credenciais e parâmetros.
        ''' </summary>
        Property data As DateTime

        ''' <summary>
        ''' Data da última alteração desde o último acesso.
        ''' </summary>
#If DEBUG Then
        ''' <summary>
        ''' These exist only in DEBUG builds. In release builds the loader finds no matching
        ''' property, so these columns are skipped.
        ''' </summary>
        Property data_exclusao As DateTime
        Property DataEnvio As DateTime
        Property DataAlteracao As DateTime
#End If
    End Class

End Class
