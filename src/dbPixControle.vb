Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Text
Imports System.Net
Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Backs the FrmPixControle screen. It fills the two combo boxes. Gerar walks the open
''' installments for one year and system and applies the single-payment discount. It then gets
''' an instant-payment code from dbPixBB (bank code 001) or from the SOAP registration in
''' RegistroWebServiceCaixa (bank code 104, hybrid slips), and stores each code through
''' GravarPixControle. All queries share the conn connection, and the form's labels are
''' refreshed after every installment.
''' </summary>
Public Class dbPixControle
    ''' <summary>
    ''' Error-dialog switch shared by Gerar and RegistroWebServiceCaixa. While it is empty,
    ''' failures pop up message boxes and the user is asked whether to continue. After the first
    ''' Yes it becomes "S", and later failures on this instance are only counted, not shown.
    ''' </summary>
    Protected werro_mensagem As String = ""

    ''' <summary>
    ''' Client for the QR code request made for bank code 001 inside Gerar.
    ''' </summary>
    Protected objPixBB As New dbPixBB
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Supplies the RemoveAcentos and RemoveUnicode calls applied to payer texts before they go
    ''' into the SOAP request.
    ''' </summary>
    Protected objUtils As New Utils

    ''' <summary>
    ''' Assigning -1 to SelectedValue clears the selection in both combo boxes filled by
    ''' AlimentaTipoArrecadacao and AlimentaSistema, as long as no listed row has -1 as its key.
    ''' </summary>
    Sub Limpar()
        FrmPixControle.CmbBanco.SelectedValue = -1
        FrmPixControle.CmbSistema.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' Returns the city name for a tb_cidades key, "" when the column is NULL, and "Erro" on
    ''' any failure. A key with no row also gives "Erro", because Rows(0) then throws.
    ''' </summary>
    Function BuscaCidade(ByVal codigo As Integer)
        Try

            Dim wrec_nome As String = ""
            Dim dataset1 As New DataSet
            Dim dtd1 As SqlDataAdapter
            dtd1 = New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            dtd1.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dtd1.Fill(dataset1)

            Dim dataRow1 As DataRow = dataset1.Tables(0).Rows(0)
            If (Not IsDBNull(dataRow1("cidnome"))) Then
                wrec_nome = dataRow1("cidnome").ToString()
            End If
            Return wrec_nome
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as BuscaCidade, for tb_estados: returns the state abbreviation, "" for
    ''' NULL, and "Erro" when the lookup fails or finds no row.
    ''' </summary>
    Function BuscaEstado(ByVal codigo As Integer)
        Try

            Dim wrec_nome As String = ""
            Dim dataset1 As New DataSet
            Dim dtd1 As SqlDataAdapter
            dtd1 = New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            dtd1.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dtd1.Fill(dataset1)

            Dim dataRow1 As DataRow = dataset1.Tables(0).Rows(0)
            If (Not IsDBNull(dataRow1("estadosigla"))) Then
                wrec_nome = dataRow1("estadosigla").ToString()
            End If
            Return wrec_nome
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Reads the CNPJ of the company row for the current fiscal year (WkExercicio). It is the
    ''' last piece of the authentication string hashed in RegistroWebServiceCaixa, so a
    ''' different year changes the hash.
    ''' </summary>
    Function BuscaCnpjEmpresa()
        Dim wrec_cnpj As String = ""
        Dim comand1 = New SqlCommand("", conn)
        comand1.CommandText = "Select cnpj from tb_empresa where exercicio_corrente = @exercicio"
        comand1.Parameters.AddWithValue("@exercicio", WkExercicio)
        comand1.Connection = conn
        ' ExecuteScalar, unlike the adapters' Fill, needs an open connection. It is opened
        ' here only if closed and closed again right after, which leaves the shared conn
        ' closed for the next caller.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        wrec_cnpj = CStr(comand1.ExecuteScalar)
        conn.Close()
        Return wrec_cnpj
    End Function

    ''' <summary>
    ''' Turns a hex string back into raw bytes and Base64-encodes them. Spaces are dropped
    ''' first, and the remaining length must be even. With the 64-character digest from
    ''' GetSHA256Hash, len2 is 31, the array holds 32 bytes and the result is 44 Base64
    ''' characters.
    ''' </summary>
    Function ConvertToBase64(ByVal input As String) As String
        Dim outputBase64 As String

        ' Retira espaços em branco e converte hexadecimal para Base64
        Dim outputHex As String = input
        outputHex = outputHex.Replace(" ", "")

        Dim tamanho As Integer = outputHex.Length
        Dim len2 As Integer = tamanho / 2 - 1
        Dim arrBytes2(len2) As Byte

        ' Each pair of hex digits at positions i and i+1 becomes the byte at index i / 2. For
        ' example, "a3" at position 4 fills byte 2 with 163.
        For i As Integer = 0 To tamanho - 1 Step 2
            arrBytes2(i / 2) = Convert.ToByte(outputHex.Substring(i, 2), 16)
        Next

        outputBase64 = Convert.ToBase64String(arrBytes2)

        Return outputBase64
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes of the input with SHA-256. The digest is returned as 64 lowercase
    ''' hex characters, two per byte from the "x2" format, which is the form ConvertToBase64
    ''' expects.
    ''' </summary>
    Function GetSHA256Hash(ByVal input As String) As String
        Using sha256Hash As SHA256 = SHA256.Create()
            Dim bytes As Byte() = sha256Hash.ComputeHash(Encoding.UTF8.GetBytes(input))
            Dim builder As New StringBuilder()
            For Each b As Byte In bytes
                builder.Append(b.ToString("x2"))
            Next
            Return builder.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Fills CmbBanco with the collection types not flagged inactive with 'S'; a NULL flag
    ''' counts as active. Each entry shows bank code, bank description, type and agreement
    ''' number, and its value is the tb_tipo_arrecadacao id, the key Gerar looks up as TipoArr.
    ''' Any error is shown and leaves the list unfilled.
    ''' </summary>
    Sub AlimentaTipoArrecadacao()
        Try
            Dim da As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo + ' - ' + tb_tipo_arrecadacao.convenio_cedente as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where tb_tipo_arrecadacao.inativo <> 'S' OR tb_tipo_arrecadacao.inativo IS NULL  order by tb_cadbanc.descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmPixControle.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmPixControle.CmbBanco.DisplayMember = "nomeadd"
            FrmPixControle.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills CmbSistema with "code - description" entries keyed by code. When WkUsuarioAgua is
    ''' "Sim", only codes 1 and 6 are offered. Errors are swallowed, leaving the list empty.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim wsql As String = ""
            If WkUsuarioAgua = "Sim" Then
                wsql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                wsql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If
            Dim da As New SqlDataAdapter(wsql, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmPixControle.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmPixControle.CmbSistema.DisplayMember = "coluna12"
            FrmPixControle.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Main generation loop. It returns wrec_codebar: the result of the last save ("" or
    ''' "Erro"), or "Erro 1" when a QR request failed after the last save. It returns a
    ''' not-found message when no installment qualifies, and "Erro" on any exception, which also
    ''' stops the loop partway with earlier rows already saved.
    ''' </summary>
    Function Gerar(ByVal TipoArr As Integer, ByVal sistema As Integer, ByVal exercicio As Integer, ByVal tipoGera As String, ByVal unica As Boolean)
        Try
            Dim objArrecadacao As New dbArrecadacao
            Dim objPixBBMap As New dbPixBBMap
            Dim objBarraCaixaFederalRG As New dbBarraCaixaFederalRG
            Dim wrec_codebar As String = ""
            Dim wrec_geraok As String = ""
            Dim wrec_banco As String = ""
            Dim wrec_tipo_arrecadacao As String = ""
            Dim wrec_convenio_cedente As String = ""
            Dim wrec_carteira As String = ""
            Dim wrec_agencia As String = ""
            Dim wrec_conta As String = ""
            Dim wrec_recebe_aposvencto As String = ""
            Dim wrec_segmento As String = ""
            Dim wrec_convenioPix As String = ""
            Dim wrec_chaveAleatoria As String = ""
            Dim wrec_clientId As String = ""
            Dim wrec_clientSecret As String = ""
            Dim wrec_tokenEndpoint As String = ""
            Dim wrec_urlApi As String = ""
            Dim wrec_appKey As String = ""
            Dim wrec_pixcopiacola As String = ""
            Dim arrresp As New ArrayList
            Dim wrec_sqlfinancel As String
            ' Both values come from tb_vencimento for this year and system and are read once,
            ' before the loop. Every installment in the run therefore uses the same discount
            ' percentage and fee.
            Dim wrec_desconto As Decimal = VerificaDesconto(exercicio, sistema)
            Dim wrec_expfinan As Decimal = VerificaExpFinanceiro(exercicio, sistema)
            Dim wcont_reg_qtd As Double = 0
            Dim wcont_reg_atual As Double = 0
            Dim wcont_reg_erro As Double = 0
            Dim dataset51 As New DataSet
            Dim dtd51 As SqlDataAdapter
            ' Loads the chosen collection type with its bank code joined from tb_cadbanc. If
            ' the id has no row, Rows(0) throws and the outer Catch returns "Erro" before
            ' anything is generated.
            dtd51 = New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = @tipoarr", conn)
            dtd51.SelectCommand.Parameters.Add("@tipoarr", SqlDbType.Int).Value = TipoArr
            dtd51.Fill(dataset51)
            Dim dataRow5 As DataRow = dataset51.Tables(0).Rows(0)
            'Guarda variaveis do registro selecionado
            wrec_banco = dataRow5("banc").ToString()
            ' The type text decides which of the two branches inside the loop an installment
            ' takes.
            wrec_tipo_arrecadacao = dataRow5("tipo").ToString()
            wrec_convenio_cedente = dataRow5("convenio_cedente").ToString()
            ' Only the first two characters of carteira are kept, which is what the "RG" test
            ' in the hybrid branch compares against.
            wrec_carteira = Mid(dataRow5("carteira").ToString, 1, 2)
            wrec_agencia = dataRow5("agencia").ToString()
            wrec_conta = dataRow5("conta").ToString()
            wrec_recebe_aposvencto = dataRow5("recebe_aposvencto").ToString()
            wrec_segmento = dataRow5("segmento").ToString()
            ' These seven values are all required by the bank code 001 QR request below. If
            ' any is empty, the request is skipped and nothing is saved for the installment.
            wrec_convenioPix = dataRow5("convenioPix").ToString()
            wrec_chaveAleatoria = dataRow5("chaveAleatoria").ToString()
            wrec_clientId = dataRow5("clientId").ToString()
            wrec_clientSecret = dataRow5("clientSecret").ToString()
            wrec_tokenEndpoint = dataRow5("tokenEndpoint").ToString()
            wrec_urlApi = dataRow5("urlApi").ToString()
            wrec_appKey = dataRow5("appKey").ToString()
            wrec_sqlfinancel = ""
            ' Base filter: installments of this system and year with no payment recorded.
            wrec_sqlfinancel = "Select finan.* from tb_cadastro_financeiro as finan where finan.sistema = @sistema and finan.ano = @ano and finan.pagamento is null "
            ' "Anual" also excludes rows moved to debt, meaning rows with cddivida or
            ' cdsubdivida other than 0, or with a debt inclusion date set.
            If tipoGera = "Anual" Then
                wrec_sqlfinancel = wrec_sqlfinancel & " and finan.cddivida=0 and finan.cdsubdivida=0 and finan.data_inclusao_divida is null"
            End If
            ' Single payment restricts the run to the installment numbered 0.
            If unica = True Then
                wrec_sqlfinancel = wrec_sqlfinancel & " and finan.parcela=0"
            End If
            ' Skips installments that already have a tb_pix_controle row for this bank with
            ' the same key and nosso número. A rerun after an interruption therefore picks up
            ' only what is missing, and choosing another bank generates a separate set.
            wrec_sqlfinancel = wrec_sqlfinancel & " and not EXISTS (select 1 from tb_pix_controle as pix where pix.sistema=finan.sistema and pix.seqsistema=finan.seqsistema and pix.ano=finan.ano and pix.mes=finan.mes and pix.parcela=finan.parcela and pix.cddivida = finan.cddivida and pix.cdsubdivida = finan.cdsubdivida and pix.nossonumero=finan.nossonumero and pix.banco = @banco)"
            ' Ordered by the full installment key, so each account's installments are
            ' processed together and in sequence.
            wrec_sqlfinancel = wrec_sqlfinancel & " order by finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida"
            Dim dataset1 As New DataSet
            Dim dtd1 As SqlDataAdapter
            dtd1 = New SqlDataAdapter(wrec_sqlfinancel, conn)
            dtd1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dtd1.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
            dtd1.SelectCommand.Parameters.Add("@banco", SqlDbType.VarChar).Value = wrec_banco
            ' The timeout is raised to 240 seconds for this query, which runs a correlated NOT
            ' EXISTS for every open installment.
            dtd1.SelectCommand.CommandTimeout = 240
            dtd1.Fill(dataset1)
            If dataset1.Tables(0).Rows.Count > 0 Then
                ' This total is the denominator of both progress labels.
                wcont_reg_qtd = dataset1.Tables(0).Rows.Count
                ' Each installment gets at most one save. Errors are counted only in the
                ' hybrid branch, so LblErro does not include failed QR requests from the first
                ' branch.
                For Each dataRow1 As DataRow In dataset1.Tables(0).Rows
                    ' Cleared per installment so a code obtained for a previous row is never
                    ' saved against this one.
                    wrec_pixcopiacola = ""
                    ' Only "Arrecadação" types take this branch. The hybrid branch below needs
                    ' "Cobrança 240 Posições", so an installment goes through at most one of
                    ' them.
                    If wrec_tipo_arrecadacao = "Arrecadação" Then
                        ' The value is read through its text into a Decimal, a conversion that
                        ' follows the current culture.
                        Dim wrec_valor As Decimal = dataRow1("valor").ToString()
                        'para desconto unica parcela
                        If wrec_valor <> 0 And wrec_desconto <> 0 And dataRow1("parcela") = 0 Then
                            If wrec_expfinan <> 0 Then
                                wrec_valor = wrec_valor - wrec_expfinan
                            End If
                            wrec_valor = wrec_valor - Math.Round((wrec_valor / 100) * wrec_desconto, 2) 'desconto unica parcela
                            If wrec_expfinan <> 0 Then
                                wrec_valor = wrec_valor + wrec_expfinan
                            End If
                        End If

                        'verifica se é PIX e gera o QRCODE PIX
                        Dim wrec_codigodebarras As String = objArrecadacao.GERACODIGODEBARRA(wrec_convenio_cedente, wrec_valor, dataRow1("nossonumero").ToString(), dataRow1("vencimento").ToString(), dataRow1("parcela").ToString(), wrec_recebe_aposvencto, wrec_segmento)
                        Dim wrec_linhadigitavel As Object = objArrecadacao.LinhaDigitavel(wrec_codigodebarras)
                        ' The barcode built just above already uses the discounted value, so
                        ' it, the QR request and the stored row all carry the same amount.
                        If wrec_convenioPix <> "" And wrec_chaveAleatoria <> "" And wrec_clientId <> "" And wrec_clientSecret <> "" And wrec_tokenEndpoint <> "" And wrec_urlApi <> "" And wrec_appKey <> "" Then
                            ' QR codes are requested only for bank code 001. For any other
                            ' bank, this branch generates and saves nothing.
                            If wrec_banco = "001" Then
                                objPixBBMap.numeroConvenio = wrec_convenioPix
                                ' The "S" indicator sends the barcode just built along as
                                ' codigoGuiaRecebimento.
                                objPixBBMap.indicadorCodigoBarras = "S"
                                objPixBBMap.codigoGuiaRecebimento = wrec_codigodebarras
                                objPixBBMap.valorOriginalSolicitacao = wrec_valor
                                objPixBBMap.nomeDevedor = ""
                                objPixBBMap.codigoSolicitacaoBancoCentralBrasil = wrec_chaveAleatoria
                                ' The expiry is the date part of the due date (the first 10
                                ' characters of its text) followed by a fixed time of day.
                                wrec_pixcopiacola = objPixBB.GerarQrCodePix(objPixBBMap, Mid(dataRow1("vencimento").ToString, 1, 10) & " 20:59:58 PM", wrec_clientId, wrec_clientSecret, wrec_tokenEndpoint, wrec_urlApi, wrec_appKey)
                                ' Any reply containing "Erro" counts as a failure. Nothing is
                                ' saved for the installment, and wrec_codebar becomes "Erro 1"
                                ' until a later save overwrites it.
                                If wrec_pixcopiacola.Contains("Erro") Then
                                    wrec_pixcopiacola = ""
                                    wrec_geraok = "S"
                                    wrec_codebar = "Erro 1"
                                End If
                            End If
                        End If

                        ' Saves only when a code was obtained. The stored row then makes the
                        ' NOT EXISTS filter skip this installment on later runs.
                        If wrec_pixcopiacola <> "" Then
                            'grava no banco de dados
                            wrec_codebar = GravarPixControle(dataRow1("contribuinte"), dataRow1("sistema"), dataRow1("seqsistema"), dataRow1("ano"), dataRow1("mes"), dataRow1("parcela"), dataRow1("cddivida"), dataRow1("cdsubdivida"), dataRow1("vencimento"), wrec_valor, dataRow1("nossonumero"), wrec_banco, wrec_pixcopiacola, wrec_codigodebarras)
                            ' GravarPixControle returns "" on success. Anything else is
                            ' reported with the installment's seqsistema, and the loop goes
                            ' on.
                            If wrec_codebar <> "" Then
                                MsgBox("Erro ao gravar na tabela Pix Controle Cadastro: " & dataRow1("seqsistema"))
                            End If
                        End If
                    End If
                    'para convenio de 7 digitos do banco CEF para cobrança hibrida cef Registrada
                    If wrec_banco = "104" And wrec_tipo_arrecadacao = "Cobrança 240 Posições" And wrec_carteira = "RG" And wrec_segmento = "HIBRIDO" Then
                        Dim wrec_valor As Decimal = dataRow1("valor").ToString()
                        ' The raw due date is kept as an object and converted to Date when
                        ' passed to RegistroWebServiceCaixa.
                        Dim wrec_vencimento2 As Object = dataRow1("vencimento")
                        'para desconto unica parcela
                        If wrec_valor <> 0 And wrec_desconto <> 0 And dataRow1("parcela") = 0 Then
                            If wrec_expfinan <> 0 Then
                                wrec_valor = wrec_valor - wrec_expfinan
                            End If
                            wrec_valor = wrec_valor - Math.Round((wrec_valor / 100) * wrec_desconto, 2) 'desconto unica parcela
                            If wrec_expfinan <> 0 Then
                                wrec_valor = wrec_valor + wrec_expfinan
                            End If
                        End If

                        'gera codigo de barras modelo Nosso numero do sigcb "Hibrido"
                        arrresp = objBarraCaixaFederalRG.MontarBarra(wrec_agencia, wrec_convenio_cedente, dataRow1("nossonumero"), wrec_valor, dataRow1("vencimento").ToString())
                        ' Element 2 of MontarBarra's result supplies the first 17 characters
                        ' sent as nosso número. Element 0 is what gets stored as the barcode
                        ' on success.
                        Dim wrec_codigodebarras As String = arrresp(2).ToString()
                        ' The agreement code is cut to 6 characters, then padded to 7 inside
                        ' the call, and the agency to 4. The installment's own nosso número
                        ' goes as the document number.
                        Dim Resposta As Object = RegistroWebServiceCaixa(Mid(wrec_convenio_cedente, 1, 6), Mid(wrec_agencia, 1, 4), Mid(wrec_codigodebarras, 1, 17), wrec_vencimento2, wrec_valor, dataRow1("contribuinte"), dataRow1("nossonumero"), wrec_segmento)
                        ' Anything not starting with "OPERACAO EFETUADA" counts as an error.
                        ' This includes the (35) and (38) replies and the empty string
                        ' returned for an unexpected reply or a web error.
                        If Mid(Resposta, 1, 17) <> "OPERACAO EFETUADA" Then
                            ' Until the user has chosen to continue, each failure shows the
                            ' reply text.
                            If werro_mensagem = "" Then
                                MsgBox(Resposta)
                            End If
                            wcont_reg_erro = wcont_reg_erro + 1
                            'Perguntar se deseja continuar
                            If werro_mensagem = "" Then
                                ' Answering No stops the whole run with Exit For. Rows already
                                ' saved stay saved, and the function returns the current
                                ' wrec_codebar.
                                If MsgBox("Deseja continuar o processo de registro?", vbYesNo) = MsgBoxResult.No Then
                                    Exit For
                                End If
                                ' After the first Yes the flag suppresses this prompt and the
                                ' error dialogs for the rest of this object's life. Later
                                ' failures are then only counted in LblErro.
                                werro_mensagem = "S"
                            End If
                        Else
                            'verifica se é PIX e gera o QRCODE PIX caixa
                            If Resposta.Contains("<QRCODE>") Then
                                ' Skips the 27-character prefix "OPERACAO EFETUADA <QRCODE>:"
                                ' built by RegistroWebServiceCaixa, so the copy-and-paste code
                                ' starts at character 28. Up to 500 characters are taken.
                                wrec_pixcopiacola = Mid(Resposta, 28, 500)
                            End If
                            ' A success without a QR code saves nothing, so the installment is
                            ' picked up again on the next run.
                            If wrec_pixcopiacola <> "" Then
                                'grava no banco de dados
                                wrec_codebar = GravarPixControle(dataRow1("contribuinte"), dataRow1("sistema"), dataRow1("seqsistema"), dataRow1("ano"), dataRow1("mes"), dataRow1("parcela"), dataRow1("cddivida"), dataRow1("cdsubdivida"), dataRow1("vencimento"), wrec_valor, dataRow1("nossonumero"), wrec_banco, wrec_pixcopiacola, arrresp(0).ToString())
                                If wrec_codebar <> "" Then
                                    MsgBox("Erro ao gravar na tabela Pix Controle Cadastro: " & dataRow1("seqsistema"))
                                End If
                            End If
                        End If
                    End If
                    ' Counts every installment, failed or not, so the labels end at "n de n".
                    wcont_reg_atual = wcont_reg_atual + 1
                    FrmPixControle.LblGeracao.Text = CStr(wcont_reg_atual) & " de " & CStr(wcont_reg_qtd)
                    FrmPixControle.LblGeracao.Refresh()
                    FrmPixControle.LblErro.Text = "Erro: " & CStr(wcont_reg_erro) & " de " & CStr(wcont_reg_qtd)
                    ' Refresh repaints the labels at once. The DoEvents call that follows also
                    ' handles other pending window messages while the loop runs.
                    FrmPixControle.LblErro.Refresh()
                    'Mostra a contagem na tela
                    My.Application.DoEvents()
                Next
            Else
                ' Reached only when the query finds no installment; this message is returned
                ' instead of "".
                wrec_codebar = "Não Foi Encontrado Registro para Geração!"
            End If
            Return wrec_codebar
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Registers one slip through the SOAP INCLUI_BOLETO operation and returns a status string.
    ''' It returns the (35) or (38) reply text, or "OPERACAO EFETUADA" optionally followed by "
    ''' &lt;QRCODE&gt;:" and the code. It returns "" for an unrecognised reply or a failed HTTP
    ''' call, and "Erro" for other exceptions.
    ''' </summary>
    Function RegistroWebServiceCaixa(ByVal convenio As String, ByVal agencia As String, ByVal nossonumero As String, ByVal vencimento As Date, ByVal valor As Decimal, ByVal contribuinte As Integer, ByVal nossonumerobw As String, ByVal tipo As String)
        Try
            Dim wproprietario_nome As String = ""
            Dim wproprietario_endereco As String = ""
            Dim wproprietario_bairro As String = ""
            Dim wproprietario_cep As String = ""
            Dim wproprietario_cidade As String = ""
            Dim wproprietario_estado As String = ""
            Dim wproprietario_cpf As String = ""
            Dim wproprietario_tipopessoa As String = ""
            Dim wretorno As String = ""

            ' Pads the 6-character agreement code from Gerar to 7 digits with leading zeros.
            ' This padded form goes both into the hash and into CODIGO_BENEFICIARIO.
            convenio = convenio.PadLeft(7, "0")

            'CONTRIBUINTE
            Dim datasetcontr As New DataSet
            Dim dtdcontr As SqlDataAdapter
            dtdcontr = New SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
            dtdcontr.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = contribuinte
            dtdcontr.Fill(datasetcontr)
            ' If the taxpayer row is missing, a message is shown, but the request is still
            ' built and sent with an empty payer.
            If datasetcontr.Tables(0).Rows.Count > 0 Then
                Dim dataRowcontr As DataRow
                dataRowcontr = datasetcontr.Tables(0).Rows(0)
                'proprietario_nome 
                If (Not IsDBNull(dataRowcontr("nome"))) Then
                    wproprietario_nome = dataRowcontr("nome").ToString()
                End If
                'proprietario_endereco 
                If (Not IsDBNull(dataRowcontr("logradouro"))) Then
                    wproprietario_endereco = dataRowcontr("logradouro").ToString()
                End If
                'proprietario_numero
                If (Not IsDBNull(dataRowcontr("numero"))) Then
                    ' The number is appended to the street text, e.g. "RUA A" and 12 give "RUA
                    ' A, N.º 12".
                    wproprietario_endereco = wproprietario_endereco & ", N.º " & dataRowcontr("numero").ToString()
                End If
                'proprietario_bairro 
                If (Not IsDBNull(dataRowcontr("bairro"))) Then
                    wproprietario_bairro = dataRowcontr("bairro").ToString()
                End If
                'proprietario_cidade
                If (Not IsDBNull(dataRowcontr("cidade"))) Then
                    wproprietario_cidade = BuscaCidade(dataRowcontr("cidade").ToString())
                End If
                'proprietario_estado
                If (Not IsDBNull(dataRowcontr("uf"))) Then
                    wproprietario_estado = BuscaEstado(dataRowcontr("uf").ToString())
                End If
                'proprietario_cep
                If (Not IsDBNull(dataRowcontr("cep"))) Then
                    wproprietario_cep = dataRowcontr("cep").ToString()
                End If
                'proprietario_cpf
                If (Not IsDBNull(dataRowcontr("cpf"))) Then
                    wproprietario_cpf = CStr(dataRowcontr("cpf").ToString())
                End If
                ' A non-empty CNPJ overrides the CPF read just before, so companies are
                ' identified by CNPJ.
                If (Not IsDBNull(dataRowcontr("cnpj"))) And dataRowcontr("cnpj").ToString() <> "" Then
                    wproprietario_cpf = dataRowcontr("cnpj").ToString()
                End If
                'proprietario_tipopessoa
                If wproprietario_cpf <> "" Then
                    ' Document type by length: 14 characters gives "2", any other non-empty
                    ' value "1", and no document "0".
                    If Len(wproprietario_cpf) = 14 Then
                        wproprietario_tipopessoa = "2"
                    Else
                        wproprietario_tipopessoa = "1"
                    End If
                Else
                    wproprietario_tipopessoa = "0"
                End If
            Else
                MsgBox("Problemas no registro tipo Q - Dados do Contribuinte não encontrado!")
            End If

            ' Payer texts go through RemoveAcentos, then RemoveUnicode, then upper case. Empty
            ' strings skip the calls.
            If wproprietario_nome <> "" Then
                wproprietario_nome = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wproprietario_nome)).ToUpper
            End If
            If wproprietario_endereco <> "" Then
                wproprietario_endereco = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wproprietario_endereco)).ToUpper
            End If
            If wproprietario_bairro <> "" Then
                wproprietario_bairro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wproprietario_bairro)).ToUpper
            End If
            If wproprietario_cidade <> "" Then
                wproprietario_cidade = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wproprietario_cidade)).ToUpper
            End If

            ' The company CNPJ closes the authentication string built next.
            Dim wcnpjempresa As String = CStr(BuscaCnpjEmpresa())

            ' Authentication input, in order: 7-digit agreement, 17-character nosso número,
            ' due date as ddMMyyyy, the value with its decimal comma removed and padded to 15
            ' digits, then the company CNPJ. For example, a value printing as "108,50" becomes
            ' "000000000010850".
            Dim varauth As String = convenio & nossonumero & vencimento.ToString("ddMMyyyy") & Replace(CStr(valor), ",", "").PadLeft(15, "0") & wcnpjempresa
            ' Hashing and then re-encoding turns the 64 hex characters into the Base64 of the
            ' 32 raw digest bytes, which AUTENTICACAO carries.
            varauth = GetSHA256Hash(varauth)
            varauth = ConvertToBase64(varauth)

            Dim varUsuariServico As String = "SGCBS02P"
            Dim varOperacao As String = "INCLUI_BOLETO"

            ' XML do request e response dos serviço CEF
            Dim request As New StringBuilder

            request.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>")
            request.AppendLine()
            request.AppendLine("<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:ext=""http://caixa.gov.br/sibar/manutencao_cobranca_bancaria/boleto/externo"" xmlns:sib=""http://caixa.gov.br/sibar"">")
            request.AppendLine("    <soapenv:Header>")
            request.AppendLine("    </soapenv:Header>")
            request.AppendLine("    <soapenv:Body>")
            request.AppendLine("       <ext:SERVICO_ENTRADA>")
            request.AppendLine("           <sib:HEADER>")
            ' "HIBRIDO" selects header version 3.2 and adds the TIPO element under TITULO. Any
            ' other type sends version 1.0 without it.
            If tipo = "HIBRIDO" Then
                request.AppendLine("               <VERSAO>3.2</VERSAO>")
            Else
                request.AppendLine("               <VERSAO>1.0</VERSAO>")
            End If
            request.AppendLine($"               <AUTENTICACAO>{varauth}</AUTENTICACAO>")
            request.AppendLine($"               <USUARIO_SERVICO>{varUsuariServico}</USUARIO_SERVICO>")
            request.AppendLine($"               <OPERACAO>{varOperacao}</OPERACAO>")
            request.AppendLine("               <SISTEMA_ORIGEM>SIGCB</SISTEMA_ORIGEM>")
            request.AppendLine($"               <UNIDADE>{agencia}</UNIDADE>")
            ' The request timestamp uses local time at the moment the envelope is built.
            request.AppendLine($"               <DATA_HORA>{Now.ToString("yyyyMMddHHmmss")}</DATA_HORA>")
            request.AppendLine("           </sib:HEADER>")
            request.AppendLine("           <DADOS>")
            request.AppendLine("              <INCLUI_BOLETO>")
            request.AppendLine($"                  <CODIGO_BENEFICIARIO>{convenio}</CODIGO_BENEFICIARIO>")
            request.AppendLine("                  <TITULO>")
            request.AppendLine($"                      <NOSSO_NUMERO>{nossonumero}</NOSSO_NUMERO>")
            If tipo = "HIBRIDO" Then
                request.AppendLine($"                      <TIPO>HIBRIDO</TIPO>")
            End If
            ' The document number is the first 11 characters of the installment's own nosso
            ' número, which differs from the 17-character NOSSO_NUMERO above.
            request.AppendLine($"                      <NUMERO_DOCUMENTO>{Mid(nossonumerobw, 1, 11)}</NUMERO_DOCUMENTO>")
            request.AppendLine($"                      <DATA_VENCIMENTO>{vencimento.ToString("yyyy-MM-dd")}</DATA_VENCIMENTO>")
            ' The value goes with a dot as decimal separator here, while the hash above used
            ' its digits without any separator.
            request.AppendLine($"                      <VALOR>{Replace(CStr(valor), ",", ".")}</VALOR>")
            request.AppendLine("                      <TIPO_ESPECIE>99</TIPO_ESPECIE>")
            request.AppendLine("                      <FLAG_ACEITE>S</FLAG_ACEITE>")
            ' The issue date is always the day of the run.
            request.AppendLine($"                      <DATA_EMISSAO>{Now.ToString("yyyy-MM-dd")}</DATA_EMISSAO>")
            ' Interest, after-due action, days and currency code are fixed and do not vary per
            ' installment.
            request.AppendLine("                      <JUROS_MORA>")
            request.AppendLine("                          <TIPO>ISENTO</TIPO>")
            request.AppendLine("                          <VALOR>0.00</VALOR>")
            request.AppendLine("                      </JUROS_MORA>")
            request.AppendLine("                      <POS_VENCIMENTO>")
            request.AppendLine("                          <ACAO>DEVOLVER</ACAO>")
            request.AppendLine("                          <NUMERO_DIAS>0</NUMERO_DIAS>")
            request.AppendLine("                      </POS_VENCIMENTO>")
            request.AppendLine("                      <CODIGO_MOEDA>09</CODIGO_MOEDA>")
            request.AppendLine("                      <PAGADOR>")
            ' The type is compared as text. Only tipopessoa "2" sends CNPJ and RAZAO_SOCIAL;
            ' "1", "0" and an empty type (no taxpayer row) send CPF, which is empty but for "1".
            ' Names are cut to 40 characters.
            If wproprietario_tipopessoa = "2" Then
                request.AppendLine($"                          <CNPJ>{wproprietario_cpf}</CNPJ>")
                request.AppendLine($"                          <RAZAO_SOCIAL>{System.Security.SecurityElement.Escape(Mid(wproprietario_nome, 1, 40))}</RAZAO_SOCIAL>")
            Else
                request.AppendLine($"                          <CPF>{wproprietario_cpf}</CPF>")
                request.AppendLine($"                          <NOME>{System.Security.SecurityElement.Escape(Mid(wproprietario_nome, 1, 40))}</NOME>")
            End If
            request.AppendLine("                      </PAGADOR>")
            request.AppendLine("                  </TITULO>")
            request.AppendLine("              </INCLUI_BOLETO>")
            request.AppendLine("           </DADOS>")
            request.AppendLine("       </ext:SERVICO_ENTRADA>")
            request.AppendLine("    </soapenv:Body>")
            request.AppendLine("</soapenv:Envelope>")

            ' Converter a string em um array de bytes
            Dim data As Byte() = Encoding.UTF8.GetBytes(request.ToString())

            ' Enviar a requisição POST
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ' TLS 1.2 is set process-wide just before this. The envelope is posted with
            ' SOAPAction and Operation headers both naming INCLUI_BOLETO.
            Dim request1 As HttpWebRequest = WebRequest.Create(GetSetting("BWarrecadacao", "Padrao", "url_caixa", "https://barramento.caixa.gov.br/sibar/ManutencaoCobrancaBancaria/Boleto/Externo"))
            request1.Headers.Add("SOAPAction", "INCLUI_BOLETO")
            request1.Headers.Add("Operation", varOperacao)
            request1.ContentType = "text/xml; charset=utf-8"
            request1.Method = "POST"
            ' Content length is the UTF-8 byte count of the envelope, not its character count.
            request1.ContentLength = data.Length
            ' The body is written and the stream closed before GetResponse below sends the
            ' request.
            Using dataStream As Stream = request1.GetRequestStream()
                dataStream.Write(data, 0, data.Length)
            End Using

            ' The inner Try catches only WebException, raised for HTTP error statuses and
            ' connection failures. It shows the message and leaves wretorno empty.
            Try
                ' Ler a resposta
                Using response As HttpWebResponse = request1.GetResponse()
                Dim dataStream As Stream = response.GetResponseStream()
                Dim reader As New StreamReader(dataStream)
                Dim responseFromServer As String = reader.ReadToEnd()
                Dim xmlcreditos As String = ""
                Dim wtexto1 As String = ""

                'verificação de sucesso
                If responseFromServer.Contains("<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO") Then
                    wretorno = "<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO"
                ElseIf responseFromServer.Contains("<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO") Then 'esse para alteração
                    wretorno = "<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO"
                ElseIf responseFromServer.Contains("OPERACAO EFETUADA") Then
                    'verifica se é PIX e gera o QRCODE PIX
                    If responseFromServer.Contains("<QRCODE>") Then
                        xmlcreditos = responseFromServer
                        Dim xmlDoc As New XmlDocument()
                        xmlDoc.LoadXml(xmlcreditos)
                        ' Localizar o nó QRCODE no XML
                        Dim qrCodeNode As XmlNode = xmlDoc.SelectSingleNode("//QRCODE")
                        ' Verificar se o nó QRCODE foi encontrado e armazenar seu texto na variável
                        wtexto1 = If(qrCodeNode IsNot Nothing, qrCodeNode.InnerText, "")
                    End If
                    If wtexto1 <> "" Then
                        ' This prefix is what Gerar strips with Mid from character 28.
                        wretorno = "OPERACAO EFETUADA <QRCODE>:" & wtexto1
                    Else
                        wretorno = "OPERACAO EFETUADA"
                    End If
                Else
                    Dim wtexto As String = ""
                    ' Unrecognised replies leave wretorno empty. The dialog is skipped once
                    ' the user has chosen to continue in Gerar.
                    If werro_mensagem = "" Then
                        MsgBox("Retorno nao esperado!")
                    End If
                End If

                'fecha
                reader.Close()
                dataStream.Close()
                End Using
            Catch ex As WebException
                If ex.Response IsNot Nothing Then ex.Response.Close()
                MsgBox("Erro: " & ex.Message)
            End Try

            Return wretorno
        Catch ex As Exception
            ' Any other failure, such as a taxpayer lookup or XML parse error, is shown and
            ' returned as "Erro".
            MsgBox("Erro: " & ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Disables the three groups and Button2 on FrmPixControle. DesTrava re-enables exactly the
    ''' same controls, so both lists must change together when controls are added.
    ''' </summary>
    Sub Trava()
        FrmPixControle.Grupo1.Enabled = False
        FrmPixControle.Grupo2.Enabled = False
        FrmPixControle.Grupo3.Enabled = False
        FrmPixControle.Button2.Enabled = False
    End Sub

    Sub DesTrava()
        FrmPixControle.Grupo1.Enabled = True
        FrmPixControle.Grupo2.Enabled = True
        FrmPixControle.Grupo3.Enabled = True
        FrmPixControle.Button2.Enabled = True
    End Sub

    ''' <summary>
    ''' Inserts one tb_pix_controle row for an installment with the code, the barcode, the
    ''' current time and WkCodUsuario. Returns "" on success and "Erro" on any exception. This
    ''' row is what Gerar's NOT EXISTS uses to skip the installment later.
    ''' </summary>
    Function GravarPixControle(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal vencimento As Date, ByVal valor As Decimal, ByVal nossonumero As Double, ByVal banco As String, ByVal codepix As String, ByVal codigodebarras As String)
        Try
            Dim wrec_numero As Double = 0
            Dim comand1 = New SqlCommand("", conn)
            If sistema = 0 Then
                sistema = 0
            End If
            comand1.CommandText = "INSERT INTO tb_pix_controle(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,nossonumero,banco,data_geracao,usuario,codepix,codigodebarras) VALUES (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@nossonumero,@banco,@data_geracao,@usuario,@codepix,@codigodebarras)"
            ' contribuinte, seqsistema and nossonumero arrive as Double and are sent as
            ' BigInt.
            comand1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            comand1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comand1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comand1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comand1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comand1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comand1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comand1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' The Date type stores only the day part of vencimento.
            comand1.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            comand1.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            comand1.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            comand1.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            comand1.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            comand1.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            comand1.Parameters.Add("@codepix", SqlDbType.VarChar).Value = codepix
            comand1.Parameters.Add("@codigodebarras", SqlDbType.VarChar).Value = codigodebarras
            ' The connection is opened only if closed and is closed after the insert, the same
            ' pattern as BuscaCnpjEmpresa.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comand1.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns desconto_unica from the first tb_vencimento row for the year and system, or 0
    ''' when no row exists, in which case Gerar applies no discount. Gerar treats it as a
    ''' percentage: 10 means 10%.
    ''' </summary>
    Function VerificaDesconto(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim wlimite As Decimal = 0
        Dim dataset2 As New DataSet
        Dim dtd2 As SqlDataAdapter
        dtd2 = New SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
        dtd2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        dtd2.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        dtd2.Fill(dataset2)
        If dataset2.Tables(0).Rows.Count > 0 Then
            Dim dataRow2 As DataRow = dataset2.Tables(0).Rows(0)
            wlimite = dataRow2("desconto_unica")
        Else
            wlimite = 0
        End If
        Return wlimite
    End Function

    ''' <summary>
    ''' Returns vlr_expediente_finan the same way, 0 when no row exists. Gerar removes this fee
    ''' before applying the discount and adds it back afterwards, so 0 means no adjustment.
    ''' </summary>
    Function VerificaExpFinanceiro(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim wlimite As Decimal = 0
        Dim dataset2 As New DataSet
        Dim dtd2 As SqlDataAdapter
        dtd2 = New SqlDataAdapter("Select vlr_expediente_finan from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
        dtd2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        dtd2.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        dtd2.Fill(dataset2)
        If dataset2.Tables(0).Rows.Count > 0 Then
            Dim dataRow2 As DataRow = dataset2.Tables(0).Rows(0)
            wlimite = dataRow2("vlr_expediente_finan")
        Else
            wlimite = 0
        End If
        Return wlimite
    End Function
End Class
