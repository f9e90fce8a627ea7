' Generates Pix QR codes for open tax titles, records them in tb_pix_controle, and fills the combo
' boxes on frmPixControle that drive the run. Gerar reads one collection-type row for the bank
' settings. It then selects the unpaid tb_cadastro_financeiro rows not yet recorded for that bank
' and recomputes each value with the single-payment discount. For each row it builds a barcode,
' gets a QR code either from the dbPixBB request or from the SOAP boleto registration built in
' RegistroWebServiceCaixa, and stores the result through GravarPixControle. All queries use the
' shared conn connection: the commands here open it when closed and close it afterwards, and data
' adapters open and close it on their own. The werro_mensagem field carries the user's "continue
' without prompts" answer across rows and calls.
Imports Arrecadacao.clsBarraCaixaFederalRG
Imports Arrecadacao.clsPixBB
Imports Arrecadacao.clsPixControle
Imports Arrecadacao.clsPixBBMAP
Imports System.Net
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.Xml
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.Pkcs
Imports System.Net.Mail
Imports RestSharp
Imports System.Net.Http
Imports Newtonsoft.Json
Imports DevExpress.XtraCharts
Imports System.Security.Cryptography.X509Certificates.X509Certificate
Imports DevExpress.XtraCharts.Native
Imports System.Runtime.InteropServices

