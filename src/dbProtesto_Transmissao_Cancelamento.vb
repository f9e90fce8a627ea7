' Sends batches of protest cancellations, withdrawals and authorizations to a SOAP web service,
' and records the result in SQL Server. alimentaGrid lists batches of one type that have not been
' transmitted yet. CriaArquivoRemessa reads the endpoint and credentials from tb_empresa, builds
' an XML payload from the batch's tb_protesto_cancelamento_hdc and _tr rows, wraps it in CDATA
' inside a SOAP envelope and posts it with Basic authentication. The FormatarRetornoXML functions
' pull a description out of the response, and the Atualiza methods mark the batch as transmitted
' and set statuses on related rows. All database work shares the connection conn, which is opened
' on demand and closed after each command. Failures come back as sentinel values ("", "Erro", text
' starting with "Erro", or 0) instead of exceptions.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports RestSharp
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports System.Security.Cryptography

''' <summary>
''' Declares no fields of its own. Every method works through the shared connection conn, the
''' globals WkExercicio and WkCodUsuario, and the default instance of
''' FrmProtesto_Transmissao_Cancelamento.
''' </summary>
Public Class dbProtesto_Transmissao_Cancelamento

    ''' <summary>
    ''' Lists the batches of one type whose transmitido_webservice is still null and whose
    ''' data_remessa falls in the given year, oldest first, as unchecked rows of GridItens. A
    ''' Nothing argument is sent as an empty string, because a parameter whose value is Nothing
    ''' would not be supplied to the query at all.
    ''' </summary>
    Public Sub alimentaGrid(exercicio As String, tipo As String)
        Try
            Dim Tabela As New DataSet

            ' AtualizaProtestoControleDesistencia sets transmitido_webservice to 'S', which
            ' removes a batch from this list the next time it is loaded.
            Dim Sql As String = "SELECT * from tb_protesto_cancelamento_desis where transmitido_webservice is null and year(data_remessa) = @exercicio and tipo = @tipo order by data_remessa"
            Dim da As New SqlClient.SqlDataAdapter(Sql, conn)
            da.SelectCommand.Parameters.AddWithValue("@exercicio", If(exercicio, ""))
            da.SelectCommand.Parameters.AddWithValue("@tipo", If(tipo, ""))
            ' When conn is closed, Fill opens it and closes it again by itself, so no explicit
            ' Open is needed here.
            da.Fill(Tabela)

            ' Cleared only after the query succeeded. If Fill throws, the catch shows the error and
            ' leaves the previous rows on screen.
            FrmProtesto_Transmissao_Cancelamento.GridItens.Rows.Clear()

            ' Cells are added by position in a fixed order: selection checkbox, id, data_remessa,
            ' codigo_bp, nome_arquivo. That order must match the column order of GridItens.
            For Each Item_Tabela As DataRow In Tabela.Tables(0).Rows

                ' Instancia uma nova linha para o grid
                Dim vg As New DataGridViewRow

                ' Cria o checkbox (para selecao)
                Dim chk As New DataGridViewCheckBoxCell
                ' Every row starts unselected, so right after a reload the selected count is 0.
                chk.Value = False
                vg.Cells.Add(chk)

                ' Preenche o ID
                Dim id As New DataGridViewTextBoxCell
                id.Value = Item_Tabela.Item("id").ToString
                vg.Cells.Add(id)


                ' Preenche data da remessa
                Dim data As New DataGridViewTextBoxCell
                ' The date is stored as text produced by ToString, so its format follows the
                ' current culture, and sorting on this column compares text.
                data.Value = Item_Tabela.Item("data_remessa").ToString
                vg.Cells.Add(data)


                ' Preenche o Código BP
                Dim codigobp As New DataGridViewTextBoxCell
                codigobp.Value = Item_Tabela.Item("codigo_bp").ToString
                vg.Cells.Add(codigobp)

                ' Preenche o nome do arquivo
                Dim nome_arquivo As New DataGridViewTextBoxCell
                nome_arquivo.Value = Item_Tabela.Item("nome_arquivo").ToString
                vg.Cells.Add(nome_arquivo)


                ' Adiciona o registro ao grid
                FrmProtesto_Transmissao_Cancelamento.GridItens.Rows.Add(vg)
                ' Lets the window repaint and handle input between rows so a long list does not
                ' freeze it. Any event handled here runs while the grid is only partly filled.
                Application.DoEvents()

            Next
            ' Refreshes txtQtdeSelecionada from the checkbox column after the grid has been
            ' rebuilt.
            contaSelecionado()
        Catch ex As Exception
            ' Any failure, from the query to building a row, only shows the exception text. The
            ' grid keeps whatever rows it holds at that point, which can be a partial list if the
            ' failure happened inside the loop.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Counts batches of the given type that are marked as transmitted and whose transmitido_data
    ''' falls on today's date by the client clock. AtualizaProtestoControleDesistencia stamps
    ''' transmitido_data with Now, so each batch marked today raises this count by one. A failure
    ''' also returns 0, which looks the same as a day with no transmissions.
    ''' </summary>
    Public Function BuscarSequencialWebArq(tipo As String)
        Dim cmdsequencial As New SqlCommand("", conn)
        Try
            ' CONVERT(DATE, ...) drops the time of day, so a stamp from this afternoon equals
            ' @data, which holds today at midnight.
            cmdsequencial.CommandText = "SELECT count(*) FROM tb_protesto_cancelamento_desis where not transmitido_webservice is null and CONVERT(DATE, transmitido_data) = @data and tipo = @tipo"
            cmdsequencial.Parameters.Add("@data", SqlDbType.Date).Value = Now.Date
            ' Because the declared size is 1, a longer tipo is cut to its first character before
            ' it reaches the server, so "CX" counts the 'C' rows.
            cmdsequencial.Parameters.Add("@tipo", SqlDbType.VarChar, 1).Value = tipo

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' count(*) always returns exactly one row, so ExecuteScalar yields a number here and
            ' never Nothing.
            Dim liberado As Integer = cmdsequencial.ExecuteScalar()
            conn.Close()

            Return liberado
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same count as BuscarSequencialWebArq but over every date: the total number of transmitted
    ''' batches of this type.
    ''' </summary>
    Public Function BuscarSequencialWeb(tipo As String)
        Dim cmdsequencial As New SqlCommand("", conn)
        Try
            cmdsequencial.CommandText = "SELECT count(*) FROM tb_protesto_cancelamento_desis where not transmitido_webservice is null and tipo=@tipo"
            cmdsequencial.Parameters.Add("@tipo", SqlDbType.VarChar, 1).Value = tipo

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim liberado As Integer = cmdsequencial.ExecuteScalar()
            conn.Close()

            Return liberado
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads codigo_bp from the tb_empresa row whose exercicio_corrente equals WkExercicio, which
    ''' is concatenated into the SQL text. If several rows match, the first row the server returns
    ''' is used.
    ''' </summary>
    Public Function BuscaCodigoBP()
        Dim codbp As String = ""
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select codigo_bp from tb_empresa where exercicio_corrente = " & WkExercicio
            cmd.Connection = conn

            'Abre o Banco de dados e verifica se esta tudo OK    
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' When no row matches, ExecuteScalar returns Nothing and the function returns Nothing.
            ' A NULL codigo_bp makes the String conversion throw, and the catch then returns an
            ' empty string.
            codbp = cmd.ExecuteScalar
            conn.Close()

            Return codbp
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Sub contaSelecionado()
        Dim i As Integer = 0
        For Each row As DataGridViewRow In FrmProtesto_Transmissao_Cancelamento.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                i = i + 1
            End If
        Next
        FrmProtesto_Transmissao_Cancelamento.txtQtdeSelecionada.Text = i
    End Sub

    ''' <summary>
    ''' Turns hexadecimal text, optionally split by spaces, into bytes and returns them as Base64.
    ''' Example: "0A FF" becomes "0AFF", then the bytes {10, 255}, then "Cv8=". Empty input gives a
    ''' zero-length array (upper bound -1) and an empty result. There is no catch here, so a non-hex
    ''' pair makes Convert.ToByte throw straight to the caller.
    ''' </summary>
    Public Function ConvertToBase64(ByVal input As String) As String
        Dim szInput As String = input

        'Remove the spaces, so the hex keeps only pairs (special for "bin" format)
        szInput = szInput.Replace(" ", "")

        'Get the number of bytes - 2 characters = 1 byte
        Dim iNoOfBin As Integer = szInput.Length

        'Create a byte array based on the number of bytes (from above)
        Dim btaBin(CInt(iNoOfBin / 2 - 1)) As Byte

        'Loop through all chars to convert them to bytes and store them in the array
        For i As Integer = 0 To szInput.Length - 1 Step 2
            ' An odd number of digits is not rejected up front. For 5 digits the array bound is
            ' CInt(1.5), which rounds to 2, and the last Substring(4, 2) then runs past the end
            ' and throws.
            btaBin(CInt(i / 2)) = Convert.ToByte(szInput.Substring(i, 2), 16)
        Next i

        'Convert the byte array to a base64 string
        Dim szResult As String = Convert.ToBase64String(btaBin)

        Return szResult
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes of input with SHA-256 and returns the 32-byte digest as 64 lowercase
    ''' hex characters. Format "x2" pads every byte to two digits, so 10 becomes "0a". A Nothing
    ''' input makes GetBytes throw, and that exception is not caught here.
    ''' </summary>
    Function GetSHA256Hash(ByVal input As String) As String
        Using sha256 As SHA256 = SHA256.Create()
            Dim bytes As Byte() = sha256.ComputeHash(Encoding.UTF8.GetBytes(input))
            Dim sb As New StringBuilder()
            For Each b As Byte In bytes
                sb.Append(b.ToString("x2"))
            Next
            Return sb.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Same lookup and the same Nothing and empty-string outcomes as BuscaCodigoBP, applied to the
    ''' ibge_comarca column.
    ''' </summary>
    Public Function BuscaIbge()
        Dim ibge As String = ""
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select ibge_comarca from tb_empresa where exercicio_corrente = " & WkExercicio
            cmd.Connection = conn

            'Abre o Banco de dados e verifica se esta tudo OK    
            If conn.State = ConnectionState.Closed Then conn.Open()
            ibge = cmd.ExecuteScalar
            conn.Close()

            Return ibge
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the id of a tb_protesto_log row for the given control id; if several rows match, the
    ''' server's first row wins. The return type is undeclared, so callers receive a Double, or an
    ''' empty string when the query or its conversion fails.
    ''' </summary>
    Public Function BuscaIdLog(wid As Double)
        Dim idlog As Double = 0
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select id from tb_protesto_log where id_protesto_controle = " & wid
            cmd.Connection = conn

            'Abre o Banco de dados e verifica se esta tudo OK    
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' No matching row gives Nothing, which converts to 0 for the Double. A NULL id throws
            ' instead and ends in the catch.
            idlog = cmd.ExecuteScalar
            conn.Close()

            Return idlog
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Binds the prefix SOAP-ENV to the SOAP 1.1 envelope namespace on the name table of xmlDoc.
    ''' XPath on that document can then select SOAP-ENV:Envelope and SOAP-ENV:Body whatever prefix
    ''' the document itself uses.
    ''' </summary>
    Public Function GetXmlNamespaceManager(xmlDoc As XmlDocument) As XmlNamespaceManager
        Dim namespaceManager As New XmlNamespaceManager(xmlDoc.NameTable)
        namespaceManager.AddNamespace("SOAP-ENV", "http://schemas.xmlsoap.org/soap/envelope/")

        Return namespaceManager
    End Function

    ''' <summary>
    ''' Builds one batch and posts it to the web service, then returns the raw response text with
    ''' the common XML entities turned back into characters. tipo chooses the SOAPAction, the
    ''' payload builder and the envelope element. It returns Nothing when the URL, user or password
    ''' is blank or missing, "Erro na geração do arquivo!" when the builder fails, and "Erro: " plus
    ''' the message on an exception. The HTTP status is not inspected, so an error body comes back
    ''' just like a success.
    ''' </summary>
    Public Function CriaArquivoRemessa(wnome_arquivo As String, wid_protesto As Integer, ibge As String, sequencial As Integer, tipo As String)
        Try


            Dim wurl As String = ""
            Dim wusuario As String = ""
            Dim wsenha As String = ""

            Dim rParam As New DataSet
            ' Only the first tb_empresa row for WkExercicio is read. If there is none, all three
            ' settings stay empty and the check below stops the call.
            Dim rDaParam As New SqlClient.SqlDataAdapter("Select * from tb_empresa where exercicio_corrente = " & WkExercicio, conn)
            rDaParam.Fill(rParam)
            If rParam.Tables(0).Rows.Count > 0 Then
                Dim rRow As DataRow = rParam.Tables(0).Rows(0)
                If Not IsDBNull(rRow.Item("url_protesto")) Then wurl = rRow.Item("url_protesto").ToString
                If Not IsDBNull(rRow.Item("usuario_protesto")) Then wusuario = rRow.Item("usuario_protesto").ToString
                If Not IsDBNull(rRow.Item("senha_protesto")) Then wsenha = rRow.Item("senha_protesto").ToString
            End If

            ' Exit Function leaves the return value at Nothing, so the caller gets Nothing after
            ' the user has seen the message box.
            If wurl = "" Or wusuario = "" Or wsenha = "" Then
                MsgBox("Parametros de Configuração Inválido!")
                Exit Function
            End If


            Dim operation = ""
            ' 'D' sends the Desistencia action, 'C' sends Cancelamento, and every other value,
            ' including 'A', sends Anuencia.
            If tipo = "D" Then
                operation = "http://www.protesto.com.br#Desistencia"
            ElseIf tipo = "C" Then
                operation = "http://www.protesto.com.br#Cancelamento"
            Else
                operation = "http://www.protesto.com.br#Anuencia"
            End If

            ' Every request carries the fixed state code SP.
            Dim uf = "SP"

            ' The file name is placed into the user_arq element exactly as received.
            Dim user_arq = wnome_arquivo

            Dim user_dados = ""
            ' Chooses the payload builder: "C" cancellation, "D" withdrawal, any other value
            ' authorization. A builder that fails returns the text "Erro", and then nothing is
            ' sent.
            If tipo = "C" Then
                user_dados = XMLCancelamento(wid_protesto, ibge, sequencial, tipo)
            ElseIf tipo = "D" Then
                user_dados = XmlDesistencia(wid_protesto, ibge, sequencial, tipo)
            Else
                user_dados = XMLAutorizacaoCancelamento(wid_protesto, ibge, sequencial, tipo)
            End If
            If user_dados = "Erro" Then
                Return "Erro na geração do arquivo!"
            End If
            ' The payload keeps its own XML declaration and markup. Wrapping it in CDATA puts it
            ' inside user_dados as character data, so it is not parsed as child elements of the
            ' envelope.
            user_dados = "<![CDATA[" & user_dados & "]]>"

            Dim xmlRequest_soap = ""
            ' 'C' and 'A' use a prot:Cancelamento body element, and every other value, including
            ' 'D', uses prot:Desistencia. Both carry uf, user_arq and user_dados in that order.
            If tipo = "C" Or tipo = "A" Then
                xmlRequest_soap = "<soapenv:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:prot=""http://www.protesto.com.br/cra/webservice/protesto_v2.php"">" &
                        "<soapenv:Header/>" &
                        "<soapenv:Body>" &
                            "<prot:Cancelamento soapenv:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"">" &
                                "<uf xsi:type=""xsd:string"">" & uf & "</uf>" &
                                "<user_arq xsi:type=""xsd:string"">" & user_arq & "</user_arq>" &
                                "<user_dados xsi:type=""xsd:string"">" & user_dados & "</user_dados>" &
                            "</prot:Cancelamento>" &
                        "</soapenv:Body>" &
                    "</soapenv:Envelope>"
            Else
                xmlRequest_soap = "<soapenv:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:prot=""http://www.protesto.com.br/cra/webservice/protesto_v2.php"">" &
                        "<soapenv:Header/>" &
                        "<soapenv:Body>" &
                            "<prot:Desistencia soapenv:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"">" &
                                "<uf xsi:type=""xsd:string"">" & uf & "</uf>" &
                                "<user_arq xsi:type=""xsd:string"">" & user_arq & "</user_arq>" &
                                "<user_dados xsi:type=""xsd:string"">" & user_dados & "</user_dados>" &
                            "</prot:Desistencia>" &
                        "</soapenv:Body>" &
                    "</soapenv:Envelope>"
            End If

            Dim xmlAuth_user As String = wusuario
            Dim xmlAuth_pass As String = wsenha
            ' A new RestClient is created for wurl on every call, so no client state carries over
            ' from one batch to the next.
            Dim client = New RestClient(wurl)
            Dim request = New RestRequest(Method.POST)

            ' Basic authentication: "user:password" is encoded as UTF-8 and then as Base64. For
            ' example, user u and password p give "u:p", the bytes 75 3A 70, and the header value
            ' "Basic dTpw".
            Dim credentials As String = String.Format("{0}:{1}", xmlAuth_user, xmlAuth_pass)
            Dim byteCredentials As Byte() = Encoding.UTF8.GetBytes(credentials)
            Dim credentialsB64 As String = System.Convert.ToBase64String(byteCredentials)
            Dim authorization As String = String.Format("Basic {0}", credentialsB64)

            request.AddHeader("Content-Type", "text/xml; charset=utf-8")
            request.AddHeader("SOAPAction", operation)
            request.AddHeader("Authorization", authorization)
            ' With ParameterType.RequestBody, RestSharp uses the parameter name as the content
            ' type of the body, so the envelope goes out as text/xml.
            request.AddParameter("text/xml", xmlRequest_soap, ParameterType.RequestBody)
            ' Execute returns a response object for an HTTP error status instead of throwing, so
            ' the body below is read whatever the status.
            Dim retorno_webservice As IRestResponse = client.Execute(request)


            ' When the service returns its inner XML as escaped text, these replacements turn it
            ' back into markup. The FormatarRetornoXML functions can then load it as elements
            ' instead of a single text node.
            Dim resposta_webservice As String = retorno_webservice.Content
            resposta_webservice = resposta_webservice.Replace("&lt;", "<")
            resposta_webservice = resposta_webservice.Replace("&gt;", ">")
            ' Runs after &lt; and &gt;, so "&amp;lt;" ends as "&lt;" and is unescaped only once.
            ' "&amp;quot;" does end as a plain quote, because &quot; is replaced afterwards.
            resposta_webservice = resposta_webservice.Replace("&amp;", "&")
            resposta_webservice = resposta_webservice.Replace("&apos;", "'")
            resposta_webservice = resposta_webservice.Replace("&quot;", """")

            Return resposta_webservice

        Catch ex As Exception
            ' Any exception raised in the steps above reaches the caller as text beginning with
            ' "Erro: ".
            Return "Erro: " & ex.Message  ' Mensagem de erro personalizada
        End Try

    End Function

    ''' <summary>
    ''' Extracts an occurrence description from a web-service response. It strips the nested
    ''' declaration, loads the rest, finds resposta under RemessaResponse, converts that element to
    ''' JSON and maps it onto Resposta to read the Descricao at the end of the property chain. A
    ''' missing element or object before Descricao raises an exception, which returns as "Erro: "
    ''' plus its message, so callers tell failure by that prefix.
    ''' </summary>
    Public Function FormatarRetornoXML(xmlRetorno As String) As String
        Try
            ' Removes every declaration of exactly this form (version 1.0, encoding ISO-8859-1,
            ' optional standalone="no") plus the whitespace after it, wherever it appears. XML
            ' allows a declaration only at the very start, so one left inside the unescaped text
            ' would make LoadXml fail. A declaration with other attributes or a different encoding
            ' is kept.
            Dim xmlSemCabecalho As String = Regex.Replace(xmlRetorno, "<\?xml version=""1\.0"" encoding=""ISO-8859-1""(?: standalone=""no"")?\s*\?>\s*", "")

            ' Carregue o XML sem cabeçalho
            Dim doc As XmlDocument = New XmlDocument()
            ' With no resolver set, LoadXml does not fetch external DTDs or entities that the
            ' response refers to.
            doc.XmlResolver = Nothing
            doc.LoadXml(xmlSemCabecalho)

            ' Crie um objeto XmlNamespaceManager para lidar com os namespaces
            Dim namespaceManager As XmlNamespaceManager = New XmlNamespaceManager(doc.NameTable)
            ' Only RemessaResponse is qualified with ns1. The unprefixed resposta step matches
            ' only an element in no namespace.
            namespaceManager.AddNamespace("ns1", "http://www.protesto.com.br/cra/webservice/protesto_v2.php")

            ' Selecione o nó "resposta" usando o namespaceManager
            Dim respostaNode As XmlNode = doc.SelectSingleNode("//ns1:RemessaResponse/resposta", namespaceManager)

            ' Converta o nó "resposta" em um objeto Resposta
            Dim respostaJson As String = JsonConvert.SerializeXmlNode(respostaNode)

            ' Json.NET's XML conversion names properties after elements, prefixes attributes with
            ' "@" and turns repeated sibling elements into arrays. Resposta's property mapping has
            ' to fit that shape for the chain below to be filled.
            Dim resposta As Resposta = JsonConvert.DeserializeObject(Of Resposta)(respostaJson)

            ' Acesse as informações do objeto Resposta
            Return resposta.RespostaData.Relatorio.Comarcas.Comarca.Ocorrencias.Ocorrencia.Descricao
        Catch ex As Exception
            Return "Erro: " & ex.Message  ' Mensagem de erro personalizada
        End Try

    End Function

    ''' <summary>
    ''' Runs the same steps as FormatarRetornoXML, with the same declaration pattern, XPath and
    ''' property chain, so both return the same text for the same response.
    ''' </summary>
    Public Function FormatarRetornoXMLCancelamento(xmlRetorno As String) As String
        Try
            Dim xmlSemCabecalho As String = Regex.Replace(xmlRetorno, "<\?xml version=""1\.0"" encoding=""ISO-8859-1""(?: standalone=""no"")?\s*\?>\s*", "")

            ' Carregue o XML sem cabeçalho
            Dim doc As XmlDocument = New XmlDocument()
            doc.XmlResolver = Nothing
            doc.LoadXml(xmlSemCabecalho)

            ' Crie um objeto XmlNamespaceManager para lidar com os namespaces
            Dim namespaceManager As XmlNamespaceManager = New XmlNamespaceManager(doc.NameTable)
            namespaceManager.AddNamespace("ns1", "http://www.protesto.com.br/cra/webservice/protesto_v2.php")

            ' Selecione o nó "resposta" usando o namespaceManager
            Dim respostaNode As XmlNode = doc.SelectSingleNode("//ns1:RemessaResponse/resposta", namespaceManager)

            ' Converta o nó "resposta" em um objeto Resposta
            Dim respostaJson As String = JsonConvert.SerializeXmlNode(respostaNode)

            Dim resposta As Resposta = JsonConvert.DeserializeObject(Of Resposta)(respostaJson)

            ' Acesse as informações do objeto Resposta
            Return resposta.RespostaData.Relatorio.Comarcas.Comarca.Ocorrencias.Ocorrencia.Descricao
        Catch ex As Exception
            Return "Erro: " & ex.Message  ' Mensagem de erro personalizada
        End Try

    End Function

    ''' <summary>
    ''' Builds a flat &lt;desistencia&gt; document for one batch: a comarca element with the IBGE
    ''' code in its CodMun attribute, then one self-closing element per row of
    ''' tb_protesto_cancelamento_hdb, _hdc, _tr, _tlc and _tlb where id_cancelamento equals
    ''' id_protesto. The tables come in that sequence, each in id order. Rows of every tipo are
    ''' included. Any failure returns "Erro" and discards the partial text.
    ''' </summary>
    Public Function RegistroCartorioProtestoWebService(id_protesto As Integer, ibge As String, sequencial As Integer)
        Try
            Dim conteudoArquivo As New StringBuilder

            ' Append, not AppendLine, so the root element follows the declaration on the same
            ' line. Whitespace after a declaration is allowed in XML.
            conteudoArquivo.Append("<?xml version=""1.0"" encoding=""ISO-8859-1"" standalone=""no""?>")
            conteudoArquivo.AppendLine("           <desistencia>")
            conteudoArquivo.AppendLine($"                  <comarca CodMun=""{ibge}"" >")

            ' HDB
            Dim ds As New DataSet
            ' id_protesto is an Integer, so the text concatenated into the query is always a plain
            ' whole number.
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_hdb where id_cancelamento=" & id_protesto & " order by id", conn)
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <hdb")
                ' NUL characters are removed first because Trim does not strip them and XML 1.0
                ' forbids them in attribute values. A NULL column converts to "" and becomes an
                ' empty attribute.
                conteudoArquivo.AppendLine("                          h01=""" & Trim(row("H01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h02=""" & Trim(row("H02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h03=""" & Trim(row("H03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h04=""" & Trim(row("H04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h05=""" & Trim(row("H05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h06=""" & Trim(row("H06").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h07=""" & Trim(row("H07").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h08=""" & Trim(row("H08").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            'hdc
            Dim ds1 As New DataSet
            ' hdc rows are written with six fields, h01 to h06, where hdb rows have eight.
            Dim da1 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_hdc where id_cancelamento=" & id_protesto & " order by id", conn)
            da1.Fill(ds1)
            For Each row As DataRow In ds1.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <hdc")
                conteudoArquivo.AppendLine("                          h01=""" & Trim(row("H01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h02=""" & Trim(row("H02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h03=""" & Trim(row("H03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h04=""" & Trim(row("H04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h05=""" & Trim(row("H05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h06=""" & Trim(row("H06").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            'tr
            Dim ds2 As New DataSet
            ' tr rows are written with all twelve stored fields, and t06 stays as raw text;
            ' XmlDesistencia instead converts t06 to a decimal.
            Dim da2 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tr where id_cancelamento=" & id_protesto & " order by id", conn)
            da2.Fill(ds2)
            For Each row As DataRow In ds2.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <tr")
                conteudoArquivo.AppendLine("                          t01=""" & Trim(row("t01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t02=""" & Trim(row("t02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t03=""" & Trim(row("t03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t04=""" & Trim(row("t04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t05=""" & Trim(row("t05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t06=""" & Trim(row("t06").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t07=""" & Trim(row("t07").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t08=""" & Trim(row("t08").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t09=""" & Trim(row("t09").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t10=""" & Trim(row("t10").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t11=""" & Trim(row("t11").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t12=""" & Trim(row("t12").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            'tlc
            Dim ds3 As New DataSet
            Dim da3 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tlc where id_cancelamento=" & id_protesto & " order by id", conn)
            da3.Fill(ds3)
            For Each row As DataRow In ds3.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <tlc")
                conteudoArquivo.AppendLine("                          t01=""" & Trim(row("t01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t02=""" & Trim(row("t02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t03=""" & Trim(row("t03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t04=""" & Trim(row("t04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t05=""" & Trim(row("t05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            'tlb
            Dim ds4 As New DataSet
            Dim da4 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tlb where id_cancelamento=" & id_protesto & " order by id", conn)
            da4.Fill(ds4)
            For Each row As DataRow In ds4.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <tlb")
                conteudoArquivo.AppendLine("                          t01=""" & Trim(row("t01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t02=""" & Trim(row("t02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t03=""" & Trim(row("t03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t04=""" & Trim(row("t04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t05=""" & Trim(row("t05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t06=""" & Trim(row("t06").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t07=""" & Trim(row("t07").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t08=""" & Trim(row("t08").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            ' The closing tags are written even when all five tables are empty, so an empty batch
            ' yields an empty comarca element rather than an error.
            conteudoArquivo.AppendLine("                  </comarca>")

            conteudoArquivo.AppendLine("           </desistencia>")

            Dim arqRetorno As String = Nothing
            arqRetorno = conteudoArquivo.ToString
            Return arqRetorno
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Builds the nested &lt;sustacao&gt; payload used for tipo 'D'. comarca holds CodMun, then one
    ''' cartorio element per tb_protesto_cancelamento_hdc row of this batch and tipo, ordered by H02
    ''' and then id. Each cartorio lists its matching tb_protesto_cancelamento_tr rows as titulo
    ''' elements. Two hdc rows with the same H02 produce two cartorio elements listing the same
    ''' titles.
    ''' </summary>
    Public Function XmlDesistencia(id_protesto As Integer, ibge As String, sequencial As Integer, tipo As String)
        Try
            Dim conteudoArquivo As New StringBuilder

            conteudoArquivo.AppendLine("<?xml version=""1.0"" encoding=""ISO-8859-1"" standalone=""no""?>")
            conteudoArquivo.AppendLine("           <sustacao>")
            conteudoArquivo.AppendLine("                  <comarca>")
            ' In the nested payloads CodMun is a child element, not an attribute as in the flat
            ' builders.
            conteudoArquivo.AppendLine($"                      <CodMun>{ibge}</CodMun>")

            Dim ds As New DataSet
            ' Only id_protesto is concatenated into the query. tipo is passed as a parameter, and
            ' a Nothing tipo is sent as an empty string.
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_hdc where id_cancelamento=" & id_protesto & " and tipo = @tipo order by H02,id", conn)
            da.SelectCommand.Parameters.AddWithValue("@tipo", If(tipo, ""))
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <cartorio>")
                conteudoArquivo.AppendLine("                          <numero_cartorio>" & Trim(row("H02").ToString.Replace(Chr(0), "")) & "</numero_cartorio>")
                ' Pegar registros de desistencia
                Dim ds2 As New DataSet
                ' Runs once per hdc row. The stored cartorio is padded with leading zeros and only
                ' its last two characters are compared, so '5' and '05' both match an H02 of '05',
                ' and '105' matches it too.
                Dim da2 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tr where id_cancelamento=" & id_protesto & " and tipo = @tipo and RIGHT(REPLICATE('0', 2) + cartorio, 2) = @cartorio order by id", conn)
                da2.SelectCommand.Parameters.AddWithValue("@tipo", If(tipo, ""))
                da2.SelectCommand.Parameters.AddWithValue("@cartorio", row("H02").ToString)
                da2.Fill(ds2)
                For Each row2 As DataRow In ds2.Tables(0).Rows
                    conteudoArquivo.AppendLine("                      <titulo>")
                    conteudoArquivo.AppendLine("                          <numero_protocolo>" & Trim(row2("t02").ToString.Replace(Chr(0), "")) & "</numero_protocolo>")
                    conteudoArquivo.AppendLine("                          <data_protocolo>" & Trim(row2("t03").ToString.Replace(Chr(0), "")) & "</data_protocolo>")
                    conteudoArquivo.AppendLine("                          <numero_titulo>" & Trim(row2("t04").ToString.Replace(Chr(0), "")) & "</numero_titulo>")
                    ' Only the debtor name goes through SecurityElement.Escape, which turns &, <,
                    ' >, quote and apostrophe into entities. The other fields are written as
                    ' stored.
                    conteudoArquivo.AppendLine("                          <nome_devedor>" & System.Security.SecurityElement.Escape(Trim(row2("t05").ToString.Replace(Chr(0), ""))) & "</nome_devedor>")
                    Dim valortt As Decimal
                    ' t06 is read as 12 integer digits followed by 2 decimal digits:
                    ' "00000001234567" becomes "000000012345,67". CDec parses this with the
                    ' current culture, so the comma acts as the decimal separator only in a
                    ' culture that uses one, giving 12345.67. A NULL t06 makes Trim throw, and the
                    ' whole build returns "Erro".
                    valortt = CDec(Mid(Trim(row2("t06")), 1, 12) & "," & Mid(Trim(row2("t06")), 13, 2))
                    ' Turning valortt back into text also uses the current culture, and every
                    ' comma then becomes a dot, so the example is written as 12345.67.
                    ' Decimal.ToString() adds no group separators.
                    conteudoArquivo.AppendLine("                          <valor_titulo>" & Replace(valortt, ",", ".") & "</valor_titulo>")
                    ' For withdrawals the custas element is always written empty.
                    conteudoArquivo.AppendLine("                          <custas></custas>")
                    conteudoArquivo.AppendLine("                      </titulo>")
                Next row2
                conteudoArquivo.AppendLine("                      </cartorio>")
            Next row
            conteudoArquivo.AppendLine("                  </comarca>")

            conteudoArquivo.AppendLine("           </sustacao>")

            Dim arqRetorno As String
            arqRetorno = conteudoArquivo.ToString

            Return arqRetorno
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Builds the same flat document from the same five tables and queries as
    ''' RegistroCartorioProtestoWebService, with &lt;cancelamento&gt; as the root element instead of
    ''' &lt;desistencia&gt;.
    ''' </summary>
    Public Function RegistroCartorioProtestoWebServiceCancelamento(id_protesto As Integer, ibge As String, sequencial As Integer)
        Try
            Dim conteudoArquivo As New StringBuilder

            conteudoArquivo.Append("<?xml version=""1.0"" encoding=""ISO-8859-1"" standalone=""no""?>")
            conteudoArquivo.AppendLine("           <cancelamento>")
            conteudoArquivo.AppendLine($"                  <comarca CodMun=""{ibge}"" >")

            ' HDB
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_hdb where id_cancelamento=" & id_protesto & " order by id", conn)
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <hdb")
                conteudoArquivo.AppendLine("                          h01=""" & Trim(row("H01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h02=""" & Trim(row("H02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h03=""" & Trim(row("H03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h04=""" & Trim(row("H04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h05=""" & Trim(row("H05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h06=""" & Trim(row("H06").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h07=""" & Trim(row("H07").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h08=""" & Trim(row("H08").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            'hdc
            Dim ds1 As New DataSet
            Dim da1 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_hdc where id_cancelamento=" & id_protesto & " order by id", conn)
            da1.Fill(ds1)
            For Each row As DataRow In ds1.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <hdc")
                conteudoArquivo.AppendLine("                          h01=""" & Trim(row("H01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h02=""" & Trim(row("H02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h03=""" & Trim(row("H03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h04=""" & Trim(row("H04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h05=""" & Trim(row("H05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          h06=""" & Trim(row("H06").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            'tr
            Dim ds2 As New DataSet
            Dim da2 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tr where id_cancelamento=" & id_protesto & " order by id", conn)
            da2.Fill(ds2)
            For Each row As DataRow In ds2.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <tr")
                conteudoArquivo.AppendLine("                          t01=""" & Trim(row("t01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t02=""" & Trim(row("t02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t03=""" & Trim(row("t03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t04=""" & Trim(row("t04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t05=""" & Trim(row("t05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t06=""" & Trim(row("t06").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t07=""" & Trim(row("t07").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t08=""" & Trim(row("t08").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t09=""" & Trim(row("t09").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t10=""" & Trim(row("t10").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t11=""" & Trim(row("t11").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t12=""" & Trim(row("t12").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            'tlc
            Dim ds3 As New DataSet
            Dim da3 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tlc where id_cancelamento=" & id_protesto & " order by id", conn)
            da3.Fill(ds3)
            For Each row As DataRow In ds3.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <tlc")
                conteudoArquivo.AppendLine("                          t01=""" & Trim(row("t01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t02=""" & Trim(row("t02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t03=""" & Trim(row("t03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t04=""" & Trim(row("t04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t05=""" & Trim(row("t05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            'tlb
            Dim ds4 As New DataSet
            Dim da4 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tlb where id_cancelamento=" & id_protesto & " order by id", conn)
            da4.Fill(ds4)
            For Each row As DataRow In ds4.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <tlb")
                conteudoArquivo.AppendLine("                          t01=""" & Trim(row("t01").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t02=""" & Trim(row("t02").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t03=""" & Trim(row("t03").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t04=""" & Trim(row("t04").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t05=""" & Trim(row("t05").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t06=""" & Trim(row("t06").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t07=""" & Trim(row("t07").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                          t08=""" & Trim(row("t08").ToString.Replace(Chr(0), "")) & """")
                conteudoArquivo.AppendLine("                      />")
            Next row

            conteudoArquivo.AppendLine("                  </comarca>")

            conteudoArquivo.AppendLine("           </cancelamento>")

            Dim arqRetorno As String = Nothing
            arqRetorno = conteudoArquivo.ToString
            Return arqRetorno
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Builds the &lt;cancelamento&gt; payload for tipo 'C'. Structure and queries match
    ''' XmlDesistencia; the differences are the root element name and custas, which is filled from
    ''' t09.
    ''' </summary>
    Public Function XMLCancelamento(id_protesto As Integer, ibge As String, sequencial As Integer, tipo As String)
        Try
            Dim conteudoArquivo As New StringBuilder

            conteudoArquivo.AppendLine("<?xml version=""1.0"" encoding=""ISO-8859-1"" standalone=""no""?>")
            conteudoArquivo.AppendLine("           <cancelamento>")
            conteudoArquivo.AppendLine("                  <comarca>")
            conteudoArquivo.AppendLine($"                      <CodMun>{ibge}</CodMun>")

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_hdc where id_cancelamento=" & id_protesto & " and tipo = @tipo order by H02,id", conn)
            da.SelectCommand.Parameters.AddWithValue("@tipo", If(tipo, ""))
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <cartorio>")
                conteudoArquivo.AppendLine("                          <numero_cartorio>" & Trim(row("H02").ToString.Replace(Chr(0), "")) & "</numero_cartorio>")
                ' Pegar registros de cancelamento
                Dim ds2 As New DataSet
                ' Uses the same two-digit zero-padded match on cartorio as XmlDesistencia.
                Dim da2 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tr where id_cancelamento=" & id_protesto & " and tipo = @tipo and RIGHT(REPLICATE('0', 2) + cartorio, 2) = @cartorio order by id", conn)
                da2.SelectCommand.Parameters.AddWithValue("@tipo", If(tipo, ""))
                da2.SelectCommand.Parameters.AddWithValue("@cartorio", row("H02").ToString)
                da2.Fill(ds2)
                For Each row2 As DataRow In ds2.Tables(0).Rows
                    conteudoArquivo.AppendLine("                      <titulo>")
                    conteudoArquivo.AppendLine("                          <numero_protocolo>" & Trim(row2("t02").ToString.Replace(Chr(0), "")) & "</numero_protocolo>")
                    conteudoArquivo.AppendLine("                          <data_protocolo>" & Trim(row2("t03").ToString.Replace(Chr(0), "")) & "</data_protocolo>")
                    conteudoArquivo.AppendLine("                          <numero_titulo>" & Trim(row2("t04").ToString.Replace(Chr(0), "")) & "</numero_titulo>")
                    conteudoArquivo.AppendLine("                          <nome_devedor>" & System.Security.SecurityElement.Escape(Trim(row2("t05").ToString.Replace(Chr(0), ""))) & "</nome_devedor>")
                    Dim valortt As Decimal
                    valortt = CDec(Mid(Trim(row2("t06")), 1, 12) & "," & Mid(Trim(row2("t06")), 13, 2))
                    conteudoArquivo.AppendLine("                          <valor_titulo>" & Replace(valortt, ",", ".") & "</valor_titulo>")
                    ' t09 goes into custas as stored, with NULs removed and trimmed, and without
                    ' the decimal conversion that t06 gets.
                    conteudoArquivo.AppendLine("                          <custas>" & Trim(row2("t09").ToString.Replace(Chr(0), "")) & "</custas>")
                    conteudoArquivo.AppendLine("                      </titulo>")
                Next row2
                conteudoArquivo.AppendLine("                      </cartorio>")
            Next row
            conteudoArquivo.AppendLine("                  </comarca>")

            conteudoArquivo.AppendLine("           </cancelamento>")

            Dim arqRetorno As String
            arqRetorno = conteudoArquivo.ToString

            Return arqRetorno
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Builds the payload for every tipo other than 'C' and 'D'. It has the same
    ''' &lt;cancelamento&gt; structure as XMLCancelamento, but titles carry no custas element and
    ''' the cartorio match is done differently.
    ''' </summary>
    Public Function XMLAutorizacaoCancelamento(id_protesto As Integer, ibge As String, sequencial As Integer, tipo As String)
        Try
            Dim conteudoArquivo As New StringBuilder

            conteudoArquivo.AppendLine("<?xml version=""1.0"" encoding=""ISO-8859-1"" standalone=""no""?>")
            conteudoArquivo.AppendLine("           <cancelamento>")
            conteudoArquivo.AppendLine("                  <comarca>")
            conteudoArquivo.AppendLine($"                      <CodMun>{ibge}</CodMun>")

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_hdc where id_cancelamento=" & id_protesto & " and tipo = @tipo order by H02,id", conn)
            da.SelectCommand.Parameters.AddWithValue("@tipo", If(tipo, ""))
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                conteudoArquivo.AppendLine("                      <cartorio>")
                conteudoArquivo.AppendLine("                          <numero_cartorio>" & Trim(row("H02").ToString.Replace(Chr(0), "")) & "</numero_cartorio>")
                ' Pegar registros de cancelamento
                Dim ds2 As New DataSet
                Dim da2 As New SqlClient.SqlDataAdapter("select * from tb_protesto_cancelamento_tr where id_cancelamento=" & id_protesto & " and tipo = @tipo and cartorio = @cartorio order by id", conn)
                da2.SelectCommand.Parameters.AddWithValue("@tipo", If(tipo, ""))
                ' H02 is converted to an integer and back, so '05' is sent as '5' and compared to
                ' cartorio with no padding on the server side. A non-numeric or empty H02 makes
                ' CInt throw, and the builder returns "Erro".
                da2.SelectCommand.Parameters.AddWithValue("@cartorio", CStr(CInt(row("H02").ToString)))
                da2.Fill(ds2)
                For Each row2 As DataRow In ds2.Tables(0).Rows
                    conteudoArquivo.AppendLine("                      <titulo>")
                    conteudoArquivo.AppendLine("                          <numero_protocolo>" & Trim(row2("t02").ToString.Replace(Chr(0), "")) & "</numero_protocolo>")
                    conteudoArquivo.AppendLine("                          <data_protocolo>" & Trim(row2("t03").ToString.Replace(Chr(0), "")) & "</data_protocolo>")
                    conteudoArquivo.AppendLine("                          <numero_titulo>" & Trim(row2("t04").ToString.Replace(Chr(0), "")) & "</numero_titulo>")
                    conteudoArquivo.AppendLine("                          <nome_devedor>" & System.Security.SecurityElement.Escape(Trim(row2("t05").ToString.Replace(Chr(0), ""))) & "</nome_devedor>")
                    Dim valortt As Decimal
                    valortt = CDec(Mid(Trim(row2("t06")), 1, 12) & "," & Mid(Trim(row2("t06")), 13, 2))
                    conteudoArquivo.AppendLine("                          <valor_titulo>" & Replace(valortt, ",", ".") & "</valor_titulo>")
                    conteudoArquivo.AppendLine("                      </titulo>")
                Next row2
                conteudoArquivo.AppendLine("                      </cartorio>")
            Next row
            conteudoArquivo.AppendLine("                  </comarca>")

            conteudoArquivo.AppendLine("           </cancelamento>")

            Dim arqRetorno As String
            arqRetorno = conteudoArquivo.ToString

            Return arqRetorno
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Marks one batch as transmitted by storing 'S', the file name sent, the WkCodUsuario user and
    ''' the current time. After this, alimentaGrid no longer lists the batch and BuscarSequencialWeb
    ''' counts it. It returns "" on success, even when no row has that id, and "Erro" on failure.
    ''' </summary>
    Public Function AtualizaProtestoControleDesistencia(id As Integer, nome_arq_webservice As String, sequencia_remessa_web As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "update tb_protesto_cancelamento_desis set transmitido_webservice='S',nome_arq_webservice=@nome_arq_webservice,transmitido_usuario=@usuario,transmitido_data=@data where id=@id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Parameters.Add("@nome_arq_webservice", SqlDbType.VarChar).Value = nome_arq_webservice
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            ' Now comes from the client clock, the same clock BuscarSequencialWebArq uses for
            ' today's date, so a batch marked now counts toward today.
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            ' Success is reported as an empty string, the same convention as the other Atualiza
            ' methods.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Sets tb_protesto_detalhe.status to the tipo value on every detail row linked to a title of
    ''' batch id, so tipo both picks the matching rule and is the value written. A detail row
    ''' matches a tb_protesto_cancelamento_tr row when certidao equals t04 and a second condition
    ''' holds, which depends on tipo. It returns "" even when nothing matched, and "Erro" on
    ''' failure.
    ''' </summary>
    Public Function AtualizaProtestoControleDet(id As Integer, tipo As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            If tipo = "E" Then
                ' For 'E', contribuinte must contain the first five characters of t05. For
                ' example, t05 "XYZ COMERCIO" gives "XYZ C", so every detail row with that
                ' certidao whose contribuinte contains "XYZ C" is updated. tr rows of every tipo
                ' in the batch take part.
                cmd.CommandText = "update tb_protesto_detalhe set tb_protesto_detalhe.status= @tipo from tb_protesto_detalhe inner join tb_protesto_cancelamento_tr on tb_protesto_detalhe.certidao = tb_protesto_cancelamento_tr.t04 and  tb_protesto_detalhe.contribuinte like '%' +  left(tb_protesto_cancelamento_tr.t05,5)  + '%'  inner join tb_protesto_cancelamento_desis on dbo.tb_protesto_cancelamento_desis.id = dbo.tb_protesto_cancelamento_tr.id_cancelamento  WHERE dbo.tb_protesto_cancelamento_desis.id = @id"
            Else
                ' For every other tipo, exercicio must equal the first four characters of t09.
                ' Several detail rows sharing certidao and exercicio are all updated.
                cmd.CommandText = "update tb_protesto_detalhe set tb_protesto_detalhe.status= @tipo from tb_protesto_detalhe inner join tb_protesto_cancelamento_tr on tb_protesto_detalhe.certidao = tb_protesto_cancelamento_tr.t04 and tb_protesto_detalhe.exercicio = left(tb_protesto_cancelamento_tr.t09,4) inner join tb_protesto_cancelamento_desis on dbo.tb_protesto_cancelamento_desis.id = dbo.tb_protesto_cancelamento_tr.id_cancelamento  WHERE dbo.tb_protesto_cancelamento_desis.id = @id"
            End If

            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            ' The status column receives tipo exactly as given, so passing 'E' stores 'E'.
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar).Value = tipo
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Sets status to tipo on every tb_protesto_log_detalhes row whose id_log equals id. It returns
    ''' "" on success and "Erro" on failure.
    ''' </summary>
    Public Function AtualizaProtestoLogDet(id As Integer, tipo As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "update tb_protesto_log_detalhes set status=@tipo where id_log=@id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar).Value = tipo
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' The affected-row count is discarded, so an id with no detail rows changes nothing
            ' and still reports success.
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

End Class
