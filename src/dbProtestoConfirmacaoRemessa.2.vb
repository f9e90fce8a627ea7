' Fetches protest remittance confirmations from a SOAP web service and stores them in SQL Server.
' The service address and credentials come from the tb_empresa row for the current exercise in
' WkExercicio. ConsultaConfirmacaoRemessa posts the request, passes the raw response to
' alimentarGrid, which binds the returned titulo table to FrmProtestoConfirmacaoRemessa.GridItens,
' and then gets a description through FormatarRetornoXML. importar then reads that grid row by
' row, so the query must run first. Every database call shares the connection conn, opening it
' only when it is closed and closing it after each command.
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports System.Xml.XPath
Imports RestSharp
Imports System.Net
Imports System.IO
Imports System.Data.SqlClient
Imports System.Text
Public Class dbProtestoConfirmacaoRemessa
    ''' <summary>
    ''' Resets the form's filter fields; the movement date is set to today's date, converted to text
    ''' with the current culture's format.
    ''' </summary>
    Sub Limpar()
        FrmProtestoConfirmacaoRemessa.TxtUF.Text = ""
        FrmProtestoConfirmacaoRemessa.TxtApresentante.Text = ""
        FrmProtestoConfirmacaoRemessa.TxtDataMovimento.Text = Now.Date
    End Sub

    ''' <summary>
    ''' Returns codigo_bp for the current exercise, or an empty string when any step throws.
    ''' </summary>
    Function BuscaCodigoBP()
        Dim result As String = ""
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "Select codigo_bp from tb_empresa where exercicio_corrente = @exercicio"
            cm.Parameters.AddWithValue("@exercicio", WkExercicio)
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            result = cm.ExecuteScalar()
            conn.Close()


            Return result

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing, after showing a message, when the configuration is incomplete or any step
    ''' throws, including parsing inside alimentarGrid; otherwise returns whatever
    ''' FormatarRetornoXML produces.
    ''' </summary>
    Function ConsultaConfirmacaoRemessa(uf As String, apresentante As String, data_movimento As String)
        Try

            Dim WkURL_Protesto As String = ""
            Dim WkUsuario_Protesto As String = ""
            Dim WkSenha_Protesto As String = ""
            Dim ds As New DataSet()
            Dim da As New SqlDataAdapter("Select * from tb_empresa where exercicio_corrente = @exercicio", conn)
            da.SelectCommand.Parameters.AddWithValue("@exercicio", WkExercicio)
            da.Fill(ds)
            ' Only the first matching tb_empresa row is read; a missing row or a NULL column
            ' leaves that setting empty, which the next check rejects.
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    If IsDBNull(.Item("url_protesto")) = False Then WkURL_Protesto = .Item("url_protesto").ToString
                    If IsDBNull(.Item("usuario_protesto")) = False Then WkUsuario_Protesto = .Item("usuario_protesto").ToString
                    If IsDBNull(.Item("senha_protesto")) = False Then WkSenha_Protesto = .Item("senha_protesto").ToString
                End With
            End If
            If WkURL_Protesto = "" Or WkUsuario_Protesto = "" Or WkSenha_Protesto = "" Then
                MsgBox("Parametros de Configuração Inválido!")
                Exit Function
            End If

            ' Expects dd/MM/yyyy text and rearranges it to yyyy-MM-dd for the xsd:date field:
            ' characters 7-10 give the year, 4-5 the month and 1-2 the day.
            data_movimento = Mid(data_movimento, 7, 4) & "-" & Mid(data_movimento, 4, 2) & "-" & Mid(data_movimento, 1, 2)
            Dim soapAction As String = "http://www.protesto.com.br#Remessa"
            ' The parameters are concatenated into the envelope as they are, with no XML escaping.
            Dim xmlBody As String = "<soapenv:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:prot=""http://www.protesto.com.br/cra/webservice/protesto_v2.php""><soapenv:Header/><soapenv:Body><prot:Retorno soapenv:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/""><uf xsi:type=""xsd:string"">" & uf & "</uf><apresentante xsi:type=""xsd:string"">" & apresentante & "</apresentante><data_movimento xsi:type=""xsd:date"">" & data_movimento & "</data_movimento></prot:Retorno></soapenv:Body></soapenv:Envelope>"
            Dim client As New RestClient(WkURL_Protesto)
            Dim request As New RestSharp.RestRequest(Method.POST)

            ' Adicionando autenticação
            Dim authString As String = $"{WkUsuario_Protesto}:{WkSenha_Protesto}"
            ' Builds the Basic authentication value by hand: "user:password" is encoded as UTF-8
            ' and then as Base64.
            Dim authBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(authString)
            Dim authBase64 As String = Convert.ToBase64String(authBytes)
            Dim authHeader As String = $"Basic {authBase64}"
            request.AddHeader("Content-Type", "text/xml; charset=utf-8")
            request.AddHeader("SOAPAction", soapAction)
            request.AddHeader("Authorization", authHeader)
            ' The envelope is sent as the raw request body rather than as a form field.
            request.AddParameter("text/xml", xmlBody, ParameterType.RequestBody)
            Dim response As RestSharp.IRestResponse = client.Execute(request)
            Dim texto = response.Content
            ' The grid is filled before the description is extracted, so an unparseable response
            ' throws here and reaches the catch below without any text being returned.
            alimentarGrid(texto)
            Dim dadosFormatados As String = FormatarRetornoXML(texto)

            Return dadosFormatados

        Catch ex As Exception
            ' The same message is shown for any exception, whether from the network call, the XML
            ' parsing or the grid binding.
            MsgBox("NAO EXISTEM TITULOS CONFIRMADOS PARA O APRESENTANTE" & " " & apresentante & " " & "NA DATA ESPECIFICADA" & " " & data_movimento & "")
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' The service returns its payload as escaped XML text inside &lt;resposta&gt;. InnerText
    ''' unescapes it, and DataSet.ReadXml infers tables from it. If there is no &lt;resposta&gt;
    ''' element, the indexer yields Nothing and the InnerText access throws to the caller.
    ''' </summary>
    Sub alimentarGrid(xml As String)
        Dim xmlBody As String = xml
        Dim doc As New XmlDocument()
        ' With no resolver, external DTDs and entities referenced by the response are not fetched.
        doc.XmlResolver = Nothing
        doc.LoadXml(xmlBody)

        ' Selecionar o elemento <resposta>
        Dim relatorioNode As XmlNode = doc.GetElementsByTagName("resposta")(0)

        ' Obter o conteúdo interno de <resposta> como XML (pode ser um fragmento)
        Dim innerXml As String = relatorioNode.InnerText

        ' Criar um DataSet para armazenar o conteúdo XML convertido
        Dim ds As New DataSet()

        ' Usar o método ReadXml do DataSet para converter o XML em DataTables
        Using reader As New StringReader(innerXml)
            ' ReadXml creates one DataTable per repeating element name, so each <titulo> element
            ' becomes one row in a table named titulo.
            ds.ReadXml(reader)
        End Using

        ' Exibir os dados em uma DataGridView ou outro controle
        If ds.Tables.Contains("titulo") Then
            ' The grid columns take the element names, which importar later reads by name
            ' (nome_arquivo, valor, and so on).
            FrmProtestoConfirmacaoRemessa.GridItens.DataSource = ds.Tables("titulo")
        Else
            MessageBox.Show("Tabela <titulo> não encontrada.")
        End If

    End Sub

    Function FormatarRetornoXML(xmlRetorno As String) As String
        Try
            ' Remove a declaração XML do início da string, se presente
            Dim padrao As String = "<\?xml version=""1\.0"" encoding=""ISO-8859-1""(?: standalone=""no"")?\s*\?>\s*"
            Dim xmlLimpo As String = System.Text.RegularExpressions.Regex.Replace(xmlRetorno, padrao, "")

            ' Carrega o XML em um XmlDocument
            Dim doc As New XmlDocument()
            doc.XmlResolver = Nothing
            doc.LoadXml(xmlLimpo)

            ' Cria o NamespaceManager e adiciona os namespaces
            Dim nsmgr As New XmlNamespaceManager(doc.NameTable)
            nsmgr.AddNamespace("ns1", "http://www.protesto.com.br/cra/webservice/protesto_v2.php")

            ' Seleciona o nó específico
            Dim node As XmlNode = doc.SelectSingleNode("//ns1:RemessaResponse/resposta", nsmgr)

            ' Converte o nó XML para JSON
            Dim json As String = Newtonsoft.Json.JsonConvert.SerializeXmlNode(node)
            ' Desserializa o JSON para o modelo
            Dim resposta As Resposta = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Resposta)(json)

            ' Any missing level along this chain raises a NullReferenceException, which is
            ' returned as error text.
            Dim relatorio = resposta.RespostaData.Relatorio.Comarcas.Comarca.Ocorrencias.Ocorrencia.Descricao
            Return relatorio


        Catch ex As Exception
            ' Errors are returned as text instead of being thrown, so the caller cannot tell a
            ' description from a failure except by the "Erro: " prefix.
            Return "Erro: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string on success, the duplicate message when the file was already
    ''' imported, or "Erro" on any exception.
    ''' </summary>
    Function importar(ByVal data_movimento As Date)
        Try
            Dim nome_arquivo As String = ""
            Dim erro As String = ""
            Dim flag As String = ""
            For Each Registro As DataGridViewRow In FrmProtestoConfirmacaoRemessa.GridItens.Rows
                nome_arquivo = Registro.Cells("nome_arquivo").Value

                ' The duplicate check runs only for the first row, using its file name. After flag
                ' is set, later rows are inserted without checking.
                If flag = "" Then

                    If verifica_importacao(nome_arquivo, data_movimento) > 0 Then
                        erro = "Arquivo ja importado! ** Operação Cancelada **"
                        ' Exiting here happens before any insert, so nothing from the grid is
                        ' written.
                        Exit For
                    End If
                End If

                flag = "S"
                Dim cm As New SqlCommand("", conn)
                cm.CommandText = "INSERT INTO tb_protesto_confirmacao_remessa(nome_arquivo,numero_titulo,numero_cartorio,numero_protocolo,data_protocolo,apresentante,nosso_numero,valor,saldo,tipo_ocorrencia,complemento_irregularidade,data_movimento,data_importacao,usuario) values(@nome_arquivo,@numero_titulo,@numero_cartorio,@numero_protocolo,@data_protocolo,@apresentante,@nosso_numero,@valor,@saldo,@tipo_ocorrencia,@complemento_irregularidade,@data_movimento,@data_importacao,@usuario)"
                cm.Parameters.Add("@nome_arquivo", SqlDbType.VarChar, 20).Value = Registro.Cells("nome_arquivo").Value
                cm.Parameters.Add("@numero_titulo", SqlDbType.VarChar, 50).Value = Registro.Cells("numero_titulo").Value
                cm.Parameters.Add("@numero_cartorio", SqlDbType.VarChar, 10).Value = Registro.Cells("numero_cartorio").Value
                cm.Parameters.Add("@numero_protocolo", SqlDbType.VarChar, 10).Value = Registro.Cells("numero_protocolo").Value
                ' data_protocolo is ddMMyyyy: characters 5-8 give the year, 3-4 the month and 1-2
                ' the day, producing yyyy-MM-dd text.
                cm.Parameters.Add("@data_protocolo", SqlDbType.Date).Value = Mid(Registro.Cells("data_protocolo").Value, 5, 4) & "-" & Mid(Registro.Cells("data_protocolo").Value, 3, 2) & "-" & Mid(Registro.Cells("data_protocolo").Value, 1, 2)
                cm.Parameters.Add("@apresentante", SqlDbType.VarChar, 3).Value = Registro.Cells("apresentante").Value
                cm.Parameters.Add("@nosso_numero", SqlDbType.VarChar, 50).Value = Registro.Cells("nosso_numero").Value
                ' Treats the value as 14 digits with two implied decimals: "00000000012345"
                ' becomes "000000000123,45", text with a comma before the cents.
                cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = Mid(Registro.Cells("valor").Value, 1, 12) & "," & Mid(Registro.Cells("valor").Value, 13, 2)
                cm.Parameters.Add("@saldo", SqlDbType.Decimal).Value = Mid(Registro.Cells("saldo").Value, 1, 12) & "," & Mid(Registro.Cells("saldo").Value, 13, 2)
                cm.Parameters.Add("@tipo_ocorrencia", SqlDbType.VarChar, 30).Value = Registro.Cells("tipo_ocorrencia").Value
                cm.Parameters.Add("@complemento_irregularidade", SqlDbType.VarChar, 30).Value = Registro.Cells("complemento_irregularidade").Value
                cm.Parameters.Add("@data_movimento", SqlDbType.Date).Value = data_movimento
                cm.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now
                cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                If conn.State = ConnectionState.Closed Then conn.Open()
                cm.ExecuteNonQuery()
                cm = Nothing
                conn.Close()

                ' nosso_numero starts with a 4-digit exercise, followed by up to 10 digits of
                ' certificate number; both are converted to Integer, so non-numeric text throws.
                Dim WkExercicioCertidao As Integer = Mid(Registro.Cells("nosso_numero").Value, 1, 4)
                Dim WkNumeroCertidao As Integer = Mid(Registro.Cells("nosso_numero").Value, 5, 10)
                Dim WkTam_Valor As Integer = Len(Registro.Cells("valor").Value)
                ' Uses the actual length instead of a fixed 14: "12345" becomes "123,45". VB
                ' converts this with the current culture, so the comma is the decimal separator
                ' only where the culture uses it.
                Dim WkValor_Protesto As Decimal = Mid(Registro.Cells("valor").Value, 1, WkTam_Valor - 2) & "," & Mid(Registro.Cells("valor").Value, WkTam_Valor - 1, 2)

                Dim cmA As New SqlCommand("", conn)
                ' Only rows whose numero_protocolo is still empty are updated, so running again
                ' does not overwrite protocols that are already recorded.
                cmA.CommandText = "UPDATE tb_protesto_log_detalhes SET codigo_cartorio = @codigo_cartorio,numero_protocolo=@numero_protocolo,data_protocolo=@data_protocolo WHERE exercicio = @exercicio and certidao=@certidao and valor_titulo=@valor_titulo and numero_protocolo =''"
                cmA.Parameters.Add("@codigo_cartorio", SqlDbType.Int).Value = Registro.Cells("numero_cartorio").Value
                cmA.Parameters.Add("@numero_protocolo", SqlDbType.VarChar, 10).Value = Registro.Cells("numero_protocolo").Value
                cmA.Parameters.Add("@data_protocolo", SqlDbType.Date).Value = Mid(Registro.Cells("data_protocolo").Value, 5, 4) & "-" & Mid(Registro.Cells("data_protocolo").Value, 3, 2) & "-" & Mid(Registro.Cells("data_protocolo").Value, 1, 2)
                cmA.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicioCertidao
                cmA.Parameters.Add("@certidao", SqlDbType.Int).Value = WkNumeroCertidao
                cmA.Parameters.Add("@valor_titulo", SqlDbType.Decimal).Value = WkValor_Protesto

                If conn.State = ConnectionState.Closed Then conn.Open()
                cmA.ExecuteNonQuery()
                conn.Close()
            Next

            Return erro

        Catch ex As Exception
            ' Each insert and update runs as its own command, so rows processed before the
            ' exception stay in the database.
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Counts the rows already imported with the same file name and movement date; importar treats
    ''' any count above zero as a duplicate.
    ''' </summary>
    Function verifica_importacao(nome_arquivo As String, data_movimento As Date)

        Dim result As Integer = 0
        Dim cmx As New SqlCommand("", conn)
        cmx.CommandText = "Select count(*) from tb_protesto_confirmacao_remessa where nome_arquivo = @nome_arquivo and data_movimento = @data_movimento"
        cmx.Parameters.Add("nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo
        cmx.Parameters.Add("data_movimento", SqlDbType.Date).Value = data_movimento
        cmx.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        result = cmx.ExecuteScalar()
        conn.Close()

        Return result
    End Function

    ''' <summary>
    ''' Counts control rows whose webservice file name matches and that are marked as transmitted
    ''' with 'S'.
    ''' </summary>
    Function verifica_remessa_webservice(nome_arquivo As String)

        Dim result As Integer = 0
        Dim cmx As New SqlCommand("", conn)
        cmx.CommandText = "Select count(*) from tb_protesto_controle where nome_arq_webservice = @nome_arquivo and transmitido_webservice='S'"
        cmx.Parameters.Add("nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo
        cmx.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        result = cmx.ExecuteScalar()
        conn.Close()

        Return result
    End Function


End Class