''' <summary>
''' Works directly on the default instance of frmPixControle, reading and writing its combo boxes,
''' labels, groups and button, so that form must exist whenever these members run.
''' </summary>
Public Class dbPixControle
    ''' <summary>
    ''' Empty until the user answers Yes to continuing after a failed registration in Gerar. It then
    ''' holds "S", which hides Gerar's error boxes and the "Retorno nao esperado!" box in
    ''' RegistroWebServiceCaixa. No member of this class clears it, so it stays "S" for the rest of
    ''' this instance's life.
    ''' </summary>
    Protected werro_mensagem As String = ""
    ''' <summary>
    ''' Used only by Gerar, to request QR codes when the bank code is "001".
    ''' </summary>
    Protected objPixBB As New dbPixBB
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Used by RegistroWebServiceCaixa to strip accents and other characters from the payer texts
    ''' before they are upper-cased.
    ''' </summary>
    Protected objUtils As New Utils
    Sub Limpar()
        ' Assigning -1 as the selected value resets the bank choice; the next line does the same
        ' for the system choice.
        frmPixControle.CmbBanco.SelectedValue = -1
        frmPixControle.CmbSistema.SelectedValue = -1
    End Sub


    ''' <summary>
    ''' Returns the city name for the id, "" when the column is NULL, and "Erro" on any exception.
    ''' An id with no row also gives "Erro", because Rows(0) throws. That text reaches the caller
    ''' exactly like a real name would.
    ''' </summary>
    Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim cidade As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("cidnome")) Then
                cidade = row.Item("cidnome").ToString
            End If
            Return cidade
        Catch ex As System.Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as BuscaCidade, applied to the state abbreviation. RegistroWebServiceCaixa
    ''' passes the taxpayer's uf column here.
    ''' </summary>
    Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim estado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("estadosigla")) Then
                estado = row.Item("estadosigla").ToString
            End If
            Return estado
        Catch ex As System.Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reads the company CNPJ for the current fiscal year held in the global WkExercicio.
    ''' ExecuteScalar gives the first column of the first row, or Nothing when there is no row.
    ''' RegistroWebServiceCaixa appends this value as the last part of its authentication string.
    ''' </summary>
    Function BuscaCnpjEmpresa()
        Dim cnpj As String = ""
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select cnpj from tb_empresa where exercicio_corrente = " & WkExercicio
        cmd.Connection = conn
        ' Opens only a closed connection, but the Close below runs even when the connection was
        ' already open, so a caller that needs conn open afterwards must reopen it.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cnpj = cmd.ExecuteScalar()
        conn.Close()
        Return cnpj
    End Function
    ''' <summary>
    ''' Reads the input as hexadecimal text, with each pair of characters forming one byte, and
    ''' base64-encodes those bytes rather than the text itself. Example: a 64-character SHA-256 hex
    ''' string becomes 32 bytes and then a 44-character base64 string ending in "=". An odd number
    ''' of characters or a non-hex character makes Substring or Convert.ToByte throw.
    ''' </summary>
    Function ConvertToBase64(input As String) As String
        Dim hexString As String = input
        ' Remove espaços em branco
        hexString = hexString.Replace(" ", "")
        ' Converte o hexadecimal para bytes
        Dim len As Integer = hexString.Length
        ' In VB "/" is floating-point division. For an even length such as 64, len / 2 - 1 is
        ' exactly 31, so the array holds 32 bytes.
        Dim bytes(len / 2 - 1) As Byte
        For i As Integer = 0 To len - 1 Step 2
            ' i only takes even values, so i / 2 is a whole number and maps pair 0-1 to byte 0,
            ' pair 2-3 to byte 1, and so on.
            bytes(i / 2) = Convert.ToByte(hexString.Substring(i, 2), 16)
        Next
        ' Converte os bytes para base64
        Dim base64String As String = Convert.ToBase64String(bytes)
        Return base64String
    End Function
    ''' <summary>
    ''' Hashes the UTF-8 bytes of the input and returns the digest as 64 lowercase hex characters.
    ''' ConvertToBase64 turns those characters back into the raw 32 digest bytes.
    ''' </summary>
    Public Function GetSHA256Hash(input As String) As String
        ' Cria uma instância do objeto SHA256
        Using hasher As SHA256 = SHA256.Create()
            ' Calcula o hash
            Dim byteArray As Byte() = hasher.ComputeHash(System.Text.Encoding.UTF8.GetBytes(input))
            ' Converte o hash de bytes para uma string hexadecimal
            Dim sBuilder As New StringBuilder()
            For Each b As Byte In byteArray
                ' "x2" writes two lowercase digits per byte with a leading zero, so byte 10
                ' becomes "0a" and the output length is always twice the digest length.
                sBuilder.Append(b.ToString("x2")) ' Formato hexadecimal
            Next
            ' Retorna o resultado como string
            Return sBuilder.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Binds CmbBanco to the collection types whose inativo is NULL or anything other than 'S'. The
    ''' display text joins bank code, bank description, type and agreement with " - ". The value is
    ''' tb_tipo_arrecadacao.id, the same column Gerar matches its TipoArr against.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim da As New SqlDataAdapter("select tb_tipo_arrecadacao.id," & _
                                 "tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo + ' - ' + tb_tipo_arrecadacao.convenio_cedente as nomeadd " & _
                                 "from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id " & _
                                   "where tb_tipo_arrecadacao.inativo <> 'S' OR tb_tipo_arrecadacao.inativo IS NULL " & _
                                   " order by tb_cadbanc.descricao", conn)

            Dim ds As New DataSet
            da.Fill(ds)

            frmPixControle.CmbBanco.DataSource = ds.Tables(0).DefaultView
            frmPixControle.CmbBanco.DisplayMember = "nomeadd"
            frmPixControle.CmbBanco.ValueMember = "id"

        Catch ex As System.Exception
            ' On failure the error is shown and CmbBanco keeps its previous data source.
            MsgBox("Erro: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' When the global wkUsuarioAgua is "Sim", only systems 1 and 6 are listed; otherwise every row
    ''' of tb_sistemas is. The codigo value is the same code Gerar uses as finan.sistema and as
    ''' cod_sistema in tb_vencimento.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim str As String = ""
            If wkUsuarioAgua = "Sim" Then
                str = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12  " & _
                                       " FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                str = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12  " & _
                                      " FROM tb_sistemas order by codigo"

            End If

            Dim da As New SqlDataAdapter(str, conn)

            Dim ds As New DataSet
            da.Fill(ds)

            frmPixControle.CmbSistema.DataSource = ds.Tables(0).DefaultView
            frmPixControle.CmbSistema.DisplayMember = "coluna12"
            frmPixControle.CmbSistema.ValueMember = "codigo"
        Catch ex As System.Exception

        End Try

    End Sub


    ''' <summary>
    ''' TipoArr picks the tb_tipo_arrecadacao row that holds bank codes and Pix credentials. sistema
    ''' and exercicio filter the financial rows and select the discount settings. tipoGera "Anual"
    ''' excludes rows already in debt, and unica limits the run to parcela 0. Each row goes through
    ''' at most one of two branches, chosen by the type, bank, portfolio and segment of the settings
    ''' row. The value returned is whatever Msg held last, or "Erro" if anything throws.
    ''' </summary>
    Function Gerar(ByVal TipoArr As Integer, ByVal sistema As Integer, ByVal exercicio As Integer, ByVal tipoGera As String, ByVal unica As Boolean)
        Try

            Dim objArrecadacao As New dbArrecadacao
            Dim objPixBBMap As New dbPixBBMap
            Dim objBarraCaixaFederalRG As New dbBarraCaixaFederalRG
            Dim Msg As String = ""
            Dim Msg1 As String = ""
            Dim wkBanco As String = ""
            Dim wkTipo As String = ""
            Dim wkCodigoCedente As String = ""
            Dim wkModalidade As String = ""
            Dim wkConta As String = ""
            Dim wKAgencia As String = ""
            Dim wkAposVencimento As String = ""
            Dim wkSegmento As String = ""
            Dim wkcodigoPix As String = ""
            Dim wkchaveAleatoria As String = ""
            Dim wkclientId As String = ""
            Dim wkclientSecret As String = ""
            Dim wktokenEndpoint As String = ""
            Dim wkurlApi As String = ""
            Dim wkappKey As String = ""
            Dim wkQrcode As String = ""
            Dim wkvalor As Object
            Dim wkcodigoBarra As Object
            Dim wkstrBarra As Object
            Dim wkvencimentoRG As Object
            Dim wkcodigobarraRG As Object
            Dim dvcodigodebarra As New ArrayList
            ' Discount percentage and fixed fee depend only on exercicio and sistema, so they are
            ' read once for the whole run.
            Dim wkTot_desconto As Decimal = VerificaDesconto(exercicio, sistema)
            Dim wkvlr_expediente_finan As Decimal = VerificaExpFinanceiro(exercicio, sistema)
            ' cont1 is the number of rows selected, cont2 the number processed, and contErro the
            ' number of failed registrations. contErro is only incremented in the second branch.
            Dim cont1 As Double = 0
            Dim cont2 As Double = 0
            Dim contErro As Double = 0
            Dim DsGeracao As New DataSet
            Dim da As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & TipoArr & "", conn)
            da.Fill(DsGeracao)
            Dim rowg As DataRow
            ' A TipoArr with no matching row makes Rows(0) throw, and the run ends in the Catch
            ' with "Erro".
            rowg = DsGeracao.Tables(0).Rows(0)
            ' wkBanco is the bank code from tb_cadbanc.banco, not the join id. The branch tests
            ' and the recorded banco column use this code.
            wkBanco = rowg.Item("banc").ToString
            wkTipo = rowg.Item("tipo").ToString
            wkCodigoCedente = rowg.Item("convenio_cedente").ToString
            ' Only the first two characters of carteira are kept; the second branch compares them
            ' with "RG".
            wkModalidade = Mid(rowg.Item("carteira").ToString, 1, 2)
            wKAgencia = rowg.Item("agencia").ToString
            wkConta = rowg.Item("conta").ToString
            wkAposVencimento = rowg.Item("recebe_aposvencto").ToString
            wkSegmento = rowg.Item("segmento").ToString
            wkcodigoPix = rowg.Item("convenioPix").ToString
            wkchaveAleatoria = rowg.Item("chaveAleatoria").ToString
            wkclientId = rowg.Item("clientId").ToString
            wkclientSecret = rowg.Item("clientSecret").ToString
            wktokenEndpoint = rowg.Item("tokenEndpoint").ToString
            wkurlApi = rowg.Item("urlApi").ToString
            wkappKey = rowg.Item("appKey").ToString
            Dim strcadastro As String = ""
            ' Base filter: rows of the chosen system and year that have no payment recorded.
            strcadastro = "Select finan.* from tb_cadastro_financeiro as finan where finan.sistema = @sistema and finan.ano = @ano and finan.pagamento is null "
            If tipoGera = "Anual" Then
                strcadastro = strcadastro & " and finan.cddivida=0 and finan.cdsubdivida=0 and finan.data_inclusao_divida is null"
            End If
            If unica = True Then
                strcadastro = strcadastro & " and finan.parcela=0"
            End If
            ' Skips any title that already has a tb_pix_controle row with the same key fields and
            ' bank. A run that was interrupted, or stopped with "No", can therefore be repeated
            ' and will only pick up titles not yet recorded.
            strcadastro = strcadastro & " and not EXISTS (select 1 from tb_pix_controle as pix where" & _
                                        " pix.sistema=finan.sistema and pix.seqsistema=finan.seqsistema and pix.ano=finan.ano and pix.mes=finan.mes and pix.parcela=finan.parcela and pix.cddivida = finan.cddivida" & _
                                        " and pix.cdsubdivida = finan.cdsubdivida and pix.nossonumero=finan.nossonumero and pix.banco = @banco)"
            ' The fixed order makes the progress labels and the point where a stopped run ended
            ' follow the same sequence on every run.
            strcadastro = strcadastro & " order by finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida"
            Dim ds As New DataSet
            Dim da1 As New SqlDataAdapter(strcadastro, conn)
            da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da1.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
            da1.SelectCommand.Parameters.Add("@banco", SqlDbType.Int).Value = wkBanco
            ' 240 seconds replaces the 30-second default because the NOT EXISTS subquery runs
            ' against every candidate row.
            da1.SelectCommand.CommandTimeout = 240
            da1.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                cont1 = ds.Tables(0).Rows.Count
                For Each row As DataRow In ds.Tables(0).Rows
                    ' Rows take this branch when the settings row's type is "Arrecadação". The
                    ' second branch needs a different type, so no row goes through both.
                    If wkTipo = "Arrecadação" Then
                        wkvalor = row.Item("valor").ToString
                        ' The discount applies only to parcela 0 rows with a nonzero value and a
                        ' nonzero percentage. The fixed fee is removed first and added back
                        ' afterwards so it is never discounted. Example: value 110, fee 10,
                        ' discount 5: 110 - 10 = 100, 100 - 5.00 = 95, 95 + 10 = 105.
                        If wkvalor <> 0 And wkTot_desconto <> 0 And row.Item("parcela") = 0 Then
                            If wkvlr_expediente_finan <> 0 Then
                                wkvalor = wkvalor - wkvlr_expediente_finan
                            End If
                            ' Math.Round without a mode uses rounding to even at the midpoint, so
                            ' a discount of 0.125 becomes 0.12.
                            wkvalor = wkvalor - Math.Round((wkvalor / 100) * wkTot_desconto, 2)
                            If wkvlr_expediente_finan <> 0 Then
                                wkvalor = wkvalor + wkvlr_expediente_finan
                            End If
                        End If
                        ' The barcode uses the discounted value, so the barcode, the QR request
                        ' and the recorded valor all carry the same amount.
                        wkcodigoBarra = objArrecadacao.GERACODIGODEBARRA(wkCodigoCedente, wkvalor, row.Item("nossonumero").ToString, CDate(row.Item("vencimento").ToString), CInt(row.Item("parcela").ToString), wkAposVencimento, wkSegmento)
                        wkstrBarra = objArrecadacao.LinhaDigitavel(wkcodigoBarra)

                        'gerar qrcode
                        If wkcodigoPix <> "" And wkchaveAleatoria <> "" And wkclientId <> "" And wkclientSecret <> "" And wktokenEndpoint <> "" And wkurlApi <> "" And wkappKey <> "" Then
                            If wkBanco = "001" Then
                                objPixBBMap.numeroConvenio = wkcodigoPix
                                objPixBBMap.indicadorCodigoBarras = "S"
                                objPixBBMap.codigoGuiaRecebimento = wkcodigoBarra
                                objPixBBMap.valorOriginalSolicitacao = wkvalor
                                objPixBBMap.nomeDevedor = ""
                                objPixBBMap.codigoSolicitacaoBancoCentralBrasil = wkchaveAleatoria
                                ' The barcode goes into the request as codigoGuiaRecebimento. The
                                ' expiry is the first ten characters of the due-date text followed
                                ' by a fixed evening time.
                                wkQrcode = objPixBB.GerarQrCodePix(objPixBBMap, CDate(Mid(row.Item("vencimento").ToString, 1, 10) & " 20:59:58 PM"), wkclientId, wkclientSecret, wktokenEndpoint, wkurlApi, wkappKey)
                                ' Any reply containing "Erro" counts as a failure: the QR text is
                                ' cleared, Msg becomes "Erro 1", and nothing is recorded for this
                                ' row.
                                If wkQrcode.Contains("Erro") Then
                                    wkQrcode = ""
                                    Msg1 = "S"
                                    Msg = "Erro 1"
                                End If
                            End If
                        End If
                        If wkQrcode <> "" Then
                            Msg = GravarPixControle(row.Item("contribuinte"), row.Item("sistema"), row.Item("seqsistema"), row.Item("ano"), row.Item("mes"), row.Item("parcela"), row.Item("cddivida"), row.Item("cdsubdivida"), row.Item("vencimento"), wkvalor, row.Item("nossonumero"), wkBanco, wkQrcode, wkcodigoBarra)
                            ' A failed insert shows the row's seqsistema but does not stop the
                            ' loop.
                            If Msg <> "" Then
                                MsgBox("Erro ao gravar na tabela Pix Controle Cadastro: " & row.Item("seqsistema"))
                            End If
                        End If


                    End If
                    ' The second branch needs all four settings to match: bank code "104", type
                    ' "Cobrança 240 Posições", portfolio prefix "RG" and segment "HIBRIDO".
                    If wkBanco = "104" And wkTipo = "Cobrança 240 Posições" And wkModalidade = "RG" And wkSegmento = "HIBRIDO" Then
                        wkvalor = row.Item("valor").ToString
                        wkvencimentoRG = row.Item("vencimento")
                        ' Same discount rule as the first branch, applied to the same row value.
                        If wkvalor <> 0 And wkTot_desconto <> 0 And row.Item("parcela") = 0 Then
                            If wkvlr_expediente_finan <> 0 Then
                                wkvalor = wkvalor - wkvlr_expediente_finan
                            End If
                            wkvalor = wkvalor - Math.Round((wkvalor / 100) * wkTot_desconto, 2)
                            If wkvlr_expediente_finan <> 0 Then
                                wkvalor = wkvalor + wkvlr_expediente_finan
                            End If
                        End If
                        ' MontarBarra returns a list. The first 17 characters of element 2 are
                        ' sent to the registration as the nosso número, and element 0 is what gets
                        ' recorded as the barcode.
                        dvcodigodebarra = objBarraCaixaFederalRG.MontarBarra(wKAgencia, wkCodigoCedente, row.Item("nossonumero"), wkvalor, row.Item("vencimento").ToString)
                        wkcodigobarraRG = dvcodigodebarra(2).ToString
                        'gerar qrcode via WebService
                        Dim qrcodewebservice As Object
                        ' The first six characters of the agreement and the first four of the
                        ' agency are sent. RegistroWebServiceCaixa pads the agreement to seven
                        ' digits.
                        qrcodewebservice = RegistroWebServiceCaixa(Mid(wkCodigoCedente, 1, 6), Mid(wKAgencia, 1, 4), Mid(wkcodigobarraRG, 1, 17), wkvencimentoRG, wkvalor, row.Item("contribuinte"), row.Item("nossonumero"), wkSegmento)
                        ' Success only when the reply starts with "OPERACAO EFETUADA". The code 35
                        ' and 38 texts, the empty reply after a network error and "Erro" all count
                        ' as errors.
                        If Mid(qrcodewebservice, 1, 17) <> "OPERACAO EFETUADA" Then
                            If werro_mensagem = "" Then
                                MsgBox(qrcodewebservice)
                            End If
                            contErro = contErro + 1
                            If werro_mensagem = "" Then
                                ' The question is asked only at the first error. "No" leaves the
                                ' loop and returns the current Msg. "Yes" sets the flag, so later
                                ' errors are only counted.
                                If MsgBox("Deseja continuar o processo de registro?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                    Exit For
                                Else
                                    werro_mensagem = "S"
                                End If
                            End If
                        Else
                            wkQrcode = ""
                            If qrcodewebservice.Contains("<QRCODE>") Then
                                ' The success prefix "OPERACAO EFETUADA <QRCODE>:" is 27
                                ' characters long, so position 28 is the first character of the QR
                                ' payload, and up to 500 characters of it are kept.
                                wkQrcode = Mid(qrcodewebservice, 28, 500)
                            End If
                            If wkQrcode <> "" Then
                                ' Here element 0 of the MontarBarra list is stored as the barcode,
                                ' not the 17-character number that was registered.
                                Msg = GravarPixControle(row.Item("contribuinte"), row.Item("sistema"), row.Item("seqsistema"), row.Item("ano"), row.Item("mes"), row.Item("parcela"), row.Item("cddivida"), row.Item("cdsubdivida"), row.Item("vencimento"), wkvalor, row.Item("nossonumero"), wkBanco, wkQrcode, dvcodigodebarra(0).ToString)
                                If Msg <> "" Then
                                    MsgBox("Erro ao gravar na tabela Pix Controle Cadastro: " & row.Item("seqsistema"))
                                End If
                            End If
                        End If

                    End If
                    ' Runs for every row, whichever branch it took or skipped, so the labels reach
                    ' "cont1 de cont1" unless the loop was left early.
                    cont2 = cont2 + 1

                    frmPixControle.LblGeracao.Text = cont2 & " de " & cont1
                    frmPixControle.LblGeracao.Refresh()
                    frmPixControle.LblErro.Text = "Erro: " & contErro & " de " & cont1
                    frmPixControle.LblErro.Refresh()
                    ' Lets the form repaint the labels and handle input during a long loop on the
                    ' UI thread.
                    My.Application.DoEvents()
                Next
            Else
                ' Returned when the query finds no rows, so the caller can tell the user there was
                ' nothing to generate.
                Msg = "Não Foi Encontrado Registro para Geração!"
            End If
            Return Msg
        Catch ex As System.Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Builds an INCLUI_BOLETO SOAP request and posts it to the bank's registration service. It
    ''' returns "OPERACAO EFETUADA", optionally followed by "&lt;QRCODE&gt;:" and the payload; the
    ''' text of return code 35 or 38; "" for other replies or an HTTP failure; or "Erro" for any
    ''' other exception. tipo "HIBRIDO" chooses header version 3.2 and adds the TIPO element.
    ''' nossonumerobw supplies the document number.
    ''' </summary>
    Function RegistroWebServiceCaixa(ByVal convenio As String, ByVal agencia As String, ByVal nossonumero As String, ByVal vencimento As Date, ByVal valor As Decimal, ByVal contribuinte As Integer, ByVal nossonumerobw As String, ByVal tipo As String)
        Try
            Dim wkNome As String = ""
            Dim wkEndereco As String = ""
            Dim wkBairro As String = ""
            Dim wkCep As String = ""
            Dim wkCidade As String = ""
            Dim wkUF As String = ""
            Dim WkCpfCnpj As String = ""
            Dim wkrCodigoRetorno As String = ""
            Dim wkmsgRetorno As String = ""
            ' Example: "123456" becomes "0123456". The same padded value goes into the
            ' authentication hash and into CODIGO_BENEFICIARIO, so the two always agree.
            convenio = convenio.PadLeft(7, "0")
            Dim dsContrib As New DataSet
            Dim daContrib As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
            daContrib.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = contribuinte
            daContrib.Fill(dsContrib)
            ' When there is no taxpayer row, a message box is shown and the request still goes out
            ' with empty payer fields.
            If dsContrib.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = dsContrib.Tables(0).Rows(0)
                If Not IsDBNull(row.Item("nome")) Then
                    wkNome = row.Item("nome").ToString
                End If
                If Not IsDBNull(row.Item("logradouro")) Then
                    wkEndereco = row.Item("logradouro").ToString
                End If
                If Not IsDBNull(row.Item("numero")) Then
                    wkEndereco = wkEndereco & ", N.º " & row.Item("numero").ToString
                End If
                If Not IsDBNull(row.Item("bairro")) Then
                    wkBairro = row.Item("bairro").ToString
                End If
                If Not IsDBNull(row.Item("cidade")) Then
                    wkCidade = BuscaCidade(row.Item("cidade").ToString)
                End If
                If Not IsDBNull(row.Item("uf")) Then
                    wkUF = BuscaEstado(row.Item("uf").ToString)
                End If
                If Not IsDBNull(row.Item("cep")) Then
                    wkCep = row.Item("cep").ToString
                End If
                If Not IsDBNull(row.Item("cpf")) Then
                    WkCpfCnpj = row.Item("cpf").ToString
                End If
                ' A non-empty CNPJ replaces the CPF read just above, so a taxpayer with both is
                ' sent as a company.
                If Not IsDBNull(row.Item("cnpj")) And row.Item("cnpj").ToString <> "" Then
                    WkCpfCnpj = row.Item("cnpj").ToString
                End If
                If WkCpfCnpj <> "" Then
                    ' A 14-character document gives "2" and any other non-empty length gives "1".
                    ' For example, an 11-character CPF gives "1".
                    If Len(WkCpfCnpj) = 14 Then
                        wkrCodigoRetorno = "2"
                    Else
                        wkrCodigoRetorno = "1"
                    End If
                Else
                    wkrCodigoRetorno = "0"
                End If

            Else
                MsgBox("Problemas no registro tipo Q - Dados do Contribuinte não encontrado!")
            End If
            If wkNome <> "" Then
                ' RemoveAcentos runs first, then RemoveUnicode on its result, and the text is
                ' upper-cased last. Empty texts skip all three calls.
                wkNome = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wkNome)).ToUpper.ToString()
            End If
            If wkEndereco <> "" Then
                wkEndereco = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wkEndereco)).ToUpper.ToString()
            End If
            If wkBairro <> "" Then
                wkBairro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wkBairro)).ToUpper.ToString()
            End If
            If wkCidade <> "" Then
                wkCidade = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wkCidade)).ToUpper.ToString()
            End If

            Dim wkcnpj As String = BuscaCnpjEmpresa()
            ' The string joins the seven-digit agreement, the 17-character nosso número, the due
            ' date as ddMMyyyy, the value and the company CNPJ. The value is formatted with the
            ' current culture, its commas are removed, and it is left-padded to 15 characters.
            ' Example: 105,50 becomes "000000000010550".
            Dim wkcodigoAutenticacao As String = convenio & nossonumero & vencimento.ToString("ddMMyyyy") & Replace(valor, ",", "").PadLeft(15, "0") & wkcnpj
            wkcodigoAutenticacao = GetSHA256Hash(wkcodigoAutenticacao)
            ' The hex digest is turned back into its 32 raw bytes before base64, so AUTENTICACAO
            ' is 44 characters long and not the base64 of the hex text.
            wkcodigoAutenticacao = ConvertToBase64(wkcodigoAutenticacao)
            Dim wkUsuarioServico As String = "SGCBS02P"
            Dim WkOperacao As String = "INCLUI_BOLETO"
            ' Monta o envelope SOAP
            Dim soapEnvelope As New System.Text.StringBuilder()
            soapEnvelope.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>")
            soapEnvelope.AppendLine()
            soapEnvelope.AppendLine("<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:ext=""http://caixa.gov.br/sibar/manutencao_cobranca_bancaria/boleto/externo"" xmlns:sib=""http://caixa.gov.br/sibar"">")
            soapEnvelope.AppendLine("    <soapenv:Header>")
            soapEnvelope.AppendLine("    </soapenv:Header>")
            soapEnvelope.AppendLine("    <soapenv:Body>")
            soapEnvelope.AppendLine("       <ext:SERVICO_ENTRADA>")
            soapEnvelope.AppendLine("           <sib:HEADER>")
            ' Version 3.2 is written only for "HIBRIDO". Every other value of tipo sends 1.0 and
            ' leaves out the TIPO element further down.
            If tipo = "HIBRIDO" Then
                soapEnvelope.AppendLine("               <VERSAO>3.2</VERSAO>")
            Else
                soapEnvelope.AppendLine("               <VERSAO>1.0</VERSAO>")
            End If
            soapEnvelope.AppendLine($"               <AUTENTICACAO>{wkcodigoAutenticacao}</AUTENTICACAO>")
            soapEnvelope.AppendLine($"               <USUARIO_SERVICO>{wkUsuarioServico}</USUARIO_SERVICO>")
            soapEnvelope.AppendLine($"               <OPERACAO>{WkOperacao}</OPERACAO>")
            soapEnvelope.AppendLine("               <SISTEMA_ORIGEM>SIGCB</SISTEMA_ORIGEM>")
            soapEnvelope.AppendLine($"               <UNIDADE>{agencia}</UNIDADE>")
            ' DATA_HORA and DATA_EMISSAO both come from the local clock at the moment the envelope
            ' is built.
            soapEnvelope.AppendLine($"               <DATA_HORA>{Now.ToString("yyyyMMddHHmmss")}</DATA_HORA>")
            soapEnvelope.AppendLine("           </sib:HEADER>")
            soapEnvelope.AppendLine("           <DADOS>")
            soapEnvelope.AppendLine("              <INCLUI_BOLETO>")
            soapEnvelope.AppendLine($"                  <CODIGO_BENEFICIARIO>{convenio}</CODIGO_BENEFICIARIO>")
            soapEnvelope.AppendLine("                  <TITULO>")
            soapEnvelope.AppendLine($"                      <NOSSO_NUMERO>{nossonumero}</NOSSO_NUMERO>")
            If tipo = "HIBRIDO" Then
                soapEnvelope.AppendLine("                      <TIPO>HIBRIDO</TIPO>")
            End If
            ' Only the first 11 characters of the stored nosso número go into NUMERO_DOCUMENTO. A
            ' shorter value is sent whole.
            soapEnvelope.AppendLine($"                      <NUMERO_DOCUMENTO>{Mid(nossonumerobw, 1, 11)}</NUMERO_DOCUMENTO>")
            soapEnvelope.AppendLine($"                      <DATA_VENCIMENTO>{vencimento.ToString("yyyy-MM-dd")}</DATA_VENCIMENTO>")
            ' The comma becomes a dot, so 105,50 is sent as 105.50. A culture that already uses a
            ' dot leaves the text unchanged.
            soapEnvelope.AppendLine($"                      <VALOR>{Replace(valor, ",", ".")}</VALOR>")
            ' The remaining title fields are fixed for every request: species 99, acceptance S,
            ' exempt interest with value 0.00, DEVOLVER after 0 days, and currency code 09.
            soapEnvelope.AppendLine("                      <TIPO_ESPECIE>99</TIPO_ESPECIE>")
            soapEnvelope.AppendLine("                      <FLAG_ACEITE>S</FLAG_ACEITE>")
            soapEnvelope.AppendLine($"                      <DATA_EMISSAO>{Now.ToString("yyyy-MM-dd")}</DATA_EMISSAO>")
            soapEnvelope.AppendLine("                      <JUROS_MORA>")
            soapEnvelope.AppendLine("                          <TIPO>ISENTO</TIPO>")
            soapEnvelope.AppendLine("                          <VALOR>0.00</VALOR>")
            soapEnvelope.AppendLine("                      </JUROS_MORA>")
            soapEnvelope.AppendLine("                      <POS_VENCIMENTO>")
            soapEnvelope.AppendLine("                          <ACAO>DEVOLVER</ACAO>")
            soapEnvelope.AppendLine("                          <NUMERO_DIAS>0</NUMERO_DIAS>")
            soapEnvelope.AppendLine("                      </POS_VENCIMENTO>")
            soapEnvelope.AppendLine("                      <CODIGO_MOEDA>09</CODIGO_MOEDA>")
            soapEnvelope.AppendLine("                      <PAGADOR>")
            ' The code is compared as text. Codes 0, 1 and an empty code (no taxpayer row) take
            ' the CPF branch, so a payer with no document is sent an empty CPF.
            If wkrCodigoRetorno = "2" Then
                soapEnvelope.AppendLine($"                          <CNPJ>{WkCpfCnpj}</CNPJ>")
                ' The name is cut to 40 characters before escaping, so an entity such as &amp; is
                ' never split. Escaping can make the sent text longer than 40 characters.
                soapEnvelope.AppendLine($"                          <RAZAO_SOCIAL>{System.Security.SecurityElement.Escape(Mid(wkNome, 1, 40))}</RAZAO_SOCIAL>")
            Else
                soapEnvelope.AppendLine($"                          <CPF>{WkCpfCnpj}</CPF>")
                soapEnvelope.AppendLine($"                          <NOME>{System.Security.SecurityElement.Escape(Mid(wkNome, 1, 40))}</NOME>")
            End If
            soapEnvelope.AppendLine("                      </PAGADOR>")
            soapEnvelope.AppendLine("                  </TITULO>")
            soapEnvelope.AppendLine("              </INCLUI_BOLETO>")
            soapEnvelope.AppendLine("           </DADOS>")
            soapEnvelope.AppendLine("       </ext:SERVICO_ENTRADA>")
            soapEnvelope.AppendLine("    </soapenv:Body>")
            soapEnvelope.AppendLine("</soapenv:Envelope>")
            Dim soapEnvelopeString As String = soapEnvelope.ToString()
            ' ContentLength below is taken from this byte count, which can differ from the
            ' character count when the text has non-ASCII characters.
            Dim soapEnvelopeBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(soapEnvelopeString)

            ' This assignment changes the protocol for every later ServicePointManager connection
            ' in the process, not only this request.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            ' Cria uma requisição WebRequest para o serviço SOAP
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create("https://barramento.caixa.gov.br/sibar/ManutencaoCobrancaBancaria/Boleto/Externo")
            request.Headers.Add("SOAPAction", "INCLUI_BOLETO")
            request.Headers.Add("Operation", WkOperacao)
            request.ContentType = "text/xml; charset=utf-8"
            request.Method = "POST"
            request.ContentLength = soapEnvelopeBytes.Length

            ' The Using closes the request stream after the write; the body has to be complete
            ' before GetResponse is called.
            Using requestStream As System.IO.Stream = request.GetRequestStream()
                requestStream.Write(soapEnvelopeBytes, 0, soapEnvelopeBytes.Length)
            End Using
            Try
                ' GetResponse throws WebException for HTTP error statuses, which the Catch below
                ' handles.
                Using response As System.Net.HttpWebResponse = request.GetResponse()
                Dim responseStream As System.IO.Stream = response.GetResponseStream()
                Dim reader As New System.IO.StreamReader(responseStream)
                Dim serviceResponse As String = reader.ReadToEnd()
                Dim wkrespostaXml As String = ""
                Dim wkqrcode2 As String = ""
                ' Return codes 35 and 38 are detected by their exact text and checked before the
                ' success text, so their messages reach Gerar unchanged.
                If serviceResponse.Contains("<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO") = True Then
                    wkmsgRetorno = "<RETORNO>(35) BENEFICIARIO INFORMADO NAO CADASTRADO"
                ElseIf serviceResponse.Contains("<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO") = True Then
                    wkmsgRetorno = "<RETORNO>(38) NOSSO NUMERO JA CADASTRADO PARA O BENEFICIARIO"
                ElseIf serviceResponse.Contains("OPERACAO EFETUADA") = True Then

                    If serviceResponse.Contains("<QRCODE>") = True Then
                        wkrespostaXml = serviceResponse
                        Dim xmlDoc As New XmlDocument()
                        ' With no resolver, LoadXml does not fetch external DTDs or entities named
                        ' in the reply.
                        xmlDoc.XmlResolver = Nothing
                        xmlDoc.LoadXml(wkrespostaXml)
                        Dim qrCodeNode As XmlNode = xmlDoc.SelectSingleNode("//QRCODE")
                        ' "//QRCODE" takes the first QRCODE element at any depth. A missing node
                        ' leaves the payload empty, and the plain success text is returned.
                        wkqrcode2 = If(qrCodeNode IsNot Nothing, qrCodeNode.InnerText, "")
                    End If
                    If wkqrcode2 <> "" Then
                        ' Gerar depends on this exact prefix when it cuts the payload out at
                        ' character 28.
                        wkmsgRetorno = "OPERACAO EFETUADA <QRCODE>:" & wkqrcode2
                    Else
                        wkmsgRetorno = "OPERACAO EFETUADA"
                    End If
                Else
                    Dim wkcodigoRetornoPix As String = ""
                    ' Any other reply returns "". The box appears only while the "continue" flag
                    ' is still empty.
                    If werro_mensagem = "" Then
                        MsgBox("Retorno nao esperado!")
                    End If

                End If
                reader.Close()
                responseStream.Close()
                End Using
            Catch ex As Net.WebException
                ' The error response is closed to release the connection. The method then returns
                ' "", which Gerar counts as a failed registration.
                If ex.Response IsNot Nothing Then ex.Response.Close()
                MsgBox("Erro: " & ex.Message)
            End Try


            Return wkmsgRetorno
        Catch ex As System.Exception
            ' Unlike the other boxes, this one ignores werro_mensagem and always appears.
            MsgBox("Erro: " & ex.Message)
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Disables the form's three groups and Button2. DesTrava re-enables the same four controls, so
    ''' any control added to one should be added to the other.
    ''' </summary>
    Sub Trava()
        frmPixControle.Grupo1.Enabled = False
        frmPixControle.Grupo2.Enabled = False
        frmPixControle.Grupo3.Enabled = False
        frmPixControle.Button2.Enabled = False
    End Sub

    Sub DesTrava()
        frmPixControle.Grupo1.Enabled = True
        frmPixControle.Grupo2.Enabled = True
        frmPixControle.Grupo3.Enabled = True
        frmPixControle.Button2.Enabled = True
    End Sub
    ''' <summary>
    ''' Inserts one tb_pix_controle row and returns "" on success or "Erro" on any exception, which
    ''' Gerar checks with Msg &lt;&gt; "". data_geracao is the current local time and usuario is the
    ''' global WkCodUsuario. The Double arguments are stored through BigInt parameters.
    ''' </summary>
    Function GravarPixControle(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal vencimento As Date, ByVal valor As Decimal, ByVal nossonumero As Double, ByVal banco As String, ByVal codepix As String, ByVal codigodebarras As String)
        Try
            Dim max_otimizacao As Double = 0
            Dim cmd As New SqlCommand("", conn)
            If sistema = 0 Then
                sistema = 0
            End If
            cmd.CommandText = "INSERT INTO tb_pix_controle(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,nossonumero,banco,data_geracao,usuario,codepix,codigodebarras) VALUES " & _
                "(@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@nossonumero,@banco,@data_geracao,@usuario,@codepix,@codigodebarras)"
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            cmd.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@codepix", SqlDbType.VarChar).Value = codepix
            cmd.Parameters.Add("@codigodebarras", SqlDbType.VarChar).Value = codigodebarras
            ' Opens only a closed connection and closes it after the insert, matching
            ' BuscaCnpjEmpresa.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()

            Return ""
        Catch ex As System.Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns desconto_unica from the first tb_vencimento row for the year and system, or 0 when
    ''' there is none. Gerar treats this value as a percentage, and 0 switches the discount off. A
    ''' NULL in the column cannot convert to Decimal and throws. This method has no Try, so inside
    ''' Gerar that ends the run with "Erro".
    ''' </summary>
    Function VerificaDesconto(ByVal exercicio As Integer, ByVal cod_sistema As Integer)

        Dim WkRegistro As Decimal = 0

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        da.Fill(ds)

        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            WkRegistro = row.Item("desconto_unica")
        Else
            WkRegistro = 0
        End If

        Return WkRegistro
    End Function

    ''' <summary>
    ''' Returns the fixed fee from the first matching tb_vencimento row, or 0 when there is none.
    ''' With 0, Gerar skips the subtract-and-add-back steps, and the discount applies to the whole
    ''' value. NULL behaves as in VerificaDesconto.
    ''' </summary>
    Function VerificaExpFinanceiro(ByVal exercicio As Integer, ByVal cod_sistema As Integer)

        Dim WkRegistro As Decimal = 0

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select vlr_expediente_finan from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            WkRegistro = row.Item("vlr_expediente_finan")
        Else
            WkRegistro = 0
        End If

        Return WkRegistro
    End Function

End Class
