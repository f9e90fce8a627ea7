' Turns a selection of debts into recorded payment slips. It first reads one tb_tipo_arrecadacao
' row for the bank, wallet, PIX and web-service settings. It then loads the debt rows for the
' chosen kind of charge. For each row, the bank branch that matches the settings computes the
' charged value, the raw and printed nosso número, the barcode and the typeable line, and records
' the slip through GravarCodigo or GravarCodigoDam. Some branches also reuse a stored PIX or
' registration link, or request a new one from a bank service. Every row ends with a print-control
' record built from the per-row values the branch left in r_nossonumero and valor_op.
Imports Arrecadacao.Arrecadacao
Imports Arrecadacao.BarraBB237SemRegistro
Imports Arrecadacao.BarraCaixaFederalRG
Imports Arrecadacao.BarraCaixaFederalSR
Imports Arrecadacao.pixApiBB.Arrecadacao.pixApiBB.Models
Imports Arrecadacao.pixApiBB
Imports Arrecadacao.Arrecadacao.pixApiBB.Arrecadacao.pixApiBB.Models
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Web
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Xml.Serialization
Imports Arrecadacao.GFC
Imports Arrecadacao.BoletoSicred

Partial Public Class dbEmissao_Boleto

    ''' <summary>
    ''' Builds and records one payment slip for each debt row selected by tipo_cobranca and the
    ''' filters, using the bank and wallet settings of id_tipo_arrecadacao. A string filter left
    ''' as "" adds no condition. The method returns the print layout id of the last bank branch
    ''' that ran. It returns "" when no row was found or no branch matched, and "Erro" after any
    ''' exception. For bank 033 with gerar = "N", it returns a layout id before anything is
    ''' built or recorded.
    ''' </summary>
    Public Function GeraImpressao(ByVal id_tipo_arrecadacao As Integer, ByVal contribuinte As String, ByVal sistema As String, ByVal seqsistema As String,
                                ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String,
                                ByVal instrucoes As String, ByVal descricao_debito As String, ByVal tipo_cobranca As String,
                                ByVal desconto_unica As Decimal, ByVal seqsistemafinal As String, ByVal gerar As String, ByVal ExpFinanceiro As Decimal, ByVal Expediente As Decimal,
                                ByVal tipo_impressao As String, ByVal logr_ini As String, ByVal logr_fin As String, ByVal modo_operacao As String)
        Try
            ' Holds the DAM id returned by GravarDAM for a water invoice. It is declared outside
            ' the loop and is read only right after GravarDAM sets it for the same row, so an
            ' older value is never used.
            Dim L_valor As Double = 0.0
            Dim wk_id_impresso As String = ""
            Dim nosso_numero_sequencia As New Collections.Generic.List(Of String)
            ' Notice text placed on the slip. Branches fill it from BuscaDebitoAnterior just
            ' before recording, and it is passed to GravarCodigo as the clause argument.
            Dim clausulaemissao As String = ""

            ' One builder per bank layout is created up front, whether or not its branch runs.
            ' Each one returns the barcode parts that are stored in vetor_barra and read by index
            ' further down.
            Dim objBarrabbsemregistro As New dbBarraBBSemRegistro
            Dim objBarraCaixaSemRegistro As New dbBarraCaixaFederalSR
            Dim objBarraCaixaRegistro As New dbBarraCaixaFederalRG
            Dim objBarraSantanderSemRegistro As New dbBarra033SemRegistro
            Dim objBarraSantander240REG As New dbBarra033_240
            Dim objBarraSantander240REGREG As New dbBarra033_240REG
            Dim objBarra237SemRegistro As New dbBarra237SemRegistro
            Dim objBarra748_240REG As New dbBarra748_240Reg
            Dim objArrecadacao As New dbArrecadacao
            Dim Valor_liquido_original As Decimal = 0.0

            ' Request object for the collection-slip QR code. It is shared by all rows, and its
            ' fields are assigned again before each GerarQrCodePix call, so no field from an
            ' earlier row is sent unchanged.
            Dim objPixBBMap As New dbPixBBMap
            ' Charge request for the hybrid bank 001 wallet, also shared by all rows. Every field
            ' sent to GerarBBCobranca is assigned again for each charge.
            Dim objCobBB As New dbCobrancaBBApi
            ' Result of the last builder call. Index 0 is the barcode and index 1 the typeable
            ' line. Index 2 is a part that each bank places differently in the printed nosso
            ' número, and some builders add an index 3 that is printed as the nosso número itself.
            Dim vetor_barra As New ArrayList
            ' The settings below are read once from the tb_tipo_arrecadacao row and stay fixed for
            ' the whole run. The per-row values declared after them are reassigned as each debt is
            ' processed.
            Dim r_banco As String = ""
            Dim r_tipo_carteira As String = ""
            Dim r_convenio As String = ""
            Dim r_carteira As String = ""
            Dim r_agencia As String = ""
            Dim r_conta As String = ""

            ' Raw nosso número of the current slip. At the end of each row it goes to
            ' GravarControleImpressao and is checked for "".
            Dim r_nossonumero As String = ""
            ' Printed form of the nosso número. Each branch first sets it to the raw number and
            ' then formats it in its own way: with the agreement in front, the wallet and a check
            ' part, a trailing part, or a value taken from the builder.
            Dim r_nossonumero_layout As String = ""
            ' Payment-place text printed on the slip. Its format differs by bank: agency and
            ' account, agency and agreement, or agency with the agreement split by "-".
            Dim r_localpagamento As String = ""
            Dim r_linhadigitavel As String = ""
            Dim r_codigobarra As String = ""
            Dim r_endereco As String = ""
            Dim r_endereco_contribuinte As String = ""

            ' Exactly one of the queries below fills this DataSet, and the loop walks its first
            ' table.
            Dim r_debitos_contribuinte As DataSet = New DataSet

            ' Reply from the bank 104 web-service registration. Only its first 17 characters
            ' decide whether the registration succeeded.
            Dim strResgistroBB As String
            ' Reply from GerarBoletoSicred. It is either "Erro" or the link to keep for the slip.
            Dim strErro As String = ""

            ' Value charged on the current slip, after the single-payment discount where that
            ' applies. The same value goes to the print control at the end of the row.
            Dim valor_op As Decimal = 0.0

            ' Filled only in the collection branch, from BuscaDados. It is passed as the slip's
            ' observation.
            Dim r_obsInadimp As String = ""

            ' Both values go to the collection barcode builder. r_segmento also selects the hybrid
            ' PIX path for bank 001 and is sent with a new bank 104 web-service registration.
            Dim r_recebe_aposvencto As String = ""
            Dim r_segmento As String = ""

            ' A PIX charge or QR code is requested only when all seven of these settings are
            ' non-empty. r_endpoint, r_url_api and r_key_api are also passed to GerarBoletoSicred.
            Dim r_conven_pix As String = ""
            Dim r_chave_aleatoria As String = ""
            Dim r_cliente_id As String = ""
            Dim r_cliente_secret As String = ""
            Dim r_endpoint As String = ""
            Dim r_url_api As String = ""
            Dim r_key_api As String = ""
            ' Link shown as the slip's QR code. It is declared outside the loop, so a value found
            ' for one row stays set for the next row unless a branch replaces or clears it.
            Dim r_url_qrcode As String = ""

            ' Set to "S" in the settings row to enable registration of slips through the bank's
            ' service, on the bank 104 and bank 748 paths.
            Dim r_registrowebservice As String = ""
            ' Access code sent only with the bank 748 API registration.
            Dim r_codigoacesso As String = ""
            Dim r_sicred_rat As String = ""
            Dim r_vencimento As Date

            ' Holds the settings query first and is then reused for the debt query that fills
            ' r_debitos_contribuinte.
            Dim query_debitos As String

            ' Tax value without the fee. Only the collection branch sets it. It is reset to 0 for
            ' each row, so other branches pass 0 or leave it out.
            Dim valor_imposto_sem_exped As Decimal = 0.0
            Dim str_obs_sicred As String = ""


            Dim DsTmp = New DataSet
            ' id_tipo_arrecadacao is an Integer, so it is placed in the text directly. The join to
            ' tb_cadbanc puts the bank code in the alias banc, which every branch compares with
            ' three-digit text such as "001".
            query_debitos = "Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & id_tipo_arrecadacao & ""
            ' Fill opens conn if it is closed and returns it to the state it was in before, so the
            ' same shared connection serves every query in this method.
            Dim Da3 = New SqlDataAdapter(query_debitos, conn)
            Da3.Fill(DsTmp)

            ' Only the first row is read. If id_tipo_arrecadacao has no matching row, or its
            ' bank has no tb_cadbanc row, Rows(0) throws. The method then ends through the
            ' Catch with "Erro" before any slip is recorded.
            Dim Row3 As DataRow = DsTmp.Tables(0).Rows(0) 'pega o primeiro debito/parcela

            ' Each setting is read with ToString, so a NULL column becomes "". The PIX and
            ' web-service checks then treat that setting as not configured.
            r_banco = Row3("banc").ToString()
            r_tipo_carteira = Row3("tipo").ToString()
            r_convenio = Row3("convenio_cedente").ToString()
            ' Only the first two characters of the wallet are used.
            r_carteira = Mid(Row3("carteira").ToString(), 1, 2)
            ' The agency and account are printed as the payment place, and the agency is also
            ' passed to most builders.
            r_agencia = Row3("agencia").ToString()
            r_conta = Row3("conta").ToString()
            r_recebe_aposvencto = Row3("recebe_aposvencto").ToString()
            r_segmento = Row3("segmento").ToString()

            ' These PIX settings are sent as they are read: the agreement and key go into the
            ' charge, and the client id, secret, token endpoint, API address and app key into each
            ' API call.
            r_conven_pix = Row3("convenioPix").ToString()
            r_chave_aleatoria = Row3("chaveAleatoria").ToString()
            r_cliente_id = Row3("clientId").ToString()
            r_cliente_secret = Row3("clientSecret").ToString()
            r_endpoint = Row3("tokenEndpoint").ToString()
            r_url_api = Row3("urlApi").ToString()
            r_key_api = Row3("appKey").ToString()

            ' Only "S" in registrowebservice enables registration, and codigoacesso is used by the
            ' bank 748 path alone.
            r_registrowebservice = Row3("registrowebservice").ToString()
            r_codigoacesso = Row3("codigoacesso").ToString()

            ' Each source yields different columns, and the branches below read them by name.
            ' DAM rows carry id, valor_sugerido and vencimento_dam. NOTIFICACAO rows carry
            ' notificacao_numero, notificacao_exercicio, total and vencimento. Exemption rows
            ' carry exercicio, cadastro, contribuinte and valor. All other rows carry the
            ' tb_cadastro_financeiro keys plus nossonumero.
            If tipo_cobranca = "DAM" Or tipo_cobranca = "PAGAMENTO" Or tipo_cobranca = "NOTIFICACAO" Then
                ' A DAM is loaded by its id, which seqsistema carries.
                If tipo_cobranca = "DAM" Then
                    query_debitos = "Select * from tb_dam where id = @seqsistema"
                    Dim Da1 = New SqlDataAdapter(query_debitos, conn)
                    ' The parameter is typed Int while seqsistema is a String. A value that does
                    ' not convert fails when Fill runs, and the method then returns "Erro".
                    Da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
                    Da1.Fill(r_debitos_contribuinte)
                Else
                    If tipo_cobranca = "NOTIFICACAO" Then
                        ' Debts are grouped by notification, contributor, exercise and number, so
                        ' each distinct combination within the notification gives one row, and its
                        ' total is the sum of valor_corrigido.
                        query_debitos = "SELECT tb_notificacao.vencimento,tb_notificacao_debitos.id_notificacao,tb_notificacao_debitos.contribuinte,tb_notificacao_debitos.notificacao_exercicio,tb_notificacao_debitos.notificacao_numero,SUM(tb_notificacao_debitos.valor_corrigido) as total FROM tb_notificacao INNER JOIN tb_notificacao_debitos ON tb_notificacao.id = tb_notificacao_debitos.id_notificacao where tb_notificacao.id = @seqsistema GROUP BY tb_notificacao.vencimento,tb_notificacao_debitos.id_notificacao,tb_notificacao_debitos.contribuinte,tb_notificacao_debitos.notificacao_exercicio,tb_notificacao_debitos.notificacao_numero"
                        Dim Da1 = New SqlDataAdapter(query_debitos, conn)
                        Da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
                        Da1.Fill(r_debitos_contribuinte)
                    Else
                        ' Only the temporary payment rows saved by the logged-in user
                        ' (WkCodUsuario) are read.
                        query_debitos = "Select * from tb_tmp_guias_pagto where id = @seqsistema and usuario=@usuario"
                        Dim Da1 = New SqlDataAdapter(query_debitos, conn)
                        Da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
                        Da1.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                        Da1.Fill(r_debitos_contribuinte)
                    End If
                End If
            Else
                If tipo_cobranca = "fatura_agua" Then
                    ' Here seqsistema carries the generation code, not a registration.
                    ' Cancelled entries and negative values are left out. parcelamento_valor
                    ' is needed later to decide whether the invoice becomes a DAM.
                    query_debitos = "Select finan.*,agua.parcelamento_valor from tb_cadastro_financeiro as finan inner join tb_impressao_agua as agua on finan.sistema=agua.sistema and finan.seqsistema=agua.seqsistema and finan.ano=agua.ano and finan.mes=agua.mes and finan.parcela=agua.parcela and finan.cddivida=agua.cddivida and finan.cdsubdivida=agua.cdsubdivida where agua.codigo_geracao = @codigo_geracao and agua.usuario=@usuario and finan.data_cancelamento is null and finan.valor >= 0"

                    Dim Da1 = New SqlDataAdapter(query_debitos, conn)
                    ' The generation code and the logged-in user together select the invoices
                    ' saved for this print run.
                    Da1.SelectCommand.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = seqsistema
                    Da1.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    Da1.Fill(r_debitos_contribuinte)
                Else
                    'Verifica se é cobrança por isenção
                    If FrmEmissaoBoleto.TxtIsento.Text = "" Then

                        ' Without a street range, the query starts from every financial row
                        ' that has a sistema. With a range, it joins the IPTU registration of
                        ' exercise @ano and its street, and keeps streets whose name falls
                        ' between logr_ini and logr_fin inclusive. In that case ano must be
                        ' filled, because @ano is added as a parameter only when ano is not
                        ' empty.
                        If logr_ini = "" Then
                            ' The base text ends with a WHERE condition, so every filter below can
                            ' be added with a leading " and".
                            query_debitos = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero from tb_cadastro_financeiro where not sistema is null"
                        Else

                            query_debitos = "Select tb_cadastro_financeiro.contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero from tb_cadastro_financeiro inner join tb_cadastro_iptu as iptu on tb_cadastro_financeiro.seqsistema = iptu.cadastro inner join tb_logradouro on iptu.codigo_logradouro=tb_logradouro.codigo  where not sistema is null and iptu.exercicio = @ano and tb_logradouro.nome >= @logr_ini and tb_logradouro.nome <= @logr_fin"

                        End If

                        If contribuinte <> "" Then
                            ' The column is qualified with the table name, which the unjoined text
                            ' also accepts, because the street-range text joins tb_cadastro_iptu,
                            ' which has a contribuinte column of its own.
                            query_debitos = query_debitos + " and tb_cadastro_financeiro.contribuinte = @contribuinte"
                        End If
                        If sistema <> "" Then
                            query_debitos = query_debitos + " and sistema = @sistema"
                        End If
                        ' With a street range the registration filters are left out of the
                        ' text. @cadastro and @cadastrofinal are still added below when given,
                        ' and parameters the text does not use do not change the result.
                        If logr_ini = "" Then
                            If seqsistema <> "" And seqsistemafinal = "" Then
                                query_debitos = query_debitos + " and seqsistema = @cadastro"
                            End If
                            ' seqsistema alone selects one registration, and together with
                            ' seqsistemafinal it selects an inclusive range. seqsistemafinal
                            ' without seqsistema adds no condition.
                            If seqsistema <> "" And seqsistemafinal <> "" Then
                                query_debitos = query_debitos + " and seqsistema >= @cadastro and seqsistema <= @cadastrofinal"
                            End If
                        End If
                        ' In the street-range text the same @ano also selects the IPTU exercise,
                        ' so the debt year and the registration exercise are always the same
                        ' value.
                        If ano <> "" Then
                            query_debitos = query_debitos + " and ano = @ano"
                        End If
                        If mes <> "" Then
                            query_debitos = query_debitos + " and mes = @mes"
                        End If
                        If parcela <> "" Then
                            query_debitos = query_debitos + " and parcela = @parcela"
                        End If
                        If cddivida <> "" Then
                            ' The SQL names @coddivida and @codsubdivida differ from the column
                            ' names. The parameters added below use exactly these names, so a
                            ' rename must change both places.
                            query_debitos = query_debitos + " and cddivida = @coddivida"
                        End If
                        If cdsubdivida <> "" Then
                            query_debitos = query_debitos + " and cdsubdivida = @codsubdivida"
                        End If
                        ' For IPTU and ISSTX print runs, rows with data_inclusao_divida set
                        ' are left out.
                        If tipo_impressao = "IPTU" Or tipo_impressao = "ISSTX" Then
                            query_debitos = query_debitos + " and data_inclusao_divida is null"
                        End If
                        ' Slips are recorded in this order, so a carnê lists its slips by
                        ' year, month and installment.
                        query_debitos = query_debitos + " order by ano,mes,parcela"


                        ' Parameters are added in a second pass under the same conditions that
                        ' built the text. A filter added to one list must be added to the other,
                        ' or the query fails with an undeclared variable.
                        Dim Da12 = New SqlDataAdapter(query_debitos, conn)
                        If logr_ini <> "" Then
                            ' The street bounds are compared as text under the column's collation,
                            ' so the range is alphabetical. For example, logr_ini "A" and logr_fin
                            ' "C" keep "B STREET" but leave out "CA STREET".
                            Da12.SelectCommand.Parameters.Add("@logr_ini", SqlDbType.NVarChar).Value = logr_ini
                            Da12.SelectCommand.Parameters.Add("@logr_fin", SqlDbType.NVarChar).Value = logr_fin
                        End If
                        If contribuinte <> "" Then
                            ' The contributor is sent as Int and the registrations as BigInt. Text
                            ' that does not convert fails when Fill runs, which ends the run with
                            ' "Erro".
                            Da12.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                        End If
                        If sistema <> "" Then
                            Da12.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
                        End If
                        If seqsistema <> "" Then
                            Da12.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        End If
                        If seqsistemafinal <> "" Then
                            Da12.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = seqsistemafinal
                        End If
                        If ano <> "" Then
                            Da12.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                        End If
                        If mes <> "" Then
                            Da12.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                        End If
                        If parcela <> "" Then
                            Da12.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                        End If
                        If cddivida <> "" Then
                            Da12.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = cddivida
                        End If
                        If cdsubdivida <> "" Then
                            Da12.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = cdsubdivida
                        End If
                        ' With no matching rows the table is still created empty, so the loop
                        ' below simply does not run.
                        Da12.Fill(r_debitos_contribuinte)
                    Else
                        ' Exemption mode is chosen by FrmEmissaoBoleto.TxtIsento not being
                        ' empty, so this method depends on that form's text boxes. Only
                        ' registrations whose calculated IPTU adds up to zero are kept. These
                        ' rows carry exercicio and cadastro instead of sistema and seqsistema,
                        ' and the exemption branches below read those names. The base text
                        ' already uses @exercicio, so ano must be filled or the query fails.
                        query_debitos = "select tb_calculo_iptu.exercicio,tb_calculo_iptu.cadastro,tb_cadastro_iptu.contribuinte,sum(tb_calculo_iptu.valor) as valor from tb_calculo_iptu inner join tb_Cadastro_iptu on tb_calculo_iptu.exercicio = tb_cadastro_iptu.exercicio and tb_calculo_iptu.cadastro = tb_cadastro_iptu.cadastro where data_exclusao is null and tb_calculo_iptu.exercicio=@exercicio "
                        If ano <> "" Then
                            query_debitos = query_debitos + " and tb_calculo_iptu.exercicio = @exercicio"
                        End If
                        If seqsistema <> "" Then
                            query_debitos = query_debitos + " and tb_calculo_iptu.cadastro = @cadastro"
                        End If
                        ' The exemption code is read straight from FrmEmissaoBoleto.TxtCodIsento.
                        ' An empty box adds no condition, so every zero-value registration of the
                        ' exercise is kept.
                        If FrmEmissaoBoleto.TxtCodIsento.Text <> "" Then
                            query_debitos = query_debitos + " and tb_cadastro_iptu.codigo_isencao = @codigo_isencao"
                        End If
                        query_debitos = query_debitos + " GROUP BY tb_calculo_iptu.exercicio,tb_calculo_iptu.cadastro,tb_cadastro_iptu.contribuinte HAVING sum(valor) = 0"

                        Dim Da12 = New SqlDataAdapter(query_debitos, conn)
                        If ano <> "" Then
                            ' @exercicio is typed BigInt here, while the financial query sends
                            ' @ano as Int.
                            Da12.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = ano
                        End If
                        If seqsistema <> "" Then
                            Da12.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        End If
                        If FrmEmissaoBoleto.TxtCodIsento.Text <> "" Then
                            Da12.SelectCommand.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = FrmEmissaoBoleto.TxtCodIsento.Text
                        End If
                        Da12.Fill(r_debitos_contribuinte)
                    End If
                End If
            End If

            ' An empty result skips the loop, and the method returns "". Every row passes
            ' through each bank If below. The branches are not chained with ElseIf, so the
            ' tb_tipo_arrecadacao settings alone decide which one runs.
            For Each Row2 As DataRow In r_debitos_contribuinte.Tables(0).Rows

                ' These are reset for each row, so no value carries over from the previous
                ' debt.
                valor_op = 0.0
                valor_imposto_sem_exped = 0.0

                'se o consta debito anterior do cad. zerar antes do loop
                clausulaemissao = ""

                ' Declared inside the loop, so it starts as "" for every row. Only the DAM and
                ' notification paths fill it.
                Dim num_nosso_numero As String = ""

                ' The unregistered wallet and the 17/19 registered wallet of bank 001 share this
                ' branch and the same builder. Only the segment test further down sends a row to
                ' the PIX path.
                If r_banco = "001" And (r_tipo_carteira = "Cobrança Sem Registro" Or r_tipo_carteira = "Cob. Simples Com Registro 17/19") Then  'com registro
                    If tipo_cobranca = "DAM" Then
                        num_nosso_numero = Row2("id").ToString
                        ' The DAM nosso número is the id padded to 9 digits with a leading 9.
                        ' Example: id 123 gives "9000000123". An id longer than 9 digits gives
                        ' a longer number, because PadLeft does not cut.
                        num_nosso_numero = num_nosso_numero.PadLeft(9, "0")
                        num_nosso_numero = "9" & num_nosso_numero
                        ' The builder gets the padded number, the suggested value, the DAM due
                        ' date text, the agreement and the two-character wallet.
                        vetor_barra = objBarrabbsemregistro.GerarBoleto(num_nosso_numero, CDec(Row2("valor_sugerido").ToString), Row2("vencimento_dam").ToString, r_convenio, r_carteira)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            ' The notification nosso número is the number followed by
                            ' characters 3 and 4 of the exercise, padded to 9 digits with a
                            ' leading 8. Example: number 45 with an exercise ending in 23
                            ' gives "8000004523". The prefixes 9 and 8 keep a DAM and a
                            ' notification with the same number apart.
                            num_nosso_numero = Row2("notificacao_numero").ToString() & Mid(Row2("notificacao_exercicio").ToString(), 3, 2)
                            num_nosso_numero = num_nosso_numero.PadLeft(9, "0")
                            num_nosso_numero = "8" & num_nosso_numero
                            ' The notification total is passed to the builder directly, and
                            ' valor_op stays 0 in this branch. The print control at the end of the
                            ' row therefore receives 0 as the value.
                            vetor_barra = objBarrabbsemregistro.GerarBoleto(num_nosso_numero, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_convenio, r_carteira)
                        Else
                            valor_op = CDec(Row2("valor").ToString)

                            ' The single-payment discount applies only to the installment
                            ' numbered 0, and only when both the value and desconto_unica are
                            ' non-zero. ExpFinanceiro is taken out first and added back
                            ' afterwards, so the fee is never discounted. The discount is
                            ' rounded to 2 decimals before it is subtracted. Example: valor
                            ' 110.00, ExpFinanceiro 10.00 and desconto_unica 5 give 100.00,
                            ' minus 5.00, plus 10.00, which is 105.00. The same rule is
                            ' repeated in every bank branch below, so a change here must be
                            ' made in all of them.
                            If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                If ExpFinanceiro <> 0 Then
                                    valor_op = valor_op - ExpFinanceiro
                                End If
                                valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    valor_op = valor_op + ExpFinanceiro
                                End If

                            End If

                            ' A notice goes on the slip when BuscaDebitoAnterior reports debts
                            ' of earlier exercises for this registration.
                            If CInt(BuscaDebitoAnterior(WkExercicio, Row2("sistema"), Row2("seqsistema"))) > 0 Then
                                clausulaemissao = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                clausulaemissao = ""
                            End If

                            ' Financial rows pass their stored nossonumero unchanged, and the
                            ' barcode encodes the discounted valor_op rather than the stored
                            ' valor.
                            vetor_barra = objBarrabbsemregistro.GerarBoleto(Row2("nossonumero").ToString, valor_op, Row2("vencimento").ToString, r_convenio, r_carteira)
                        End If
                    End If

                    ' The raw and printed numbers start from the same value here. The printed one
                    ' is reformatted only after the PIX step, which needs the unformatted number.
                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        r_nossonumero_layout = num_nosso_numero
                        r_nossonumero = num_nosso_numero
                    Else
                        r_nossonumero_layout = Row2("nossonumero").ToString
                        r_nossonumero = Row2("nossonumero").ToString
                    End If

                    ' rotina pix Bb
                    'executado somente para bb, quando convenio e chaves de acesso do pix estiverem informados
                    If r_conven_pix <> "" And r_chave_aleatoria <> "" And r_cliente_id <> "" And r_cliente_secret <> "" And r_endpoint <> "" And r_url_api <> "" And r_key_api <> "" Then
                        ' PIX charges are made only for bank 001 wallets whose segment is
                        ' HIBRIDO. DAM and notification rows skip the lookups and request a
                        ' charge whenever no link is held.
                        If r_banco = "001" And (r_segmento = "HIBRIDO") Then 'hibrido
                            ' The title number for PIX is copied before r_nossonumero_layout is
                            ' padded and prefixed with the agreement further down.
                            Dim temp_nosso_nro_bb As String = r_nossonumero_layout
                            ' DAM and notification rows do no lookup here, so the test below sees
                            ' the link left from an earlier row, or "" on the first row.
                            If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                            Else
                                ' An existing link is looked up first, then in
                                ' tb_retorno_remessa. A new charge is requested only when both
                                ' come back empty, so re-emitting a slip reuses the link
                                ' already held.
                                r_url_qrcode = BuscaUrlPix(r_banco, temp_nosso_nro_bb, Row2("vencimento"), valor_op, Row2("sistema"), Row2("seqsistema"), Row2("ano"), Row2("mes"), Row2("parcela"))
                                If r_url_qrcode = "" Then
                                    'recupera a url_qrcode ja gravada no retorno
                                    If r_url_qrcode = "" Then
                                        Dim DsTmp2 = New DataSet
                                        ' nossonumero_bw is cast to bigint in the query, so a
                                        ' stored value with leading zeros still matches the
                                        ' numeric parameter. A value in that column that is not
                                        ' numeric makes the query fail.
                                        Dim Da4 = New SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where CAST(nossonumero_bw as bigint) = @nossonumero", conn)
                                        ' CLng needs a numeric nosso número. An empty one throws,
                                        ' and the run ends with "Erro".
                                        Da4.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = CLng(r_nossonumero)
                                        Da4.Fill(DsTmp2)
                                        If DsTmp2.Tables(0).Rows.Count > 0 Then
                                            Dim Row4 As DataRow = DsTmp2.Tables(0).Rows(0) 'pega o primeiro debito/parcela
                                            If Not IsDBNull(Row4("url_qrcode")) Then
                                                r_url_qrcode = Row4("url_qrcode").ToString
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            If r_url_qrcode = "" Then 'gera o pix BB, recuperando url_qrcode

                                objCobBB.numeroConvenio = r_conven_pix 'recuperado convenio do tipo de arrecadação 001
                                objCobBB.numeroCarteira = r_carteira
                                ' The wallet variation and the modality code are fixed values, the
                                ' same for every charge.
                                objCobBB.numeroVariacaoCarteira = 19
                                objCobBB.codigoModalidade = 1
                                ' Dates are sent as day.month.year text, and the issue date is the
                                ' moment the charge is built.
                                objCobBB.dataEmissao = Now.ToString("dd.MM.yyyy")
                                ' Value and due date come from the columns of each row kind:
                                ' valor_sugerido and vencimento_dam for a DAM, total and
                                ' vencimento for a notification, and the discounted valor_op for
                                ' financial rows.
                                If tipo_cobranca = "DAM" Then
                                    objCobBB.dataVencimento = CDate(Row2("vencimento_dam")).ToString("dd.MM.yyyy")
                                    objCobBB.valorOriginal = CDec(Row2("valor_sugerido").ToString)
                                ElseIf tipo_cobranca = "NOTIFICACAO" Then
                                    objCobBB.dataVencimento = CDate(Row2("vencimento")).ToString("dd.MM.yyyy")
                                    objCobBB.valorOriginal = CDec(Row2("total").ToString)
                                Else
                                    objCobBB.dataVencimento = CDate(Row2("vencimento")).ToString("dd.MM.yyyy")
                                    objCobBB.valorOriginal = valor_op
                                End If
                                ' The beneficiary title number is the unpadded nosso número, while
                                ' the client title number below carries the padded one.
                                objCobBB.numeroTituloBeneficiario = temp_nosso_nro_bb
                                ' The client title number is "000", then the PIX agreement,
                                ' then the nosso número padded to 10. Example: agreement
                                ' 1234567 and nosso número 123 give "00012345670000000123".
                                objCobBB.numeroTituloCliente = "000" & r_conven_pix & temp_nosso_nro_bb.PadLeft(10, "0")
                                'conforme doc do pix bb, tipo de pessoa do pagador
                                Dim tipoPessoaPix As String = ""
                                ' Without a contributor filter, the payer is taken from the
                                ' current row.
                                Dim contribuinte_pix As String = contribuinte
                                If contribuinte_pix = "" Then
                                    contribuinte_pix = Row2("contribuinte").ToString
                                End If
                                ' The document is held as Object and compared as text. Only its
                                ' length decides the inscription type sent below.
                                Dim RcpfCnpjContribuinte As Object = BuscaCPFCNPJContribuinte(contribuinte_pix)
                                If RcpfCnpjContribuinte <> "" Then

                                    ' A 14-character document is sent as inscription type 2
                                    ' (CNPJ). Any other non-empty document is sent as type 1
                                    ' (CPF), and a missing one as type 0.
                                    If Len(RcpfCnpjContribuinte) = 14 Then
                                        tipoPessoaPix = "2"
                                    Else
                                        tipoPessoaPix = "1"
                                    End If
                                Else
                                    'não existe Cpf ou Cnpj cadastrado
                                    tipoPessoaPix = "0"
                                End If
                                ' The payer name is sent in upper case, with accents and
                                ' Unicode characters removed.
                                Dim RNomeContribuinte As Object = objUtils.RemoveUnicode(objUtils.RemoveAcentos(BuscaNomeContribuinte(contribuinte_pix))).ToUpper.ToString

                                ' A new payer is created for each charge, so no name or document
                                ' from an earlier row stays in the request.
                                objCobBB.pagador = New dbPagador
                                objCobBB.pagador.tipoInscricao = CInt(tipoPessoaPix)
                                objCobBB.pagador.numeroInscricao = RcpfCnpjContribuinte
                                objCobBB.pagador.nome = RNomeContribuinte
                                ' The PIX indicator and the location id are fixed values, the same
                                ' for every charge.
                                objCobBB.indicadorPix = "S"
                                objCobBB.idLocationPix = 0

                                If tipo_cobranca = "DAM" Then
                                    ' The second argument joins the first ten characters of the
                                    ' due date text with a fixed time and parses the result with
                                    ' CDate. The date column's text must therefore begin with a
                                    ' full date in the current culture's form.
                                    r_url_qrcode = objPixBB.GerarBBCobranca(objCobBB, CDate(Mid(Row2("vencimento_dam").ToString, 1, 10) & " 20:59:58 PM"), r_cliente_id, r_cliente_secret, r_endpoint, r_url_api, r_key_api)
                                Else
                                    r_url_qrcode = objPixBB.GerarBBCobranca(objCobBB, CDate(Mid(Row2("vencimento").ToString, 1, 10) & " 20:59:58 PM"), r_cliente_id, r_cliente_secret, r_endpoint, r_url_api, r_key_api)
                                End If
                                ' A failure comes back as text containing "Erro". The link is
                                ' cleared so the slip still prints without a QR code, and the
                                ' sequence update and the PIX control record are skipped.
                                If r_url_qrcode.Contains("Erro") Then
                                    MsgBox("Erro no registro\geração do pix da guia solicitada!")
                                    r_url_qrcode = ""
                                Else
                                    'atualizar nosso_numero_seq do tipo de debitos
                                    If tipo_cobranca = "DAM" Then
                                        'informa a coluna seq_remessa_registro
                                        AtualizarSeqRemessa("DAM", 0, seqsistema)
                                        ' The DAM is recorded here with its link. It is
                                        ' recorded again below, after the barcode for this row
                                        ' is built.
                                        If r_url_qrcode <> "" Then
                                            GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                                        End If
                                    Else
                                        ' The sequence is marked with the unpadded title number
                                        ' that was sent as the charge's beneficiary number.
                                        AtualizarSeqRemessa("nossonumero", 0, temp_nosso_nro_bb)
                                        'gravar controle pix
                                        Dim erropix = GravarPixControle(Row2("contribuinte"), Row2("sistema"), Row2("seqsistema"), Row2("ano"), Row2("mes"), Row2("parcela"), Row2("cddivida"), Row2("cdsubdivida"), Row2("vencimento"), valor_op, Row2("nossonumero"), r_banco, r_url_qrcode, r_codigobarra)
                                        If erropix <> "" Then
                                            'em caso de erro na montagem
                                            MsgBox("Erro ao gravar na tabela Pix Controle Cadastro: " & Row2("seqsistema"))
                                        End If
                                    End If
                                End If
                            End If

                        End If 'fim hibrido
                    End If 'fim rotina pix bb

                    ' The printed nosso número is the agreement followed by the number padded
                    ' to 10. Example: agreement 1234567 and "123" give "12345670000000123".
                    r_nossonumero_layout = r_nossonumero_layout.PadLeft(10, "0")
                    r_nossonumero_layout = r_convenio & r_nossonumero_layout
                    ' For this bank the payment place shows the agency and the account, for
                    ' example "1234 / 56789".
                    r_localpagamento = r_agencia & " / " & r_conta
                    ' GerarBoleto returns the barcode first and the typeable line second.
                    r_codigobarra = vetor_barra(0).ToString
                    r_linhadigitavel = vetor_barra(1).ToString
                    If tipo_cobranca = "PAGAMENTO" Then
                        ' The description lists the debt keys in the order contribuinte,
                        ' sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida,
                        ' joined by "-".
                        descricao_debito = "Divida: " & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                    End If

                    ' DAM slips are written with GravarCodigoDam, keyed by seqsistema. Every other
                    ' kind goes to GravarCodigo with its own debt keys.
                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            ' A notification is recorded with sistema 0, its number as
                            ' seqsistema, its exercise as ano, installment 1 and the summed
                            ' total as value.
                            GravarCodigo(Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                        Else
                            ' The stored nossonumero is passed as the raw number and the
                            ' reformatted text as the printed one. The observation position gets
                            ' "".
                            GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                     Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                     r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                     "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                        End If
                    End If
                    ' This is the layout id returned to the caller, and the last branch run in
                    ' the loop decides it.
                    wk_id_impresso = "bbsemregistro"
                End If

                ' The unregistered bank 237 wallet passes its agency and the wallet text to the
                ' builder, with "" as the last argument in place of the account.
                If r_banco = "237" And r_tipo_carteira = "Cobrança Sem Registro" Then 'sem registro out2018

                    If tipo_cobranca = "DAM" Then
                        num_nosso_numero = Row2("id").ToString
                        num_nosso_numero = num_nosso_numero.PadLeft(9, "0")
                        num_nosso_numero = "9" & num_nosso_numero
                        ' A DAM id gets the same 9-digit padding and leading 9 as in the bank 001
                        ' branch.
                        vetor_barra = objBarra237SemRegistro.GerarBoleto(num_nosso_numero, CDec(Row2("valor_sugerido").ToString), Row2("vencimento_dam").ToString, r_convenio, r_carteira, r_agencia, "Cobrança Sem Registro", "")
                    ElseIf tipo_cobranca = "NOTIFICACAO" Then
                        num_nosso_numero = Row2("notificacao_numero").ToString & Mid(Row2("notificacao_exercicio").ToString(), 3, 2)
                        num_nosso_numero = num_nosso_numero.PadLeft(9, "0")
                        num_nosso_numero = "8" & num_nosso_numero
                        ' Unlike the bank 001 branch, the notification total is copied into
                        ' valor_op here, so the print control receives the real value.
                        valor_op = CDec(Row2("total").ToString)
                        vetor_barra = objBarra237SemRegistro.GerarBoleto(num_nosso_numero, valor_op, Row2("vencimento").ToString, r_convenio, r_carteira, r_agencia, "Cobrança Sem Registro", "")
                    Else

                        valor_op = CDec(Row2("valor").ToString)

                        If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                            If ExpFinanceiro <> 0 Then
                                valor_op = valor_op - ExpFinanceiro
                            End If
                            valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                            If ExpFinanceiro <> 0 Then
                                valor_op = valor_op + ExpFinanceiro
                            End If

                        End If

                        vetor_barra = objBarra237SemRegistro.GerarBoleto(Row2("nossonumero").ToString, valor_op, Row2("vencimento").ToString, r_convenio, r_carteira, r_agencia, "Cobrança Sem Registro", "")

                    End If

                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        r_nossonumero_layout = num_nosso_numero
                        r_nossonumero = num_nosso_numero
                    Else
                        r_nossonumero_layout = Row2("nossonumero").ToString
                        r_nossonumero = Row2("nossonumero").ToString
                    End If

                    ' The printed nosso número is the wallet, " / ", the number padded to 11,
                    ' "-" and the third element returned by GerarBoleto. Example: wallet "09",
                    ' number "123" and third element "5" give "09 / 00000000123-5".
                    r_nossonumero_layout = r_nossonumero_layout.PadLeft(11, "0")
                    r_nossonumero_layout = r_carteira & " / " & r_nossonumero_layout & "-" & vetor_barra(2).ToString
                    ' The payment place uses the agreement instead of the account, for example
                    ' agency 1234 and agreement 5678 give "1234 / 5678".
                    r_localpagamento = r_agencia & " / " & r_convenio
                    r_codigobarra = vetor_barra(0).ToString
                    r_linhadigitavel = vetor_barra(1).ToString
                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                    End If

                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                    ElseIf tipo_cobranca = "NOTIFICACAO" Then
                        ' Notifications from this wallet are also recorded with no link and 0 as
                        ' the value without the fee.
                        GravarCodigo(Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, "", 0)
                    Else
                        ' This wallet records no QR link and a zero value for the tax without
                        ' the fee.
                        GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                     Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                     r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                     "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, "", 0)
                    End If
                    ' The 240-position wallet below returns the same layout id, so the caller
                    ' prints both wallets with one layout.
                    wk_id_impresso = "237semregistro"
                End If

                If r_banco = "237" And r_tipo_carteira = "Cobrança 240 Posições" Then
                    If tipo_cobranca = "DAM" Then
                        num_nosso_numero = Row2("id").ToString
                        num_nosso_numero = num_nosso_numero.PadLeft(9, "0")
                        num_nosso_numero = "9" & num_nosso_numero
                        ' The 240-position wallet uses the same builder as the unregistered
                        ' one. The two are told apart by the wallet text and by the account
                        ' passed at the end.
                        vetor_barra = objBarra237SemRegistro.GerarBoleto(num_nosso_numero, CDec(Row2("valor_sugerido").ToString), Row2("vencimento_dam").ToString, r_convenio, r_carteira, r_agencia, "Cobrança 240 Posições", r_conta)
                    Else
                        ' The exemption mode is read from the form text box again for each row, so
                        ' the choice between notification and financial paths depends on the form
                        ' at the moment the row is processed.
                        If FrmEmissaoBoleto.TxtIsento.Text = "" Then
                            If tipo_cobranca = "NOTIFICACAO" Then
                                num_nosso_numero = Row2("notificacao_numero").ToString & Mid(Row2("notificacao_exercicio").ToString(), 3, 2)
                                num_nosso_numero = num_nosso_numero.PadLeft(9, "0")
                                num_nosso_numero = "8" & num_nosso_numero
                                valor_op = CDec(Row2("total").ToString)
                                vetor_barra = objBarra237SemRegistro.GerarBoleto(num_nosso_numero, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_convenio, r_carteira, r_agencia, "Cobrança 240 Posições", r_conta)
                            Else
                                valor_op = CDec(Row2("valor").ToString)

                                If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                    If ExpFinanceiro <> 0 Then
                                        valor_op = valor_op - ExpFinanceiro
                                    End If
                                    valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                    If ExpFinanceiro <> 0 Then
                                        valor_op = valor_op + ExpFinanceiro
                                    End If

                                End If
                                vetor_barra = objBarra237SemRegistro.GerarBoleto(Row2("nossonumero").ToString, valor_op, Row2("vencimento").ToString, r_convenio, r_carteira, r_agencia, "Cobrança 240 Posições", r_conta)
                            End If
                        Else
                            valor_op = CDec(Row2("valor").ToString)

                            If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                If ExpFinanceiro <> 0 Then
                                    valor_op = valor_op - ExpFinanceiro
                                End If
                                valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    valor_op = valor_op + ExpFinanceiro
                                End If

                            End If
                            vetor_barra = objBarra237SemRegistro.GerarBoleto(Row2("nossonumero").ToString, valor_op, Row2("vencimento").ToString, r_convenio, r_carteira, r_agencia, "Cobrança 240 Posições", r_conta)

                        End If
                    End If

                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        r_nossonumero_layout = num_nosso_numero
                        r_nossonumero = num_nosso_numero
                    Else
                        r_nossonumero_layout = Row2("nossonumero").ToString
                        r_nossonumero = Row2("nossonumero").ToString
                    End If

                    ' The printed number uses the same format as the unregistered wallet: the
                    ' wallet, the number padded to 11 and the third element after "-".
                    r_nossonumero_layout = r_nossonumero_layout.PadLeft(11, "0")
                    r_nossonumero_layout = r_carteira & " / " & r_nossonumero_layout & "-" & vetor_barra(2).ToString
                    r_localpagamento = r_agencia & " / " & r_convenio
                    r_codigobarra = vetor_barra(0).ToString
                    r_linhadigitavel = vetor_barra(1).ToString
                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                    End If


                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            ' Unlike the unregistered wallet, notifications here are recorded with
                            ' the current link and the value without the fee.
                            GravarCodigo(Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                        Else
                            GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                     Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                     r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                     "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, "", 0)
                        End If
                    End If
                    wk_id_impresso = "237semregistro"
                End If
                'santander
                'With registro layout 033
                If r_banco = "033" And (r_tipo_carteira = "Cobrança 240 Posições" Or r_tipo_carteira = "Cob. Reg. 240 Posições Santander") Then

                    'Gerar arquivo só por ser impressao de carne web
                    'atualizacao 25/06/2021
                    If gerar = "N" Then
                        ' With gerar = "N" the first row returns at once. No barcode is built
                        ' and nothing is recorded for any row.
                        If r_tipo_carteira = "Cob. Reg. 240 Posições Santander" Then
                            Return "033semregistroREG"
                        Else
                            Return "033semregistro"
                        End If
                    Else 'gerar coloca a gravação para impressao posterior
                        If tipo_cobranca = "DAM" Then
                            num_nosso_numero = Row2("id").ToString
                            ' This bank pads the DAM id to 6 digits, which gives 7 with the
                            ' prefix. Example: id 123 gives "9000123".
                            num_nosso_numero = num_nosso_numero.PadLeft(6, "0")
                            num_nosso_numero = "9" & num_nosso_numero
                            If r_tipo_carteira = "Cob. Reg. 240 Posições Santander" Then
                                ' The registered builder takes the agency, agreement, number,
                                ' value and due date. Its result may carry a fourth element, which
                                ' is later printed as the nosso número.
                                vetor_barra = objBarraSantander240REGREG.GERARBOLETO(r_agencia, r_convenio, num_nosso_numero, CDec(Row2("valor_sugerido").ToString), Row2("vencimento_dam").ToString)
                                ' Only the registered wallet records an emission title. The
                                ' last argument is "N" for DAM and notification slips and "S"
                                ' for financial debts.
                                objGeral.GravarEmissaoTitulo("DAM", Now.Date, num_nosso_numero, Row2("vencimento_dam").ToString, CDec(Row2("valor_sugerido").ToString), Row2("contribuinte").ToString, 0, Row2("id").ToString, 0, 0, 1, 0, 0, id_tipo_arrecadacao, "N") 'codarrecadacao

                            Else
                                vetor_barra = objBarraSantander240REG.GERARBOLETO(r_agencia, r_convenio, num_nosso_numero, CDec(Row2("valor_sugerido").ToString), Row2("vencimento_dam").ToString)
                            End If

                        Else

                            If tipo_cobranca = "NOTIFICACAO" Then
                                num_nosso_numero = Row2("notificacao_numero").ToString & Mid(Row2("notificacao_exercicio").ToString(), 3, 2)
                                ' Notification numbers are padded to 6 and prefixed with 8, giving
                                ' 7 digits as for the DAM. For example, number 45 with exercise
                                ' characters 23 gives "8004523".
                                num_nosso_numero = num_nosso_numero.PadLeft(6, "0")
                                num_nosso_numero = "8" & num_nosso_numero
                                If r_tipo_carteira = "Cob. Reg. 240 Posições Santander" Then
                                    vetor_barra = objBarraSantander240REGREG.GERARBOLETO(r_agencia, r_convenio, num_nosso_numero, CDec(Row2("total").ToString), Row2("vencimento").ToString)
                                    ' As with the DAM, sistema is 0 and the installment is 1. The
                                    ' notification number and exercise go in the positions where
                                    ' financial rows pass seqsistema and ano.
                                    objGeral.GravarEmissaoTitulo("NOTIFICACAO", Now.Date, num_nosso_numero, Row2("vencimento").ToString, CDec(Row2("total").ToString), Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, id_tipo_arrecadacao, "N") 'codarrecadacao
                                Else
                                    vetor_barra = objBarraSantander240REG.GERARBOLETO(r_agencia, r_convenio, num_nosso_numero, CDec(Row2("total").ToString), Row2("vencimento").ToString)
                                End If
                            Else
                                valor_op = CDec(Row2("valor").ToString)

                                If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                    If ExpFinanceiro <> 0 Then
                                        valor_op = valor_op - ExpFinanceiro
                                    End If
                                    valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                    If ExpFinanceiro <> 0 Then
                                        valor_op = valor_op + ExpFinanceiro
                                    End If

                                End If
                                If r_tipo_carteira = "Cob. Reg. 240 Posições Santander" Then
                                    vetor_barra = objBarraSantander240REGREG.GERARBOLETO(r_agencia, r_convenio, Row2("nossonumero").ToString, valor_op, Row2("vencimento").ToString)
                                    r_nossonumero_layout = vetor_barra(3)
                                    ' Financial rows record their own debt keys, the discounted
                                    ' value and the stored nosso número.
                                    objGeral.GravarEmissaoTitulo(tipo_cobranca, Now.Date, Row2("nossonumero").ToString, Row2("vencimento").ToString, valor_op, Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString, Row2("cddivida").ToString, Row2("cdsubdivida").ToString, id_tipo_arrecadacao, "S") 'codarrecadacao
                                Else
                                    vetor_barra = objBarraSantander240REG.GERARBOLETO(r_agencia, r_convenio, Row2("nossonumero").ToString, valor_op, Row2("vencimento").ToString)
                                End If
                            End If
                        End If

                        If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                            r_nossonumero_layout = num_nosso_numero
                            r_nossonumero = num_nosso_numero
                        Else
                            r_nossonumero_layout = Row2("nossonumero").ToString
                            r_nossonumero = Row2("nossonumero").ToString
                        End If

                        ' When the builder returns a fourth element, that element is printed
                        ' as the nosso número. Otherwise the number is followed by a space and
                        ' the third element. This also restores the value taken from
                        ' vetor_barra(3) above, which the assignment just before had
                        ' overwritten.
                        If vetor_barra.Count = 4 Then
                            r_nossonumero_layout = vetor_barra(3).ToString
                        Else
                            r_nossonumero_layout = r_nossonumero_layout & " " & vetor_barra(2).ToString
                        End If

                        r_localpagamento = r_agencia & " / " & r_convenio
                        r_codigobarra = vetor_barra(0).ToString
                        r_linhadigitavel = vetor_barra(1).ToString
                        If tipo_cobranca = "PAGAMENTO" Then
                            descricao_debito = "Divida: " & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                        End If


                        If tipo_cobranca = "DAM" Then
                            GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                        Else
                            If tipo_cobranca = "NOTIFICACAO" Then
                                GravarCodigo(Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                            Else
                                ' This branch checks for earlier debts only just before recording
                                ' a financial row, so notification slips are recorded with the
                                ' clause left as "".
                                If CInt(BuscaDebitoAnterior(WkExercicio, Row2("sistema"), Row2("seqsistema"))) > 0 Then
                                    clausulaemissao = "Cadastro Consta Débito(s) Anteriore(s)"
                                Else
                                    clausulaemissao = ""
                                End If
                                GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                         Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                         r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                         "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                            End If
                        End If
                    End If
                    ' This line is reached only when gerar is not "N", because that case has
                    ' already returned. The layout id then follows the wallet.
                    If r_tipo_carteira = "Cob. Reg. 240 Posições Santander" Then
                        wk_id_impresso = "033comregistro"
                    Else
                        wk_id_impresso = "033semregistro"
                    End If
                End If

                If r_banco = "033" And r_tipo_carteira = "Cobrança Sem Registro" Then
                    ' This is the same early return as in the 240-position wallets when gerar
                    ' = "N".
                    If gerar = "N" Then
                        Return "033semregistro"
                    End If
                    'atualizacao 25/06/2021
                    If tipo_cobranca = "DAM" Then
                        ' A DAM uses the same 6-digit padding and leading 9 as the 240-position
                        ' wallets, for example id 123 gives "9000123".
                        num_nosso_numero = Row2("id").ToString
                        num_nosso_numero = num_nosso_numero.PadLeft(6, "0")
                        num_nosso_numero = "9" & num_nosso_numero
                        ' This builder takes the number, value and due date first and the agency,
                        ' agreement and wallet last, an order different from the 240-position
                        ' builders.
                        vetor_barra = objBarraSantanderSemRegistro.GerarBoleto(num_nosso_numero, CDec(Row2("valor_sugerido").ToString), Row2("vencimento_dam").ToString, r_agencia, r_convenio, r_carteira)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            num_nosso_numero = Row2("notificacao_numero").ToString & Mid(Row2("notificacao_exercicio").ToString(), 3, 2)
                            num_nosso_numero = num_nosso_numero.PadLeft(6, "0")
                            num_nosso_numero = "8" & num_nosso_numero
                            vetor_barra = objBarraSantanderSemRegistro.GerarBoleto(num_nosso_numero, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_agencia, r_convenio, r_carteira)
                        Else
                            valor_op = CDec(Row2("valor").ToString)

                            If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                If ExpFinanceiro <> 0 Then
                                    valor_op = valor_op - ExpFinanceiro
                                End If
                                valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    valor_op = valor_op + ExpFinanceiro
                                End If

                            End If

                            vetor_barra = objBarraSantanderSemRegistro.GerarBoleto(Row2("nossonumero").ToString, valor_op, Row2("vencimento").ToString, r_agencia, r_convenio, r_carteira)
                        End If
                    End If

                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        r_nossonumero_layout = num_nosso_numero
                        r_nossonumero = num_nosso_numero
                    Else
                        r_nossonumero_layout = Row2("nossonumero").ToString
                        r_nossonumero = Row2("nossonumero").ToString
                    End If

                    ' The raw number, a space and the third element form the printed number, for
                    ' example "1234567" and "8" give "1234567 8". This builder's result is not
                    ' checked for a fourth element.
                    r_nossonumero_layout = r_nossonumero_layout & " " & vetor_barra(2).ToString
                    r_localpagamento = r_agencia & " / " & r_convenio
                    r_codigobarra = vetor_barra(0).ToString
                    r_linhadigitavel = vetor_barra(1).ToString
                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                    End If


                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            GravarCodigo(Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                        Else
                            If CInt(BuscaDebitoAnterior(WkExercicio, Row2("sistema"), Row2("seqsistema"))) > 0 Then
                                clausulaemissao = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                clausulaemissao = ""
                            End If
                            GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                         Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                         r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                         "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                        End If
                    End If
                    wk_id_impresso = "033semregistro"
                End If

                'Caixa
                If r_banco = "104" And r_tipo_carteira = "Cobrança Sem Registro" And r_carteira = "SR" Then
                    If tipo_cobranca = "DAM" Then
                        num_nosso_numero = Row2("id").ToString
                        ' The DAM id is padded to 8 digits with a leading 9. Example: id 123
                        ' gives "900000123". The printed nosso número comes from the third
                        ' element returned by MontarBarra.
                        num_nosso_numero = num_nosso_numero.PadLeft(8, "0")
                        num_nosso_numero = "9" & num_nosso_numero
                        r_nossonumero = num_nosso_numero
                        ' MontarBarra takes the agency, agreement, number, value and due date. A
                        ' DAM passes valor_sugerido as text, while financial rows pass the decimal
                        ' valor_op.
                        vetor_barra = objBarraCaixaSemRegistro.MontarBarra(r_agencia, r_convenio, num_nosso_numero, Row2("valor_sugerido").ToString, Row2("vencimento_dam").ToString)
                    Else
                        valor_op = CDec(Row2("valor").ToString)

                        If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                            If ExpFinanceiro <> 0 Then
                                valor_op = valor_op - ExpFinanceiro
                            End If
                            valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                            If ExpFinanceiro <> 0 Then
                                valor_op = valor_op + ExpFinanceiro
                            End If

                        End If
                        ' Here the raw number is set before the barcode is built, and the printed
                        ' number is taken afterwards from the third element the builder returns.
                        r_nossonumero = Row2("nossonumero").ToString
                        vetor_barra = objBarraCaixaSemRegistro.MontarBarra(r_agencia, r_convenio, Row2("nossonumero").ToString, valor_op, Row2("vencimento").ToString)
                    End If
                    r_nossonumero_layout = vetor_barra(2).ToString
                    ' The payment place is the agency, "/", the first six agreement
                    ' characters, "-" and the seventh character. Example: agency 0001 and
                    ' agreement 1234567 give "0001/123456-7".
                    r_localpagamento = r_agencia & "/" & Mid(r_convenio, 1, 6) & "-" & Mid(r_convenio, 7, 1)
                    r_codigobarra = vetor_barra(0).ToString
                    r_linhadigitavel = vetor_barra(1).ToString
                    If tipo_cobranca = "PAGAMENTO" Then
                        ' For this bank the description has no "Divida: " prefix.
                        descricao_debito = "" & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                    End If


                    If tipo_cobranca = "DAM" Then
                        ' The bank code is passed as the literal "104", which is the same text
                        ' r_banco holds in this branch.
                        GravarCodigoDam(seqsistema, "104", r_nossonumero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                    Else
                        If CInt(BuscaDebitoAnterior(WkExercicio, Row2("sistema"), Row2("seqsistema"))) > 0 Then
                            clausulaemissao = "Cadastro Consta Débito(s) Anteriore(s)"
                        Else
                            clausulaemissao = ""
                        End If
                        GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                     Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                     r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                     "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                    End If
                    wk_id_impresso = "cxsemregistro"
                End If

                ' The registered wallet of this bank needs the first two characters of carteira to
                ' be "RG".
                If r_banco = "104" And r_tipo_carteira = "Cobrança 240 Posições" And r_carteira = "RG" Then
                    If tipo_cobranca = "DAM" Then
                        num_nosso_numero = Row2("id").ToString
                        ' The DAM id is padded to 14 digits, which gives 15 with the prefix.
                        ' Example: id 123 gives "900000000000123".
                        num_nosso_numero = num_nosso_numero.PadLeft(14, "0")
                        num_nosso_numero = "9" & num_nosso_numero 'padrao dam isencao
                        r_nossonumero = num_nosso_numero
                        ' valor_op takes the DAM value, so the web-service registration and the
                        ' print control receive it.
                        valor_op = CDec(Row2("valor_sugerido").ToString)
                        vetor_barra = objBarraCaixaRegistro.MontarBarra(r_agencia, r_convenio, num_nosso_numero, Row2("valor_sugerido").ToString, Row2("vencimento_dam").ToString)
                        ' r_vencimento is read only by the web-service registration below.
                        r_vencimento = CDate(Row2("vencimento_dam"))
                    Else
                        If FrmEmissaoBoleto.TxtIsento.Text = "" Then
                            If tipo_cobranca = "NOTIFICACAO" Then
                                ' Notification numbers are padded to 14 with a leading 8, for
                                ' example number 45 with exercise characters 23 gives "8" followed
                                ' by "00000000004523".
                                num_nosso_numero = Row2("notificacao_numero").ToString & Mid(Row2("notificacao_exercicio").ToString(), 3, 2)
                                num_nosso_numero = num_nosso_numero.PadLeft(14, "0")
                                num_nosso_numero = "8" & num_nosso_numero
                                valor_op = CDec(Row2("total").ToString)
                            Else
                                valor_op = CDec(Row2("valor").ToString)

                                If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                    If ExpFinanceiro <> 0 Then
                                        valor_op = valor_op - ExpFinanceiro
                                    End If
                                    valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                    If ExpFinanceiro <> 0 Then
                                        valor_op = valor_op + ExpFinanceiro
                                    End If

                                End If

                            End If
                            If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                                r_nossonumero = num_nosso_numero
                            Else
                                r_nossonumero = Row2("nossonumero").ToString
                            End If
                            vetor_barra = objBarraCaixaRegistro.MontarBarra(r_agencia, r_convenio, r_nossonumero, valor_op, Row2("vencimento").ToString)
                        Else
                            valor_op = CDec(Row2("valor").ToString)
                            ' In exemption mode there is no nosso número. The value 0 is used,
                            ' and the barcode takes the current date as its due date.
                            r_nossonumero = 0
                            vetor_barra = objBarraCaixaRegistro.MontarBarra(r_agencia, r_convenio, 0, valor_op, Now())
                        End If
                        r_vencimento = CDate(Row2("vencimento"))
                    End If

                    r_nossonumero_layout = vetor_barra(2).ToString
                    ' Only the first four agency characters are printed here, for example agency
                    ' "123456" and agreement "1234567" give "1234/123456-7".
                    r_localpagamento = Mid(r_agencia, 1, 4) & "/" & Mid(r_convenio, 1, 6) & "-" & Mid(r_convenio, 7, 1)
                    r_codigobarra = vetor_barra(0).ToString
                    r_linhadigitavel = vetor_barra(1).ToString
                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "" & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                    End If


                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, "104", r_nossonumero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                    Else

                        If FrmEmissaoBoleto.TxtIsento.Text = "" Then
                            If tipo_cobranca = "NOTIFICACAO" Then
                                GravarCodigo(Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                            Else
                                If CInt(BuscaDebitoAnterior(WkExercicio, Row2("sistema"), Row2("seqsistema"))) > 0 Then
                                    clausulaemissao = "Cadastro Consta Débito(s) Anteriore(s)"
                                Else
                                    clausulaemissao = ""
                                End If
                                GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                     Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                     r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                     "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, "", valor_imposto_sem_exped)
                            End If
                        Else
                            ' Exemption rows have no sistema column, so the sistema parameter
                            ' and the row's cadastro are used instead.
                            If CInt(BuscaDebitoAnterior(WkExercicio, sistema, Row2("cadastro").ToString)) > 0 Then
                                clausulaemissao = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                clausulaemissao = ""
                            End If
                            ' An exemption slip is recorded with mes, parcela and both debt codes
                            ' at 0, nosso número 0, and the current time as its due date.
                            GravarCodigo(Row2("contribuinte").ToString, sistema, Row2("cadastro").ToString, Row2("exercicio").ToString, 0, 0, 0, 0, valor_op, Now, r_banco, 0, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                        End If
                    End If

                    ' Registration with the bank's web service runs when registrowebservice is
                    ' "S" and the slip is not an IPTU carnê cover, an IPTU receipt or an ISSTX
                    ' cover. The last two terms also let carne_iptu_parcela and
                    ' carne_iptu_todos through when seqsistema equals seqsistemafinal.
                    If r_registrowebservice = "S" And (tipo_cobranca <> "carne_iptu_capa" And tipo_cobranca <> "carne_iptu_recibo" And tipo_cobranca <> "carne_isstx_capa") Or (tipo_cobranca = "carne_iptu_parcela" And seqsistema = seqsistemafinal And r_registrowebservice = "S") Or (tipo_cobranca = "carne_iptu_todos" And seqsistema = seqsistemafinal And r_registrowebservice = "S") Then

                        'executado somente para caixa
                        Dim SColCaixa = ""

                        ' DAM, notification and exemption rows skip this lookup. They go straight
                        ' to the seq_remessa_registro check unless a link is still held from an
                        ' earlier row.
                        If tipo_cobranca <> "DAM" And tipo_cobranca <> "NOTIFICACAO" And FrmEmissaoBoleto.TxtIsento.Text = "" Then
                            r_url_qrcode = BuscaUrlPix(r_banco, Row2("nossonumero"), Row2("vencimento"), valor_op, Row2("sistema"), Row2("seqsistema"), Row2("ano"), Row2("mes"), Row2("parcela"))
                        End If


                        ' With no link yet, the nosso número is sent only while its
                        ' seq_remessa_registro is still NULL, so a number already sent is not
                        ' registered again. When no row matches the nosso número, nothing is
                        ' sent.
                        If r_url_qrcode = "" Then

                            If tipo_cobranca = "DAM" Then
                                ' A DAM is looked up in tb_dam and any other slip in
                                ' tb_nossonumero, both by the raw nosso número.
                                SColCaixa = "select seq_remessa_registro from tb_dam where nossonumero=@nossonumero"
                            Else
                                SColCaixa = "select seq_remessa_registro from tb_nossonumero where nossonumero=@nossonumero"
                            End If

                            Dim DsColCaixa = New DataSet
                            Dim DaColCaixa = New SqlDataAdapter(SColCaixa, conn)
                            ' r_nossonumero is text and is converted to BigInt when Fill runs. A
                            ' value that is not numeric fails there and ends the run.
                            DaColCaixa.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = r_nossonumero
                            DaColCaixa.Fill(DsColCaixa)
                            If DsColCaixa.Tables(0).Rows.Count > 0 Then
                                Dim RowColCaixa As DataRow = DsColCaixa.Tables(0).Rows(0)
                                If IsDBNull(RowColCaixa("seq_remessa_registro")) Then

                                    ' modo_operacao "ALTERACAO" calls
                                    ' RegistroWebServiceCaixaAlteracao, which takes no segment.
                                    ' Any other value calls RegistroWebServiceCaixa, which also
                                    ' receives r_segmento.
                                    If modo_operacao = "ALTERACAO" Then
                                        ' The agreement, agency and printed nosso número are
                                        ' cut to 6, 4 and 17 characters before they are sent.
                                        strResgistroBB = RegistroWebServiceCaixaAlteracao(Mid(r_convenio, 1, 6), Mid(r_agencia, 1, 4), Mid(r_nossonumero_layout, 1, 17), r_vencimento, valor_op, Row2("contribuinte"), r_nossonumero)
                                    Else
                                        strResgistroBB = RegistroWebServiceCaixa(Mid(r_convenio, 1, 6), Mid(r_agencia, 1, 4), Mid(r_nossonumero_layout, 1, 17), r_vencimento, valor_op, Row2("contribuinte"), r_nossonumero, r_segmento)
                                    End If


                                    ' Success is recognised only by a reply that starts with
                                    ' "OPERACAO EFETUADA". Any other reply is shown to the
                                    ' user as it is, and nothing is updated.
                                    If Mid(strResgistroBB, 1, 17) <> "OPERACAO EFETUADA" Then
                                        MsgBox(strResgistroBB)
                                    Else
                                        If strResgistroBB.Contains("<QRCODE>") Then
                                            ' The link is taken from character 28 onward, up to
                                            ' 500 characters. This depends on the reply always
                                            ' placing the link at that position.
                                            r_url_qrcode = Mid(strResgistroBB, 28, 500)
                                        End If
                                        'atualizar nosso_numero_seq do tipo de debitos
                                        If tipo_cobranca = "DAM" Then
                                            ' After a successful registration the DAM is marked by
                                            ' its id, so the seq_remessa_registro test skips it on
                                            ' the next emission.
                                            AtualizarSeqRemessa("DAM", 0, seqsistema)

                                            If r_url_qrcode <> "" Then
                                                GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                                            End If
                                        Else
                                            ' Financial and notification slips are marked by their
                                            ' raw nosso número, which is the key the
                                            ' seq_remessa_registro lookup above uses.
                                            AtualizarSeqRemessa("nossonumero", 0, r_nossonumero)

                                            If tipo_cobranca <> "DAM" And tipo_cobranca <> "NOTIFICACAO" And r_url_qrcode <> "" Then
                                                ' The slip was already recorded above without a
                                                ' link. This call writes it again with the link.
                                                GravarCodigoAtualiza(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                     Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                     r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                     "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' A link was already found, so the web service is skipped and the
                            ' slip is only updated with that link.
                            If tipo_cobranca = "DAM" Then
                                ' The sequence is marked even though nothing was sent, because the
                                ' link already shows the slip is known.
                                AtualizarSeqRemessa("DAM", 0, seqsistema)
                                If r_url_qrcode <> "" Then
                                    GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                                End If
                            Else
                                AtualizarSeqRemessa("nossonumero", 0, r_nossonumero)

                                If tipo_cobranca <> "DAM" And tipo_cobranca <> "NOTIFICACAO" And r_url_qrcode <> "" Then
                                    GravarCodigoAtualiza(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                     Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                     r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                     "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                                End If
                            End If
                        End If

                    End If

                    wk_id_impresso = "cxcomregistro"
                End If

                'Sicredi - inicio
                If r_banco = "748" And r_tipo_carteira = "Cob. Simples Com Registro 17/19" Then

                    If tipo_cobranca = "DAM" Then
                        num_nosso_numero = Row2("id").ToString
                        ' An id above 99999 only raises a message and the slip is still built.
                        ' PadLeft never truncates, so the longer id is kept as it is.
                        If num_nosso_numero > 99999 Then
                            MsgBox("Erro ao gerar nosso numero DAM - Favor Entre em contato com suporte técnico!")
                        End If
                        ' Padding to 5 gives a 6-digit DAM number with the prefix, for example id
                        ' 123 gives "900123".
                        num_nosso_numero = num_nosso_numero.PadLeft(5, "0")
                        num_nosso_numero = "9" & num_nosso_numero
                        ' The barcode is built from the number returned by
                        ' BuscaSequenciaNossoDepara, not from num_nosso_numero.
                        ' AtualizaNossoNumeroDepara then stores both numbers together with the
                        ' printed layout from vetor_barra(3).
                        r_sicred_rat = BuscaSequenciaNossoDepara(r_banco, WkExercicio, Row2("vencimento_dam").ToString, CDec(Row2("valor_sugerido").ToString), num_nosso_numero, "DAM")
                        ' For a DAM the year of the due date is passed as the last argument, while
                        ' financial rows pass their own ano.
                        vetor_barra = objBarra748_240REG.GERARBOLETO(r_agencia, r_carteira, r_convenio, r_sicred_rat, CDec(Row2("valor_sugerido").ToString), CType(Row2("vencimento_dam").ToString, Date), Year(Row2("vencimento_dam")).ToString)
                        r_nossonumero_layout = vetor_barra(3)
                        ' The bank is passed as the number 748 here, while
                        ' BuscaSequenciaNossoDepara above receives the text in r_banco.
                        AtualizaNossoNumeroDepara(748, WkExercicio, r_sicred_rat, num_nosso_numero, Row2("vencimento_dam"), CDec(Row2("valor_sugerido").ToString), r_nossonumero_layout)
                        objGeral.GravarEmissaoTitulo("DAM", Now.Date, num_nosso_numero, Row2("vencimento_dam").ToString, CDec(Row2("valor_sugerido").ToString), Row2("contribuinte").ToString, 0, Row2("id").ToString, 0, 0, 1, 0, 0, id_tipo_arrecadacao, "N") 'codarrecadacao
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            num_nosso_numero = Row2("notificacao_numero").ToString & Mid(Row2("notificacao_exercicio").ToString(), 3, 2)
                            ' Notification numbers are padded to 6 with a leading 8, one digit
                            ' more than the 5-digit DAM padding of this bank.
                            num_nosso_numero = num_nosso_numero.PadLeft(6, "0")
                            num_nosso_numero = "8" & num_nosso_numero
                            If r_tipo_carteira = "Cobrança 240 Posições" Then
                                vetor_barra = objBarra748_240REG.GERARBOLETO(r_agencia, r_segmento, r_convenio, num_nosso_numero, CDec(Row2("total").ToString), CType(Row2("vencimento").ToString, Date), Year(Row2("vencimento")).ToString)
                                objGeral.GravarEmissaoTitulo("NOTIFICACAO", Now.Date, num_nosso_numero, Row2("vencimento").ToString, CDec(Row2("total").ToString), Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, id_tipo_arrecadacao, "N")
                            Else
                                ' Notifications are built from num_nosso_numero directly, without
                                ' a BuscaSequenciaNossoDepara lookup and without an emission-title
                                ' record.
                                vetor_barra = objBarra748_240REG.GERARBOLETO(r_agencia, r_carteira, r_convenio, num_nosso_numero, CDec(Row2("total").ToString), CType(Row2("vencimento").ToString, Date), Year(Row2("vencimento")).ToString)
                            End If
                        Else
                            valor_op = CDec(Row2("valor").ToString)

                            If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                If ExpFinanceiro <> 0 Then
                                    valor_op = valor_op - ExpFinanceiro
                                End If
                                valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    valor_op = valor_op + ExpFinanceiro
                                End If

                            End If

                            Dim exercicio_cad As Integer
                            exercicio_cad = WkExercicio
                            ' IPTU prints take the exercise from the ano filter, and other
                            ' prints use WkExercicio. In the IPTU case ano must be numeric,
                            ' because it is assigned to an Integer.
                            If FrmEmissaoBoleto.TxtTipoImpressao.Text = "IPTU" Then
                                exercicio_cad = ano
                            End If

                            ' The nosso número sequence is looked up by the chosen exercise,
                            ' due date, value and the row's nosso número.
                            r_sicred_rat = BuscaSequenciaNossoDepara(r_banco, exercicio_cad, Row2("vencimento").ToString, valor_op, Row2("nossonumero").ToString, "")
                            vetor_barra = objBarra748_240REG.GERARBOLETO(r_agencia, r_carteira, r_convenio, r_sicred_rat, valor_op, CType(Row2("vencimento").ToString, Date), Row2("ano").ToString)
                            r_nossonumero_layout = vetor_barra(3)
                            AtualizaNossoNumeroDepara(748, exercicio_cad, r_sicred_rat, Row2("nossonumero").ToString, Row2("vencimento"), valor_op, r_nossonumero_layout)
                            objGeral.GravarEmissaoTitulo(tipo_cobranca, Now.Date, Row2("nossonumero").ToString, Row2("vencimento").ToString, valor_op, Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString, Row2("cddivida").ToString, Row2("cdsubdivida").ToString, id_tipo_arrecadacao, "S") 'codarrecadacao
                        End If
                    End If

                    ' This overwrites the layout read from vetor_barra(3) above. The Count = 4
                    ' check below restores it.
                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        r_nossonumero_layout = num_nosso_numero
                        r_nossonumero = num_nosso_numero
                    Else
                        r_nossonumero_layout = Row2("nossonumero").ToString
                        r_nossonumero = Row2("nossonumero").ToString
                    End If

                    If vetor_barra.Count = 4 Then
                        r_nossonumero_layout = vetor_barra(3).ToString
                    Else
                        r_nossonumero_layout = r_nossonumero_layout & " " & vetor_barra(2).ToString
                    End If

                    ' The payment place joins the agency, wallet and agreement with dots.
                    r_localpagamento = r_agencia & "." & r_carteira & "." & r_convenio
                    r_codigobarra = vetor_barra(0).ToString
                    r_linhadigitavel = vetor_barra(1).ToString
                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                    End If


                    If tipo_cobranca = "DAM" Then
                        ' A DAM looks for a stored link only when r_url_qrcode holds none, so a
                        ' link left from an earlier row stops this lookup.
                        If r_url_qrcode = "" Then
                            Dim DsTmp2 = New DataSet
                            ' Here nossonumero_bw is compared as text, while the bank 001 path
                            ' casts it to bigint, so leading zeros change the match only here.
                            Dim Da4 = New SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where nossonumero_bw = @nossonumero_bw", conn)
                            Da4.SelectCommand.Parameters.Add("@nossonumero_bw", SqlDbType.VarChar).Value = r_nossonumero
                            Da4.Fill(DsTmp2)
                            If DsTmp2.Tables(0).Rows.Count > 0 Then
                                Dim Row4 As DataRow = DsTmp2.Tables(0).Rows(0) 'pega o primeiro debito/parcela
                                If Not IsDBNull(Row4("url_qrcode")) Then
                                    r_url_qrcode = Row4("url_qrcode").ToString
                                End If
                            End If
                        End If

                        ' API registration runs only when no link is stored and
                        ' registrowebservice is "S". GerarBoletoSicred returns "Erro" on
                        ' failure and the link otherwise. The link is kept in
                        ' tb_retorno_remessa, where the lookup above finds it on the next
                        ' emission.
                        If r_url_qrcode = "" Then
                            If r_registrowebservice = "S" Then
                                ' The API receives the printed nosso número set just above, the
                                ' agreement joined with the agency as one argument, and the agency
                                ' again on its own.
                                strErro = GerarBoletoSicred(r_convenio, Row2("contribuinte").ToString, r_nossonumero_layout, Row2("vencimento_dam").ToString, CDec(Row2("valor_sugerido").ToString), r_key_api, r_convenio & r_agencia, r_codigoacesso, r_endpoint, r_agencia, r_carteira, r_url_api)
                                If strErro = "Erro" Then
                                    MsgBox("Erro no Registro do Boleto!")
                                Else
                                    r_url_qrcode = strErro
                                    ' Comparing a String with Nothing treats it as "", so an empty
                                    ' reply also lands here, and no return record or sequence mark
                                    ' is written.
                                    If r_url_qrcode = Nothing Then
                                        r_url_qrcode = ""
                                    Else
                                        ' The link is stored with the status text "P1" and a note
                                        ' that marks it as registered through the API, so the
                                        ' lookup above finds it next time.
                                        GravarRetornoRemessa(r_banco, 0, r_convenio, r_nossonumero_layout, 0, r_nossonumero, CDec(Row2("valor_sugerido").ToString), Row2("vencimento_dam").ToString, "P1", r_url_qrcode, "", "REGISTRO VIA API")
                                        AtualizarSeqRemessa("DAM", 0, seqsistema)
                                    End If
                                End If
                            End If
                        End If
                        ' The DAM is recorded once, with the link found or registered above, or
                        ' with "" when neither worked.
                        GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            GravarCodigo(Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                        Else
                            If CInt(BuscaDebitoAnterior(WkExercicio, Row2("sistema"), Row2("seqsistema"))) > 0 Then
                                clausulaemissao = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                clausulaemissao = ""
                            End If

                            If r_url_qrcode = "" Then
                                Dim DsTmp2 = New DataSet
                                Dim Da4 = New SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where nossonumero_bw = @nossonumero_bw", conn)
                                ' Financial rows look up their link by the stored nosso número as
                                ' text, not by the printed number.
                                Da4.SelectCommand.Parameters.Add("@nossonumero_bw", SqlDbType.VarChar).Value = Row2("nossonumero").ToString
                                ' Waits up to 240 seconds, against the 30-second default of
                                ' SqlCommand.
                                Da4.SelectCommand.CommandTimeout = 240
                                Da4.Fill(DsTmp2)
                                If DsTmp2.Tables(0).Rows.Count > 0 Then
                                    Dim Row4 As DataRow = DsTmp2.Tables(0).Rows(0) 'pega o primeiro debito/parcela
                                    If Not IsDBNull(Row4("url_qrcode")) Then
                                        r_url_qrcode = Row4("url_qrcode").ToString
                                    End If
                                End If
                            End If

                            ' Carnê installments and covers are never registered through the
                            ' API here. They print with a stored link or with none.
                            If r_url_qrcode = "" And tipo_cobranca <> "carne_iptu_parcela" And tipo_cobranca <> "carne_iptu_capa" And tipo_cobranca <> "carne_iptu_recibo" And tipo_cobranca <> "carne_isstx_parcela" And tipo_cobranca <> "carne_isstx_capa" Then
                                If r_registrowebservice = "S" Then
                                    strErro = GerarBoletoSicred(r_convenio, Row2("contribuinte").ToString, r_nossonumero_layout, Row2("vencimento").ToString, valor_op, r_key_api, r_convenio & r_agencia, r_codigoacesso, r_endpoint, r_agencia, r_carteira, r_url_api)

                                    If strErro = "Erro" Then
                                        MsgBox("Erro no Registro do Boleto!")
                                    Else
                                        r_url_qrcode = strErro
                                        If r_url_qrcode = Nothing Then
                                            r_url_qrcode = ""
                                        Else
                                            GravarRetornoRemessa(r_banco, 0, r_convenio, r_nossonumero_layout, 0, r_nossonumero, valor_op, Row2("vencimento").ToString, "P1", r_url_qrcode, "", "REGISTRO VIA API")
                                            AtualizarSeqRemessa("nossonumero", 0, r_nossonumero)
                                        End If
                                    End If
                                End If
                            End If

                            GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                     Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                     r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                     "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                            ' This is cleared so the next row looks up its own link instead of
                            ' keeping this one.
                            r_url_qrcode = ""
                        End If
                    End If
                    wk_id_impresso = "748comregistro"
                End If
                'Sicredi - Fim
                'Arrecadação
                If r_tipo_carteira = "Arrecadação" Then
                    'Gera o nosso número conforme tipo de cobrança
                    If tipo_cobranca = "DAM" Then
                        num_nosso_numero = Row2("id").ToString
                        ' A collection DAM pads the id to 16 digits, which gives 17 with the
                        ' prefix. Example: id 123 gives "90000000000000123".
                        num_nosso_numero = num_nosso_numero.PadLeft(16, "0")
                        num_nosso_numero = "9" & num_nosso_numero
                        valor_op = CDec(Row2("valor_sugerido").ToString)
                        ' For a DAM, the value without the fee is the suggested value itself, with
                        ' no discount applied.
                        valor_imposto_sem_exped = CDec(Row2("valor_sugerido").ToString)
                        ' The DAM barcode always uses installment 1. Financial rows pass their
                        ' own parcela instead.
                        r_codigobarra = objArrecadacao.GERACODIGODEBARRA(r_convenio, Row2("valor_sugerido").ToString, num_nosso_numero, Row2("vencimento_dam").ToString, 1, r_recebe_aposvencto, r_segmento)
                        r_linhadigitavel = objArrecadacao.LinhaDigitavel(r_codigobarra)
                        ' A PIX QR code for a collection slip is created only for bank 001
                        ' with all seven PIX settings filled. The barcode is sent as the
                        ' collection guide code.
                        If r_conven_pix <> "" And r_chave_aleatoria <> "" And r_cliente_id <> "" And r_cliente_secret <> "" And r_endpoint <> "" And r_url_api <> "" And r_key_api <> "" And r_banco = "001" Then
                            objPixBBMap.numeroConvenio = r_conven_pix
                            objPixBBMap.indicadorCodigoBarras = "S"
                            objPixBBMap.codigoGuiaRecebimento = r_codigobarra
                            objPixBBMap.valorOriginalSolicitacao = CDec(Row2("valor_sugerido").ToString)
                            objPixBBMap.nomeDevedor = ""
                            'codigoSolicitacao:
                            objPixBBMap.codigoSolicitacaoBancoCentralBrasil = r_chave_aleatoria
                            r_url_qrcode = objPixBB.GerarQrCodePix(objPixBBMap, CDate(Mid(Row2("vencimento_dam").ToString, 1, 10) & " 20:59:58 PM"), r_cliente_id, r_cliente_secret, r_endpoint, r_url_api, r_key_api)
                            If r_url_qrcode.Contains("Erro") Then
                                MsgBox("Erro na geração do pix para guia solicitada!")
                                r_url_qrcode = ""
                            End If
                        End If
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            num_nosso_numero = Row2("notificacao_numero").ToString & Mid(Row2("notificacao_exercicio").ToString(), 3, 2)
                            num_nosso_numero = num_nosso_numero.PadLeft(16, "0")
                            num_nosso_numero = "8" & num_nosso_numero
                            valor_op = CDec(Row2("total").ToString)
                            ' Notifications in this wallet get a barcode with installment 1 and no
                            ' PIX request.
                            r_codigobarra = objArrecadacao.GERACODIGODEBARRA(r_convenio, Row2("total").ToString, num_nosso_numero, Row2("vencimento").ToString, 1, r_recebe_aposvencto, r_segmento)
                            r_linhadigitavel = objArrecadacao.LinhaDigitavel(r_codigobarra)

                        Else
                            ' When a water invoice has parcelamento_valor above 0, the invoice
                            ' and the installment entry are merged into a new DAM. Example:
                            ' valor 80.00 and parcelamento_valor 20.00 give a DAM of 100.00.
                            If tipo_cobranca = "fatura_agua" Then
                                'tratar pagamento boleto agua no formulario oficial de impressão
                                If Row2("parcelamento_valor") > 0 Then
                                    'gerar dam
                                    'adicionar ao valor o valor de entrada
                                    valor_op = CDec(Row2("valor") + Row2("parcelamento_valor"))

                                    ' L_valor holds what GravarDAM returns. That value becomes
                                    ' the DAM id for the detail rows and, padded, the nosso
                                    ' número. The invoice detail is recorded with its own
                                    ' valor, without the entry.
                                    L_valor = GravarDAM(Row2("contribuinte"), CDate(Row2("vencimento")), valor_op, 0, 0, 0, valor_op, WkCodUsuario, 0)
                                    ' The invoice's own debt is the first detail row of the new
                                    ' DAM, recorded at its stored valor and due date.
                                    GravaDamDet(L_valor, Row2("contribuinte"), Row2("sistema"), Row2("seqsistema"), Row2("ano"), Row2("mes"), Row2("parcela"), Row2("cddivida"), Row2("cdsubdivida"), CDec(Row2("valor")), CDate(Row2("vencimento")))

                                    'inserir também, componentes dos parcelamentos agua
                                    Dim DsTmp2 = New DataSet
                                    ' Adds the linked installment debts for the same
                                    ' registration, year and month: sistema 1, cddivida above
                                    ' 0, and a link that has not been excluded.
                                    Dim Da4 = New SqlDataAdapter("SELECT dbo.tb_cadastro_financeiro.contribuinte, dbo.tb_cadastro_financeiro.sistema, dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.ano, dbo.tb_cadastro_financeiro.mes, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.cddivida, dbo.tb_cadastro_financeiro.cdsubdivida, dbo.tb_cadastro_financeiro.valor, dbo.tb_cadastro_financeiro.vencimento FROM dbo.tb_agua_vinculo_parcelamento INNER JOIN dbo.tb_cadastro_financeiro ON dbo.tb_agua_vinculo_parcelamento.nossonumero = dbo.tb_cadastro_financeiro.nossonumero AND dbo.tb_agua_vinculo_parcelamento.cadastro = dbo.tb_cadastro_financeiro.seqsistema where dbo.tb_cadastro_financeiro.sistema=1 and dbo.tb_cadastro_financeiro.cddivida>0 and dbo.tb_agua_vinculo_parcelamento.dt_exclusao is null and dbo.tb_agua_vinculo_parcelamento.cadastro=@cadastro_vinculo and dbo.tb_agua_vinculo_parcelamento.ano_vencimento=@ano_vinculo and dbo.tb_agua_vinculo_parcelamento.mes_vencimento=@mes_vinculo", conn)
                                    Da4.SelectCommand.Parameters.Add("@cadastro_vinculo", SqlDbType.Int).Value = Row2("seqsistema")
                                    Da4.SelectCommand.Parameters.Add("@ano_vinculo", SqlDbType.Int).Value = Row2("ano")
                                    Da4.SelectCommand.Parameters.Add("@mes_vinculo", SqlDbType.Int).Value = Row2("mes")
                                    ' Waits up to 240 seconds, against the 30-second default
                                    ' of SqlCommand.
                                    Da4.SelectCommand.CommandTimeout = 240
                                    Da4.Fill(DsTmp2)
                                    For Each RowParc As DataRow In DsTmp2.Tables(0).Rows
                                        ' Each linked installment debt becomes another detail row
                                        ' of the same DAM, with its own value and due date.
                                        GravaDamDet(L_valor, RowParc("contribuinte"), RowParc("sistema"), RowParc("seqsistema"), RowParc("ano"), RowParc("mes"), RowParc("parcela"), RowParc("cddivida"), RowParc("cdsubdivida"), CDec(RowParc("valor")), CDate(RowParc("vencimento")))
                                    Next
                                    Da4 = Nothing
                                    'gerar a guia dam
                                    num_nosso_numero = CStr(L_valor)
                                    num_nosso_numero = num_nosso_numero.PadLeft(16, "0")
                                    num_nosso_numero = "9" & num_nosso_numero
                                    ' The barcode encodes the merged value and the invoice's due
                                    ' date with installment 1, as for any DAM.
                                    r_codigobarra = objArrecadacao.GERACODIGODEBARRA(r_convenio, valor_op, num_nosso_numero, Row2("vencimento"), 1, r_recebe_aposvencto, r_segmento)
                                    r_linhadigitavel = objArrecadacao.LinhaDigitavel(r_codigobarra)
                                Else
                                    'fluxo normal
                                    valor_op = CDec(Row2("valor").ToString)
                                    valor_imposto_sem_exped = CDec(Row2("valor").ToString)
                                    ' In exemption mode no barcode is built for the row.
                                    If FrmEmissaoBoleto.TxtIsento.Text = "" Then

                                        If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                            If ExpFinanceiro <> 0 Then
                                                valor_op = valor_op - ExpFinanceiro
                                            End If
                                            valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                            If ExpFinanceiro <> 0 Then
                                                valor_op = valor_op + ExpFinanceiro
                                            End If

                                        End If

                                        r_codigobarra = objArrecadacao.GERACODIGODEBARRA(r_convenio, valor_op, Row2("nossonumero").ToString, Row2("vencimento").ToString, Row2("parcela").ToString, r_recebe_aposvencto, r_segmento)
                                        r_linhadigitavel = objArrecadacao.LinhaDigitavel(r_codigobarra)

                                        ' IPTU carnê covers and receipts get no PIX charge.
                                        If tipo_cobranca <> "carne_iptu_recibo" And tipo_cobranca <> "carne_iptu_capa" Then
                                            If r_conven_pix <> "" And r_chave_aleatoria <> "" And r_cliente_id <> "" And r_cliente_secret <> "" And r_endpoint <> "" And r_url_api <> "" And r_key_api <> "" And r_banco = "001" Then
                                                'gera o pix BB, recuperando url_qrcode
                                                r_url_qrcode = BuscaUrlPix(r_banco, Row2("nossonumero"), Row2("vencimento"), valor_op, Row2("sistema"), Row2("seqsistema"), Row2("ano"), Row2("mes"), Row2("parcela"))
                                                If r_url_qrcode = "" Then
                                                    objPixBBMap.numeroConvenio = r_conven_pix
                                                    objPixBBMap.indicadorCodigoBarras = "S"
                                                    objPixBBMap.codigoGuiaRecebimento = r_codigobarra
                                                    objPixBBMap.valorOriginalSolicitacao = valor_op
                                                    objPixBBMap.nomeDevedor = ""
                                                    'codigoSolicitacao:
                                                    objPixBBMap.codigoSolicitacaoBancoCentralBrasil = r_chave_aleatoria
                                                    r_url_qrcode = objPixBB.GerarQrCodePix(objPixBBMap, CDate(Mid(Row2("vencimento").ToString, 1, 10) & " 20:59:58 PM"), r_cliente_id, r_cliente_secret, r_endpoint, r_url_api, r_key_api)
                                                    If r_url_qrcode.Contains("Erro") Then
                                                        MsgBox("Erro na geração do pix para guia solicitada! - " & r_url_qrcode)
                                                        r_url_qrcode = ""
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                'fluxo normal
                                valor_op = CDec(Row2("valor").ToString)
                                ' This path repeats the water invoice's normal flow for every
                                ' other kind of charge, and valor_imposto_sem_exped keeps the
                                ' stored value from before any discount.
                                valor_imposto_sem_exped = CDec(Row2("valor").ToString)
                                If FrmEmissaoBoleto.TxtIsento.Text = "" Then

                                    If (valor_op <> 0.0) And (desconto_unica <> 0) And (Row2("parcela") = 0) Then
                                        If ExpFinanceiro <> 0 Then
                                            valor_op = valor_op - ExpFinanceiro
                                        End If
                                        valor_op = valor_op - Math.Round(((valor_op / 100) * desconto_unica), 2)
                                        If ExpFinanceiro <> 0 Then
                                            valor_op = valor_op + ExpFinanceiro
                                        End If

                                    End If

                                    r_codigobarra = objArrecadacao.GERACODIGODEBARRA(r_convenio, valor_op, Row2("nossonumero").ToString, Row2("vencimento").ToString, Row2("parcela").ToString, r_recebe_aposvencto, r_segmento)
                                    r_linhadigitavel = objArrecadacao.LinhaDigitavel(r_codigobarra)

                                    If tipo_cobranca <> "carne_iptu_recibo" And tipo_cobranca <> "carne_iptu_capa" Then
                                        If r_conven_pix <> "" And r_chave_aleatoria <> "" And r_cliente_id <> "" And r_cliente_secret <> "" And r_endpoint <> "" And r_url_api <> "" And r_key_api <> "" And r_banco = "001" Then
                                            'gera o pix BB, recuperando url_qrcode
                                            r_url_qrcode = BuscaUrlPix(r_banco, Row2("nossonumero"), Row2("vencimento"), valor_op, Row2("sistema"), Row2("seqsistema"), Row2("ano"), Row2("mes"), Row2("parcela"))
                                            If r_url_qrcode = "" Then
                                                objPixBBMap.numeroConvenio = r_conven_pix
                                                objPixBBMap.indicadorCodigoBarras = "S"
                                                objPixBBMap.codigoGuiaRecebimento = r_codigobarra
                                                objPixBBMap.valorOriginalSolicitacao = valor_op
                                                objPixBBMap.nomeDevedor = ""
                                                'codigoSolicitacao:
                                                objPixBBMap.codigoSolicitacaoBancoCentralBrasil = r_chave_aleatoria
                                                r_url_qrcode = objPixBB.GerarQrCodePix(objPixBBMap, CDate(Mid(Row2("vencimento").ToString, 1, 10) & " 20:59:58 PM"), r_cliente_id, r_cliente_secret, r_endpoint, r_url_api, r_key_api)
                                                If r_url_qrcode.Contains("Erro") Then
                                                    MsgBox("Erro na geração do pix para guia solicitada! - " & r_url_qrcode)
                                                    r_url_qrcode = ""
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If

                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        r_nossonumero_layout = num_nosso_numero
                        r_nossonumero = num_nosso_numero
                    Else
                        ' Carnê covers and receipts carry nosso número "0".
                        If tipo_cobranca = "carne_iptu_capa" Or tipo_cobranca = "carne_iptu_recibo" Then
                            r_nossonumero_layout = "0"
                            r_nossonumero = "0"
                        Else
                            r_nossonumero_layout = Row2("nossonumero").ToString
                            r_nossonumero = Row2("nossonumero").ToString
                        End If
                    End If

                    r_nossonumero_layout = r_nossonumero_layout
                    r_localpagamento = r_agencia & " / " & r_convenio

                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & (Row2("contribuinte").ToString & "-" & Row2("sistema").ToString & "-" & Row2("seqsistema").ToString & "-" & Row2("ano").ToString & "-" & Row2("mes").ToString & "-" & Row2("parcela").ToString) & "-" & (Row2("cddivida").ToString & "-" & Row2("cdsubdivida").ToString)
                    End If


                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, str_obs_sicred, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, r_url_qrcode)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            GravarCodigo(Row2("contribuinte").ToString, 0, Row2("notificacao_numero").ToString, Row2("notificacao_exercicio").ToString, 0, 1, 0, 0, CDec(Row2("total").ToString), Row2("vencimento").ToString, r_banco, num_nosso_numero, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                        Else
                            ' valor_op is reset to 0 at the top of each row, so 0 here means
                            ' no step above set a value for this row, and the stored valor is
                            ' used.
                            If valor_op = 0 Then
                                valor_op = CDec(Row2("valor").ToString)
                            End If
                            If FrmEmissaoBoleto.TxtIsento.Text = "" Then
                                ' The BuscaDados result goes in the observation position of
                                ' GravarCodigo, where other branches pass "".
                                r_obsInadimp = BuscaDados(WkExercicio, Row2("sistema"), Row2("seqsistema"))

                                If CInt(BuscaDebitoAnterior(WkExercicio, Row2("sistema"), Row2("seqsistema"))) > 0 Then
                                    clausulaemissao = "Cadastro Consta Débito(s) Anteriore(s)"
                                Else
                                    clausulaemissao = ""
                                End If

                                ' A cover is recorded with 0 in the raw nosso número position.
                                ' Other kinds pass their stored number.
                                If tipo_cobranca = "carne_iptu_capa" Then
                                    GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                                        Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                                        r_banco, 0, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                                        r_obsInadimp, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                                Else
                                    GravarCodigo(Row2("contribuinte").ToString, Row2("sistema").ToString, Row2("seqsistema").ToString, Row2("ano").ToString, Row2("mes").ToString, Row2("parcela").ToString,
                                                                        Row2("cddivida").ToString, Row2("cdsubdivida").ToString, valor_op, Row2("vencimento").ToString,
                                                                        r_banco, Row2("nossonumero").ToString, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra,
                                                                        r_obsInadimp, r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                                End If
                            Else
                                ' Exemption rows use the sistema filter and the row's cadastro, in
                                ' the same way as the bank 104 exemption path.
                                r_obsInadimp = BuscaDados(WkExercicio, sistema, Row2("cadastro"))

                                clausulaemissao = ""

                                ' In exemption mode only covers and receipts are recorded
                                ' here.
                                If tipo_cobranca = "carne_iptu_capa" Or tipo_cobranca = "carne_iptu_recibo" Then
                                    ' The exemption record reuses the print fields set above and
                                    ' takes the current time as its due date.
                                    GravarCodigo(Row2("contribuinte").ToString, sistema, Row2("cadastro").ToString, Row2("exercicio").ToString, 0, 0, 0, 0, valor_op, Now, r_banco, 0, r_nossonumero_layout, "", r_localpagamento, r_linhadigitavel, r_codigobarra, "", r_endereco, r_endereco_contribuinte, instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, clausulaemissao, r_url_qrcode, valor_imposto_sem_exped)
                                End If
                            End If

                        End If
                    End If
                    wk_id_impresso = "Arrecadacao"
                End If

                ' Lets the form repaint and handle input between rows.
                My.Application.DoEvents()

                ' The message does not stop the loop. The print control is still recorded for
                ' this row.
                If r_nossonumero = "" Then
                    MsgBox("Erro na geração do nosso numero, contate o suporte técnico")
                End If

                ' One print-control record is written per row, outside exemption mode, after
                ' the bank branch has run.
                If FrmEmissaoBoleto.TxtIsento.Text = "" Then
                    ' The control record gets the raw number, the value charged on the slip and
                    ' the collection type. Where a branch left valor_op at 0, 0 is recorded.
                    objGeral.GravarControleImpressao(r_nossonumero, valor_op, id_tipo_arrecadacao)
                End If

            Next
            ' Assigning to the function name sets the value returned when the Function ends after
            ' the loop.
            GeraImpressao = wk_id_impresso

        Catch ex As Exception
            ' Any failure ends the whole run, including a missing tb_tipo_arrecadacao row or a
            ' value that cannot be converted. Slips recorded for earlier rows stay recorded,
            ' because nothing here rolls them back.
            MsgBox(ex.Message)
            Return "Erro"
        End Try


    End Function

End Class
