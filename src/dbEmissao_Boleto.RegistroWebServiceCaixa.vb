' Registers and alters bank slips through an external SOAP service, records remittance sequence
' numbers and stores rows read from bank return files, all through the shared SqlConnection conn.
' The two web-service methods follow the same path: load the payer from tb_contribuinte, normalise
' the name text through objUtils, build an authentication value from the slip data and the company
' CNPJ, assemble the SOAP envelope by hand, POST it and reduce the reply to a short status string.
' Failures are shown to the user with MsgBox and turned into return values, so callers must check
' the returned string rather than expect exceptions.
Imports System.Data.SqlClient
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text


Partial Public Class dbEmissao_Boleto

    ''' <summary>
    ''' Helper instances created with every dbEmissao_Boleto object and reachable from the other
    ''' parts of this partial class; in the methods here, objUtils supplies the accent and Unicode
    ''' stripping and objPixControle supplies the company CNPJ and the hashing helpers.
    ''' </summary>
    Protected objUtils As New Utils
    Protected objGeral As New dbGeral
    Protected objPixBB As New dbPixBB
    Protected objImpressaoArq As New dbImpressaoArq
    Protected objPixControle As New dbPixControle
    Protected objGerarExecucaoDivida As New dbGerarExecucaoDivida

    ''' <summary>
    ''' Stores the remittance sequence number against either a nosso número row or a DAM row, chosen
    ''' by tipo. Errors are shown in a message box and not rethrown, so the caller cannot tell
    ''' whether the row changed.
    ''' </summary>
    Public Sub AtualizarSeqRemessa(tipo As String, sequencia As Double, nossonumerobw As Double)
        Dim cmdw As New SqlClient.SqlCommand("", conn)
        Dim str As String = ""
        Dim abriuConexao As Boolean = False

        Try

            ' For nosso número rows the WHERE clause only fills an empty sequence, so a second
            ' call for the same number leaves the first value in place and affects zero rows
            ' without raising an error.
            If tipo = "nossonumero" Then
                str = "update dbo.tb_nossonumero set dbo.tb_nossonumero.seq_remessa_registro=@sequencia where dbo.tb_nossonumero.nossonumero =  @nossonumero and (seq_remessa_registro is null or seq_remessa_registro='')"
            Else
                ' DAM rows are overwritten every time. Any tipo other than these two leaves the
                ' command text empty, so ExecuteNonQuery throws and the catch shows the update
                ' error message.
                If tipo = "DAM" Then
                    str = "update tb_dam set seq_remessa_registro=@sequencia where id=@nossonumero"
                End If
            End If

            cmdw.CommandText = str
            ' Both Double arguments are converted to BigInt when the command runs, so fractional
            ' parts cannot be stored.
            cmdw.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumerobw
            cmdw.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            ' State 0 is Closed. The connection is closed afterwards only if it was opened here,
            ' including when the command throws.
            If conn.State = 0 Then
                conn.Open()
                abriuConexao = True
            End If
            cmdw.ExecuteNonQuery()

        Catch ex As Exception
            ' Message box only; the exception detail is discarded and the method returns normally.
            MsgBox("Erro na atualização de remessa!")
        Finally
            If abriuConexao Then conn.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Inserts one row into tb_retorno_remessa for a slip read from a bank return file. It returns
    ''' an empty string on success and a fixed error text on any failure, so callers test for an
    ''' empty result.
    ''' </summary>
    Public Function GravarRetornoRemessa(banco As String, sequencial_remessa As Integer, convenio As String, nossonumero As String, tarifa_custas As Decimal, nossonumero_bw As String, valor_titulo As Decimal, vencimento As DateTime, ocorrencia As String, url_qrcode As String, txid_qrcode As String, nome_arquivo As String)
        Try
            Dim cmdw As New SqlClient.SqlCommand("", conn)

            cmdw.CommandText = "INSERT INTO tb_retorno_remessa(" &
                "data_importacao," &
                "usuario_importacao," &
                "banco," &
                "sequencial_remessa," &
                "convenio," &
                "nossonumero," &
                "tarifa_custas," &
                "nossonumero_bw," &
                "valor_titulo," &
                "vencimento," &
                "ocorrencia," &
                "url_qrcode," &
                "txid_qrcode," &
                "nome_arquivo" &
                ") VALUES(" &
                "@data_importacao," &
                "@usuario_importacao," &
                "@banco," &
                "@sequencial_remessa," &
                "@convenio," &
                "@nossonumero," &
                "@tarifa_custas," &
                "@nossonumero_bw," &
                "@valor_titulo," &
                "@vencimento," &
                "@ocorrencia," &
                "@url_qrcode," &
                "@txid_qrcode," &
                "@nome_arquivo" &
            ")"

            ' The import timestamp and user come from the current clock and the session value
            ' WkCodUsuario, not from the arguments.
            cmdw.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now
            cmdw.Parameters.Add("@usuario_importacao", SqlDbType.Int).Value = WkCodUsuario
            cmdw.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            cmdw.Parameters.Add("@sequencial_remessa", SqlDbType.Int).Value = sequencial_remessa
            cmdw.Parameters.Add("@convenio", SqlDbType.VarChar).Value = convenio
            cmdw.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = nossonumero
            cmdw.Parameters.Add("@tarifa_custas", SqlDbType.Decimal).Value = tarifa_custas
            cmdw.Parameters.Add("@nossonumero_bw", SqlDbType.VarChar).Value = nossonumero_bw
            cmdw.Parameters.Add("@valor_titulo", SqlDbType.Decimal).Value = valor_titulo
            ' Stored as Date, so any time part of vencimento is dropped.
            cmdw.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmdw.Parameters.Add("@ocorrencia", SqlDbType.VarChar).Value = ocorrencia
            cmdw.Parameters.Add("@url_qrcode", SqlDbType.VarChar).Value = url_qrcode
            cmdw.Parameters.Add("@txid_qrcode", SqlDbType.VarChar).Value = txid_qrcode
            cmdw.Parameters.Add("@nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo

            ' The connection is opened if closed and is then closed, even if it was open on entry.
            If conn.State = 0 Then conn.Open()
            cmdw.ExecuteNonQuery()
            conn.Close()
            cmdw = Nothing
            ' An empty string signals success.
            Return ""
        Catch ex As Exception
            ' Any exception, including a failure to open the connection, gives this message; the
            ' connection is not closed on this path.
            Return "Erro na Gravação da Tabela Detalhes!"
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Registers a new slip (INCLUI_BOLETO) with the bank service and returns the outcome as text:
    ''' one of the two RETORNO messages, "OPERACAO EFETUADA", "OPERACAO EFETUADA &lt;QRCODE&gt;:"
    ''' followed by the QR code payload, an empty string for an unexpected reply or an HTTP failure,
    ''' or "Erro" for any other exception. tipo "HIBRIDO" asks for a slip with a QR code.
    ''' </summary>
    Public Function RegistroWebServiceCaixa(convenio As String, agencia As String, nossonumero As String, vencimento As DateTime, valor As Decimal, contribuinte As Integer, nossonumerobw As String, tipo As String)

        Try
            Dim contribuinte_nome As String = ""
            Dim contribuinte_logradouro As String = ""
            Dim contribuinte_bairro As String = ""
            Dim contribuinte_cep As String = ""
            Dim contribuinte_cidade As String = ""
            Dim contribuinte_estado As String = ""
            Dim contribuinte_cpfcnpj As String = ""
            Dim contribuinte_tipo_pessoa As String = ""
            Dim retornows As String = ""

            ' The beneficiary code is left-padded to seven digits, e.g. "12345" becomes "0012345";
            ' the padded value is used both in the authentication string and in
            ' CODIGO_BENEFICIARIO, so the two always match.
            convenio = convenio.PadLeft(7, "0")

            Dim drw18 As System.Data.DataSet = New DataSet
            Dim dadw18 As System.Data.SqlClient.SqlDataAdapter
            Dim drw As DataRow
            dadw18 = New System.Data.SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
            dadw18.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = contribuinte
            dadw18.Fill(drw18)
            ' Only the first matching contributor row is read; with no row, every payer field
            ' stays empty.
            If drw18.Tables(0).Rows.Count > 0 Then
                drw = drw18.Tables(0).Rows(0)
                If Not IsDBNull(drw("nome")) Then
                    contribuinte_nome = drw("nome").ToString()
                End If

                If Not IsDBNull(drw("logradouro")) Then
                    contribuinte_logradouro = drw("logradouro").ToString()
                End If

                ' The street number is appended to the street line as ", N.º " plus the number,
                ' even when the street itself was null.
                If Not IsDBNull(drw("numero")) Then
                    contribuinte_logradouro += ", N.º " & drw("numero").ToString()
                End If

                If Not IsDBNull(drw("bairro")) Then
                    contribuinte_bairro = drw("bairro").ToString()
                End If

                If Not IsDBNull(drw("cidade")) Then
                    contribuinte_cidade = BuscaCidade(drw("cidade").ToString())
                End If
                If Not IsDBNull(drw("uf")) Then
                    contribuinte_estado = BuscaEstado(drw("uf").ToString())
                End If
                If Not IsDBNull(drw("cep")) Then
                    contribuinte_cep = drw("cep").ToString()
                End If


                ' CPF is read first and a non-blank CNPJ replaces it, so a contributor with both
                ' is sent as a company.
                If Not IsDBNull(drw("cpf")) Then
                    contribuinte_cpfcnpj = drw("cpf").ToString()
                End If
                ' And evaluates both sides, but ToString on a DBNull value gives an empty string,
                ' so the right side does not throw for a null CNPJ.
                If Not IsDBNull(drw("cnpj")) And drw("cnpj").ToString() <> "" Then
                    contribuinte_cpfcnpj = drw("cnpj").ToString()
                End If
                ' The person type comes only from the document length: a 14-character value gives
                ' "2" (company), any other non-empty value gives "1", and an empty one gives "0".
                If contribuinte_cpfcnpj <> "" Then
                    If Len(contribuinte_cpfcnpj) = 14 Then
                        contribuinte_tipo_pessoa = "2"
                    Else
                        contribuinte_tipo_pessoa = "1"
                    End If
                Else
                    contribuinte_tipo_pessoa = "0"
                End If
            Else
                ' A missing contributor is reported but the request is still built and sent, with
                ' an empty payer name and document.
                MsgBox("Problemas no registro tipo Q - Dados do Contribuinte não encontrado!")
            End If

            If contribuinte_nome <> "" Then
                ' These values are placed into the XML by String.Format; only the name is escaped
                ' there, so the others must not contain characters such as & or <.
                contribuinte_nome = objUtils.RemoveUnicode(objUtils.RemoveAcentos(contribuinte_nome)).ToUpper().ToString()
            End If

            If contribuinte_logradouro <> "" Then
                contribuinte_logradouro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(contribuinte_logradouro)).ToUpper().ToString()
            End If

            If contribuinte_bairro <> "" Then
                contribuinte_bairro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(contribuinte_bairro)).ToUpper().ToString()
            End If

            If contribuinte_cidade <> "" Then
                contribuinte_cidade = objUtils.RemoveUnicode(objUtils.RemoveAcentos(contribuinte_cidade)).ToUpper().ToString()
            End If


            ' The company CNPJ is the last part of the authentication string, so it must match the
            ' value registered with the bank for the hash to be accepted.
            Dim cnpjPortador As String = objPixControle.BuscaCnpjEmpresa()

            ' Concatenates convenio, nosso número, due date as ddMMyyyy, the value with its comma
            ' removed and padded to 15 digits, and the CNPJ. For example, a value formatted as
            ' 150,50 with a comma decimal separator becomes 000000000015050.
            Dim hash As String = convenio & nossonumero & vencimento.ToString("ddMMyyyy") & Replace(valor, ",", "").PadLeft(15, "0") & cnpjPortador


            ' The string is passed through objPixControle.GetSHA256Hash and then ConvertToBase64;
            ' the result is what goes into AUTENTICACAO, so any change to the field order or
            ' formats above changes the value the service checks.
            hash = objPixControle.GetSHA256Hash(hash)
            hash = objPixControle.ConvertToBase64(hash)


            Dim usuario_servico As String = "SGCBS02P"
            Dim operacao As String = "INCLUI_BOLETO"
            Dim sb = New StringBuilder
            sb.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>")
            sb.AppendLine
            sb.AppendLine("<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:ext=""http://caixa.gov.br/sibar/manutencao_cobranca_bancaria/boleto/externo"" xmlns:sib=""http://caixa.gov.br/sibar"">")
            sb.AppendLine("    <soapenv:Header>")
            sb.AppendLine("    </soapenv:Header>")
            sb.AppendLine("    <soapenv:Body>")
            sb.AppendLine("       <ext:SERVICO_ENTRADA>")
            sb.AppendLine("           <sib:HEADER>")
            ' The hybrid type is sent with header version 3.2 and an extra TIPO element in TITULO;
            ' every other tipo uses version 1.0 and omits it.
            If tipo = "HIBRIDO" Then
                sb.AppendLine("               <VERSAO>3.2</VERSAO>")
            Else
                sb.AppendLine("               <VERSAO>1.0</VERSAO>")
            End If
            sb.AppendLine(String.Format("               <AUTENTICACAO>{0}</AUTENTICACAO>", hash))
            sb.AppendLine(String.Format("               <USUARIO_SERVICO>{0}</USUARIO_SERVICO>", usuario_servico))
            sb.AppendLine(String.Format("               <OPERACAO>{0}</OPERACAO>", operacao))
            sb.AppendLine("               <SISTEMA_ORIGEM>SIGCB</SISTEMA_ORIGEM>")
            sb.AppendLine(String.Format("               <UNIDADE>{0}</UNIDADE>", agencia))
            ' Request time and issue date use the local clock of the machine.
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
            ' Only the first 11 characters of the internal number are sent as the document number.
            sb.AppendLine(String.Format("                      <NUMERO_DOCUMENTO>{0}</NUMERO_DOCUMENTO>", Mid(nossonumerobw, 1, 11)))
            sb.AppendLine(String.Format("                      <DATA_VENCIMENTO>{0}</DATA_VENCIMENTO>", vencimento.ToString("yyyy-MM-dd")))
            ' The decimal comma is swapped for a dot, e.g. 150,50 is sent as 150.50.
            sb.AppendLine(String.Format("                      <VALOR>{0}</VALOR>", Replace(valor, ",", ".")))
            sb.AppendLine("                      <TIPO_ESPECIE>99</TIPO_ESPECIE>")
            sb.AppendLine("                      <FLAG_ACEITE>S</FLAG_ACEITE>")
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
            ' The string is compared with the number 2: "2" writes CNPJ and RAZAO_SOCIAL, while
            ' "1" and "0" write CPF and NOME.
            If contribuinte_tipo_pessoa = 2 Then
                sb.AppendLine(String.Format("                          <CNPJ>{0}</CNPJ>", contribuinte_cpfcnpj))
                ' The name is cut to 40 characters before escaping, so an escaped entity is never
                ' split by the cut.
                sb.AppendLine(String.Format("                          <RAZAO_SOCIAL>{0}</RAZAO_SOCIAL>", System.Security.SecurityElement.Escape(Mid(contribuinte_nome, 1, 40))))
            Else
                sb.AppendLine(String.Format("                          <CPF>{0}</CPF>", contribuinte_cpfcnpj))
                sb.AppendLine(String.Format("                          <NOME>{0}</NOME>", System.Security.SecurityElement.Escape(Mid(contribuinte_nome, 1, 40))))
            End If
            sb.AppendLine("                      </PAGADOR>")
            sb.AppendLine("                  </TITULO>")
            sb.AppendLine("              </INCLUI_BOLETO>")
            sb.AppendLine("           </DADOS>")
            sb.AppendLine("       </ext:SERVICO_ENTRADA>")
            sb.AppendLine("    </soapenv:Body>")
            sb.AppendLine("</soapenv:Envelope>")


            Dim xmlEnvio As String = sb.ToString()
            ' The body is UTF-8 encoded, and ContentLength is the byte count, which exceeds the
            ' character count when non-ASCII characters remain.
            Dim Data As Byte() = System.Text.Encoding.UTF8.GetBytes(xmlEnvio)
            ' SecurityProtocol is a process-wide setting, so setting TLS 1.2 here also applies to
            ' every later request in the application.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Dim Request As System.Net.HttpWebRequest = System.Net.WebRequest.Create("https://barramento.caixa.gov.br/sibar/ManutencaoCobrancaBancaria/Boleto/Externo")

            Request.Headers.Add("SOAPAction", "INCLUI_BOLETO")
            Request.Headers.Add("Operation", operacao)
            Request.ContentType = "text/xml; charset=utf-8"
            Request.Method = "POST"
            Request.ContentLength = Data.Length

            ' The Using block closes the request stream before GetResponse, which HttpWebRequest
            ' needs in order to send the body.
            Using stream = Request.GetRequestStream()
                stream.Write(Data, 0, Data.Length)

            End Using

            Try
                ' An HTTP error status makes GetResponse throw a WebException, handled by the
                ' inner catch below.
                Dim response As System.Net.HttpWebResponse = Request.GetResponse()

                Dim stream As System.IO.Stream = response.GetResponseStream()
                Dim sr As System.IO.StreamReader = New StreamReader(stream)

                Dim xmlRet As String = sr.ReadToEnd


                Dim xmlRetorno As String = ""
                Dim qrcode As String = ""
                ' The two RETORNO error texts are checked before the success text, so a reply
                ' containing both is reported as the error.
                If xmlRet.Contains("<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO") Then
                    retornows = "<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO"
                Else
                    If xmlRet.Contains("<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO") Then
                        retornows = "<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO"
                    Else
                        If xmlRet.Contains("OPERACAO EFETUADA") Then

                            ' The reply is parsed as XML only when it contains a QRCODE tag; a
                            ' parse failure here goes to the outer catch and the method returns
                            ' "Erro".
                            If xmlRet.Contains("<QRCODE>") Then
                                xmlRetorno = xmlRet
                                Dim dadosdowebservice As System.Xml.XmlDocument = New System.Xml.XmlDocument
                                dadosdowebservice.LoadXml(xmlRetorno)
                                ' The XPath matches a QRCODE element without a namespace; if none
                                ' matches, qrcode stays empty and the plain success text is
                                ' returned.
                                Dim NodoRet As System.Xml.XmlNode = dadosdowebservice.SelectSingleNode("//QRCODE")
                                qrcode = If(NodoRet IsNot Nothing, NodoRet.InnerText, "")
                            End If

                            If qrcode <> "" Then
                                ' Callers can split the result on "<QRCODE>:" to recover the
                                ' payload.
                                retornows = "OPERACAO EFETUADA <QRCODE>:" & qrcode
                            Else
                                retornows = "OPERACAO EFETUADA"
                            End If
                        Else
                            Dim ret As String = ""
                            ' For a reply that matches none of the known texts, retornows stays
                            ' empty, so the method returns an empty string.
                            MsgBox("Retorno nao esperado!")
                        End If
                    End If
                End If
                ' The reader and response are closed only on this path; on a WebException, only
                ' the error response is closed.
                sr.Close()
                stream.Close()
                response.Close()
            Catch ex As System.Net.WebException
                ' On a WebException the message is shown and retornows stays empty, so the method
                ' still returns normally with an empty string.
                If ex.Response IsNot Nothing Then ex.Response.Close()
                MsgBox("Erro: " & ex.Message)
            End Try

            ' An empty string means neither success nor a recognised bank error was seen.
            Return retornows
        Catch ex As Exception
            ' Any failure outside the HTTP call, such as a database or hashing error, returns
            ' "Erro".
            MsgBox("Erro: " & ex.Message)
            Return "Erro"
        End Try

    End Function


    ''' <summary>
    ''' Sends an ALTERA_BOLETO request for an existing slip, using the same payer lookup, name
    ''' normalisation and authentication string as the registration method. It returns "OPERACAO
    ''' EFETUADA", one of the two RETORNO texts, an empty string or "Erro", and never reads a QR
    ''' code.
    ''' </summary>
    Public Function RegistroWebServiceCaixaAlteracao(convenio As String, agencia As String, nossonumero As String, vencimento As DateTime, valor As Decimal, contribuinte As Integer, nossonumerobw As String)

        Try
            Dim contribuinte_nome As String = ""
            Dim contribuinte_logradouro As String = ""
            Dim contribuinte_bairro As String = ""
            Dim contribuinte_cep As String = ""
            Dim contribuinte_cidade As String = ""
            Dim contribuinte_estado As String = ""
            Dim contribuinte_cpfcnpj As String = ""
            Dim contribuinte_tipo_pessoa As String = ""
            Dim retornows As String = ""

            ' The same seven-digit padding as in registration; the hash and CODIGO_BENEFICIARIO
            ' must use the identical padded value.
            convenio = convenio.PadLeft(7, "0")

            Dim drw18 As System.Data.DataSet = New DataSet
            Dim dadw18 As System.Data.SqlClient.SqlDataAdapter
            Dim drw As DataRow
            dadw18 = New System.Data.SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
            dadw18.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = contribuinte
            dadw18.Fill(drw18)
            If drw18.Tables(0).Rows.Count > 0 Then
                drw = drw18.Tables(0).Rows(0)
                If Not IsDBNull(drw("nome")) Then
                    contribuinte_nome = drw("nome").ToString()
                End If

                If Not IsDBNull(drw("logradouro")) Then
                    contribuinte_logradouro = drw("logradouro").ToString()
                End If

                If Not IsDBNull(drw("numero")) Then
                    contribuinte_logradouro += ", N.º " & drw("numero").ToString()
                End If

                If Not IsDBNull(drw("bairro")) Then
                    contribuinte_bairro = drw("bairro").ToString()
                End If

                If Not IsDBNull(drw("cidade")) Then
                    contribuinte_cidade = BuscaCidade(drw("cidade").ToString())
                End If
                If Not IsDBNull(drw("uf")) Then
                    contribuinte_estado = BuscaEstado(drw("uf").ToString())
                End If
                If Not IsDBNull(drw("cep")) Then
                    contribuinte_cep = drw("cep").ToString()
                End If


                If Not IsDBNull(drw("cpf")) Then
                    contribuinte_cpfcnpj = drw("cpf").ToString()
                End If
                If Not IsDBNull(drw("cnpj")) And drw("cnpj").ToString() <> "" Then
                    contribuinte_cpfcnpj = drw("cnpj").ToString()
                End If
                If contribuinte_cpfcnpj <> "" Then
                    If Len(contribuinte_cpfcnpj) = 14 Then
                        contribuinte_tipo_pessoa = "2"
                    Else
                        contribuinte_tipo_pessoa = "1"
                    End If
                Else
                    contribuinte_tipo_pessoa = "0"
                End If
            Else
                MsgBox("Problemas no registro tipo Q - Dados do Contribuinte não encontrado!")
            End If

            If contribuinte_nome <> "" Then
                contribuinte_nome = objUtils.RemoveUnicode(objUtils.RemoveAcentos(contribuinte_nome)).ToUpper().ToString()
            End If

            If contribuinte_logradouro <> "" Then
                contribuinte_logradouro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(contribuinte_logradouro)).ToUpper().ToString()
            End If

            If contribuinte_bairro <> "" Then
                contribuinte_bairro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(contribuinte_bairro)).ToUpper().ToString()
            End If

            If contribuinte_cidade <> "" Then
                contribuinte_cidade = objUtils.RemoveUnicode(objUtils.RemoveAcentos(contribuinte_cidade)).ToUpper().ToString()
            End If


            Dim cnpjPortador As String = objPixControle.BuscaCnpjEmpresa()

            ' Built exactly as for registration, so the altered due date and value given here are
            ' the ones the authentication string covers.
            Dim hash As String = convenio & nossonumero & vencimento.ToString("ddMMyyyy") & Replace(valor, ",", "").PadLeft(15, "0") & cnpjPortador


            hash = objPixControle.GetSHA256Hash(hash)
            hash = objPixControle.ConvertToBase64(hash)


            Dim usuario_servico As String = "SGCBS02P"
            ' Compared with registration, the envelope has no hybrid variant, no DATA_EMISSAO and
            ' no CODIGO_MOEDA, and the payer block carries only a name.
            Dim operacao As String = "ALTERA_BOLETO"
            Dim sb = New StringBuilder
            sb.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>")
            sb.AppendLine
            sb.AppendLine("<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:ext=""http://caixa.gov.br/sibar/manutencao_cobranca_bancaria/boleto/externo"" xmlns:sib=""http://caixa.gov.br/sibar"">")
            sb.AppendLine("    <soapenv:Header>")
            sb.AppendLine("    </soapenv:Header>")
            sb.AppendLine("    <soapenv:Body>")
            sb.AppendLine("       <ext:SERVICO_ENTRADA>")
            sb.AppendLine("           <sib:HEADER>")
            sb.AppendLine("               <VERSAO>1.0</VERSAO>")
            sb.AppendLine(String.Format("               <AUTENTICACAO>{0}</AUTENTICACAO>", hash))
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
            ' Only the element name depends on the person type; no CPF or CNPJ is sent in an
            ' alteration.
            If contribuinte_tipo_pessoa = 2 Then
                sb.AppendLine(String.Format("                          <RAZAO_SOCIAL>{0}</RAZAO_SOCIAL>", System.Security.SecurityElement.Escape(Mid(contribuinte_nome, 1, 40))))
            Else
                sb.AppendLine(String.Format("                          <NOME>{0}</NOME>", System.Security.SecurityElement.Escape(Mid(contribuinte_nome, 1, 40))))
            End If
            sb.AppendLine("                      </PAGADOR>")
            sb.AppendLine("                  </TITULO>")
            sb.AppendLine("              </ALTERA_BOLETO>")
            sb.AppendLine("           </DADOS>")
            sb.AppendLine("       </ext:SERVICO_ENTRADA>")
            sb.AppendLine("    </soapenv:Body>")
            sb.AppendLine("</soapenv:Envelope>")


            Dim xml As String = sb.ToString()
            Dim Data As Byte() = System.Text.Encoding.UTF8.GetBytes(xml)

            ' No security protocol is set here; the process-wide ServicePointManager value in
            ' effect at the time of the call is used.
            Dim Request As System.Net.HttpWebRequest = System.Net.WebRequest.Create("https://barramento.caixa.gov.br/sibar/ManutencaoCobrancaBancaria/Boleto/Externo")

            Request.Headers.Add("SOAPAction", "ALTERA_BOLETO")
            Request.Headers.Add("Operation", operacao)
            Request.ContentType = "text/xml; charset=utf-8"
            Request.Method = "POST"
            Request.ContentLength = Data.Length

            Using stream = Request.GetRequestStream()
                stream.Write(Data, 0, Data.Length)

            End Using

            Try
                Dim response As System.Net.HttpWebResponse = Request.GetResponse()

                Dim stream As System.IO.Stream = response.GetResponseStream()
                Dim sr As System.IO.StreamReader = New StreamReader(stream)

                Dim xmlRet As String = sr.ReadToEnd

                ' Same order of checks as in registration: the known error texts first, then the
                ' success text.
                If xmlRet.Contains("<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO") Then
                    retornows = "<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO"
                Else
                    If xmlRet.Contains("<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO") Then
                        retornows = "<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO"
                    Else
                        If xmlRet.Contains("OPERACAO EFETUADA") Then
                            ' Any QR code in the reply is ignored; only the plain success text is
                            ' returned.
                            retornows = "OPERACAO EFETUADA"
                        Else
                            Dim ret As String = ""
                            MsgBox("Retorno nao esperado!")
                        End If
                    End If
                End If

                sr.Close()
                stream.Close()
                response.Close()
            Catch ex As System.Net.WebException
                If ex.Response IsNot Nothing Then ex.Response.Close()
                MsgBox("Erro: " & ex.Message)
            End Try

            ' An empty result means an unexpected reply or an HTTP failure that was already shown
            ' to the user.
            Return retornows
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
            Return "Erro"
        End Try

    End Function


End Class
