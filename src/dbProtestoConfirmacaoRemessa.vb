Imports System.Text
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
''' <summary>
''' Data-access helper for the confirmation screen. It reads and writes controls on the
''' FrmProtestoConfirmacaoRemessa default instance and shares the connection conn, opening it when
''' closed and closing it after each command. A caller must therefore not expect conn to stay open
''' after calling any of these methods.
''' </summary>
Public Class dbProtestoConfirmacaoRemessa

    ''' <summary>
    ''' Resets the query filters, and the movement date goes back to today's date.
    ''' </summary>
    Public Sub Limpar()
        FrmProtestoConfirmacaoRemessa.TxtUF.Text = ""
        FrmProtestoConfirmacaoRemessa.TxtApresentante.Text = ""
        FrmProtestoConfirmacaoRemessa.TxtDataMovimento.Text = Now.Date

    End Sub





    ''' <summary>
    ''' Reads codigo_bp from the tb_empresa row of the current exercise (WkExercicio) as a single
    ''' scalar. Returns an empty string when any step of the lookup throws.
    ''' </summary>
    Function BuscaCodigoBP()
        Dim obj_apresentante As String = ""
        Try
            Dim sql As New SqlCommand("", conn)
            sql.CommandText = "Select codigo_bp from tb_empresa where exercicio_corrente = @exercicio"
            sql.Parameters.AddWithValue("@exercicio", WkExercicio)
            sql.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            obj_apresentante = sql.ExecuteScalar()
            conn.Close()
            Return obj_apresentante
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Loads the service URL, user and password from tb_empresa, then posts a SOAP request for the
    ''' given state, presenter and movement date. It fills the grid from the response and returns
    ''' the description that FormatarRetornoXML extracts. Returns Nothing, after a message box, when
    ''' the configuration is incomplete or any step throws.
    ''' </summary>
    Public Function ConsultaConfirmacaoRemessa(uf As String, apresentante As String, data_movimento As String)
        Try

            Dim url_protesto As String = ""
            Dim usuario_protesto As String = ""
            Dim senha_protesto As String = ""

            Dim ds0 As New DataSet
            Dim da0 As New SqlDataAdapter("Select * from tb_empresa where exercicio_corrente = @exercicio", conn)
            da0.SelectCommand.Parameters.AddWithValue("@exercicio", WkExercicio)
            da0.Fill(ds0)

            ' Only the first row is read. With no row for the exercise, all three settings stay
            ' empty and the check below stops before any network call.
            If ds0.Tables(0).Rows.Count > 0 Then
                With ds0.Tables(0).Rows(0)
                    If Not IsDBNull(.Item("url_protesto")) Then url_protesto = .Item("url_protesto").ToString
                    If Not IsDBNull(.Item("usuario_protesto")) Then usuario_protesto = .Item("usuario_protesto").ToString
                    If Not IsDBNull(.Item("senha_protesto")) Then senha_protesto = .Item("senha_protesto").ToString
                End With
            End If

            ' Or evaluates all three comparisons, so a single empty setting is enough to abort.
            If url_protesto = "" Or usuario_protesto = "" Or senha_protesto = "" Then
                MsgBox("Parametros de Configuração Inválido!")
                Exit Function
            End If


            Dim data_consultar As String = ""


            ' Turns dd/mm/yyyy text into the yyyy-mm-dd form of xsd:date. Mid is 1-based, so
            ' positions 7-10 give the year, 4-5 the month and 1-2 the day.
            data_consultar = Mid(data_movimento, 7, 4) & "-" & Mid(data_movimento, 4, 2) & "-" & Mid(data_movimento, 1, 2)

            ' Ação SOAPAction
            Dim soapAction As String = "http://www.protesto.com.br#Remessa"

            ' Corpo SOAP conforme o WSDL
            Dim soapEnvelope As String = "<soapenv:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:prot=""http://www.protesto.com.br/cra/webservice/protesto_v2.php"">" &
                                         "<soapenv:Header/>" &
                                         "<soapenv:Body>" &
                                            "<prot:Retorno soapenv:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"">" &
                                                  "<uf xsi:type=""xsd:string"">" & uf & "</uf>" &
                                                  "<apresentante xsi:type=""xsd:string"">" & apresentante & "</apresentante>" &
                                                  "<data_movimento xsi:type=""xsd:date"">" & data_consultar & "</data_movimento>" &
                                            "</prot:Retorno>" &
                                         "</soapenv:Body>" &
                                         "</soapenv:Envelope>"

            ' Criar o cliente da API REST para o SOAP
            Dim restClient As New RestSharp.RestClient(url_protesto)

            ' Criar uma requisição REST POST para o serviço SOAP
            Dim request As New RestSharp.RestRequest(RestSharp.Method.POST)

            ' User and password are joined with a colon and then Base64-encoded over their UTF-8
            ' bytes, which is the HTTP Basic authorization format.
            Dim credentials As String = String.Format("{0}:{1}", usuario_protesto, senha_protesto)
            ' Codificar credenciais em Base64
            Dim byteCredentials As Byte() = System.Text.Encoding.UTF8.GetBytes(credentials)
            Dim base64Credentials As String = Convert.ToBase64String(byteCredentials)

            ' Criar o cabeçalho de autorização Basic com as credenciais codificadas em Base64
            Dim authHeader As String = String.Format("Basic {0}", base64Credentials)

            ' Adicionar headers necessários
            request.AddHeader("Content-Type", "text/xml; charset=utf-8")
            ' The SOAPAction header names the operation, and the body below carries the Retorno
            ' element.
            request.AddHeader("SOAPAction", soapAction)
            request.AddHeader("Authorization", authHeader)

            ' Adicionar o conteúdo SOAP ao corpo da solicitação
            request.AddParameter("text/xml", soapEnvelope, RestSharp.ParameterType.RequestBody)

            ' Executar a solicitação e obter a resposta
            Dim response As RestSharp.IRestResponse = restClient.Execute(request)

            ' Obter o conteúdo XML retornado
            Dim responseXml As String = response.Content.ToString()

            ' The raw response is parsed twice. alimentarGrid binds the titulo table to the grid,
            ' then FormatarRetornoXML pulls the description. An exception in the request or in
            ' alimentarGrid lands in the catch below.
            alimentarGrid(responseXml)
            Dim retorno As String = FormatarRetornoXML(responseXml)

            Return retorno

        Catch ex As Exception

            ' This message appears for any exception in the try block, including network or
            ' parsing failures, not only for an empty result.
            MsgBox("NAO EXISTEM TITULOS CONFIRMADOS PARA O APRESENTANTE " & apresentante & " NA DATA ESPECIFICADA " & data_movimento & "" & "")
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' The service returns the data as escaped XML text inside the resposta element. This reads
    ''' that text, parses it into a DataSet and binds the table named titulo to GridItens, which
    ''' importar later iterates.
    ''' </summary>
    Public Sub alimentarGrid(xml As String)

        ' Seu XML em formato de string
        Dim xmlString As String = xml

        ' Carregar o XML em um documento XmlDocument
        Dim xmlDoc As New System.Xml.XmlDocument()
        ' With no resolver, loading the outer envelope never fetches external entities or DTD
        ' references.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(xmlString)

        ' Selecionar o nó que contém o conteúdo XML codificado
        Dim respostaNode As System.Xml.XmlNode = xmlDoc.GetElementsByTagName("resposta")(0)

        ' Obter o conteúdo XML dentro do nó “resposta”
        Dim xmlContent As String = respostaNode.InnerText

        ' Converter o conteúdo XML codificado em um DataSet
        Dim ds As New DataSet()
        ' InnerText unescapes the nested document, so a second reader can parse it as real XML.
        Using reader As New StringReader(xmlContent)
            Dim settings As New XmlReaderSettings()
            ' The inner document is also read with DTDs rejected and no resolver.
            settings.DtdProcessing = DtdProcessing.Prohibit
            settings.XmlResolver = Nothing
            Using xmlReader As XmlReader = XmlReader.Create(reader, settings)
                ' ReadXml infers one DataTable per repeating element. Each titulo element becomes
                ' a row, with its child elements as columns such as nome_arquivo, valor and
                ' nosso_numero, which importar reads by name.
                ds.ReadXml(xmlReader)
            End Using
        End Using

        ' Preencher o DataGridView com os dados do DataSet
        If ds.Tables.Contains("titulo") Then

            FrmProtestoConfirmacaoRemessa.GridItens.DataSource = ds.Tables("titulo")
        Else
            ' When no titulo table exists, the grid keeps whatever data source it had before.
            MessageBox.Show("Tabela <titulo> não encontrada.")
        End If


    End Sub

    ''' <summary>
    ''' Strips an ISO-8859-1 declaration, reloads the response and finds RemessaResponse/resposta
    ''' under the ns1 namespace. It converts that node to JSON and maps it onto Resposta to read the
    ''' occurrence description. Any failure is returned as text rather than thrown.
    ''' </summary>
    Public Function FormatarRetornoXML(xmlRetorno As String) As String
        Try
            ' Remover a declaração XML de início, se existir
            Dim pattern As String = "<\?xml version=""1\.0"" encoding=""ISO-8859-1""(?: standalone=""no"")?\s*\?>\s*"
            ' Only a declaration with exactly this version and encoding, optionally with
            ' standalone="no", is removed together with the whitespace after it. Other
            ' declarations pass through unchanged.
            Dim cleanedXml As String = Regex.Replace(xmlRetorno, pattern, "")

            ' Carregar o XML cleaned como um documento XmlDocument
            Dim xmlDoc As New XmlDocument()
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(cleanedXml)

            ' Adicionar o namespace ao XmlNamespaceManager
            Dim nsManager As New XmlNamespaceManager(xmlDoc.NameTable)
            ' The URI must match the response's namespace exactly, or SelectSingleNode finds
            ' nothing and the conversion below fails.
            nsManager.AddNamespace("ns1", "http://www.protesto.com.br/cra/webservice/protesto_v2.php")

            ' Selecionar o nó de resposta usando o namespace
            Dim respostaNode As XmlNode = xmlDoc.SelectSingleNode("//ns1:RemessaResponse/resposta", nsManager)

            ' Converter o nó de resposta para JSON
            Dim jsonString As String = Newtonsoft.Json.JsonConvert.SerializeXmlNode(respostaNode)

            ' Desserializar o JSON para o objeto Resposta
            Dim jsonResultado As Resposta = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Resposta)(jsonString)

            ' Extrair a descrição
            Dim descricao As String = jsonResultado.RespostaData.Relatorio.Comarcas.Comarca.Ocorrencias.Ocorrencia.Descricao

            ' The description sits at the end of the Comarcas.Comarca.Ocorrencias.Ocorrencia
            ' chain. A null anywhere on that chain raises and ends in the catch.
            Return descricao
        Catch ex As Exception
            ' Failures come back as ordinary strings, so callers can tell them from a description
            ' only by this prefix.
            Return "Erro: " & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' For each grid row, it inserts a record into tb_protesto_confirmacao_remessa. It then stamps
    ''' registry, protocol number and protocol date on the matching tb_protesto_log_detalhes row.
    ''' Returns an empty string on success, the cancel message for an already imported file, or
    ''' "Erro" on any exception. Rows are committed one at a time, so a failure partway leaves
    ''' earlier rows stored.
    ''' </summary>
    Public Function importar(data_movimento As Date)
        Try
            Dim nome_arquivo As String = ""
            Dim Msg As String = ""
            Dim Confirma As String = ""

            For Each row As DataGridViewRow In FrmProtestoConfirmacaoRemessa.GridItens.Rows
                nome_arquivo = row.Cells("nome_arquivo").Value

                ' The duplicate check runs only for the first row, because Confirma becomes "S"
                ' right after. Later rows are inserted without a check.
                If Confirma = "" Then
                    If verifica_importacao(nome_arquivo, data_movimento) > 0 Then
                        Msg = "Arquivo ja importado! ** Operação Cancelada **"
                        ' Leaving here happens before any insert, so a repeated file changes
                        ' neither table.
                        Exit For
                    End If
                End If

                Confirma = "S"

                Dim sql As New SqlCommand("", conn)
                sql.CommandText = "INSERT INTO tb_protesto_confirmacao_remessa(nome_arquivo,numero_titulo,numero_cartorio,numero_protocolo,data_protocolo,apresentante,nosso_numero,valor,saldo,tipo_ocorrencia,complemento_irregularidade,data_movimento,data_importacao,usuario) values(@nome_arquivo,@numero_titulo,@numero_cartorio,@numero_protocolo,@data_protocolo,@apresentante,@nosso_numero,@valor,@saldo,@tipo_ocorrencia,@complemento_irregularidade,@data_movimento,@data_importacao,@usuario)"
                sql.Parameters.Add("@nome_arquivo", SqlDbType.VarChar, 20).Value = row.Cells("nome_arquivo").Value
                sql.Parameters.Add("@numero_titulo", SqlDbType.VarChar, 50).Value = row.Cells("numero_titulo").Value
                sql.Parameters.Add("@numero_cartorio", SqlDbType.VarChar, 10).Value = row.Cells("numero_cartorio").Value
                sql.Parameters.Add("@numero_protocolo", SqlDbType.VarChar, 10).Value = row.Cells("numero_protocolo").Value
                ' data_protocolo arrives as ddmmyyyy with no separators. Positions 5-8, 3-4 and
                ' 1-2 are rearranged into yyyy-mm-dd.
                sql.Parameters.Add("@data_protocolo", SqlDbType.Date).Value = Mid(row.Cells("data_protocolo").Value, 5, 4) & "-" & Mid(row.Cells("data_protocolo").Value, 3, 2) & "-" & Mid(row.Cells("data_protocolo").Value, 1, 2)
                sql.Parameters.Add("@apresentante", SqlDbType.VarChar, 3).Value = row.Cells("apresentante").Value
                sql.Parameters.Add("@nosso_numero", SqlDbType.VarChar, 50).Value = row.Cells("nosso_numero").Value
                ' valor carries 14 digits with two implied decimals: the first 12 are the whole
                ' part and the last 2 the cents. For example, "00000000012345" becomes
                ' "000000000123,45", which is 123.45.
                sql.Parameters.Add("@valor", SqlDbType.Decimal).Value = Mid(row.Cells("valor").Value, 1, 12) & "," & Mid(row.Cells("valor").Value, 13, 2)
                sql.Parameters.Add("@saldo", SqlDbType.Decimal).Value = Mid(row.Cells("saldo").Value, 1, 12) & "," & Mid(row.Cells("saldo").Value, 13, 2)
                sql.Parameters.Add("@tipo_ocorrencia", SqlDbType.VarChar, 30).Value = row.Cells("tipo_ocorrencia").Value
                sql.Parameters.Add("@complemento_irregularidade", SqlDbType.VarChar, 30).Value = row.Cells("complemento_irregularidade").Value
                sql.Parameters.Add("@data_movimento", SqlDbType.Date).Value = data_movimento
                sql.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now
                sql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                sql.ExecuteNonQuery()
                sql = Nothing
                conn.Close()

                'atualizar log de detalhes do protesto
                Dim exercicio_detalh As Integer = Mid(row.Cells("nosso_numero").Value, 1, 4)
                ' nosso_numero packs the exercise in its first four characters and the certificate
                ' in the next ten, both converted to Integer to find the log row.
                Dim certidao As Integer = Mid(row.Cells("nosso_numero").Value, 5, 10)
                ' This split uses the actual length of valor, taking all but the last two
                ' characters as the whole part. For a 14-character value, it gives the same amount
                ' as the insert above.
                Dim tam_texto_remessa As Integer = Len(row.Cells("valor").Value)
                Dim valor_titulo As Decimal = Mid(row.Cells("valor").Value, 1, tam_texto_remessa - 2) & "," & Mid(row.Cells("valor").Value, tam_texto_remessa - 1, 2)

                sql = New SqlCommand("", conn)
                ' Only log rows whose numero_protocolo is still empty are updated, matched on
                ' exercise, certificate and amount. A row that already has a protocol is never
                ' overwritten, and an amount mismatch updates nothing without raising an error.
                sql.CommandText = "UPDATE tb_protesto_log_detalhes SET codigo_cartorio = @codigo_cartorio,numero_protocolo=@numero_protocolo,data_protocolo=@data_protocolo " &
                                                            "WHERE exercicio = @exercicio and certidao=@certidao and valor_titulo=@valor_titulo and numero_protocolo =''"

                sql.Parameters.Add("@codigo_cartorio", SqlDbType.Int).Value = row.Cells("numero_cartorio").Value
                sql.Parameters.Add("@numero_protocolo", SqlDbType.VarChar, 10).Value = row.Cells("numero_protocolo").Value
                sql.Parameters.Add("@data_protocolo", SqlDbType.Date).Value = Mid(row.Cells("data_protocolo").Value, 5, 4) & "-" & Mid(row.Cells("data_protocolo").Value, 3, 2) & "-" & Mid(row.Cells("data_protocolo").Value, 1, 2)
                sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio_detalh
                sql.Parameters.Add("@certidao", SqlDbType.Int).Value = certidao
                sql.Parameters.Add("@valor_titulo", SqlDbType.Decimal).Value = valor_titulo
                If conn.State = ConnectionState.Closed Then conn.Open()
                sql.ExecuteNonQuery()
                conn.Close()


            Next

            ' Msg stays empty unless the duplicate check cancelled the loop.
            Return Msg

        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Counts rows already stored for this file name and movement date. importar treats any count
    ''' above zero as an earlier import.
    ''' </summary>
    Public Function verifica_importacao(nome_arquivo As String, data_movimento As Date)
        Dim wk_tot As Integer = 0

        Dim sql As New SqlCommand("", conn)

        sql.CommandText = "Select count(*) from tb_protesto_confirmacao_remessa where nome_arquivo = @nome_arquivo and data_movimento = @data_movimento"
        ' The parameter names are written without @, and SqlClient matches them to @nome_arquivo
        ' and @data_movimento in the query.
        sql.Parameters.Add("nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo
        sql.Parameters.Add("data_movimento", SqlDbType.Date).Value = data_movimento

        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        wk_tot = sql.ExecuteScalar()
        conn.Close()

        Return wk_tot
    End Function

    ''' <summary>
    ''' Counts tb_protesto_controle rows with this web-service file name that are flagged as
    ''' transmitted ('S'). A positive count means the file was sent through the service.
    ''' </summary>
    Public Function verifica_remessa_webservice(nome_arquivo As String)
        Dim wk_tot As Integer = 0

        Dim sql As New SqlCommand("", conn)

        sql.CommandText = "Select count(*) from tb_protesto_controle where nome_arq_webservice = @nome_arquivo and transmitido_webservice='S'"
        sql.Parameters.Add("nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo

        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        wk_tot = sql.ExecuteScalar()
        conn.Close()

        Return wk_tot
    End Function

End Class
