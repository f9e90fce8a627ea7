' Lists protest remittance control rows that have not yet gone to the web service, and builds an
' XML remittance from each record's header, transaction and trailer tables. It wraps that XML in a
' SOAP envelope, posts it with Basic authentication to the endpoint stored in tb_empresa, and
' reduces the reply to a single description string. Every query runs on the shared connection
' conn, opening it when it is closed and closing it after each successful scalar or non-query
' call, even if it was already open. The Atualiza methods then mark the control, detail and log
' rows as sent, which removes them from the next grid load. Failures are mostly swallowed and
' turned into sentinel returns such as 0, "", "Erro" or "Erro: " plus the message.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports Newtonsoft.Json
Imports RestSharp
Public Class dbProtesto_Transmissao

    Protected objUtils As New Utils


    ''' <summary>
    ''' Loads the grid with control rows for the given year that have a file name but no
    ''' transmitido_webservice mark, oldest remittance first. Cells are added by position, so the
    ''' order checkbox, id, remittance date, place name, file name must match the grid's column
    ''' order. Any failure, including a bad query or a missing column, is shown in a message box,
    ''' and the rows added up to that point stay on screen.
    ''' </summary>
    Public Sub alimentaGrid(ByVal exercicio As String)
        Try
            Dim Ds As DataSet = New DataSet
            Dim DAdapter As SqlDataAdapter
            Dim strSQL As String

            strSQL = "SELECT * from tb_protesto_controle where transmitido_webservice is null and year(data_remessa) = @exercicio AND not nome_arquivo is null order by data_remessa"

            DAdapter = New SqlDataAdapter(strSQL, conn)
            DAdapter.SelectCommand.Parameters.AddWithValue("@exercicio", exercicio)
            DAdapter.Fill(Ds)
            ' Clearing first lets the method be called again, for example after a transmission,
            ' without duplicating rows.
            frmProtesto_Transmissao.GridItens.Rows.Clear()
            For Each dRow As DataRow In Ds.Tables(0).Rows
                Dim row As New DataGridViewRow
                Dim check As New DataGridViewCheckBoxCell()
                ' Every row starts unchecked, so the count refreshed at the end of the load is
                ' always 0.
                check.Value = False
                row.Cells.Add(check)

                Dim cellID As New DataGridViewTextBoxCell()
                cellID.Value = dRow("id").ToString
                row.Cells.Add(cellID)
                Dim celldata_remessa As New DataGridViewTextBoxCell()
                celldata_remessa.Value = dRow("data_remessa").ToString
                row.Cells.Add(celldata_remessa)

                Dim cellnome_praca As New DataGridViewTextBoxCell()
                cellnome_praca.Value = dRow("nome_praca").ToString
                row.Cells.Add(cellnome_praca)
                Dim cellnome_arquivo As New DataGridViewTextBoxCell()
                cellnome_arquivo.Value = dRow("nome_arquivo").ToString
                row.Cells.Add(cellnome_arquivo)

                frmProtesto_Transmissao.GridItens.Rows.Add(row)
                ' Lets the form repaint and respond while a long list is being added.
                Application.DoEvents()
                row = Nothing
            Next
            contaSelecionado()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the highest web sequence number among rows already transmitted. When nothing has
    ''' been transmitted yet, MAX yields NULL, converting that DBNull to Integer throws, and the
    ''' Catch returns 0. Any other failure also returns 0, so the caller cannot tell an empty table
    ''' from an error.
    ''' </summary>
    Public Function BuscarSequencialWeb()
        Dim wSequencial As Integer
        Dim cmd As New SqlCommand("", conn)
        Try
            cmd.CommandText = "SELECT MAX(sequencia_remessa_web) FROM tb_protesto_controle where not transmitido_webservice is null"
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wSequencial = cmd.ExecuteScalar
            conn.Close()
            Return wSequencial
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Counts the rows transmitted today, comparing only the date part of data_transmissao with
    ''' today's date. For example, three rows marked by AtualizaProtestoControle earlier today give
    ''' 3. Errors return 0.
    ''' </summary>
    Public Function BuscarSequencialWebArq()
        Dim wSequencial As Integer
        Dim cmd As New SqlCommand("", conn)
        Try
            cmd.CommandText = "SELECT count(*) FROM tb_protesto_controle where not transmitido_webservice is null and  CONVERT(DATE, data_transmissao) = @data"
            ' Passed as SqlDbType.Date, so the time of day is dropped, which matches the
            ' CONVERT(DATE, ...) on the column side.
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = Now.Date
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wSequencial = cmd.ExecuteScalar
            conn.Close()
            Return wSequencial
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Reads codigo_bp from the company row whose exercicio_corrente equals the global WkExercicio.
    ''' If no row matches, ExecuteScalar yields Nothing, and the result is Nothing rather than "". A
    ''' NULL column cannot be converted to String, so that case, like any other failure, returns "".
    ''' </summary>
    Public Function BuscaCodigoBP()
        Dim str As String = ""
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select codigo_bp from tb_empresa where exercicio_corrente = @exercicio"
            cmd.Parameters.AddWithValue("@exercicio", WkExercicio)
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            str = cmd.ExecuteScalar
            conn.Close()
            Return str
        Catch ex As Exception
            Return ""

        End Try
    End Function

    ''' <summary>
    ''' Counts the rows whose cell in the column named seleciona holds True and writes the count
    ''' into txtQtdeSelecionada. It has to be called again whenever a checkbox changes, because
    ''' nothing here keeps the count live.
    ''' </summary>
    Public Sub contaSelecionado()
        Dim total As Integer = 0
        For Each row As DataGridViewRow In frmProtesto_Transmissao.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                total += 1
            End If
        Next
        frmProtesto_Transmissao.txtQtdeSelecionada.Text = total
    End Sub


    ''' <summary>
    ''' Turns a hex string into bytes and returns their Base64 text. Spaces are removed first, so
    ''' "0A FF" becomes "0AFF", then the bytes 0x0A and 0xFF, then "Cv8=". Each pair of digits is
    ''' parsed in base 16. An odd number of digits makes the last Substring run past the end and
    ''' throw, and a non-hex pair throws a FormatException.
    ''' </summary>
    Function ConvertToBase64(input As String) As String
        Dim input2 As String = input
        Dim result As String

        input2 = input2.Replace(" ", "")
        '' Obter o comprimento da string hexadecimal
        Dim length As Integer = input2.Length

        '' Converter a string hexadecimal em bytes
        Dim bytes((length / 2) - 1) As Byte

        For i As Integer = 0 To length - 1 Step 2
            ' i is always even here, so i / 2 is a whole number even though the / operator
            ' produces a Double.
            bytes(i / 2) = Convert.ToByte(input2.Substring(i, 2), 16)
        Next

        '' Converter os bytes para base64
        result = Convert.ToBase64String(bytes)

        '' Retornar a string base64
        Return result
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes of the input with SHA-256 and returns 64 lowercase hex characters,
    ''' two per byte. For example, the byte 0x0F becomes "0f" because of the x2 format.
    ''' </summary>
    Function GetSHA256Hash(input As String) As String
        Using sha256 As SHA256 = SHA256.Create()
            '' Calcular o hash SHA256
            Dim hashBytes As Byte() = sha256.ComputeHash(System.Text.Encoding.UTF8.GetBytes(input))

            '' Converter os bytes do hash para uma string hexadecimal
            Dim sb As New StringBuilder()
            For Each b As Byte In hashBytes
                sb.Append(b.ToString("x2"))
            Next

            '' Retornar a string hexadecimal do hash SHA256
            Return sb.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Same lookup pattern as BuscaCodigoBP, but reads ibge_comarca. That is the kind of value
    ''' CriaArquivoRemessa expects in its ibge argument and writes into the CodMun attribute. It
    ''' returns Nothing when no company row matches and "" on failure.
    ''' </summary>
    Public Function BuscaIbge()

        Dim str As String = ""
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select ibge_comarca from tb_empresa where exercicio_corrente = @exercicio"
            cmd.Parameters.AddWithValue("@exercicio", WkExercicio)
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            str = cmd.ExecuteScalar
            conn.Close()
            Return str
        Catch ex As Exception
            Return ""

        End Try
    End Function

    ''' <summary>
    ''' Returns the id of the first tb_protesto_log row linked to the given control id. When no log
    ''' row exists, ExecuteScalar returns Nothing, which converts to 0 in the Double. If several
    ''' rows match, only the first one returned is used.
    ''' </summary>
    Public Function BuscaIdLog(ByVal wid As Double)

        Dim str As Double = 0
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select id from tb_protesto_log where id_protesto_controle = " & wid
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            str = cmd.ExecuteScalar
            conn.Close()
            Return str
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds a namespace manager on the document's own name table, mapping the SOAP-ENV prefix to
    ''' the SOAP 1.1 envelope namespace, so XPath queries can use SOAP-ENV:Envelope and similar
    ''' names.
    ''' </summary>
    Public Function GetXmlNamespaceManager(ByVal xmlDoc As XmlDocument) As XmlNamespaceManager
        Dim manager As New XmlNamespaceManager(xmlDoc.NameTable)
        manager.AddNamespace("SOAP-ENV", "http://schemas.xmlsoap.org/soap/envelope/")
        Return manager
    End Function

    ''' <summary>
    ''' Sends one remittance. It reads the endpoint, user and password for WkExercicio, builds the
    ''' file content with RegistroCartorioProtestoWebService, places it as CDATA inside a SOAP
    ''' Remessa call along with uf and the file name, and posts it. The entities in the reply are
    ''' then unescaped so that the inner answer becomes real markup that FormatarRetornoXML can
    ''' navigate. It returns that method's description, an error text, or Nothing when configuration
    ''' is missing.
    ''' </summary>
    Public Function CriaArquivoRemessa(ByVal wnome_arquivo As String, ByVal wid_protesto As Integer, ByVal ibge As String, ByVal sequencial As Integer)

        Try
            '' Define as informações de conexão com o webservice
            Dim urlWebService As String = ""
            Dim usuarioWebService As String = ""
            Dim senhaWebService As String = ""

            Dim ds As DataSet = New DataSet
            '' seleciona nas tabelas pai
            Dim SqlString As String = "Select * from tb_empresa where exercicio_corrente = @exercicio"
            Dim da As SqlDataAdapter = New SqlDataAdapter(SqlString, conn)
            da.SelectCommand.Parameters.AddWithValue("@exercicio", WkExercicio)

            da.Fill(ds)
            ' Only the first company row for the year is used, even if more than one matches.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(dr("url_protesto")) Then urlWebService = dr("url_protesto").ToString()
                If Not IsDBNull(dr("usuario_protesto")) Then usuarioWebService = dr("usuario_protesto").ToString()
                If Not IsDBNull(dr("senha_protesto")) Then senhaWebService = dr("senha_protesto").ToString()
            End If

            ' Or evaluates all three tests, and a single empty value is enough to stop. Exit
            ' Function in this untyped function returns Nothing, not a message, so callers have to
            ' handle Nothing as well.
            If urlWebService = "" Or usuarioWebService = "" Or senhaWebService = "" Then
                MsgBox("Parametros de Configuração Inválido!")
                Exit Function
            End If

            '' Define o cabeçalho "SOAPAction"
            Dim wsoapAction As String = "http://www.protesto.com.br#Remessa"
            ' The state sent in the uf element is fixed, whatever the comarca passed in.
            Dim uf As String = "SP"
            Dim nome_arquivo As String = wnome_arquivo
            Dim conteudo_arquivo As String
            conteudo_arquivo = RegistroCartorioProtestoWebService(wid_protesto, ibge, sequencial)

            ' "Erro" is the exact sentinel RegistroCartorioProtestoWebService returns from its
            ' Catch, so any other text is treated as a valid document.
            If conteudo_arquivo = "Erro" Then
                MsgBox("Erro na geração do arquivo!")
                Return "Erro na geração do arquivo!"
            End If

            '' Inclui CDATA no conteudo_arquivo
            conteudo_arquivo = "<![CDATA[" & conteudo_arquivo & "]]>"

            '' Define o corpo SOAP
            Dim corpoSoap As String = "<soapenv:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:prot=""http://www.protesto.com.br/cra/webservice/protesto_v2.php"">" &
                              "<soapenv:Body>" &
                                "<prot:Remessa soapenv:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"">" &
                                  "<uf xsi:type=""xsd:string"">" & uf & "</uf>" &
                                  "<nome_arquivo xsi:type=""xsd:string"">" & nome_arquivo & "</nome_arquivo>" &
                                  "<conteudo_arquivo xsi:type=""xsd:string"">" & conteudo_arquivo & "</conteudo_arquivo>" &
                                "</prot:Remessa>" &
                              "</soapenv:Body>" &
                            "</soapenv:Envelope>"

            ' The SOAP text goes as the raw request body with text/xml, so the service sees
            ' exactly the envelope built above.
            Dim client As New RestClient(urlWebService)
            Dim request As New RestRequest(Method.POST)

            '' Define as credenciais de autenticação
            Dim credentials As String = String.Format("{0}:{1}", usuarioWebService, senhaWebService)
            ' Basic authentication is the UTF-8 text "user:password" in Base64. For example, user
            ' "a" and password "b" give "a:b", then "YTpi", then the header "Basic YTpi".
            Dim credentialsBytes As Byte() = Encoding.UTF8.GetBytes(credentials)
            Dim credentialsBase64 As String = Convert.ToBase64String(credentialsBytes)
            Dim authHeader As String = String.Format("Basic {0}", credentialsBase64)

            '' Adiciona os cabeçalhos à requisição
            request.AddHeader("Content-Type", "text/xml; charset=utf-8")
            request.AddHeader("SOAPAction", wsoapAction)
            request.AddHeader("Authorization", authHeader)

            '' Adiciona o corpo SOAP à requisição
            request.AddParameter("text/xml", corpoSoap, ParameterType.RequestBody)

            '' Executa a requisição
            Dim response As IRestResponse = client.Execute(request)


            '' Lê a resposta
            Dim strRetorno As String = response.Content
            '' Preprocessamento da string
            strRetorno = strRetorno.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&").Replace("&apos;", "'").Replace("&quot;", Chr(34))

            '' Formatando o retorno
            Dim result As String = FormatarRetornoXML(strRetorno)

            ' FormatarRetornoXML reports its own failures as "Erro: ..." text, so an error string
            ' can reach the caller from either method.
            Return result

        Catch ex As Exception
            ' Exceptions are not passed on. The caller gets "Erro: " followed by the exception
            ' message as an ordinary return value.
            Return "Erro: " & ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Reduces the unescaped SOAP reply to one description. It removes every ISO-8859-1 XML
    ''' declaration, because after unescaping the inner document's declaration sits in the middle of
    ''' the text, and LoadXml rejects a declaration anywhere but the start. Regex.Replace removes
    ''' every match, not just a leading one. The resposta node is then converted to JSON with
    ''' Json.NET and mapped onto Resposta. If the node or any nested level is missing, the resulting
    ''' exception comes back as "Erro: " plus its message.
    ''' </summary>
    Public Function FormatarRetornoXML(ByVal xmlRetorno As String) As String

        Try
            ' Defina o padrão de expressão regular para identificar a declaração XML
            Dim declaracaoPattern As String = "<\?xml version=""1\.0"" encoding=""ISO-8859-1""(?: standalone=""no"")?\s*\?>\s*"
            '' Remova a declaração XML do início do XML
            Dim xmlSemDeclaracao As String = Regex.Replace(xmlRetorno, declaracaoPattern, "")
            Dim xmlDoc As New XmlDocument()
            ' With no resolver, DTDs or external entities named in the reply are not fetched while
            ' loading.
            xmlDoc.XmlResolver = Nothing
            '' Carrega o XML
            xmlDoc.LoadXml(xmlSemDeclaracao)

            '' Cria um objeto XmlNamespaceManager
            Dim nsManager As New XmlNamespaceManager(xmlDoc.NameTable)

            '' Adiciona os namespaces relevantes ao NamespaceManager
            nsManager.AddNamespace("ns1", "http://www.protesto.com.br/cra/webservice/protesto_v2.php")

            '' item desejado no XML
            Dim resposta As XmlNode = xmlDoc.SelectSingleNode("//ns1:RemessaResponse/resposta", nsManager)

            '' Convertendo o XmlNode para uma string JSON
            Dim xmlString As String = JsonConvert.SerializeXmlNode(resposta)

            '' Deserializar o JSON para o objeto Resposta
            Dim retorno As Resposta = JsonConvert.DeserializeObject(Of Resposta)(xmlString)

            ' Only one description is read from the reply, so any further occurrences are not
            ' returned.
            Dim result As String = retorno.RespostaData.Relatorio.Comarcas.Comarca.Ocorrencias.Ocorrencia.Descricao

            Return result
        Catch ex As Exception
            Return "Erro: " & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Builds the remittance document for one protest id: a declaration, remessa, then comarca with
    ''' CodMun set to ibge. Inside come one hd element per header row, one tr per transaction row in
    ''' linha order, and one tl per trailer row. Each attribute value is the column's text with null
    ''' characters removed, trimmed and wrapped in double quotes. Any exception returns the literal
    ''' "Erro", which CriaArquivoRemessa checks for.
    ''' </summary>
    Public Function RegistroCartorioProtestoWebService(ByVal id_protesto As Integer, ByVal ibge As String, ByVal sequencial As Integer)

        Try

            '' Criar um objeto StringBuilder para armazena o Registro do Cartório
            Dim xmlBuilder As New StringBuilder()
            '' Adicionar declaração XML
            xmlBuilder.Append("<?xml version=""1.0"" encoding=""ISO-8859-1"" standalone=""no""?>")
            '' Adicionar tags de abertura
            xmlBuilder.AppendLine("           <remessa>")
            ' The declaration above is added with Append, not AppendLine, so it shares the first
            ' line with the remessa opening tag.
            xmlBuilder.AppendLine(String.Format("                  <comarca CodMun=""{0}"" >", ibge))

            '' Seleciona nas tabelas pai
            Dim ds_pai As DataSet = New DataSet
            ' One query per table, each keyed by id_protesto. An id with no rows simply produces
            ' no elements of that kind, not an error.
            Dim SqlString As String = "select * from tb_protesto_header where id_protesto=" & id_protesto & ""
            Dim da As SqlDataAdapter = New SqlDataAdapter(SqlString, conn)
            da.Fill(ds_pai)
            '' Adicionar as tags do header
            For Each wrow As DataRow In ds_pai.Tables(0).Rows
                ' Header attributes h01 to h17 take columns c1 to c17 in order, except h04 and
                ' h08, which ignore the stored c4 and c8 and use today's date and the sequencial
                ' argument.
                xmlBuilder.AppendLine("                      <hd")

                xmlBuilder.AppendLine("                          h01=" & Chr(34) & Trim(wrow("c1").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h02=" & Chr(34) & Trim(wrow("c2").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h03=" & Chr(34) & Trim(wrow("c3").ToString.Replace(vbNullChar, "")) & Chr(34))
                ' The ddMMyyyy format already yields 8 characters for a four-digit year, so the
                ' padding changes nothing. For example, day 5 of month 3 gives "0503" followed by
                ' the year.
                xmlBuilder.AppendLine("                          h04=" & Chr(34) & Trim(Now.ToString("ddMMyyyy").PadLeft(8, CChar("0")).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h05=" & Chr(34) & Trim(wrow("c5").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h06=" & Chr(34) & Trim(wrow("c6").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h07=" & Chr(34) & Trim(wrow("c7").ToString.Replace(vbNullChar, "")) & Chr(34))
                ' The sequence number is the one passed in by the caller, not the value stored in
                ' the header row.
                xmlBuilder.AppendLine("                          h08=" & Chr(34) & Trim(sequencial.ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h09=" & Chr(34) & Trim(wrow("c9").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h10=" & Chr(34) & Trim(wrow("c10").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h11=" & Chr(34) & Trim(wrow("c11").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h12=" & Chr(34) & Trim(wrow("c12").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h13=" & Chr(34) & Trim(wrow("c13").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h14=" & Chr(34) & Trim(wrow("c14").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h15=" & Chr(34) & Trim(wrow("c15").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h16=" & Chr(34) & Trim(wrow("c16").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          h17=" & Chr(34) & Trim(wrow("c17").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                      />")

            Next

            '' Seleciona os dados do detalhe
            Dim ds As DataSet = New DataSet
            ' Ordering by linha keeps the transactions in the same order as the stored lines.
            SqlString = "select * from tb_protesto_transacao where id_protesto=" & id_protesto & " order by linha"
            da = New SqlDataAdapter(SqlString, conn)
            da.Fill(ds)
            For Each wrow As DataRow In ds.Tables(0).Rows
                ' Each column cN becomes attribute tNN with two digits, c1 as t01 up to c52 as
                ' t52. Only t04, t05, t07, t09, t23, t27, t29 and t39 go through the accent and
                ' ASCII clean-up. The others are sent as stored.
                xmlBuilder.AppendLine("                      <tr")
                xmlBuilder.AppendLine("                          t01=" & Chr(34) & Trim(wrow("c1").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t02=" & Chr(34) & Trim(wrow("c2").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t03=" & Chr(34) & Trim(wrow("c3").ToString.Replace(vbNullChar, "")) & Chr(34))
                ' RemoveAcentos runs first so that letters in its table keep a readable base
                ' letter. Only characters it does not cover become "?" in RemoveUnicode.
                xmlBuilder.AppendLine("                          t04=" & Chr(34) & Trim(RemoveUnicode((RemoveAcentos(wrow("c4").ToString))).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t05=" & Chr(34) & Trim(RemoveUnicode((RemoveAcentos(wrow("c5").ToString))).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t06=" & Chr(34) & Trim(wrow("c6").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t07=" & Chr(34) & Trim((RemoveUnicode((RemoveAcentos(wrow("c7").ToString)))).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t08=" & Chr(34) & Trim(wrow("c8").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t09=" & Chr(34) & Trim(RemoveUnicode((RemoveAcentos(wrow("c9").ToString))).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t10=" & Chr(34) & Trim(wrow("c10").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t11=" & Chr(34) & Trim(wrow("c11").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t12=" & Chr(34) & Trim(wrow("c12").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t13=" & Chr(34) & Trim(wrow("c13").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t14=" & Chr(34) & Trim(wrow("c14").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t15=" & Chr(34) & Trim(wrow("c15").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t16=" & Chr(34) & Trim(wrow("c16").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t17=" & Chr(34) & Trim(wrow("c17").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t18=" & Chr(34) & Trim(wrow("c18").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t19=" & Chr(34) & Trim(wrow("c19").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t20=" & Chr(34) & Trim(wrow("c20").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t21=" & Chr(34) & Trim(wrow("c21").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t22=" & Chr(34) & Trim(wrow("c22").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t23=" & Chr(34) & Trim(RemoveUnicode((RemoveAcentos(wrow("c23").ToString))).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t24=" & Chr(34) & Trim(wrow("c24").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t25=" & Chr(34) & Trim(wrow("c25").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t26=" & Chr(34) & Trim(wrow("c26").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t27=" & Chr(34) & Trim(RemoveUnicode((RemoveAcentos(wrow("c27").ToString))).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t28=" & Chr(34) & Trim(wrow("c28").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t29=" & Chr(34) & Trim(RemoveUnicode((RemoveAcentos(wrow("c29").ToString))).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t30=" & Chr(34) & Trim(wrow("c30").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t31=" & Chr(34) & Trim(wrow("c31").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t32=" & Chr(34) & Trim(wrow("c32").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t33=" & Chr(34) & Trim(wrow("c33").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t34=" & Chr(34) & Trim(wrow("c34").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t35=" & Chr(34) & Trim(wrow("c35").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t36=" & Chr(34) & Trim(wrow("c36").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t37=" & Chr(34) & Trim(wrow("c37").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t38=" & Chr(34) & Trim(wrow("c38").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t39=" & Chr(34) & Trim(RemoveUnicode((RemoveAcentos(wrow("c39").ToString))).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t40=" & Chr(34) & Trim(wrow("c40").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t41=" & Chr(34) & Trim(wrow("c41").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t42=" & Chr(34) & Trim(wrow("c42").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t43=" & Chr(34) & Trim(wrow("c43").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t44=" & Chr(34) & Trim(wrow("c44").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t45=" & Chr(34) & Trim(wrow("c45").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t46=" & Chr(34) & Trim(wrow("c46").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t47=" & Chr(34) & Trim(wrow("c47").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t48=" & Chr(34) & Trim(wrow("c48").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t49=" & Chr(34) & Trim(wrow("c49").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t50=" & Chr(34) & Trim(wrow("c50").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t51=" & Chr(34) & Trim(wrow("c51").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t52=" & Chr(34) & Trim(wrow("c52").ToString.Replace(vbNullChar, "")) & Chr(34))

                xmlBuilder.AppendLine("                      />")
            Next

            '' Seleciona os dados do trailler
            Dim ds_trat As DataSet = New DataSet
            ' The trailer query has no ORDER BY, so if more than one trailer row exists, their
            ' order is whatever the server returns.
            SqlString = "select * from tb_protesto_trailler where id_protesto=" & id_protesto & ""
            da = New SqlDataAdapter(SqlString, conn)
            da.Fill(ds_trat)
            '' Adicionar as tags do trailler
            For Each wrow As DataRow In ds_trat.Tables(0).Rows
                ' Trailer attributes also use the t prefix, t01 to t08. As in the header, t04
                ' replaces the stored c4 with today's date.
                xmlBuilder.AppendLine("                      <tl")

                xmlBuilder.AppendLine("                          t01=" & Chr(34) & Trim(wrow("c1").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t02=" & Chr(34) & Trim(wrow("c2").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t03=" & Chr(34) & Trim(wrow("c3").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t04=" & Chr(34) & Trim(Now.ToString("ddMMyyyy").PadLeft(8, CChar("0")).Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t05=" & Chr(34) & Trim(wrow("c5").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t06=" & Chr(34) & Trim(wrow("c6").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t07=" & Chr(34) & Trim(wrow("c7").ToString.Replace(vbNullChar, "")) & Chr(34))
                xmlBuilder.AppendLine("                          t08=" & Chr(34) & Trim(wrow("c8").ToString.Replace(vbNullChar, "")) & Chr(34))

                xmlBuilder.AppendLine("                      />")

            Next

            '' Adicionar tags de fechamento
            xmlBuilder.AppendLine("                  </comarca>")
            ' The closing tags must mirror the opening remessa and comarca written at the top,
            ' since the builder does no nesting checks of its own.
            xmlBuilder.AppendLine("           </remessa>")
            '' Obter o XML resultante
            Return xmlBuilder.ToString()
        Catch ex As Exception
            ' Any failure, for example a missing cN column or a lost connection, yields only this
            ' literal, and the real message is lost.
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Reduces text to ASCII by encoding it as UTF-16 and converting those bytes to ASCII. The
    ''' ASCII encoding's default replacement turns each character outside ASCII into "?". For
    ''' example, "€5" becomes "?5", while plain ASCII text comes back unchanged.
    ''' </summary>
    Protected Function RemoveUnicode(ByVal texto As String) As String
        Dim acode As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim euni As System.Text.Encoding = System.Text.Encoding.Unicode

        Dim bytsIso() As Byte = euni.GetBytes(texto)
        Dim bytsAscii() As Byte = System.Text.Encoding.Convert(euni, acode, bytsIso)

        ' ASCII uses one byte per character, so the array length equals the converted byte count.
        Dim chAscii(acode.GetCharCount(bytsAscii, 0, bytsAscii.Length) - 1) As Char
        acode.GetChars(bytsAscii, 0, bytsAscii.Length, chAscii, 0)

        Dim Ascii As New String(chAscii)
        Return Ascii
    End Function

    ''' <summary>
    ''' Replaces each character of comAcentos with the character at the same index in semAcentos.
    ''' Both strings have 71 characters and must stay aligned, because an insertion in only one of
    ''' them shifts every later mapping. For example, "João" becomes "Joao", while "&amp;" and "º"
    ''' both become a space, so "A &amp; B" becomes "A   B". Replace is case-sensitive here, which
    ''' is why upper and lower case forms are listed separately.
    ''' </summary>
    Public Function RemoveAcentos(ByVal texto As String) As String

        Dim comAcentos As String = "&ŠŒŽšœžŸ¥µÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖØÙÚÛÜÝßàáâãäåæçèéêëìíîïðñòóôõöøùúûüýÿº"
        Dim semAcentos As String = " SOZsozYYuAAAAAAACEEEEIIIIDNOOOOOOUUUUYsaaaaaaaceeeeiiiionoooooouuuuyy "
        For i As Integer = 0 To comAcentos.Length - 1
            texto = Replace(texto, comAcentos(i), semAcentos(i))
        Next
        Return texto
    End Function

    ''' <summary>
    ''' Marks a control row as sent by setting 'S', the web file name, the sequence number and
    ''' today's date. Those columns drive the filter in alimentaGrid, the MAX in BuscarSequencialWeb
    ''' and the daily count in BuscarSequencialWebArq, so this update is what removes the row from
    ''' the next grid load. It returns "" on success and "Erro" on failure.
    ''' </summary>
    Public Function AtualizaProtestoControle(ByVal id As Integer, ByVal nome_arq_webservice As String, ByVal sequencia_remessa_web As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "update tb_protesto_controle set transmitido_webservice='S',nome_arq_webservice=@nome_arq_webservice,sequencia_remessa_web=@sequencia_remessa_web,data_transmissao=@data where id=@id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Parameters.Add("@nome_arq_webservice", SqlDbType.VarChar).Value = nome_arq_webservice
            cmd.Parameters.Add("@sequencia_remessa_web", SqlDbType.Int).Value = sequencia_remessa_web
            ' Only the date is stored, which is the same granularity BuscarSequencialWebArq
            ' compares on.
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = Now.Date
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Sets status 2 on every tb_protesto_detalhe row of the protest id, so one call covers all of
    ''' its detail lines. An id with no details updates nothing and still returns "".
    ''' </summary>
    Public Function AtualizaProtestoControleDet(ByVal id As Integer)

        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "update tb_protesto_detalhe set status=2 where id_protesto=@id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Sets status '2', written as text, on the log detail rows of one log. The key is id_log, not
    ''' the control id, so a caller holding a control id would first look up the log id, for example
    ''' with BuscaIdLog. It returns "" on success and "Erro" on failure.
    ''' </summary>
    Public Function AtualizaProtestoLogDet(ByVal id As Integer)

        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "update tb_protesto_log_detalhes set status='2' where id_log=@id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
