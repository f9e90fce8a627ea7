' Brings Via Rápida protocols from the service into the local database, and from there into the
' taxpayer, fiscal and partner registers. Each public API call gets a new token and sends it as a
' Bearer header. Results come back as lists that mix typed answers with error Strings, so callers
' must test each item's type. Stored protocols keep their full JSON, are merged with freshly
' fetched ones, and become grid rows marked by their incorporation and analysis dates. The helpers
' open CadSis.conn only when it is closed and close it after each command; Executar returns -1 on
' a failed write.
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports RestSharp
Imports Arrecadacao.dbViaRapidaApiMap

''' <summary>
''' The protocols of the Via Rápida (REDESIM) API: fetched with the settings of viarapida_config
''' (a token from url_token with the user and password, the protocol numbers of a period from
''' url_inscricao, each protocol's details from url_consulta, the analysis posted to url_analise),
''' kept in viarapida_protocolo with the marks of incorporation and analysis, and incorporated into
''' the taxpayer, fiscal and partner registers.
''' </summary>
Public Class dbViaRapidaImportaProtocolos

    ''' <summary>
    ''' Used here only to load the API settings, which are read again on every call, so changed
    ''' settings apply to the next call.
    ''' </summary>
    Protected objViaRapidaApi As New dbViaRapidaApi

#Region "API"

    ''' <summary>Returns the token, or throws with the service's message.</summary>
    Private Function ObterToken(config As ViaRapidaConfig) As String
        Dim cliente As New RestClient(config.url_token)
        Dim pedido As New RestRequest(Method.POST)
        ' The body is a JSON object with usuario and senha. A non-JSON answer makes JObject.Parse
        ' throw, which the callers' Catch turns into a message.
        pedido.AddParameter("application/json", JsonConvert.SerializeObject(New With {.usuario = config.usuario, .senha = config.senha}), ParameterType.RequestBody)
        Dim resposta = cliente.Execute(pedido)
        If Not resposta.IsSuccessful Then Throw New Exception("Token não obtido: " & MensagemErro(resposta))
        Return CStr(Linq.JObject.Parse(resposta.Content)("token"))
    End Function

    Private Function MensagemErro(resposta As IRestResponse) As String
        ' With no response at all (connection failure, timeout), the transport message is
        ' returned. Otherwise the text is the status code and body, e.g. "401 " followed by the
        ' service's text.
        If resposta.ResponseStatus <> ResponseStatus.Completed Then Return resposta.ErrorMessage
        Return CInt(resposta.StatusCode) & " " & resposta.Content
    End Function

    ''' <summary>
    ''' A new client is built for each call. A body is attached only when one is given, so GET
    ''' requests carry none.
    ''' </summary>
    Private Function Chamar(url As String, metodo As Method, token As String, Optional corpo As Object = Nothing) As IRestResponse
        Dim cliente As New RestClient(url)
        Dim pedido As New RestRequest(metodo)
        pedido.AddHeader("Authorization", "Bearer " & token)
        If corpo IsNot Nothing Then pedido.AddParameter("application/json", JsonConvert.SerializeObject(corpo), ParameterType.RequestBody)
        Return cliente.Execute(pedido)
    End Function

    ''' <summary>
    ''' The protocols of the period with their details: a DadosRetorno for each one read, a message
    ''' (String) for each failure.
    ''' </summary>
    Public Function ImportaListaProtocolosDetalhados(dataInicial As Date, dataFinal As Date) As List(Of Object)
        Dim lista As New List(Of Object)
        Dim config As ViaRapidaConfig = objViaRapidaApi.CarregarConfiguracao()
        If config Is Nothing Then
            lista.Add("Configuração da API não encontrada!")
            Return lista
        End If
        Try
            ' One token serves the list call and every detail call of the loop.
            Dim token As String = ObterToken(config)
            ' Both days are sent as yyyy-MM-dd with the time part dropped.
            Dim url As String = config.url_inscricao & "?dataInicial=" & dataInicial.ToString("yyyy-MM-dd") & "&dataFinal=" & dataFinal.ToString("yyyy-MM-dd")
            Dim resposta = Chamar(url, Method.GET, token)
            If Not resposta.IsSuccessful Then
                lista.Add("Erro ao consultar protocolos: " & MensagemErro(resposta))
                Return lista
            End If
            ' The answer is expected to be a JSON array of protocol numbers.
            Dim protocolos = JsonConvert.DeserializeObject(Of List(Of String))(resposta.Content)
            If protocolos Is Nothing OrElse protocolos.Count = 0 Then
                lista.Add("Nenhum protocolo encontrado no período!")
                Return lista
            End If
            For Each protocolo In protocolos
                ' EscapeDataString keeps characters such as "/" or spaces in a protocol from
                ' breaking the query string.
                Dim detalhe = Chamar(config.url_consulta & "?protocolo=" & Uri.EscapeDataString(protocolo), Method.GET, token)
                If detalhe.IsSuccessful Then
                    ' A failed detail call only adds a message, and the loop goes on. An
                    ' exception, though, ends the loop, and its message follows the items gathered
                    ' so far.
                    lista.Add(JsonConvert.DeserializeObject(Of DadosRetorno)(detalhe.Content))
                Else
                    lista.Add("Protocolo " & protocolo & ": " & MensagemErro(detalhe))
                End If
            Next
        Catch ex As Exception
            ' A token failure ends up here, as the list's only item.
            lista.Add(ex.Message)
        End Try
        Return lista
    End Function

    ''' <summary>
    ''' Sends the analysis of a protocol: the service's Retorno when it takes it, else the messages.
    ''' </summary>
    Public Function EnviarAnaliseProtocolo(protocolo As String, resultado As Integer, inscricao As String, codigoMotivo As String, codigoComplemento As String, descricaoComplemento As String) As List(Of Object)
        Dim lista As New List(Of Object)
        Dim config As ViaRapidaConfig = objViaRapidaApi.CarregarConfiguracao()
        If config Is Nothing Then
            lista.Add("Configuração da API não encontrada!")
            Return lista
        End If
        Try
            ' The anonymous object's property names become the JSON field names of the request,
            ' e.g. nrInscricao.
            Dim corpo = New With {.protocolo = protocolo, .resultado = resultado, .nrInscricao = inscricao,
                                  .codigoMotivo = codigoMotivo, .codigoComplemento = codigoComplemento,
                                  .descricaoComplemento = descricaoComplemento}
            Dim resposta = Chamar(config.url_analise, Method.POST, ObterToken(config), corpo)
            If resposta.IsSuccessful Then
                ' Any successful HTTP status yields a Retorno, whatever its validacao holds.
                lista.Add(JsonConvert.DeserializeObject(Of Retorno)(resposta.Content))
            Else
                lista.Add("Erro ao enviar análise: " & MensagemErro(resposta))
            End If
        Catch ex As Exception
            lista.Add(ex.Message)
        End Try
        Return lista
    End Function

#End Region

#Region "Protocolos importados"

    ''' <summary>
    ''' Returns the rows affected, or -1 when anything throws. The connection is closed in Finally
    ''' even if it was open before the call, so no caller can count on it staying open.
    ''' </summary>
    Private Function Executar(cmd As SqlCommand) As Integer
        Try
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            Return -1
        Finally
            CadSis.conn.Close()
        End Try
    End Function

    Private Function Escalar(cmd As SqlCommand) As Object
        Try
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim valor = cmd.ExecuteScalar()
            ' DBNull becomes Nothing, so callers can write If(result, 0). Exceptions are not
            ' caught here and reach the caller, though the connection is still closed.
            Return If(valor Is DBNull.Value, Nothing, valor)
        Finally
            CadSis.conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Keeps each protocol (new ones inserted, known ones with their details renewed). Returns how
    ''' many were kept, or -1 on error.
    ''' </summary>
    Public Function SalvarListaProtocolos(lista As List(Of DadosRetorno)) As Integer
        Dim total As Integer = 0
        For Each dados In lista
            ' Entries without solicitacao are neither written nor counted.
            If dados.solicitacao Is Nothing Then Continue For
            Dim cmd As New SqlCommand("", CadSis.conn)
            ' A failed lookup also returns Nothing, so it leads to an insert.
            If CarregarProtocoloMap(dados.solicitacao.protocoloRedesim) Is Nothing Then
                cmd.CommandText = "INSERT INTO viarapida_protocolo (protocolo, cnpj, dados, data_importacao) VALUES (@protocolo, @cnpj, @dados, @data)"
            Else
                ' The update leaves data_importacao and both marks untouched, so importing the
                ' same protocol again does not reset its incorporation or analysis.
                cmd.CommandText = "UPDATE viarapida_protocolo SET cnpj = @cnpj, dados = @dados WHERE protocolo = @protocolo"
            End If
            cmd.Parameters.Add("@protocolo", SqlDbType.VarChar).Value = dados.solicitacao.protocoloRedesim
            ' Nothing is turned into DBNull.Value so the parameter sends SQL NULL; a parameter
            ' whose Value is Nothing is treated as not supplied.
            cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = If(CObj(dados.solicitacao.cnpj), DBNull.Value)
            cmd.Parameters.Add("@dados", SqlDbType.VarChar).Value = JsonConvert.SerializeObject(dados)
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now
            Dim retorno As Integer = Executar(cmd)
            ' Stops at the first failed write; protocols already written stay, and the running
            ' total is not returned.
            If retorno = -1 Then Return -1
            total += retorno
        Next
        Return total
    End Function

    ''' <summary>
    ''' The protocols read from the API and those kept from an import within the period (by the date
    ''' of import), each once.
    ''' </summary>
    Public Function CarregarProtocolos(dataInicial As Date, dataFinal As Date, lista As List(Of DadosRetorno)) As List(Of DadosRetorno)
        ' The fetched list is copied first, so for a protocol present in both, the fetched version
        ' wins over the stored one.
        Dim resultado As New List(Of DadosRetorno)(lista)
        Dim cmd As New SqlCommand("SELECT dados FROM viarapida_protocolo WHERE data_importacao >= @inicio AND data_importacao < @fim ORDER BY protocolo", CadSis.conn)
        cmd.Parameters.Add("@inicio", SqlDbType.DateTime).Value = dataInicial.Date
        ' The end bound is midnight after the last day, exclusive, so a row imported late on the
        ' last day is still included.
        cmd.Parameters.Add("@fim", SqlDbType.DateTime).Value = dataFinal.Date.AddDays(1)
        Dim tabela As New DataTable
        Try
            Dim adaptador As New SqlDataAdapter(cmd)
            adaptador.Fill(tabela)
        Catch ex As Exception
            ' If the stored rows cannot be read, only the fetched list is returned.
            Return resultado
        End Try
        For Each linha As DataRow In tabela.Rows
            Dim dados = JsonConvert.DeserializeObject(Of DadosRetorno)(CStr(linha("dados")))
            ' A stored "null" or a JSON value without solicitacao is skipped.
            If dados?.solicitacao Is Nothing Then Continue For
            ' Any scans the growing result list once for each stored row.
            If Not resultado.Any(Function(x) x.solicitacao IsNot Nothing AndAlso x.solicitacao.protocoloRedesim = dados.solicitacao.protocoloRedesim) Then
                resultado.Add(dados)
            End If
        Next
        Return resultado
    End Function

    ''' <summary>The kept details of a protocol, or Nothing when it was never imported.</summary>
    Public Function CarregarProtocolo(protocolo As String) As DadosRetorno
        Dim prot = CarregarProtocoloMap(protocolo)
        If prot Is Nothing OrElse prot.dados Is Nothing Then Return Nothing
        Return JsonConvert.DeserializeObject(Of DadosRetorno)(prot.dados)
    End Function

    ''' <summary>The row of a kept protocol, or Nothing; dates not set stay at their default.</summary>
    Public Function CarregarProtocoloMap(protocolo As String) As ViaRapidaProt
        Dim cmd As New SqlCommand("SELECT TOP 1 * FROM viarapida_protocolo WHERE protocolo = @protocolo", CadSis.conn)
        ' A protocol of Nothing is sent as NULL, which "=" matches to no row, so the result is
        ' Nothing.
        cmd.Parameters.Add("@protocolo", SqlDbType.VarChar).Value = If(CObj(protocolo), DBNull.Value)
        Dim tabela As New DataTable
        Try
            Dim adaptador As New SqlDataAdapter(cmd)
            adaptador.Fill(tabela)
        Catch ex As Exception
            Return Nothing
        End Try
        If tabela.Rows.Count = 0 Then Return Nothing
        Dim prot As New ViaRapidaProt
        For Each coluna As DataColumn In tabela.Columns
            Dim valor = tabela.Rows(0)(coluna)
            ' Columns are mapped to properties without regard to case; columns with no matching
            ' property are ignored.
            Dim prop = prot.GetType().GetProperty(coluna.ColumnName, Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
            ' NULL columns are skipped, so their properties keep defaults such as Date.MinValue or
            ' 0. ChangeType converts the column value to the property's type and throws when it
            ' cannot.
            If valor IsNot DBNull.Value AndAlso prop IsNot Nothing Then prop.SetValue(prot, Convert.ChangeType(valor, prop.PropertyType), Nothing)
        Next
        Return prot
    End Function

    ''' <summary>
    ''' Returns 1 when the protocol is stored, 0 when it is not, and -1 on error.
    ''' </summary>
    Public Function AtualizarIncorporacaoProtocolo(protocolo As String) As Integer
        Dim cmd As New SqlCommand("UPDATE viarapida_protocolo SET data_incorporacao = @data WHERE protocolo = @protocolo", CadSis.conn)
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now
        cmd.Parameters.Add("@protocolo", SqlDbType.VarChar).Value = protocolo
        Return Executar(cmd)
    End Function

    Public Function AtualizarAnaliseProtocolo(protocolo As String, resultado As Integer) As Integer
        ' Stamps the analysis time and keeps the sent result; the return value follows the same
        ' rule as AtualizarIncorporacaoProtocolo.
        Dim cmd As New SqlCommand("UPDATE viarapida_protocolo SET data_analise = @data, resultado_analise = @resultado WHERE protocolo = @protocolo", CadSis.conn)
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now
        cmd.Parameters.Add("@resultado", SqlDbType.Int).Value = resultado
        cmd.Parameters.Add("@protocolo", SqlDbType.VarChar).Value = protocolo
        Return Executar(cmd)
    End Function

    ''' <summary>The grid's rows: the three action icons, the protocol and its marks.</summary>
    Public Function MontarListaGrid(lista As List(Of DadosRetorno)) As List(Of DadosRetornoGrid)
        Dim grid As New List(Of DadosRetornoGrid)
        For Each dados In lista
            If dados.solicitacao Is Nothing Then Continue For
            ' Each row costs one database lookup for its marks.
            Dim prot = CarregarProtocoloMap(dados.solicitacao.protocoloRedesim)
            grid.Add(New DadosRetornoGrid With {
                .img_detalhar = My.Resources.pesquisar,
                .img_incorporar = My.Resources.seta_baixo,
                .img_analise = My.Resources.consulta_debitos,
                .protocolo = dados.solicitacao.protocoloRedesim,
                .cnpj = dados.solicitacao.cnpj,
                .nomeEmpresarial = dados.dadosEmpresa?.nomeEmpresarial,
                .dataSolicitacao = If(dados.dadosEmpresa?.dataSolicitacao, dados.solicitacao.dataSolicitacao),
                .incorporado = If(prot IsNot Nothing AndAlso prot.data_incorporacao <> Date.MinValue, "Sim", "Não"),
                .analisado = If(prot IsNot Nothing AndAlso prot.data_analise <> Date.MinValue, "Sim", "Não")})
        Next
        Return grid
    End Function

    ''' <summary>A listing: its cells are clicked (the screen's actions), not edited.</summary>
    Public Sub AlimentaGrid(gridControl As DevExpress.XtraGrid.GridControl, gridView As DevExpress.XtraGrid.Views.Grid.GridView, lista As List(Of DadosRetornoGrid))
        gridView.OptionsBehavior.Editable = False
        gridControl.DataSource = lista
        ' Columns are built from DadosRetornoGrid's public properties, then widths are fitted to
        ' the data just bound.
        gridView.PopulateColumns()
        gridView.BestFitColumns()
    End Sub

#End Region

#Region "Incorporação"

    Private Function SoDigitos(texto As String) As String
        If texto Is Nothing Then Return Nothing
        ' Keeps only digits, e.g. "12.345/67-8" becomes "12345678". Text with no digits gives "",
        ' and Nothing stays Nothing.
        Return New String(texto.Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

    Private Function EnderecoPrincipal(dados As DadosRetorno) As Endereco
        Dim enderecos = dados.dadosEstabelecimento?.enderecos
        ' Returns the first establishment address, or Nothing when there is none.
        If enderecos Is Nothing OrElse enderecos.Count = 0 Then Return Nothing
        Return enderecos(0)
    End Function

    Private Function TextoEndereco(endereco As Endereco) As String
        If endereco Is Nothing Then Return Nothing
        ' VB's & treats Nothing as "", so a missing type leaves a leading space that Trim removes,
        ' e.g. " das Flores" becomes "DAS FLORES".
        Return Trim(endereco.tipoLogradouro?.dsTipoLogradouro & " " & endereco.logradouro).ToUpper()
    End Function

    Private Function Complementos(endereco As Endereco) As String
        If endereco?.complementos Is Nothing Then Return Nothing
        ' For example, "Sala 2" and "Bloco B" give "Sala 2 Bloco B"; an empty list gives "".
        Return String.Join(" ", endereco.complementos.Select(Function(c) c.dsComplementoLogradouro))
    End Function

    Public Function CarregaObjContribuinte(dados As DadosRetorno) As Contribuinte
        Dim endereco = EnderecoPrincipal(dados)
        Return New Contribuinte With {
            .nome = dados.dadosEmpresa?.nomeEmpresarial,
            .cnpj = SoDigitos(If(dados.dadosEmpresa?.cnpj, dados.solicitacao?.cnpj)),
            .pessoa = "J",
            .logradouro = TextoEndereco(endereco),
            .numero = endereco?.numero,
            .bairro = endereco?.bairro,
            .complemento = Complementos(endereco),
            .cep = endereco?.cep,
            .cidade = endereco?.municipio?.dsMunicipio,
            .uf = endereco?.estado,
            .telefone = dados.dadosEstabelecimento?.telefone,
            .email = dados.dadosEstabelecimento?.email}
    End Function

    Public Function CarregaObjCadastroFiscal(dados As DadosRetorno) As CadastroFiscal
        Dim endereco = EnderecoPrincipal(dados)
        Dim abertura As Date
        ' TryParse uses the current culture and fails on Nothing or "", which sets the opening
        ' date to today.
        If Not Date.TryParse(dados.dadosEmpresa?.dataInicioOperacao, abertura) Then abertura = Date.Today
        Dim area As Decimal
        ' When the area does not parse, TryParse leaves area at 0.
        Decimal.TryParse(dados.dadosEstabelecimento?.areaEstabelecimento, area)
        ' When no activity is marked principal, the CNAE code stays Nothing.
        Dim principal = dados.dadosEstabelecimento?.atividadesEconomicas?.FirstOrDefault(Function(a) a.atividadePrincipal = "True" OrElse a.atividadePrincipal = "Sim")
        Return New CadastroFiscal With {
            .razaosocial = dados.dadosEmpresa?.nomeEmpresarial,
            .nomefantasia = dados.dadosEmpresa?.nomeFantasia,
            .cpfcnpj = SoDigitos(If(dados.dadosEmpresa?.cnpj, dados.solicitacao?.cnpj)),
            .pessoa = "J - Jurídica",
            .data_abertura = abertura,
            .numero = endereco?.numero,
            .bairro = endereco?.bairro,
            .complemento = Complementos(endereco),
            .cep = endereco?.cep,
            .telefone = dados.dadosEstabelecimento?.telefone,
            .email = dados.dadosEstabelecimento?.email,
            .area_predio = area,
            .codigo_cnae_principal = principal?.cnae,
            .optante_simples = If(dados.dadosEmpresa?.opcaoSimplesNacional = "true", "S", "N")}
    End Function

    ''' <summary>The partners as taxpayers; the document (CPF or CNPJ) goes in cnpj.</summary>
    Public Function CarregaListaSocios(dados As DadosRetorno) As List(Of Contribuinte)
        Dim lista As New List(Of Contribuinte)
        If dados.socios Is Nothing Then Return lista
        For Each socio In dados.socios
            ' cpfCnpj is used first, and cpf only when cpfCnpj is Nothing.
            Dim documento = SoDigitos(If(socio.cpfCnpj, socio.cpf))
            lista.Add(New Contribuinte With {
                .nome = socio.nome,
                .cnpj = documento,
                .cpf = If(documento?.Length = 11, documento, Nothing),
                .pessoa = If(documento?.Length = 11, "F", "J"),
                .logradouro = TextoEndereco(socio.endereco),
                .numero = socio.endereco?.numero,
                .bairro = socio.endereco?.bairro,
                .complemento = Complementos(socio.endereco),
                .cep = socio.endereco?.cep,
                .cidade = socio.endereco?.municipio?.dsMunicipio,
                .uf = socio.endereco?.estado,
                .telefone = socio.contato?.telefone1,
                .email = socio.contato?.correioEletronico})
        Next
        Return lista
    End Function

    Public Function CarregaObjSocio(cadastro As Integer, contribuinte As Integer) As SocioCadastro
        ' Partner links are always written under sistema 3 and the working year, so the same
        ' partner gets a new link in each year.
        Return New SocioCadastro With {.sistema = 3, .cadastro = cadastro, .contribuinte = contribuinte, .exercicio = CadSis.WkExercicio}
    End Function

    Private Sub ParametrosContribuinte(cmd As SqlCommand, c As Contribuinte)
        ' codigo serves as the inserted key in GravarContribuinte and as the WHERE match in
        ' AtualizarContribuinte.
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = c.codigo
        cmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = If(CObj(c.nome), DBNull.Value)
        cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = If(CObj(c.cpf), DBNull.Value)
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = If(CObj(c.cnpj), DBNull.Value)
        cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = If(CObj(c.pessoa), DBNull.Value)
        cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = If(CObj(c.logradouro), DBNull.Value)
        cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = If(CObj(c.numero), DBNull.Value)
        cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = If(CObj(c.bairro), DBNull.Value)
        cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = If(CObj(c.complemento), DBNull.Value)
        cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = If(CObj(c.cep), DBNull.Value)
        cmd.Parameters.Add("@telefone", SqlDbType.VarChar).Value = If(CObj(c.telefone), DBNull.Value)
        cmd.Parameters.Add("@email", SqlDbType.VarChar).Value = If(CObj(c.email), DBNull.Value)
        ' The same moment and the logged user stamp the import columns.
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
    End Sub

    ''' <summary>Rows written (1), or -1 on error.</summary>
    Public Function GravarContribuinte(c As Contribuinte) As Integer
        ' nacionalidade is a fixed literal, and criado_em and the import date receive the same
        ' @data.
        Dim cmd As New SqlCommand("INSERT INTO tb_contribuinte (codigo, nome, cpf, cnpj, pessoa, logradouro, numero, bairro, complemento, cep, tel_comercial, email, nacionalidade, criado_em, viarapida_dataimportacao, viarapida_usuarioimportacao) " &
                                  "VALUES (@codigo, @nome, @cpf, @cnpj, @pessoa, @logradouro, @numero, @bairro, @complemento, @cep, @telefone, @email, 'BRASILEIRO(A)', @data, @data, @usuario)", CadSis.conn)
        ParametrosContribuinte(cmd, c)
        Return Executar(cmd)
    End Function

    Public Function AtualizarContribuinte(c As Contribuinte) As Integer
        ' codigo, criado_em and nacionalidade are not changed; only the data fields and the import
        ' stamps are rewritten.
        Dim cmd As New SqlCommand("UPDATE tb_contribuinte SET nome = @nome, cpf = @cpf, cnpj = @cnpj, pessoa = @pessoa, logradouro = @logradouro, numero = @numero, bairro = @bairro, complemento = @complemento, cep = @cep, tel_comercial = @telefone, email = @email, viarapida_dataimportacao = @data, viarapida_usuarioimportacao = @usuario WHERE codigo = @codigo", CadSis.conn)
        ParametrosContribuinte(cmd, c)
        Return Executar(cmd)
    End Function

    Public Function ObterCodigoContribuinteCNPJ(cnpj As String) As Integer
        ' The lowest codigo among rows with no dt_exclusao is returned, or 0 when there is no such
        ' row.
        Dim cmd As New SqlCommand("SELECT TOP 1 codigo FROM tb_contribuinte WHERE cnpj = @cnpj AND dt_exclusao IS NULL ORDER BY codigo", CadSis.conn)
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = If(CObj(cnpj), DBNull.Value)
        Return CInt(If(Escalar(cmd), 0))
    End Function

    Private Sub ParametrosCadastroFiscal(cmd As SqlCommand, f As CadastroFiscal)
        cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = f.cadastro
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = f.contribuinte
        cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = If(CObj(f.razaosocial), DBNull.Value)
        cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = If(CObj(f.nomefantasia), DBNull.Value)
        cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = If(CObj(f.pessoa), DBNull.Value)
        ' A Date parameter drops the time of day.
        cmd.Parameters.Add("@data_abertura", SqlDbType.Date).Value = f.data_abertura
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(CObj(f.cpfcnpj), DBNull.Value)
        cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = If(CObj(f.numero), DBNull.Value)
        cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = If(CObj(f.bairro), DBNull.Value)
        cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = If(CObj(f.complemento), DBNull.Value)
        cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = If(CObj(f.cep), DBNull.Value)
        cmd.Parameters.Add("@telefone", SqlDbType.VarChar).Value = If(CObj(f.telefone), DBNull.Value)
        cmd.Parameters.Add("@area_predio", SqlDbType.Decimal).Value = f.area_predio
        cmd.Parameters.Add("@cnae", SqlDbType.VarChar).Value = If(CObj(f.codigo_cnae_principal), DBNull.Value)
        cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = If(CObj(f.optante_simples), DBNull.Value)
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
    End Sub

    Public Function GravarCadastroFiscal(f As CadastroFiscal) As Integer
        ' fora_municipio is written as the literal 'N'.
        Dim cmd As New SqlCommand("INSERT INTO tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, nomefantasia, pessoa, data_abertura, cpfcnpj, numero, bairro, complemento, cep, tel_comercial, area_predio, codigo_cnae_principal, optante_simples, fora_municipio, viarapida_dataimportacao, viarapida_usuarioimportacao) " &
                                  "VALUES (@cadastro, @contribuinte, @razaosocial, @nomefantasia, @pessoa, @data_abertura, @cpfcnpj, @numero, @bairro, @complemento, @cep, @telefone, @area_predio, @cnae, @optante_simples, 'N', @data, @usuario)", CadSis.conn)
        ParametrosCadastroFiscal(cmd, f)
        Return Executar(cmd)
    End Function

    Public Function AtualizarCadastroFiscal(f As CadastroFiscal) As Integer
        ' The update stamps the viarapida_dataatualizacao columns rather than the import columns,
        ' and it leaves the cadastro's contribuinte unchanged.
        Dim cmd As New SqlCommand("UPDATE tb_cadastro_fiscal SET razaosocial = @razaosocial, nomefantasia = @nomefantasia, pessoa = @pessoa, data_abertura = @data_abertura, cpfcnpj = @cpfcnpj, numero = @numero, bairro = @bairro, complemento = @complemento, cep = @cep, tel_comercial = @telefone, area_predio = @area_predio, codigo_cnae_principal = @cnae, optante_simples = @optante_simples, viarapida_dataatualizacao = @data, viarapida_usuarioatualizacao = @usuario WHERE cadastro = @cadastro", CadSis.conn)
        ParametrosCadastroFiscal(cmd, f)
        Return Executar(cmd)
    End Function

    Public Function ObterCodigoCadastroFiscalCNPJ(contribuinte As Integer, cnpj As String) As Integer
        ' Matches owner and document together, taking the lowest cadastro, or 0 when none matches.
        Dim cmd As New SqlCommand("SELECT TOP 1 cadastro FROM tb_cadastro_fiscal WHERE contribuinte = @contribuinte AND cpfcnpj = @cnpj ORDER BY cadastro", CadSis.conn)
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = If(CObj(cnpj), DBNull.Value)
        Return CInt(If(Escalar(cmd), 0))
    End Function

    ''' <summary>
    ''' The municipal inscription of the fiscal register that holds a CNPJ (its register number when
    ''' the inscription is blank), or "".
    ''' </summary>
    Public Function ObterInscricaoCadastroFiscal(cnpj As String) As String
        ' Cancelled registers, those with a data_cancelamento, are skipped, and the lowest
        ' cadastro wins.
        Dim cmd As New SqlCommand("SELECT TOP 1 inscr_municipal, cadastro FROM tb_cadastro_fiscal WHERE cpfcnpj = @cnpj AND data_cancelamento IS NULL ORDER BY cadastro", CadSis.conn)
        ' The CNPJ is reduced to digits to match the digit-only cpfcnpj written by the
        ' incorporation.
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = If(CObj(SoDigitos(cnpj)), DBNull.Value)
        Dim tabela As New DataTable
        Try
            Dim adaptador As New SqlDataAdapter(cmd)
            adaptador.Fill(tabela)
        Catch ex As Exception
            Return ""
        End Try
        If tabela.Rows.Count = 0 Then Return ""
        ' A NULL inscription gives "" through ToString, which falls back to the register number.
        Dim inscricao = Trim(tabela.Rows(0)("inscr_municipal").ToString())
        Return If(inscricao <> "", inscricao, tabela.Rows(0)("cadastro").ToString())
    End Function

    Public Function ContarSocio(s As SocioCadastro) As Integer
        Dim cmd As New SqlCommand("SELECT COUNT(*) FROM tb_socios WHERE sistema = @sistema AND cadastro = @cadastro AND contribuinte = @contribuinte AND exercicio = @exercicio", CadSis.conn)
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = s.sistema
        cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = s.cadastro
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = s.contribuinte
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = s.exercicio
        ' A nonzero count means this exact link already exists in tb_socios.
        Return CInt(Escalar(cmd))
    End Function

    ''' <summary>
    ''' Inserts the link without checking for one already there; ContarSocio is the check for that.
    ''' </summary>
    Public Function GravarSocio(s As SocioCadastro) As Integer
        Dim cmd As New SqlCommand("INSERT INTO tb_socios (sistema, cadastro, contribuinte, exercicio) VALUES (@sistema, @cadastro, @contribuinte, @exercicio)", CadSis.conn)
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = s.sistema
        cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = s.cadastro
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = s.contribuinte
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = s.exercicio
        Return Executar(cmd)
    End Function

#End Region

End Class
