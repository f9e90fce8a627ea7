' Records bank-slip (boleto) bookkeeping in SQL Server and registers or changes slips through the
' bank's SOAP web service. AtualizarSeqRemessa and GravarRetornoRemessa write to tables through
' the shared connection conn, opening it when it is closed. RegistroWebServiceCaixa and
' RegistroWebServiceCaixaAlteracao follow one path: read the payer from tb_contribuinte, normalize
' the name, build an authentication value from convenio, nosso número, due date, amount and the
' company CNPJ, assemble the SOAP envelope as text, POST it, and reduce the reply to a short
' status string. Errors are shown with MsgBox and are not rethrown.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Text

Partial Public Class dbEmissao_Boleto

    ''' <summary>
    ''' Stores the remittance sequence on either a nosso número row or a DAM row, picked by tipo,
    ''' using the shared connection without leaving it open if it was closed on entry.
    ''' </summary>
    Public Sub AtualizarSeqRemessa(ByVal tipo As String, ByVal sequencia As Double, ByVal nossonumerobw As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim cSql As String = ""
        Dim abriuConexao As Boolean = False
        Try
            ' For "nossonumero" the row is updated only while seq_remessa_registro is null or
            ' empty, so a sequence already stored is never overwritten by a later remittance.
            If tipo = "nossonumero" Then
                cSql = "update dbo.tb_nossonumero set dbo.tb_nossonumero.seq_remessa_registro=@sequencia where dbo.tb_nossonumero.nossonumero =  @nossonumero and (seq_remessa_registro is null or seq_remessa_registro='')"
            ElseIf tipo = "DAM" Then
                ' For "DAM" the row is matched by id and updated unconditionally, so a repeated
                ' call replaces the earlier sequence.
                cSql = "update tb_dam set seq_remessa_registro=@sequencia where id=@nossonumero"
            End If
            ' With any other tipo the command text stays empty, ExecuteNonQuery throws, and the
            ' catch below shows the error message.
            cmd.CommandText = cSql
            ' The same two parameters serve both statements; @nossonumero holds either the nosso
            ' número or the DAM id, and the Double arguments are converted to BigInt when the
            ' command runs.
            cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumerobw
            cmd.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia

            ' The shared connection is opened only if closed, and then closed again afterwards,
            ' after an error too.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
                abriuConexao = True
            End If

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' The failure is only shown to the user; the Sub returns normally, so the caller
            ' cannot tell that the update did not happen.
            MsgBox("Erro na atualização de remessa!")
        Finally
            ' The Finally runs on success and on error, and closes conn only when this method was
            ' the one that opened it.
            If abriuConexao Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one imported return-file line into tb_retorno_remessa and returns an empty string on
    ''' success or an error text on failure.
    ''' </summary>
    Public Function GravarRetornoRemessa(ByVal banco As String, ByVal sequencial_remessa As Integer, ByVal convenio As String, ByVal nossonumero As String, ByVal tarifa_custas As Decimal, ByVal nossonumero_bw As String, valor_titulo As Decimal, ByVal vencimento As Date, ByVal ocorrencia As String, ByVal url_qrcode As String, ByVal txid_qrcode As String, ByVal nome_arquivo As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_retorno_remessa(data_importacao,usuario_importacao,banco,sequencial_remessa,convenio,nossonumero,tarifa_custas,nossonumero_bw,valor_titulo,vencimento,ocorrencia,url_qrcode,txid_qrcode,nome_arquivo) VALUES(@data_importacao,@usuario_importacao,@banco,@sequencial_remessa,@convenio,@nossonumero,@tarifa_custas,@nossonumero_bw,@valor_titulo,@vencimento,@ocorrencia,@url_qrcode,@txid_qrcode,@nome_arquivo)"

            ' Each row is stamped with the current time and the logged-in user code from
            ' WkCodUsuario, neither of which comes from the caller.
            cmd.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario_importacao", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            cmd.Parameters.Add("@sequencial_remessa", SqlDbType.Int).Value = sequencial_remessa
            cmd.Parameters.Add("@convenio", SqlDbType.VarChar).Value = convenio
            cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = nossonumero
            cmd.Parameters.Add("@tarifa_custas", SqlDbType.Decimal).Value = tarifa_custas
            cmd.Parameters.Add("@nossonumero_bw", SqlDbType.VarChar).Value = nossonumero_bw
            cmd.Parameters.Add("@valor_titulo", SqlDbType.Decimal).Value = valor_titulo
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@ocorrencia", SqlDbType.VarChar).Value = ocorrencia
            cmd.Parameters.Add("@url_qrcode", SqlDbType.VarChar).Value = url_qrcode
            cmd.Parameters.Add("@txid_qrcode", SqlDbType.VarChar).Value = txid_qrcode
            cmd.Parameters.Add("@nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo

            ' The connection is opened only if closed, but the Close below runs on success whether
            ' or not this method opened it.
            If conn.State = ConnectionState.Closed Then conn.Open()

            cmd.ExecuteNonQuery()

            conn.Close()

            cmd = Nothing

            ' Callers test for the empty string; any exception, from opening the connection to the
            ' insert, yields the fixed error message instead.
            GravarRetornoRemessa = ""
        Catch ex As Exception
            GravarRetornoRemessa = "Erro na Gravação da Tabela Detalhes!"
        End Try
    End Function


    ''' <summary>
    ''' Registers a new slip with the bank service and returns "OPERACAO EFETUADA" (with the QR code
    ''' appended when one comes back), one of two known rejection texts, an empty string for
    ''' unexpected or HTTP-error replies, or "Erro" when anything else throws.
    ''' </summary>
    Public Function RegistroWebServiceCaixa(ByVal convenio As String, ByVal agencia As String, ByVal nossonumero As String, ByVal vencimento As Date, ByVal valor As Decimal, contribuinte As Integer, ByVal nossonumerobw As String, ByVal tipo As String)
        Try
            Dim wcontribuinte_nome As String = ""
            Dim wcontribuinte_endereco As String = ""
            Dim wcontribuinte_bairro As String = ""
            Dim wcontribuinte_cep As String = ""
            Dim wcontribuinte_cidade As String = ""
            Dim wcontribuinte_uf As String = ""
            Dim wcontribuinte_cpf_cgc As String = ""
            Dim wcontribuinte_cnpj As String = ""

            Dim resultado As String = ""

            ' Garante 7 Digitos
            convenio = convenio.PadLeft(7, "0")

            ' Loads the payer by code; if no row exists a message is shown and processing
            ' continues with empty name and document, so the request is still sent.
            Dim dsCont As New DataSet
            Dim daCont As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
            daCont.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = contribuinte
            daCont.Fill(dsCont)
            If dsCont.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = dsCont.Tables(0).Rows(0)

                ' numero is appended to logradouro, e.g. logradouro "RUA A" and numero 10 give
                ' "RUA A, N.º 10"; with a null logradouro the address starts with ", N.º ".
                If Not IsDBNull(dr("nome")) Then : wcontribuinte_nome = dr("nome").ToString : End If
                If Not IsDBNull(dr("logradouro")) Then : wcontribuinte_endereco = dr("logradouro").ToString : End If
                If Not IsDBNull(dr("numero")) Then : wcontribuinte_endereco = wcontribuinte_endereco & ", N.º " & dr("numero").ToString : End If
                If Not IsDBNull(dr("bairro")) Then : wcontribuinte_bairro = dr("bairro").ToString : End If
                If Not IsDBNull(dr("cidade")) Then : wcontribuinte_cidade = BuscaCidade(dr("cidade").ToString) : End If
                If Not IsDBNull(dr("uf")) Then : wcontribuinte_uf = BuscaEstado(dr("uf").ToString) : End If
                If Not IsDBNull(dr("cep")) Then : wcontribuinte_cep = dr("cep").ToString : End If
                If Not IsDBNull(dr("cpf")) Then : wcontribuinte_cpf_cgc = dr("cpf").ToString : End If
                ' Both operands are evaluated because And does not short-circuit; a null cnpj
                ' converts to an empty string, so the cpf already read is kept and a non-empty
                ' cnpj replaces it.
                If Not IsDBNull(dr("cnpj")) And dr("cnpj").ToString <> "" Then : wcontribuinte_cpf_cgc = dr("cnpj").ToString : End If

                ' The document type code is "2" for a 14-character value (CNPJ), "1" for any other
                ' non-empty value such as an 11-digit CPF, and "0" when neither column holds
                ' anything.
                If wcontribuinte_cpf_cgc <> "" Then
                    If Len(wcontribuinte_cpf_cgc) = 14 Then
                        wcontribuinte_cnpj = "2"
                    Else
                        wcontribuinte_cnpj = "1"
                    End If
                Else
                    wcontribuinte_cnpj = "0"
                End If
            Else
                ' The lookup failure does not stop the method; the slip is sent with an empty
                ' payer.
                MsgBox("Problemas no registro tipo Q - Dados do Contribuinte não encontrado!")
            End If

            ' Only the name reaches the envelope; it is passed through RemoveAcentos and
            ' RemoveUnicode and upper-cased before being cut to 40 characters and escaped in the
            ' PAGADOR element.
            If wcontribuinte_nome <> "" Then
                wcontribuinte_nome = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcontribuinte_nome)).ToUpper.ToString
            End If

            If wcontribuinte_endereco <> "" Then
                wcontribuinte_endereco = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcontribuinte_endereco)).ToUpper.ToString
            End If

            If wcontribuinte_bairro <> "" Then
                wcontribuinte_bairro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcontribuinte_bairro)).ToUpper.ToString
            End If

            If wcontribuinte_cidade <> "" Then
                wcontribuinte_cidade = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcontribuinte_cidade)).ToUpper.ToString
            End If

            ' Calcular Codigo de Autenticacao
            Dim wcnpjempresa As String = BuscaCnpjEmpresa()

            Dim wAutenticacao As String
            ' The concatenation is the convenio padded to 7 digits ("12345" becomes "0012345"),
            ' the nosso número, the due date as ddMMyyyy, the amount without its comma padded to
            ' 15 digits (123,45 in a comma culture becomes "000000000012345"), and the company
            ' CNPJ.
            wAutenticacao = convenio & nossonumero & vencimento.ToString("ddMMyyyy") & Replace(valor, ",", "").PadLeft(15, "0") & wcnpjempresa

            ' The order matters: the text is hashed with GetSHA256Hash first and the result then
            ' goes through ConvertToBase64 before being placed in AUTENTICACAO.
            wAutenticacao = GetSHA256Hash(wAutenticacao)
            wAutenticacao = ConvertToBase64(wAutenticacao)

            ' Parametros Especificos do Convenio
            Dim usuario_servico As String = "SGCBS02P"
            ' operacao names the operation in three places that must agree: the OPERACAO header
            ' element, the Operation HTTP header and the DADOS child element.
            Dim operacao As String = "INCLUI_BOLETO"

            Dim sb As New System.Text.StringBuilder
            ' The declaration is written with Append and a separate AppendLine so it sits alone on
            ' the first line of the envelope.
            sb.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>")
            sb.AppendLine()
            sb.AppendLine("<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:ext=""http://caixa.gov.br/sibar/manutencao_cobranca_bancaria/boleto/externo"" xmlns:sib=""http://caixa.gov.br/sibar"">")
            sb.AppendLine("    <soapenv:Header>")
            sb.AppendLine("    </soapenv:Header>")
            sb.AppendLine("    <soapenv:Body>")
            sb.AppendLine("       <ext:SERVICO_ENTRADA>")
            sb.AppendLine("           <sib:HEADER>")
            ' A "HIBRIDO" tipo switches the header version to 3.2 and adds a TIPO element to the
            ' title; every other tipo sends version 1.0 with no TIPO.
            If tipo = "HIBRIDO" Then
                sb.AppendLine("               <VERSAO>3.2</VERSAO>")
            Else
                sb.AppendLine("               <VERSAO>1.0</VERSAO>")
            End If
            sb.AppendLine(String.Format("               <AUTENTICACAO>{0}</AUTENTICACAO>", wAutenticacao))
            sb.AppendLine(String.Format("               <USUARIO_SERVICO>{0}</USUARIO_SERVICO>", usuario_servico))
            sb.AppendLine(String.Format("               <OPERACAO>{0}</OPERACAO>", operacao))
            sb.AppendLine("               <SISTEMA_ORIGEM>SIGCB</SISTEMA_ORIGEM>")
            sb.AppendLine(String.Format("               <UNIDADE>{0}</UNIDADE>", agencia))
            ' DATA_HORA carries the local time of building the request, as yyyyMMddHHmmss.
            sb.AppendLine(String.Format("               <DATA_HORA>{0}</DATA_HORA>", Now.ToString("yyyyMMddHHmmss")))
            sb.AppendLine("           </sib:HEADER>")
            sb.AppendLine("           <DADOS>")
            sb.AppendLine("              <INCLUI_BOLETO>")
            sb.AppendLine(String.Format("                  <CODIGO_BENEFICIARIO>{0}</CODIGO_BENEFICIARIO>", convenio))
            sb.AppendLine("                  <TITULO>")
            sb.AppendLine(String.Format("                      <NOSSO_NUMERO>{0}</NOSSO_NUMERO>", nossonumero))
            If tipo = "HIBRIDO" Then
                sb.AppendLine("                      <TIPO>HIBRIDO</TIPO>")
            End If
            ' Mid keeps at most the first 11 characters of nossonumerobw; a shorter value is sent
            ' whole.
            sb.AppendLine(String.Format("                      <NUMERO_DOCUMENTO>{0}</NUMERO_DOCUMENTO>", Mid(nossonumerobw, 1, 11)))
            sb.AppendLine(String.Format("                      <DATA_VENCIMENTO>{0}</DATA_VENCIMENTO>", vencimento.ToString("yyyy-MM-dd")))
            ' The amount is converted to text with the current culture and any comma is replaced
            ' by a dot, so 123,45 is sent as 123.45.
            sb.AppendLine(String.Format("                      <VALOR>{0}</VALOR>", Replace(valor, ",", ".")))
            sb.AppendLine("                      <TIPO_ESPECIE>99</TIPO_ESPECIE>")
            sb.AppendLine("                      <FLAG_ACEITE>S</FLAG_ACEITE>")
            ' The issue date is always today, not a value supplied by the caller.
            sb.AppendLine(String.Format("                      <DATA_EMISSAO>{0}</DATA_EMISSAO>", Now.ToString("yyyy-MM-dd")))
            sb.AppendLine("                      <JUROS_MORA>")
            sb.AppendLine("                          <TIPO>ISENTO</TIPO>")
            sb.AppendLine("                          <VALOR>0.00</VALOR>")
            sb.AppendLine("                      </JUROS_MORA>")
            sb.AppendLine("                      <POS_VENCIMENTO>")
            sb.AppendLine("                          <ACAO>DEVOLVER</ACAO>")
            sb.AppendLine("                          <NUMERO_DIAS>0</NUMERO_DIAS>")
            sb.AppendLine("                      </POS_VENCIMENTO>")
            sb.AppendLine("                      <CODIGO_MOEDA>09</CODIGO_MOEDA>")
            sb.AppendLine("                      <PAGADOR>")
            ' wcontribuinte_cnpj is compared with the number 2, so only the "2" code produces CNPJ
            ' and RAZAO_SOCIAL; codes "1" and "0" both produce CPF and NOME, the latter with empty
            ' values.
            If wcontribuinte_cnpj = 2 Then
                sb.AppendLine(String.Format("                          <CNPJ>{0}</CNPJ>", wcontribuinte_cpf_cgc))
                sb.AppendLine(String.Format("                          <RAZAO_SOCIAL>{0}</RAZAO_SOCIAL>", System.Security.SecurityElement.Escape(Mid(wcontribuinte_nome, 1, 40))))
            Else
                sb.AppendLine(String.Format("                          <CPF>{0}</CPF>", wcontribuinte_cpf_cgc))
                sb.AppendLine(String.Format("                          <NOME>{0}</NOME>", System.Security.SecurityElement.Escape(Mid(wcontribuinte_nome, 1, 40))))
            End If
            sb.AppendLine("                      </PAGADOR>")
            sb.AppendLine("                  </TITULO>")
            sb.AppendLine("              </INCLUI_BOLETO>")
            sb.AppendLine("           </DADOS>")
            sb.AppendLine("       </ext:SERVICO_ENTRADA>")
            sb.AppendLine("    </soapenv:Body>")
            sb.AppendLine("</soapenv:Envelope>")

            'Parametros para requisição
            Dim dados = sb.ToString()
            ' The envelope is encoded as UTF-8 and ContentLength is set from the byte count, not
            ' the character count, so accented text still gives a matching length.
            Dim bytes = System.Text.Encoding.UTF8.GetBytes(dados)

            'Incluir linha abaixo para obrigar a usar TLSv 1.2
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            ' The protocol setting above is process-wide for ServicePointManager, so it also
            ' applies to later requests made elsewhere in the process.
            Dim requisicao = DirectCast(WebRequest.Create("https://barramento.caixa.gov.br/sibar/ManutencaoCobrancaBancaria/Boleto/Externo"), HttpWebRequest)
            requisicao.Headers.Add("SOAPAction", "INCLUI_BOLETO")
            requisicao.Headers.Add("Operation", operacao)
            requisicao.ContentType = "text/xml; charset=utf-8"
            requisicao.Method = "POST"
            requisicao.ContentLength = bytes.Length

            ' Failures while connecting or writing the body happen outside the inner Try and reach
            ' the outer catch, which returns "Erro".
            Using dataStream = requisicao.GetRequestStream()
                dataStream.Write(bytes, 0, bytes.Length)
            End Using

            Try
                ' GetResponse throws WebException for HTTP error statuses, which the inner catch
                ' handles, leaving resultado empty.
                Dim resposta = DirectCast(requisicao.GetResponse(), HttpWebResponse)
                Dim dataStreamResponse = resposta.GetResponseStream()
                Dim reader = New StreamReader(dataStreamResponse)
                'Texto do Response
                Dim resFromServer = reader.ReadToEnd()

                Dim wResultadoRetorno As String = ""
                Dim wQrcode As String = ""

                ' The reply is matched by substring, in this order: unknown beneficiary, nosso
                ' número already registered, then success; the first match wins.
                If resFromServer.Contains("<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO") = True Then
                    resultado = "<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO"
                ElseIf resFromServer.Contains("<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO") = True Then
                    resultado = "<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO"
                ElseIf resFromServer.Contains("OPERACAO EFETUADA") = True Then

                    ' The QR code is read with the XPath //QRCODE, which finds the element at any
                    ' depth but only when it carries no namespace prefix.
                    If resFromServer.Contains("<QRCODE>") = True Then
                        wResultadoRetorno = resFromServer

                        Dim xmlDoc As New Xml.XmlDocument()
                        xmlDoc.LoadXml(wResultadoRetorno)

                        Dim xmlnode As Xml.XmlNode
                        xmlnode = xmlDoc.SelectSingleNode("//QRCODE")
                        If Not xmlnode Is Nothing Then
                            wQrcode = xmlnode.InnerText
                        Else
                            wQrcode = ""
                        End If
                    End If

                    If wQrcode <> "" Then
                        ' A QR code is appended after the fixed prefix "OPERACAO EFETUADA
                        ' <QRCODE>:", so callers can split the status from the code at the colon.
                        resultado = "OPERACAO EFETUADA <QRCODE>:" & wQrcode
                    Else
                        resultado = "OPERACAO EFETUADA"
                    End If
                Else
                    ' Any other reply shows a message and leaves resultado empty, which is what
                    ' the method returns.
                    Dim wWebserviceCaixaStatus As String = ""
                    ' Problema de Condiguracao do Convenio
                    ' Sistema Indisponivel
                    MsgBox("Retorno nao esperado!")

                End If

                ' The reader and streams are closed only on this path; if an exception occurs
                ' before these lines they are not closed here.
                reader.Close()
                dataStreamResponse.Close()
                resposta.Close()

            Catch ex As WebException
                ' The error response is closed to release the connection before the message is
                ' shown.
                If ex.Response IsNot Nothing Then ex.Response.Close()
                MsgBox("Erro: " & ex.Message)
            End Try

            ' resultado is still empty here after an unexpected reply or a WebException.
            RegistroWebServiceCaixa = resultado
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
            ' Any other exception, including database and request-writing errors, returns "Erro".
            RegistroWebServiceCaixa = "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Changes an already registered slip with the ALTERA_BOLETO operation, using the same payer
    ''' lookup, authentication and reply handling as RegistroWebServiceCaixa, but without the hybrid
    ''' variant and without reading a QR code.
    ''' </summary>
    Public Function RegistroWebServiceCaixaAlteracao(ByVal convenio As String, ByVal agencia As String, ByVal nossonumero As String, ByVal vencimento As Date, ByVal valor As Decimal, contribuinte As Integer, ByVal nossonumerobw As String)
        Try
            Dim wcontribuinte_nome As String = ""
            Dim wcontribuinte_endereco As String = ""
            Dim wcontribuinte_bairro As String = ""
            Dim wcontribuinte_cep As String = ""
            Dim wcontribuinte_cidade As String = ""
            Dim wcontribuinte_uf As String = ""
            Dim wcontribuinte_cpf_cgc As String = ""
            Dim wcontribuinte_cnpj As String = ""

            Dim resultado As String = ""

            ' Garante 7 Digitos
            convenio = convenio.PadLeft(7, "0")

            Dim dsCont As New DataSet
            Dim daCont As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
            daCont.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = contribuinte
            daCont.Fill(dsCont)
            ' As in RegistroWebServiceCaixa, a missing payer shows a message and the request is
            ' still sent with empty payer data.
            If dsCont.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = dsCont.Tables(0).Rows(0)

                If Not IsDBNull(dr("nome")) Then : wcontribuinte_nome = dr("nome").ToString : End If
                If Not IsDBNull(dr("logradouro")) Then : wcontribuinte_endereco = dr("logradouro").ToString : End If
                If Not IsDBNull(dr("numero")) Then : wcontribuinte_endereco = wcontribuinte_endereco & ", N.º " & dr("numero").ToString : End If
                If Not IsDBNull(dr("bairro")) Then : wcontribuinte_bairro = dr("bairro").ToString : End If
                If Not IsDBNull(dr("cidade")) Then : wcontribuinte_cidade = BuscaCidade(dr("cidade").ToString) : End If
                If Not IsDBNull(dr("uf")) Then : wcontribuinte_uf = BuscaEstado(dr("uf").ToString) : End If
                If Not IsDBNull(dr("cep")) Then : wcontribuinte_cep = dr("cep").ToString : End If
                If Not IsDBNull(dr("cpf")) Then : wcontribuinte_cpf_cgc = dr("cpf").ToString : End If
                If Not IsDBNull(dr("cnpj")) And dr("cnpj").ToString <> "" Then : wcontribuinte_cpf_cgc = dr("cnpj").ToString : End If

                If wcontribuinte_cpf_cgc <> "" Then
                    If Len(wcontribuinte_cpf_cgc) = 14 Then
                        wcontribuinte_cnpj = "2"
                    Else
                        wcontribuinte_cnpj = "1"
                    End If
                Else
                    wcontribuinte_cnpj = "0"
                End If
            Else
                MsgBox("Problemas no registro tipo Q - Dados do Contribuinte não encontrado!")
            End If

            If wcontribuinte_nome <> "" Then
                wcontribuinte_nome = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcontribuinte_nome)).ToUpper.ToString
            End If

            If wcontribuinte_endereco <> "" Then
                wcontribuinte_endereco = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcontribuinte_endereco)).ToUpper.ToString
            End If

            If wcontribuinte_bairro <> "" Then
                wcontribuinte_bairro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcontribuinte_bairro)).ToUpper.ToString
            End If

            If wcontribuinte_cidade <> "" Then
                wcontribuinte_cidade = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcontribuinte_cidade)).ToUpper.ToString
            End If

            ' Calcular Codigo de Autenticacao
            Dim wcnpjempresa As String = BuscaCnpjEmpresa()

            Dim wAutenticacao As String
            ' The authentication value is built exactly as for inclusion, so a change must send
            ' the same convenio, nosso número, due date and amount formatting.
            wAutenticacao = convenio & nossonumero & vencimento.ToString("ddMMyyyy") & Replace(valor, ",", "").PadLeft(15, "0") & wcnpjempresa

            wAutenticacao = GetSHA256Hash(wAutenticacao)
            wAutenticacao = ConvertToBase64(wAutenticacao)

            ' Parametros Especificos do Convenio
            Dim usuario_servico As String = "SGCBS02P"
            ' ALTERA_BOLETO is repeated in the SOAPAction header below as a literal, so changing
            ' it here alone leaves the two out of step.
            Dim operacao As String = "ALTERA_BOLETO"

            Dim sb As New System.Text.StringBuilder
            sb.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>")
            sb.AppendLine()
            sb.AppendLine("<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:ext=""http://caixa.gov.br/sibar/manutencao_cobranca_bancaria/boleto/externo"" xmlns:sib=""http://caixa.gov.br/sibar"">")
            sb.AppendLine("    <soapenv:Header>")
            sb.AppendLine("    </soapenv:Header>")
            sb.AppendLine("    <soapenv:Body>")
            sb.AppendLine("       <ext:SERVICO_ENTRADA>")
            sb.AppendLine("           <sib:HEADER>")
            ' The change request always uses header version 1.0, whatever kind of slip was
            ' registered.
            sb.AppendLine("               <VERSAO>1.0</VERSAO>")
            sb.AppendLine(String.Format("               <AUTENTICACAO>{0}</AUTENTICACAO>", wAutenticacao))
            sb.AppendLine(String.Format("               <USUARIO_SERVICO>{0}</USUARIO_SERVICO>", usuario_servico))
            sb.AppendLine(String.Format("               <OPERACAO>{0}</OPERACAO>", operacao))
            sb.AppendLine("               <SISTEMA_ORIGEM>SIGCB</SISTEMA_ORIGEM>")
            sb.AppendLine(String.Format("               <UNIDADE>{0}</UNIDADE>", agencia))
            sb.AppendLine(String.Format("               <DATA_HORA>{0}</DATA_HORA>", Now.ToString("yyyyMMddHHmmss")))
            sb.AppendLine("           </sib:HEADER>")
            sb.AppendLine("           <DADOS>")
            sb.AppendLine("              <ALTERA_BOLETO>")
            sb.AppendLine(String.Format("                  <CODIGO_BENEFICIARIO>{0}</CODIGO_BENEFICIARIO>", convenio))
            sb.AppendLine("                  <TITULO>")
            sb.AppendLine(String.Format("                      <NOSSO_NUMERO>{0}</NOSSO_NUMERO>", nossonumero))
            ' NUMERO_DOCUMENTO is again the first 11 characters of nossonumerobw, so it matches
            ' what inclusion sent for the same value.
            sb.AppendLine(String.Format("                      <NUMERO_DOCUMENTO>{0}</NUMERO_DOCUMENTO>", Mid(nossonumerobw, 1, 11)))
            sb.AppendLine(String.Format("                      <DATA_VENCIMENTO>{0}</DATA_VENCIMENTO>", vencimento.ToString("yyyy-MM-dd")))
            sb.AppendLine(String.Format("                      <VALOR>{0}</VALOR>", Replace(valor, ",", ".")))
            sb.AppendLine("                      <TIPO_ESPECIE>99</TIPO_ESPECIE>")
            sb.AppendLine("                      <FLAG_ACEITE>S</FLAG_ACEITE>")
            sb.AppendLine("                      <JUROS_MORA>")
            sb.AppendLine("                          <TIPO>ISENTO</TIPO>")
            sb.AppendLine("                          <VALOR>0.00</VALOR>")
            sb.AppendLine("                      </JUROS_MORA>")
            sb.AppendLine("                      <POS_VENCIMENTO>")
            sb.AppendLine("                          <ACAO>DEVOLVER</ACAO>")
            sb.AppendLine("                          <NUMERO_DIAS>0</NUMERO_DIAS>")
            sb.AppendLine("                      </POS_VENCIMENTO>")
            sb.AppendLine("                      <PAGADOR>")
            ' Unlike inclusion, only the name element is sent for the payer, with no CPF or CNPJ;
            ' code "2" picks RAZAO_SOCIAL and any other code picks NOME.
            If wcontribuinte_cnpj = 2 Then
                sb.AppendLine(String.Format("                          <RAZAO_SOCIAL>{0}</RAZAO_SOCIAL>", System.Security.SecurityElement.Escape(Mid(wcontribuinte_nome, 1, 40))))
            Else
                sb.AppendLine(String.Format("                          <NOME>{0}</NOME>", System.Security.SecurityElement.Escape(Mid(wcontribuinte_nome, 1, 40))))
            End If
            sb.AppendLine("                      </PAGADOR>")
            sb.AppendLine("                  </TITULO>")
            sb.AppendLine("              </ALTERA_BOLETO>")
            sb.AppendLine("           </DADOS>")
            sb.AppendLine("       </ext:SERVICO_ENTRADA>")
            sb.AppendLine("    </soapenv:Body>")
            sb.AppendLine("</soapenv:Envelope>")

            'Parametros para requisição
            Dim dados = sb.ToString()
            Dim bytes = System.Text.Encoding.UTF8.GetBytes(dados)

            ' No protocol is set here, so the request uses whatever ServicePointManager already
            ' holds, such as the TLS 1.2 set by an earlier call to RegistroWebServiceCaixa in the
            ' same process.
            Dim requisicao = DirectCast(WebRequest.Create("https://barramento.caixa.gov.br/sibar/ManutencaoCobrancaBancaria/Boleto/Externo"), HttpWebRequest)
            requisicao.Headers.Add("SOAPAction", "ALTERA_BOLETO")
            requisicao.Headers.Add("Operation", operacao)
            requisicao.ContentType = "text/xml; charset=utf-8"
            requisicao.Method = "POST"
            requisicao.ContentLength = bytes.Length

            Using dataStream = requisicao.GetRequestStream()
                dataStream.Write(bytes, 0, bytes.Length)
            End Using

            Try
                Dim resposta = DirectCast(requisicao.GetResponse(), HttpWebResponse)
                Dim dataStreamResponse = resposta.GetResponseStream()
                Dim reader = New StreamReader(dataStreamResponse)
                'Texto do Response
                Dim resFromServer = reader.ReadToEnd()


                ' The same substring checks and order as in inclusion are used, including the
                ' "already registered" text.
                If resFromServer.Contains("<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO") = True Then
                    resultado = "<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO"
                ElseIf resFromServer.Contains("<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO") = True Then
                    resultado = "<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO"
                ElseIf resFromServer.Contains("OPERACAO EFETUADA") = True Then
                    ' Success returns only the fixed text; a QR code in the reply is not extracted
                    ' by this method.
                    resultado = "OPERACAO EFETUADA"
                Else
                    ' An unexpected reply shows a message and the method returns an empty string.
                    Dim wWebserviceCaixaStatus As String = ""
                    ' Problema de Condiguracao do Convenio
                    ' Sistema Indisponivel
                    MsgBox("Retorno nao esperado!")

                End If

                reader.Close()
                dataStreamResponse.Close()
                resposta.Close()

            Catch ex As WebException
                If ex.Response IsNot Nothing Then ex.Response.Close()
                MsgBox("Erro: " & ex.Message)
            End Try

            ' The return value is an empty string after an unexpected reply or a WebException, and
            ' "Erro" when the outer catch runs.
            RegistroWebServiceCaixaAlteracao = resultado
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
            RegistroWebServiceCaixaAlteracao = "Erro"
        End Try
    End Function

End Class
