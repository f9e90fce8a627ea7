' Generates payment slips for municipal debts, DAM guides, notifications, temporary payment guides
' and water bills, and records each one for later printing. GeraImpressao first reads the
' collection type. Its bank code and layout text decide which bank block runs. It then loads the
' source rows for tipo_cobranca and walks them in order. Inside the loop a block builds the bank
' number, gets the barcode and typeable line from a per-bank builder, may create a Pix charge or
' an online registration, and then writes the slip through GravarCodigo or GravarCodigoDam.
' Working variables are declared once before the loop and shared by all rows, and each row is
' written to the print control unless exemptions are being printed.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Security.Cryptography.X509Certificates
Partial Public Class dbEmissao_Boleto
    ''' <summary>
    ''' Builds, records and optionally registers one slip per selected debt. Bank and layout come
    ''' from tb_tipo_arrecadacao, and each bank block below runs only for its own bank and type.
    ''' tipo_cobranca chooses the source rows: DAM, NOTIFICACAO, PAGAMENTO, fatura_agua, or
    ''' otherwise debts from tb_cadastro_financeiro.
    ''' </summary>
    Public Function GeraImpressao(ByVal id_tipo_arrecadacao As Integer, ByVal contribuinte As String, ByVal sistema As String, ByVal seqsistema As String, ByVal ano As String, ByVal mes As String, parcela As String, cddivida As String, cdsubdivida As String, instrucoes As String, descricao_debito As String, tipo_cobranca As String, desconto_unica As Decimal, ByVal seqsistemafinal As String, gerar As String, ExpFinanceiro As Decimal, Expediente As Decimal, tipo_impressao As String, logr_ini As String, logr_fin As String, modo_operacao As String) As Object
        ' Every failure inside this block comes back to the caller as the text "Erro", never as an
        ' exception. A caller must therefore compare the returned string to tell a failed run from
        ' a layout name such as "Arrecadacao".
        Try
            ' Holds the DAM number created for a water bill that carries an installment value.
            ' Only the fatura_agua path of the collection-agreement block assigns it. Its digits
            ' then become the number placed in that bill's barcode.
            Dim NumeroDamAgua As Double = 0
            Dim arrayImpressos As New List(Of String)

            ' Result of the method. Each bank block overwrites it on every row, so after the loop
            ' it names the block that ran last. It stays empty when no block matches the
            ' configured bank and type, or when there are no rows.
            Dim wkTipoBoleto As String = ""
            ' One builder per bank layout. Every block reads lista(0) as the barcode and lista(1)
            ' as the typeable line. Some blocks also read lista(2) for a check part or lista(3)
            ' for a formatted number. So a builder used here must return at least two items, and
            ' more where a block reads them.
            Dim objBarraBBSemRegistro As New dbBarraBBSemRegistro
            Dim objBarraCaixaFederalSR As New dbBarraCaixaFederalSR
            Dim objBarraCaixaFederalRG As New dbBarraCaixaFederalRG
            Dim obj033SemRegistro As New dbBarra033SemRegistro
            Dim obj033_240 As New dbBarra033_240
            Dim obj033REG As New dbBarra033_240REG
            Dim objBarraBradesco As New dbBarra237SemRegistro
            Dim objBarraSicredi As New dbBarra748_240Reg
            ' Builds the collection-agreement barcode and its typeable line for the "Arrecadação"
            ' type. Unlike the slip builders, it returns the barcode as text, and the typeable
            ' line is derived from that text in a second call.
            Dim ObjArrecad As New dbArrecadacao
            Dim NossonumeroRegistro As Decimal = 0

            ' Request for the barcode-linked Pix QR code used only by the collection-agreement
            ' block. The same instance serves every row. Each use sets all six request fields
            ' again before GerarQrCodePix, so a field left over from an earlier row is never sent.
            Dim objPix As New dbPixBBMap
            ' Charge request for the bank 001 Pix-enabled slip. It is created once and reused for
            ' every row. Its fields are reassigned before each GerarBBCobranca call, and pagador
            ' receives a fresh dbPagador each time.
            Dim objCobrancaBB As New dbCobrancaBBApi

            ' Items returned by the builder of the current block. It is replaced by whichever
            ' builder call runs for the row, and the block then reads barcode, typeable line and
            ' any extra items from it.
            Dim lista As System.Collections.ArrayList = New ArrayList()

            ' These settings are copied once from the collection-type row before the loop and are
            ' shared by every row. Changing the configuration while the loop runs has no effect on
            ' this call.
            Dim boleto_banco As String = ""
            Dim boleto_tipo As String = ""
            Dim boleto_convenio As String = ""
            Dim boleto_carteira As String = ""
            Dim boleto_agencia As String = ""
            Dim boleto_conta As String = ""
            Dim linhadigitavel As String = ""
            Dim codigobarra As String = ""
            ' Number as printed on the slip and handed to the recording calls for the CNAB file.
            ' Each block starts from the plain number and then reformats it its own way, for
            ' example by padding and prefixing the agreement, or by appending a check part
            ' returned by the builder.
            Dim Str_nossonumero_fatura As String = ""
            ' Unformatted number used as the key for lookups in tb_retorno_remessa, tb_dam and
            ' tb_nossonumero, for the sequence updates and for the print control at the end of
            ' each row.
            Dim str_nossonumero_barra As String = ""
            ' Number actually sent to the 748 builder, obtained from BuscaSequenciaNossoDepara.
            ' The DAM or debt number is kept apart in nossonumero or the row, and
            ' AtualizaNossoNumeroDepara stores the link between the two.
            Dim Nosso_numero_refatura As String = ""
            ' Agency text printed on the slip. Each bank block composes it differently from
            ' agency, account, agreement and carteira.
            Dim str_agencia As String = ""
            ' Source rows for the loop. Exactly one of the query branches below fills it, chosen
            ' by tipo_cobranca and by the exemption box on the form.
            Dim Dt1 As New DataSet
            Dim comando As String
            ' Value charged on the current slip after any single-payment discount. It is reset to
            ' 0 for each row and is read by GravarCodigo, the Pix calls, the online registrations
            ' and the print control.
            Dim wkValorDoc As Decimal = 0
            ' Row value before any discount. Only the collection-agreement block assigns it. Every
            ' other block passes on the 0 set at the start of the row.
            Dim wkValorDelRegistro As Decimal = 0
            Dim wkObservacao As String = ""
            Dim wkDebitoAnterior As String = ""
            ' Passed unchanged to the collection-agreement barcode builder and used nowhere else
            ' in this method.
            Dim wkRecebeAposVencto As String = ""
            ' Used in several ways. HIBRIDO enables the bank 001 Pix charge. The value is passed
            ' to the collection-agreement barcode builder and to the 104 registration call, and in
            ' one 748 notification call it takes the place of the carteira.
            Dim wkSegmento As String = ""
            ' The seven Pix settings from wkConvenioPix to wkAppKey are checked together. Pix is
            ' created only when all of them hold text, so one empty setting turns Pix off for the
            ' whole run.
            Dim wkConvenioPix As String = ""
            Dim wkChaveAleatoria As String = ""
            Dim wkClientId As String = ""
            Dim wkClientSecret As String = ""
            Dim wkTokenEndpoint As String = ""
            Dim wkUrlApi As String = ""
            Dim wkAppKey As String = ""
            Dim wkUrlPix As String = ""
            ' Only the exact text "S" enables online registration in the 104 registered block and
            ' the 748 block. Any other value, including lower-case "s", leaves registration off.
            Dim wkRegistroWebService As String = ""
            ' Passed only to GerarBoletoSicred in the 748 block.
            Dim wkCodigoAcesso As String = ""
            Dim wkRetornoRegistro As String = ""
            ' Due date passed to the 104 registration calls. It is set inside the 104 registered
            ' block before those calls, from vencimento_dam for DAM and from vencimento otherwise.
            Dim dtVencimentoCaixa As Date

            Dim Dt2 As New DataSet
            ' The join with tb_cadbanc turns the bank id stored on the collection type into the
            ' bank code read below as banc. Because id_tipo_arrecadacao is an Integer, the
            ' concatenated text is always a plain number.
            Dim daa As SqlDataAdapter = New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & id_tipo_arrecadacao & "" & "", conn)
            daa.Fill(Dt2)
            ' Throws when id_tipo_arrecadacao has no row, which the Catch turns into "Erro".
            Dim row As DataRow = Dt2.Tables(0).Rows(0)
            ' Bank code as text, compared by each block with "001", "237", "033", "104" or "748".
            ' A code stored with different padding matches no block, and the method then returns
            ' an empty layout name.
            boleto_banco = row("banc").ToString()
            ' Layout text. The pair of bank code and this text selects the block that runs. The
            ' type "Arrecadação" runs the collection-agreement block whatever the bank, and that
            ' block can run on the same row as a bank block when both conditions hold.
            boleto_tipo = row("tipo").ToString()
            boleto_convenio = row("convenio_cedente").ToString()
            ' Only the first two characters of the carteira are kept. The Caixa blocks compare
            ' them with "SR" and "RG".
            boleto_carteira = Mid(row("carteira").ToString(), 1, 2)
            boleto_agencia = row("agencia").ToString()
            boleto_conta = row("conta").ToString()

            wkRecebeAposVencto = row("recebe_aposvencto").ToString()
            wkSegmento = row("segmento").ToString()
            wkConvenioPix = row("convenioPix").ToString()
            wkChaveAleatoria = row("chaveAleatoria").ToString()
            wkClientId = row("clientId").ToString()
            wkClientSecret = row("clientSecret").ToString()
            wkTokenEndpoint = row("tokenEndpoint").ToString()
            wkUrlApi = row("urlApi").ToString()
            wkAppKey = row("appKey").ToString()
            wkCodBarInativo = row("codbar_inativo").ToString()
            wkRegistroWebService = row("registrowebservice").ToString()
            wkCodigoAcesso = row("codigoacesso").ToString()

            ' These three types read the single record whose id is seqsistema, so seqsistema must
            ' hold an integer. A value that does not convert to Int makes the fill throw, and the
            ' Catch returns "Erro".
            If tipo_cobranca = "DAM" Or tipo_cobranca = "PAGAMENTO" Or tipo_cobranca = "NOTIFICACAO" Then
                If tipo_cobranca = "DAM" Then
                    ' Columns read later from a DAM row include id, valor_sugerido, vencimento_dam
                    ' and contribuinte.
                    comando = "Select * from tb_dam where id = @seqsistema"
                    Dim dam As SqlDataAdapter = New SqlDataAdapter(comando, conn)
                    dam.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
                    dam.Fill(Dt1)
                Else
                    If tipo_cobranca = "NOTIFICACAO" Then
                        ' One row per notification, with the corrected values summed into total.
                        ' Later blocks use total and vencimento from this row.
                        comando = "SELECT tb_notificacao.vencimento,tb_notificacao_debitos.id_notificacao,tb_notificacao_debitos.contribuinte,tb_notificacao_debitos.notificacao_exercicio,tb_notificacao_debitos.notificacao_numero,SUM(tb_notificacao_debitos.valor_corrigido) as total FROM tb_notificacao INNER JOIN tb_notificacao_debitos ON tb_notificacao.id = tb_notificacao_debitos.id_notificacao where tb_notificacao.id = @seqsistema GROUP BY tb_notificacao.vencimento,tb_notificacao_debitos.id_notificacao,tb_notificacao_debitos.contribuinte,tb_notificacao_debitos.notificacao_exercicio,tb_notificacao_debitos.notificacao_numero"
                        Dim dam As SqlDataAdapter = New SqlDataAdapter(comando, conn)
                        dam.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
                        dam.Fill(Dt1)
                    Else
                        ' Temporary guides are read only for the current user, so rows prepared by
                        ' other users are never printed here.
                        comando = "Select * from tb_tmp_guias_pagto where id = @seqsistema and usuario=@usuario"
                        Dim TbTmpGuiasPagto As SqlDataAdapter = New SqlDataAdapter(comando, conn)
                        TbTmpGuiasPagto.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
                        ' The same user code is passed to every recording call below, so rows are
                        ' stored under the user who prepared them.
                        TbTmpGuiasPagto.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                        TbTmpGuiasPagto.Fill(Dt1)
                    End If
                End If
            ElseIf tipo_cobranca = "fatura_agua" Then 'AGUA
                ' seqsistema carries codigo_geracao for water bills. Cancelled entries and
                ' negative values are left out, while zero values are kept.
                comando = "Select finan.*,agua.parcelamento_valor from tb_cadastro_financeiro as finan inner join tb_impressao_agua as agua on finan.sistema=agua.sistema and finan.seqsistema=agua.seqsistema and finan.ano=agua.ano and finan.mes=agua.mes and finan.parcela=agua.parcela and finan.cddivida=agua.cddivida and finan.cdsubdivida=agua.cdsubdivida where agua.codigo_geracao = @codigo_geracao and agua.usuario=@usuario and finan.data_cancelamento is null and finan.valor >= 0"
                Dim TbImpressaoAgua As SqlDataAdapter = New SqlDataAdapter(comando, conn)
                TbImpressaoAgua.SelectCommand.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = seqsistema
                TbImpressaoAgua.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                TbImpressaoAgua.Fill(Dt1)
            Else
                ' An empty TxtIsento selects ordinary debts. Any text in it switches to printing
                ' exemptions, which read exercicio, cadastro, contribuinte and valor instead of
                ' debt columns.
                If FrmEmissaoBoleto.TxtIsento.Text = "" Then 'iptu, issqn        
                    ' Without a street range, every debt with a sistema is a candidate, and the
                    ' optional filters appended below narrow the list.
                    If logr_ini = "" Then
                        ' The columns listed here are the ones the bank blocks read later, such as
                        ' valor, vencimento, parcela and nossonumero. A block that reads another
                        ' column would fail on these rows.
                        comando = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero from tb_cadastro_financeiro where not sistema is null"
                    Else
                        ' The street-range query uses @ano, which is added only when ano is
                        ' filled, so ano is required whenever logr_ini is given.
                        comando = "Select tb_cadastro_financeiro.contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero from tb_cadastro_financeiro inner join tb_cadastro_iptu as iptu on tb_cadastro_financeiro.seqsistema = iptu.cadastro inner join tb_logradouro on iptu.codigo_logradouro=tb_logradouro.codigo  where not sistema is null and iptu.exercicio = @ano and tb_logradouro.nome >= @logr_ini and tb_logradouro.nome <= @logr_fin"
                    End If

                    ' Each optional filter is appended only when its argument is non-empty, and
                    ' the matching parameter is added under the same test further down. The two
                    ' lists must be changed together, or the query will reference a parameter that
                    ' was never supplied.
                    If contribuinte <> "" Then
                        ' The table name is required because the street-range query joins
                        ' tb_cadastro_iptu, which also has a contribuinte column.
                        comando = comando & " and tb_cadastro_financeiro.contribuinte = @contribuinte"
                    End If

                    If sistema <> "" Then
                        comando = comando & " and sistema = @sistema"
                    End If

                    ' With a street range the cadastro filters are not applied. A final cadastro
                    ' without a starting one adds no filter either.
                    If logr_ini = "" Then
                        ' A starting cadastro on its own matches exactly that cadastro.
                        If seqsistema <> "" And seqsistemafinal = "" Then
                            comando = comando & " and seqsistema = @cadastro"
                        End If

                        ' With both bounds the range includes both ends, so cadastros 100 to 105
                        ' select up to six registrations.
                        If seqsistema <> "" And seqsistemafinal <> "" Then
                            comando = comando & " and seqsistema >= @cadastro and seqsistema <= @cadastrofinal"
                        End If
                    End If

                    ' Without a street range an empty ano selects every year. With a street range
                    ' the base query already compares iptu.exercicio with @ano, so an empty ano
                    ' leaves that parameter unsupplied and the query fails.
                    If ano <> "" Then
                        comando = comando & " and ano = @ano"
                    End If

                    If mes <> "" Then
                        comando = comando & " and mes = @mes"
                    End If

                    If parcela <> "" Then
                        comando = comando & " and parcela = @parcela"
                    End If

                    If cddivida <> "" Then
                        comando = comando & " and cddivida = @coddivida"
                    End If

                    If cdsubdivida <> "" Then
                        comando = comando & " and cdsubdivida = @codsubdivida"
                    End If

                    ' For any other print type, debts that already have a data_inclusao_divida are
                    ' still selected.
                    If tipo_impressao = "IPTU" Or tipo_impressao = "ISSTX" Then
                        comando = comando & " and data_inclusao_divida is null" 'evita geracao so de guias que ja foram ou estão parceladas
                    End If

                    ' Rows are processed and recorded in year, month and installment order.
                    comando = comando & " order by ano,mes,parcela"

                    Dim daah As SqlDataAdapter = New SqlDataAdapter(comando, conn)
                    ' contribuinte is sent as Int, while sistema and both cadastro bounds go as
                    ' BigInt. A text that does not convert makes the fill throw, and the run ends
                    ' with "Erro".
                    If contribuinte <> "" Then
                        daah.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                    End If

                    If sistema <> "" Then
                        daah.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
                    End If

                    ' @cadastro and @cadastrofinal are supplied whenever their arguments are
                    ' filled, even when the street-range query never uses them. Parameters that
                    ' the statement does not use cause no error.
                    If seqsistema <> "" Then
                        daah.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                    End If

                    If seqsistemafinal <> "" Then
                        daah.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = seqsistemafinal
                    End If

                    If ano <> "" Then
                        daah.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    End If

                    If mes <> "" Then
                        daah.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    End If

                    If parcela <> "" Then
                        daah.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    End If

                    If cddivida <> "" Then
                        daah.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = cddivida
                    End If

                    If cdsubdivida <> "" Then
                        daah.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = cdsubdivida
                    End If

                    If logr_ini <> "" Then
                        ' Street names are compared as text, so the range follows the database
                        ' collation. For example, names from "A" up to "C" include "B" but not
                        ' "CA".
                        daah.SelectCommand.Parameters.Add("@logr_ini", SqlDbType.VarChar).Value = logr_ini
                        ' An empty final street name gives an upper bound of "", which no
                        ' non-empty name satisfies.
                        daah.SelectCommand.Parameters.Add("@logr_fin", SqlDbType.VarChar).Value = If(logr_fin, "")
                    End If
                    ' All rows matching the filters are loaded at once before the loop starts.
                    daah.Fill(Dt1)
                Else 'opcao imprimir isenção
                    ' @exercicio is already part of the base query, so ano must be filled for this
                    ' path. HAVING sum(valor) = 0 keeps only registrations whose calculated tax
                    ' adds up to zero.
                    comando = "select tb_calculo_iptu.exercicio,tb_calculo_iptu.cadastro,tb_cadastro_iptu.contribuinte,sum(tb_calculo_iptu.valor) as valor from tb_calculo_iptu inner join tb_Cadastro_iptu on tb_calculo_iptu.exercicio = tb_cadastro_iptu.exercicio and tb_calculo_iptu.cadastro = tb_cadastro_iptu.cadastro where data_exclusao is null and tb_calculo_iptu.exercicio=@exercicio "
                    If ano <> "" Then
                        comando = comando & " and tb_calculo_iptu.exercicio = @exercicio"
                    End If

                    If seqsistema <> "" Then
                        comando = comando & " and tb_calculo_iptu.cadastro = @cadastro"
                    End If

                    ' An exemption code typed on the form limits the list to registrations with
                    ' that code.
                    If FrmEmissaoBoleto.TxtCodIsento.Text <> "" Then 'iptu, issqn
                        comando = comando & " and tb_cadastro_iptu.codigo_isencao = @codigo_isencao"
                    End If

                    ' Grouping by exercise, cadastro and contributor yields one row per
                    ' registration, with its summed valor, which the HAVING clause then restricts
                    ' to zero.
                    comando = comando & " GROUP BY tb_calculo_iptu.exercicio,tb_calculo_iptu.cadastro,tb_cadastro_iptu.contribuinte HAVING sum(valor) = 0"

                    Dim daaa As SqlDataAdapter = New SqlDataAdapter(comando, conn)

                    If ano <> "" Then
                        ' The exercise is sent as BigInt. If ano is empty, no parameter is
                        ' supplied for the @exercicio already used in the base query.
                        daaa.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = ano
                    End If


                    If seqsistema <> "" Then
                        daaa.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                    End If

                    If FrmEmissaoBoleto.TxtCodIsento.Text <> "" Then
                        ' AddWithValue sends the exemption code as text.
                        daaa.SelectCommand.Parameters.AddWithValue("@codigo_isencao", FrmEmissaoBoleto.TxtCodIsento.Text)
                    End If

                    ' Exemption rows carry only exercicio, cadastro, contribuinte and valor.
                    ' Blocks that print exemptions read those columns and take sistema from the
                    ' caller's argument.
                    daaa.Fill(Dt1)
                End If
            End If

            ' Only the four values reset here start fresh for each row. wkUrlPix, codigobarra,
            ' linhadigitavel, lista, Str_nossonumero_fatura and str_nossonumero_barra keep the
            ' previous row's contents until a bank block assigns them again, so any branch that
            ' reads one of them before assigning it sees the last row's value.
            For Each Row1 As DataRow In Dt1.Tables(0).Rows
                wkValorDoc = 0
                wkValorDelRegistro = 0
                wkDebitoAnterior = ""
                ' Declared inside the loop, so it starts empty on each row. Only the DAM,
                ' notification and water-DAM paths assign it. Ordinary debts use
                ' Row1("nossonumero") instead.
                Dim nossonumero As String = ""
                '===============================================================================================
                'INICIO BANCO TIPO=001
                '================================================================================================
                If boleto_banco = "001" And (boleto_tipo = "Cobrança Sem Registro" Or boleto_tipo = "Cob. Simples Com Registro 17/19") Then
                    'gerando boleto
                    If tipo_cobranca = "DAM" Then
                        ' DAM number: the id padded to 9 digits with a leading 9, so id 1234
                        ' becomes "9000001234". The width differs per bank below.
                        nossonumero = Row1("id").ToString()
                        nossonumero = nossonumero.PadLeft(9, "0")
                        nossonumero = "9" & nossonumero
                        ' The DAM slip uses valor_sugerido and vencimento_dam. wkValorDoc is not
                        ' assigned on this path, so it keeps the 0 set at the start of the row.
                        lista = objBarraBBSemRegistro.GerarBoleto(nossonumero, CDec(Row1("valor_sugerido").ToString()), Row1("vencimento_dam").ToString(), boleto_convenio, boleto_carteira)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            ' Notification number: the notification number followed by the
                            ' exercise's characters 3 and 4, padded and prefixed with 8.
                            ' Notification 57 with an exercise ending in 24 becomes "8000005724".
                            ' The prefixes 9 and 8 keep DAM and notification numbers from
                            ' colliding at the same width.
                            nossonumero = Row1("notificacao_numero").ToString() & Mid(Row1("notificacao_exercicio").ToString(), 3, 2)
                            nossonumero = nossonumero.PadLeft(9, "0")
                            nossonumero = "8" & nossonumero
                            ' Notification slips take the summed total and the due date of the
                            ' notification from the grouped query.
                            lista = objBarraBBSemRegistro.GerarBoleto(nossonumero, CDec(Row1("total").ToString()), Row1("vencimento").ToString(), boleto_convenio, boleto_carteira)
                        Else
                            ' Ordinary debts start from the stored value, which the discount below
                            ' may lower.
                            wkValorDoc = CDec(Row1("valor").ToString())
                            ' The single-payment discount applies only when the row value, the
                            ' percentage and parcela 0 are all non-zero, non-zero and zero
                            ' respectively. ExpFinanceiro is taken out before the percentage and
                            ' added back afterwards, so the fee is never discounted. Example:
                            ' 1000.00 with a 5.00 fee at 10% gives 995.00 − 99.50 + 5.00 = 900.50.
                            If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc - ExpFinanceiro
                                End If
                                ' Math.Round on Decimal rounds halves to even, so a discount of
                                ' 12.125 becomes 12.12.
                                wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc + ExpFinanceiro
                                End If
                            End If

                            ' Only the message text depends on this count; the value of the slip
                            ' is not affected.
                            If CInt(objImpressaoArq.BuscaDebitoAnterior(WkExercicio, Row1("sistema"), Row1("seqsistema"))) > 0 Then
                                wkDebitoAnterior = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                wkDebitoAnterior = ""
                            End If
                            ' CDbl drops leading zeros from the stored nossonumero.
                            lista = objBarraBBSemRegistro.GerarBoleto(CDbl(Row1("nossonumero").ToString()), wkValorDoc, Row1("vencimento").ToString(), boleto_convenio, boleto_carteira)
                        End If
                    End If

                    ' For DAM and notification the generated number is both printed and used for
                    ' lookups. Ordinary debts reuse the number already stored on the debt.
                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        Str_nossonumero_fatura = nossonumero 'montando numero da fatura
                        str_nossonumero_barra = nossonumero 'numero para o codigo de barra
                    Else
                        Str_nossonumero_fatura = Row1("nossonumero").ToString() 'montando numero da fatura
                        str_nossonumero_barra = Row1("nossonumero").ToString()
                    End If

                    ' A Pix charge is created only when every credential is filled, the bank is
                    ' 001 and the segment is HIBRIDO.
                    If wkConvenioPix <> "" And
                        wkChaveAleatoria <> "" And
                        wkClientId <> "" And
                        wkClientSecret <> "" And
                        wkTokenEndpoint <> "" And
                        wkUrlApi <> "" And
                        wkAppKey <> "" And
                        boleto_banco = "001" And
                        wkSegmento = "HIBRIDO" Then

                        ' Taken before Str_nossonumero_fatura is padded and prefixed further down,
                        ' so the bank receives the plain number.
                        Dim NumerodocTmp As String = Str_nossonumero_fatura

                        ' DAM and notification do no lookup here. The test below then works on
                        ' wkUrlPix as it already stands.
                        If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        Else
                            ' The stored URL is tried first, then the one in tb_retorno_remessa.
                            ' If either is found, the bank call below is skipped, so reprinting a
                            ' slip reuses the charge already created.
                            wkUrlPix = objImpressaoArq.BuscaUrlPix(boleto_banco, NumerodocTmp, Row1("vencimento"), wkValorDoc, Row1("sistema"), Row1("seqsistema"), Row1("ano"), Row1("mes"), Row1("parcela"))
                            If wkUrlPix = "" Then
                                If wkUrlPix = "" Then
                                    Dim DtUrl As New DataSet
                                    ' Casting the stored text to bigint lets "00055" and "55"
                                    ' match, whatever zeros were kept when the row was stored.
                                    Dim daUrl As SqlDataAdapter = New SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where CAST(nossonumero_bw as bigint) = @nossonumero_bw", conn)
                                    ' CLng throws when the number is empty or not numeric, which
                                    ' ends the whole run in the Catch.
                                    daUrl.SelectCommand.Parameters.Add("@nossonumero_bw", SqlDbType.BigInt).Value = CLng(str_nossonumero_barra)
                                    daUrl.Fill(DtUrl)
                                    If DtUrl.Tables(0).Rows.Count > 0 Then
                                        Dim rowurl As DataRow = DtUrl.Tables(0).Rows(0)
                                        If IsDBNull(rowurl("url_qrcode")) = False Then
                                            wkUrlPix = rowurl("url_qrcode").ToString()
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        If wkUrlPix = "" Then
                            ' CInt requires the Pix agreement and the two-character carteira to be
                            ' digits. A carteira such as "SR" throws here.
                            objCobrancaBB.numeroConvenio = CInt(wkConvenioPix)
                            objCobrancaBB.numeroCarteira = CInt(boleto_carteira)
                            ' These two values are the same for every charge, whatever carteira is
                            ' configured.
                            objCobrancaBB.numeroVariacaoCarteira = 19
                            objCobrancaBB.codigoModalidade = 1
                            ' Dates go to the bank as dd.MM.yyyy text, with dots rather than
                            ' slashes. The issue date is the moment of the call.
                            objCobrancaBB.dataEmissao = Now.ToString("dd.MM.yyyy")
                            If tipo_cobranca = "DAM" Then
                                objCobrancaBB.dataVencimento = CDate(Row1("vencimento_dam")).ToString("dd.MM.yyyy")
                                objCobrancaBB.valorOriginal = CDec(Row1("valor_sugerido").ToString())
                            ElseIf tipo_cobranca = "NOTIFICACAO" Then
                                objCobrancaBB.dataVencimento = CDate(Row1("vencimento")).ToString("dd.MM.yyyy")
                                objCobrancaBB.valorOriginal = CDec(Row1("total").ToString())
                            Else
                                objCobrancaBB.dataVencimento = CDate(Row1("vencimento")).ToString("dd.MM.yyyy")
                                objCobrancaBB.valorOriginal = wkValorDoc
                            End If
                            ' The beneficiary title is the plain number. The client title below
                            ' wraps the same number with "000" and the Pix agreement.
                            objCobrancaBB.numeroTituloBeneficiario = NumerodocTmp
                            ' Client title is "000", then the Pix agreement, then the number
                            ' padded to 10 digits. Agreement 1234567 with number 55 gives
                            ' "00012345670000000055".
                            objCobrancaBB.numeroTituloCliente = "000" & wkConvenioPix & NumerodocTmp.PadLeft(10, "0")
                            Dim indicadorTipoPessoa As String = ""
                            ' Without a contributor filter, the payer is taken from the current row.
                            Dim contribuintePix As String = contribuinte
                            If contribuintePix = "" Then
                                contribuintePix = CStr(Row1("contribuinte"))
                            End If
                            ' The document is looked up once per row, and its length decides the
                            ' person type sent with the payer.
                            Dim wkCpfCnpj = objGerarExecucaoDivida.BuscaCPFCNPJContribuinte(contribuintePix)
                            If wkCpfCnpj <> "" Then
                                ' A 14-character document is sent as type 2 and any other
                                ' non-empty one as type 1. No document is sent as 0.
                                If Len(wkCpfCnpj) = 14 Then
                                    indicadorTipoPessoa = "2"
                                Else
                                    indicadorTipoPessoa = "1"
                                End If
                            Else
                                indicadorTipoPessoa = "0"
                            End If
                            ' Accents and non-ASCII characters are removed and the name is
                            ' uppercased before it goes to the bank.
                            Dim NomePagador = objUtils.RemoveUnicode(objUtils.RemoveAcentos(objGerarExecucaoDivida.BuscaNomeContribuinte(contribuintePix))).ToUpper.ToString
                            ' A fresh payer object is assigned for each charge, so nothing from
                            ' the previous row's payer remains.
                            objCobrancaBB.pagador = New dbPagador
                            objCobrancaBB.pagador.tipoInscricao = indicadorTipoPessoa
                            objCobrancaBB.pagador.numeroInscricao = wkCpfCnpj
                            objCobrancaBB.pagador.nome = NomePagador
                            ' Asks for the charge to carry a Pix QR code. The location id is
                            ' always sent as 0.
                            objCobrancaBB.indicadorPix = "S"
                            objCobrancaBB.idLocationPix = 0
                            If tipo_cobranca = "DAM" Then
                                ' The charge expires at 20:59:58 on the due date. Only the first
                                ' 10 characters of the date text are used.
                                wkUrlPix = objPixBB.GerarBBCobranca(objCobrancaBB, CDate(Mid(Row1("vencimento_dam").ToString(), 1, 10) & " 20:59:58 PM"), wkClientId, wkClientSecret, wkTokenEndpoint, wkUrlApi, wkAppKey)
                            Else
                                wkUrlPix = objPixBB.GerarBBCobranca(objCobrancaBB, CDate(Mid(Row1("vencimento").ToString(), 1, 10) & " 20:59:58 PM"), wkClientId, wkClientSecret, wkTokenEndpoint, wkUrlApi, wkAppKey)
                            End If
                            ' A reply containing "Erro" is treated as a failure. The slip is still
                            ' printed, without Pix.
                            If wkUrlPix.Contains("Erro") Then
                                MsgBox("Erro no registro\geração do pix da guia solicitada!")
                                wkUrlPix = ""
                            Else
                                If tipo_cobranca = "DAM" Then
                                    ' DAM records the URL at once. The DAM is written again
                                    ' further below, once codigobarra and linhadigitavel for this
                                    ' row are set.
                                    AtualizarSeqRemessa("DAM", False, seqsistema)
                                    If wkUrlPix <> "" Then
                                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                                    End If
                                Else
                                    ' Ordinary debts mark the sequence by the plain number that
                                    ' was sent to the bank.
                                    AtualizarSeqRemessa("nossonumero", False, NumerodocTmp)
                                    ' Failing to store the Pix only warns; the slip is still
                                    ' recorded.
                                    Dim errPix = objPixControle.GravarPixControle(Row1("contribuinte"), Row1("sistema"), Row1("seqsistema"), Row1("ano"), Row1("mes"), Row1("parcela"), Row1("cddivida"), Row1("cdsubdivida"), Row1("vencimento"), wkValorDoc, Row1("nossonumero"), boleto_banco, wkUrlPix, codigobarra)
                                    If errPix <> "" Then
                                        MsgBox("Erro ao gravar na tabela Pix Controle" & " Cadastro: " & Row1("seqsistema"))
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Number for the CNAB file: agreement followed by the number padded to 10
                    ' digits, so agreement 1234567 and number 55 give "12345670000000055".
                    Str_nossonumero_fatura = Str_nossonumero_fatura.PadLeft(10, "0") 'borderô para arquivo cnab
                    Str_nossonumero_fatura = boleto_convenio & Str_nossonumero_fatura

                    '==============================================
                    str_agencia = boleto_agencia & " / " & boleto_conta
                    ' lista(0) is the barcode and lista(1) the typeable line in every bank block.
                    codigobarra = lista(0).ToString()
                    linhadigitavel = lista(1).ToString()

                    If tipo_cobranca = "PAGAMENTO" Then
                        ' For PAGAMENTO the caller's description is replaced by the full debt key.
                        descricao_debito = "Divida: " & Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        ' DAM slips are recorded by seqsistema, the DAM id from the arguments, and
                        ' not by a column of the row.
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            ' Notifications are recorded in the debt layout with sistema 0, the
                            ' notification number in the seqsistema position, the exercise as ano,
                            ' month 0, parcela 1 and both debt codes 0. The total goes where debts
                            ' pass wkValorDoc.
                            GravarCodigo(Row1("contribuinte").ToString(), 0, Row1("notificacao_numero").ToString(), Row1("notificacao_exercicio").ToString(), 0, 1, 0, 0, Row1("total").ToString(), Row1("vencimento").ToString(), boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        Else
                            ' The stored nossonumero passes through CDbl, so a non-numeric value
                            ' ends the run in the Catch.
                            GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        End If
                    End If


                    ' Both layouts of this block report "bbsemregistro" to the caller.
                    wkTipoBoleto = "bbsemregistro"

                    'FIM BANCO 001
                End If


                '===============================================================================================
                'INICIO BANCO TIPO=237 BRADESCO
                '================================================================================================
                If boleto_banco = "237" And boleto_tipo = "Cobrança Sem Registro" Then
                    'gerando boleto
                    If tipo_cobranca = "DAM" Then
                        nossonumero = Row1("id").ToString()
                        nossonumero = nossonumero.PadLeft(9, "0")
                        nossonumero = "9" & nossonumero
                        ' The builder receives the layout name as text. For this type the account
                        ' argument is empty.
                        lista = objBarraBradesco.GerarBoleto(nossonumero, CDec(Row1("valor_sugerido").ToString()), Row1("vencimento_dam").ToString(), boleto_convenio, boleto_carteira, boleto_agencia, "Cobrança Sem Registro", "")
                    ElseIf tipo_cobranca = "NOTIFICACAO" Then
                        nossonumero = Row1("notificacao_numero").ToString() & Mid(Row1("notificacao_exercicio").ToString(), 3, 2)
                        nossonumero = nossonumero.PadLeft(9, "0")
                        nossonumero = "8" & nossonumero
                        ' wkValorDoc takes the total so that it reaches the print control. The
                        ' notification record itself receives the total directly from the row.
                        wkValorDoc = CDec(Row1("total").ToString())
                        lista = objBarraBradesco.GerarBoleto(nossonumero, wkValorDoc, Row1("vencimento").ToString(), boleto_convenio, boleto_carteira, boleto_agencia, "Cobrança Sem Registro", "")
                    Else
                        wkValorDoc = CDec(Row1("valor").ToString())
                        If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                            If ExpFinanceiro <> 0 Then
                                wkValorDoc = wkValorDoc - ExpFinanceiro
                            End If
                            wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                            If ExpFinanceiro <> 0 Then
                                wkValorDoc = wkValorDoc + ExpFinanceiro
                            End If
                        End If
                        lista = objBarraBradesco.GerarBoleto(CDbl(Row1("nossonumero").ToString()), wkValorDoc, Row1("vencimento").ToString(), boleto_convenio, boleto_carteira, boleto_agencia, "Cobrança Sem Registro", "")
                    End If

                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        Str_nossonumero_fatura = nossonumero 'montando numero da fatura
                        str_nossonumero_barra = nossonumero 'numero para o codigo de barra
                    Else
                        Str_nossonumero_fatura = Row1("nossonumero").ToString() 'montando numero da fatura
                        str_nossonumero_barra = Row1("nossonumero").ToString()
                    End If
                    ' This layout pads to 11 digits, so 29 becomes "00000000029" before the
                    ' carteira and check part are added.
                    Str_nossonumero_fatura = Str_nossonumero_fatura.PadLeft(11, "0")

                    ' Printed as carteira / 11-digit number - lista(2), for example carteira 09
                    ' and number 29 give "09 / 00000000029-" followed by lista(2).
                    Str_nossonumero_fatura = boleto_carteira & " / " & Str_nossonumero_fatura & "-" & lista(2).ToString() '17 29-6 

                    '==============================================
                    str_agencia = boleto_agencia & " / " & boleto_convenio
                    codigobarra = lista(0).ToString()
                    linhadigitavel = lista(1).ToString()

                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    ElseIf tipo_cobranca = "NOTIFICACAO" Then
                        ' Notifications here pass no Pix URL and a registration value of 0, unlike
                        ' the 001 block.
                        GravarCodigo(Row1("contribuinte").ToString(), 0, Row1("notificacao_numero").ToString(), Row1("notificacao_exercicio").ToString(), 0, 1, 0, 0, Row1("total").ToString(), Row1("vencimento").ToString(), boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, "", 0)
                    Else
                        ' This layout records no Pix URL and no registration value.
                        GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, "", 0)
                    End If

                    ' The caller receives the same layout name from this block and from the
                    ' 240-position block below.
                    wkTipoBoleto = "237semregistro"

                    'FIM BANCO BRADESCO BOLETO SEM REGISTRO
                End If

                '===============================================================================================
                'INICIO BANCO TIPO=237 BRADESCO COM REGISTRO - COM CLASSE 240
                '================================================================================================
                If boleto_banco = "237" And boleto_tipo = "Cobrança 240 Posições" Then
                    If tipo_cobranca = "DAM" Then
                        nossonumero = Row1("id").ToString()
                        nossonumero = nossonumero.PadLeft(9, "0")
                        nossonumero = "9" & nossonumero
                        ' Here the account is passed, where the unregistered type passes an empty
                        ' string.
                        lista = objBarraBradesco.GerarBoleto(nossonumero, CDec(Row1("valor_sugerido").ToString()), Row1("vencimento_dam").ToString(), boleto_convenio, boleto_carteira, boleto_agencia, "Cobrança 240 Posições", boleto_conta)
                    Else
                        ' An empty TxtIsento means ordinary or notification rows. Any text in it
                        ' selects the exemption branch further down.
                        If FrmEmissaoBoleto.TxtIsento.Text = "" Then 'iptu, issqn, taxas
                            If tipo_cobranca = "NOTIFICACAO" Then
                                nossonumero = Row1("notificacao_numero").ToString() & Mid(Row1("notificacao_exercicio").ToString(), 3, 2)
                                nossonumero = nossonumero.PadLeft(9, "0")
                                nossonumero = "8" & nossonumero
                                ' As in the unregistered block, wkValorDoc carries the total only
                                ' for the print control.
                                wkValorDoc = CDec(Row1("total").ToString())
                                lista = objBarraBradesco.GerarBoleto(nossonumero, CDec(Row1("total").ToString()), Row1("vencimento").ToString(), boleto_convenio, boleto_carteira, boleto_agencia, "Cobrança 240 Posições", boleto_conta)
                            Else
                                wkValorDoc = CDec(Row1("valor").ToString())
                                If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                                    If ExpFinanceiro <> 0 Then
                                        wkValorDoc = wkValorDoc - ExpFinanceiro
                                    End If
                                    wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                                    If ExpFinanceiro <> 0 Then
                                        wkValorDoc = wkValorDoc + ExpFinanceiro
                                    End If
                                End If
                                lista = objBarraBradesco.GerarBoleto(CDbl(Row1("nossonumero").ToString()), wkValorDoc, Row1("vencimento").ToString(), boleto_convenio, boleto_carteira, boleto_agencia, "Cobrança 240 Posições", boleto_conta)
                            End If
                        Else 'opção imprimir isenção
                            wkValorDoc = CDec(Row1("valor").ToString())
                            If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc - ExpFinanceiro
                                End If
                                wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc + ExpFinanceiro
                                End If
                            End If
                            lista = objBarraBradesco.GerarBoleto(CDbl(Row1("nossonumero").ToString()), wkValorDoc, Row1("vencimento").ToString(), boleto_convenio, boleto_carteira, boleto_agencia, "Cobrança 240 Posições", boleto_conta)
                        End If
                    End If

                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        Str_nossonumero_fatura = nossonumero 'montando numero da fatura
                        str_nossonumero_barra = nossonumero 'numero para o codigo de barra
                    Else
                        Str_nossonumero_fatura = Row1("nossonumero").ToString() 'montando numero da fatura
                        str_nossonumero_barra = Row1("nossonumero").ToString()
                    End If
                    Str_nossonumero_fatura = Str_nossonumero_fatura.PadLeft(11, "0")

                    Str_nossonumero_fatura = boleto_carteira & " / " & Str_nossonumero_fatura & "-" & lista(2).ToString() '17 29-6 

                    '==============================================
                    str_agencia = boleto_agencia & " / " & boleto_convenio
                    codigobarra = lista(0).ToString()
                    linhadigitavel = lista(1).ToString()

                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            GravarCodigo(Row1("contribuinte").ToString(), 0, Row1("notificacao_numero").ToString(), Row1("notificacao_exercicio").ToString(), 0, 1, 0, 0, Row1("total").ToString(), Row1("vencimento").ToString(), boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        Else
                            ' Ordinary debts in this layout record an empty Pix URL and a
                            ' registration value of 0, while notifications pass wkUrlPix and
                            ' wkValorDelRegistro.
                            GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, "", 0)
                        End If
                    End If


                    ' The 240 layout returns the same name as the unregistered one, so the caller
                    ' handles both alike.
                    wkTipoBoleto = "237semregistro"

                    'FIM BANCO BRADESCO BOLETO 240 POSIÇÕES
                End If
                '===============================================================================================
                'INICIO DO BANCO 033 SANTANDER
                '================================================================================================
                If boleto_banco = "033" And (boleto_tipo = "Cobrança 240 Posições" Or boleto_tipo = "Cob. Reg. 240 Posições Santander") Then
                    ' With gerar = "N" the loop ends on the first row, before any slip is built,
                    ' recorded or written to the print control. The call then only reports which
                    ' Santander layout applies.
                    If gerar = "N" Then
                        If boleto_tipo = "Cob. Reg. 240 Posições Santander" Then
                            wkTipoBoleto = "033semregistroREG"
                            Exit For
                        Else
                            wkTipoBoleto = "033semregistro"
                            Exit For
                        End If
                    End If

                    ' DAM and notification numbers use the same 7-character form: a leading 9 or 8
                    ' followed by six padded digits.
                    If tipo_cobranca = "DAM" Then
                        nossonumero = Row1("id").ToString()
                        ' Santander numbers are 7 digits: a 9 or 8 followed by 6 padded digits.
                        nossonumero = nossonumero.PadLeft(6, "0")
                        nossonumero = "9" & nossonumero
                        If boleto_tipo = "Cob. Reg. 240 Posições Santander" Then
                            ' Both 033 builders take agency, agreement, number, value and due date
                            ' in that order, with the due date converted to Date first.
                            lista = obj033REG.GERARBOLETO(boleto_agencia, boleto_convenio, nossonumero, CDec(Row1("valor_sugerido").ToString()), CDate(Row1("vencimento_dam").ToString()))
                            ' Issuance is recorded here only for the registered Santander layout.
                            ' The last argument is "N" for DAM and notification and "S" for
                            ' ordinary debts.
                            objGeral.GravarEmissaoTitulo("DAM", Now.Date, nossonumero, CDate(Row1("vencimento_dam").ToString()), CDec(Row1("valor_sugerido").ToString()), CDbl(Row1("contribuinte").ToString()), 0, CDbl(Row1("id").ToString()), 0, 0, 1, 0, 0, id_tipo_arrecadacao, "N")
                        Else
                            lista = obj033_240.GERARBOLETO(boleto_agencia, boleto_convenio, nossonumero, CDec(Row1("valor_sugerido").ToString()), CDate(Row1("vencimento_dam").ToString()))
                        End If
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            nossonumero = Row1("notificacao_numero").ToString() & Mid(Row1("notificacao_exercicio").ToString(), 3, 2)
                            nossonumero = nossonumero.PadLeft(6, "0")
                            nossonumero = "8" & nossonumero
                            If boleto_tipo = "Cob. Reg. 240 Posições Santander" Then
                                lista = obj033REG.GERARBOLETO(boleto_agencia, boleto_convenio, nossonumero, CDec(Row1("total").ToString()), CDate(Row1("vencimento").ToString()))
                                ' The notification number is passed in the seqsistema position and
                                ' the exercise in the ano position, matching how GravarCodigo
                                ' records notifications.
                                objGeral.GravarEmissaoTitulo("NOTIFICACAO", Now.Date, nossonumero, CDate(Row1("vencimento").ToString()), CDec(Row1("total").ToString()), CDbl(Row1("contribuinte").ToString()), 0, CDbl(Row1("notificacao_numero").ToString()), CInt(Row1("notificacao_exercicio").ToString()), 0, 1, 0, 0, id_tipo_arrecadacao, "N")
                            Else
                                lista = obj033_240.GERARBOLETO(boleto_agencia, boleto_convenio, nossonumero, CDec(Row1("total").ToString()), CDate(Row1("vencimento").ToString()))
                            End If
                        Else
                            wkValorDoc = CDec(Row1("valor").ToString())
                            If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc - ExpFinanceiro
                                End If
                                wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc + ExpFinanceiro
                                End If
                            End If
                            If boleto_tipo = "Cob. Reg. 240 Posições Santander" Then
                                ' Here the stored nossonumero is passed as text, without the CDbl
                                ' conversion used when recording.
                                lista = obj033REG.GERARBOLETO(boleto_agencia, boleto_convenio, Row1("nossonumero").ToString(), wkValorDoc, CDate(Row1("vencimento").ToString()))
                                Str_nossonumero_fatura = lista(3)
                                ' The title is recorded under the actual tipo_cobranca, with every
                                ' part of the debt key converted to a number. An empty key part
                                ' makes the conversion throw and ends the run.
                                objGeral.GravarEmissaoTitulo(tipo_cobranca, Now.Date, Row1("nossonumero").ToString(), CDate(Row1("vencimento").ToString()), wkValorDoc, CDbl(Row1("contribuinte").ToString()), CInt(Row1("sistema").ToString()), CDbl(Row1("seqsistema").ToString()), CInt(Row1("ano").ToString()), CInt(Row1("mes").ToString()), CInt(Row1("parcela").ToString()), CInt(Row1("cddivida").ToString()), CInt(Row1("cdsubdivida").ToString()), id_tipo_arrecadacao, "S")
                            Else
                                lista = obj033_240.GERARBOLETO(boleto_agencia, boleto_convenio, Row1("nossonumero").ToString(), wkValorDoc, CDate(Row1("vencimento").ToString()))
                            End If
                        End If
                    End If

                    ' The plain numbers are set here. The check just below may then replace the
                    ' printed one with the builder's formatted number.
                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        Str_nossonumero_fatura = nossonumero 'montando numero da fatura
                        str_nossonumero_barra = nossonumero 'numero para o codigo de barra
                    Else
                        Str_nossonumero_fatura = Row1("nossonumero").ToString() 'montando numero da fatura
                        str_nossonumero_barra = Row1("nossonumero").ToString()
                    End If

                    ' Layouts that return four items supply the full number for the CNAB file.
                    ' Otherwise the number is followed by a space and lista(2).
                    If lista.Count = 4 Then
                        Str_nossonumero_fatura = lista(3).ToString() 'borderô nosso numero para arquivo cnab
                    Else
                        ' With three items the printed number is the plain number, a space and the
                        ' builder's check part.
                        Str_nossonumero_fatura = Str_nossonumero_fatura & " " & lista(2).ToString()
                    End If
                    '==============================================
                    str_agencia = boleto_agencia & " / " & boleto_convenio
                    codigobarra = lista(0).ToString()
                    linhadigitavel = lista(1).ToString()

                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            GravarCodigo(Row1("contribuinte").ToString(), 0, Row1("notificacao_numero").ToString(), Row1("notificacao_exercicio").ToString(), 0, 1, 0, 0, Row1("total").ToString(), Row1("vencimento").ToString(), boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        Else
                            ' The earlier-debt message is looked up only for ordinary debts, right
                            ' before recording.
                            If CInt(objImpressaoArq.BuscaDebitoAnterior(WkExercicio, Row1("sistema"), Row1("seqsistema"))) > 0 Then
                                wkDebitoAnterior = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                wkDebitoAnterior = ""
                            End If
                            GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        End If
                    End If
                    ' The name returned depends only on the layout text, for example
                    ' "033comregistro" for the registered Santander type.
                    If boleto_tipo = "Cob. Reg. 240 Posições Santander" Then
                        wkTipoBoleto = "033comregistro"
                    Else
                        wkTipoBoleto = "033semregistro"
                    End If

                End If

                '===============================================================================================
                'INICIO DO BANCO 033 SANTANDER OPCAO 240 SR
                '================================================================================================
                If boleto_banco = "033" And boleto_tipo = "Cobrança Sem Registro" Then
                    ' As in the 240 block, gerar "N" stops the loop on the first row and only
                    ' returns the layout name, before anything is built or recorded.
                    If gerar = "N" Then
                        wkTipoBoleto = "033semregistro"
                        Exit For
                    End If
                    If tipo_cobranca = "DAM" Then
                        nossonumero = Row1("id").ToString()
                        nossonumero = nossonumero.PadLeft(6, "0")
                        nossonumero = "9" & nossonumero
                        lista = obj033SemRegistro.GerarBoleto(nossonumero, CDec(Row1("valor_sugerido").ToString()), Row1("vencimento_dam").ToString(), boleto_agencia, boleto_convenio, boleto_carteira)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            nossonumero = Row1("notificacao_numero").ToString() & Mid(Row1("notificacao_exercicio").ToString(), 3, 2)
                            nossonumero = nossonumero.PadLeft(6, "0")
                            nossonumero = "8" & nossonumero
                            lista = obj033SemRegistro.GerarBoleto(nossonumero, CDec(Row1("total").ToString()), Row1("vencimento").ToString(), boleto_agencia, boleto_convenio, boleto_carteira)
                        Else
                            wkValorDoc = CDec(Row1("valor").ToString())
                            If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc - ExpFinanceiro
                                End If
                                wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc + ExpFinanceiro
                                End If
                            End If
                            ' The stored number is passed as text, and the due date as the row's
                            ' text rather than a converted Date.
                            lista = obj033SemRegistro.GerarBoleto(Row1("nossonumero").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_agencia, boleto_convenio, boleto_carteira)
                        End If
                    End If


                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        Str_nossonumero_fatura = nossonumero 'montando numero da fatura
                        str_nossonumero_barra = nossonumero 'numero para o codigo de barra
                    Else
                        Str_nossonumero_fatura = Row1("nossonumero").ToString() 'montando numero da fatura
                        str_nossonumero_barra = Row1("nossonumero").ToString()
                    End If
                    ' Printed as the number, a space and lista(2).
                    Str_nossonumero_fatura = Str_nossonumero_fatura & " " & lista(2).ToString()
                    '==============================================
                    str_agencia = boleto_agencia & " / " & boleto_convenio
                    codigobarra = lista(0).ToString()
                    linhadigitavel = lista(1).ToString()

                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            ' The notification record passes the current wkUrlPix and
                            ' wkValorDelRegistro, as the 033 240 block does.
                            GravarCodigo(Row1("contribuinte").ToString(), 0, Row1("notificacao_numero").ToString(), Row1("notificacao_exercicio").ToString(), 0, 1, 0, 0, Row1("total").ToString(), Row1("vencimento").ToString(), boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        Else
                            If CInt(objImpressaoArq.BuscaDebitoAnterior(WkExercicio, Row1("sistema"), Row1("seqsistema"))) > 0 Then
                                wkDebitoAnterior = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                wkDebitoAnterior = ""
                            End If
                            GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        End If
                    End If


                    wkTipoBoleto = "033semregistro"
                    'FIM BANCO SANTANDER LAYOUT 240 SR
                End If

                '===============================================================================================
                'INICIO BANCO TIPO 104
                '================================================================================================
                If boleto_banco = "104" And boleto_tipo = "Cobrança Sem Registro" And boleto_carteira = "SR" Then
                    'gerando boleto
                    If tipo_cobranca = "DAM" Then
                        nossonumero = Row1("id").ToString()
                        ' Caixa unregistered numbers are 9 digits: a 9 and 8 padded digits.
                        nossonumero = nossonumero.PadLeft(8, "0")
                        nossonumero = "9" & nossonumero
                        ' The barcode number is set before the builder call, so it does not depend
                        ' on the builder's result.
                        str_nossonumero_barra = nossonumero
                        ' MontarBarra takes agency first. For DAM it receives value and due date
                        ' as text, taken straight from the row.
                        lista = objBarraCaixaFederalSR.MontarBarra(boleto_agencia, boleto_convenio, nossonumero, Row1("valor_sugerido").ToString(), Row1("vencimento_dam").ToString())
                    Else
                        wkValorDoc = CDec(Row1("valor").ToString())
                        If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                            If ExpFinanceiro <> 0 Then
                                wkValorDoc = wkValorDoc - ExpFinanceiro
                            End If
                            wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                            If ExpFinanceiro <> 0 Then
                                wkValorDoc = wkValorDoc + ExpFinanceiro
                            End If
                        End If
                        str_nossonumero_barra = Row1("nossonumero").ToString()
                        lista = objBarraCaixaFederalSR.MontarBarra(boleto_agencia, boleto_convenio, Row1("nossonumero").ToString(), wkValorDoc, Row1("vencimento").ToString())
                    End If

                    ' The printed number is the one formatted by the builder, not the plain
                    ' number.
                    Str_nossonumero_fatura = lista(2).ToString()

                    ' The agreement is split after its sixth character, so agency 1234 and
                    ' agreement 1234567 print as "1234/123456-7".
                    str_agencia = boleto_agencia & "/" & Mid(boleto_convenio, 1, 6) & "-" & Mid(boleto_convenio, 7, 1)
                    codigobarra = lista(0).ToString()
                    linhadigitavel = lista(1).ToString()


                    If tipo_cobranca = "PAGAMENTO" Then
                        ' Unlike the other banks, the Caixa description has no "Divida: " prefix.
                        descricao_debito = Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        ' The DAM record and this block's printed number use the builder's
                        ' formatting, while nossonumero keeps the 9-prefixed plain form.
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    Else
                        ' Every row other than DAM is recorded here with the debt key. This block
                        ' has no separate notification branch.
                        If CInt(objImpressaoArq.BuscaDebitoAnterior(WkExercicio, Row1("sistema"), Row1("seqsistema"))) > 0 Then
                            wkDebitoAnterior = "Cadastro Consta Débito(s) Anteriore(s)"
                        Else
                            wkDebitoAnterior = ""
                        End If
                        GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                    End If


                    ' Returned for the 104 unregistered layout only.
                    wkTipoBoleto = "cxsemregistro"
                    'FIM BANCO CAIXA ECONOMICA FEDERAL SEM REGISTRO 104
                End If


                '===============================================================================================
                'INICIO BANCO TIPO 104 RG
                '================================================================================================
                If boleto_banco = "104" And boleto_tipo = "Cobrança 240 Posições" And boleto_carteira = "RG" Then
                    If tipo_cobranca = "DAM" Then
                        nossonumero = Row1("id").ToString()
                        ' Caixa registered numbers are 15 digits: a 9 or 8 and 14 padded digits.
                        nossonumero = nossonumero.PadLeft(14, "0")
                        nossonumero = "9" & nossonumero

                        str_nossonumero_barra = nossonumero
                        ' Unlike the other DAM paths, wkValorDoc takes the DAM value here, because
                        ' the online registration below sends wkValorDoc.
                        wkValorDoc = CDec(Row1("valor_sugerido").ToString())
                        lista = objBarraCaixaFederalRG.MontarBarra(boleto_agencia, boleto_convenio, nossonumero, Row1("valor_sugerido").ToString(), Row1("vencimento_dam").ToString())
                        ' This due date is kept for the online registration further below.
                        dtVencimentoCaixa = CDate(Row1("vencimento_dam"))
                    Else
                        If FrmEmissaoBoleto.TxtIsento.Text = "" Then 'iptu, issqn, taxas
                            If tipo_cobranca = "NOTIFICACAO" Then
                                nossonumero = Row1("notificacao_numero").ToString() & Mid(Row1("notificacao_exercicio").ToString(), 3, 2)
                                nossonumero = nossonumero.PadLeft(14, "0")
                                nossonumero = "8" & nossonumero

                                wkValorDoc = CDec(Row1("total").ToString())
                            Else
                                wkValorDoc = CDec(Row1("valor").ToString())
                                If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                                    If ExpFinanceiro <> 0 Then
                                        wkValorDoc = wkValorDoc - ExpFinanceiro
                                    End If
                                    wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                                    If ExpFinanceiro <> 0 Then
                                        wkValorDoc = wkValorDoc + ExpFinanceiro
                                    End If
                                End If
                            End If

                            If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                                str_nossonumero_barra = nossonumero
                            Else
                                str_nossonumero_barra = Row1("nossonumero").ToString()
                            End If

                            ' The builder receives the same barcode number that is later used as
                            ' the key for registration and for the sequence update.
                            lista = objBarraCaixaFederalRG.MontarBarra(boleto_agencia, boleto_convenio, str_nossonumero_barra, wkValorDoc, Row1("vencimento").ToString())
                        Else 'opção imprimir isenção
                            ' Exemptions carry number 0 and today's date in the barcode, because
                            ' nothing is to be paid.
                            wkValorDoc = CDec(Row1("valor").ToString())
                            ' The Integer 0 is stored as the text "0", which is not empty, so the
                            ' later check for a missing number does not warn.
                            str_nossonumero_barra = 0
                            lista = objBarraCaixaFederalRG.MontarBarra(boleto_agencia, boleto_convenio, 0, wkValorDoc, Now)
                        End If
                        dtVencimentoCaixa = CDate(Row1("vencimento"))
                    End If

                    ' As in the unregistered layout, the printed number comes from the builder's
                    ' third item.
                    Str_nossonumero_fatura = lista(2).ToString()

                    ' Only the first four characters of the agency are printed.
                    str_agencia = Mid(boleto_agencia, 1, 4) & "/" & Mid(boleto_convenio, 1, 6) & "-" & Mid(boleto_convenio, 7, 1)
                    codigobarra = lista(0).ToString()
                    linhadigitavel = lista(1).ToString()

                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    Else
                        If FrmEmissaoBoleto.TxtIsento.Text = "" Then 'iptu, issqn,taxas
                            If tipo_cobranca = "NOTIFICACAO" Then
                                GravarCodigo(Row1("contribuinte").ToString(), 0, Row1("notificacao_numero").ToString(), Row1("notificacao_exercicio").ToString(), 0, 1, 0, 0, Row1("total").ToString(), Row1("vencimento").ToString(), boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                            Else
                                If CInt(objImpressaoArq.BuscaDebitoAnterior(WkExercicio, Row1("sistema"), Row1("seqsistema"))) > 0 Then
                                    wkDebitoAnterior = "Cadastro Consta Débito(s) Anteriore(s)"
                                Else
                                    wkDebitoAnterior = ""
                                End If
                                ' Ordinary debts are recorded here with an empty Pix URL. A URL
                                ' obtained by the registration below is written afterwards through
                                ' GravarCodigoAtualiza.
                                GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, "", wkValorDelRegistro)
                            End If
                        Else 'opção imprimir isenção
                            ' Exemption rows have no sistema column, so the caller's sistema is
                            ' used with the row's cadastro.
                            If CInt(objImpressaoArq.BuscaDebitoAnterior(WkExercicio, sistema, Row1("cadastro").ToString())) > 0 Then
                                wkDebitoAnterior = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                wkDebitoAnterior = ""
                            End If
                            ' Recorded with the caller's sistema, the cadastro as seqsistema, the
                            ' exercise as ano, zeros for the other key parts, the current date and
                            ' time as due date, and number 0.
                            GravarCodigo(Row1("contribuinte").ToString(), CInt(sistema), CDbl(Row1("cadastro").ToString()), CInt(Row1("exercicio").ToString()), 0, 0, 0, 0, wkValorDoc, Now, boleto_banco, 0, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        End If
                    End If

                    'registro via web service da caixa
                    If (wkRegistroWebService = "S" And (tipo_cobranca <> "carne_iptu_capa" And tipo_cobranca <> "carne_iptu_recibo" And tipo_cobranca <> "carne_isstx_capa")) Or
                        (tipo_cobranca = "carne_iptu_parcela" And seqsistema = seqsistemafinal And wkRegistroWebService = "S") Or
                        (tipo_cobranca = "carne_iptu_todos" And seqsistema = seqsistemafinal And wkRegistroWebService = "S") Then

                        ' Registration runs whenever the flag is "S" and the type is not
                        ' carne_iptu_capa, carne_iptu_recibo or carne_isstx_capa. The clauses for
                        ' carne_iptu_parcela and carne_iptu_todos require the same flag, so they
                        ' add no other case.
                        Dim comandoRemessa As String = ""
                        ' Ordinary debts look up a stored Pix URL first. DAM, notification and
                        ' exemption rows skip this and rely on wkUrlPix as it stands.
                        If tipo_cobranca <> "DAM" And tipo_cobranca <> "NOTIFICACAO" And FrmEmissaoBoleto.TxtIsento.Text = "" Then
                            wkUrlPix = objImpressaoArq.BuscaUrlPix(boleto_banco, Row1("nossonumero"), Row1("vencimento"), wkValorDoc, Row1("sistema"), Row1("seqsistema"), Row1("ano"), Row1("mes"), Row1("parcela"))
                        End If
                        ' Online registration runs only when no Pix URL exists yet and the stored
                        ' record has an empty seq_remessa_registro. If tb_dam or tb_nossonumero
                        ' has no row for the number, nothing is registered and no message is
                        ' shown.
                        If wkUrlPix = "" Then
                            If tipo_cobranca = "DAM" Then
                                ' DAM and debts keep their registration sequence in different
                                ' tables, both keyed by the barcode number.
                                comandoRemessa = "select seq_remessa_registro from tb_dam where nossonumero=@nossonumero"
                            Else
                                comandoRemessa = "select seq_remessa_registro from tb_nossonumero where nossonumero=@nossonumero"
                            End If
                            Dim DtRemessa As New DataSet
                            Dim daRemessa As SqlDataAdapter = New SqlDataAdapter(comandoRemessa, conn)
                            ' The number is sent as BigInt, so an exemption's "0" looks up number
                            ' 0.
                            daRemessa.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = str_nossonumero_barra
                            daRemessa.Fill(DtRemessa)
                            If DtRemessa.Tables(0).Rows.Count > 0 Then
                                Dim rowRemessa As DataRow = DtRemessa.Tables(0).Rows(0)
                                If IsDBNull(rowRemessa("seq_remessa_registro")) Then
                                    ' modo_operacao ALTERACAO sends a change to an existing title
                                    ' instead of a new registration.
                                    If modo_operacao = "ALTERACAO" Then
                                        ' The web service receives the first 6 characters of the
                                        ' agreement, the first 4 of the agency and at most 17 of
                                        ' the number.
                                        wkTipoBoleto = RegistroWebServiceCaixaAlteracao(Mid(boleto_convenio, 1, 6), Mid(boleto_agencia, 1, 4), Mid(Str_nossonumero_fatura, 1, 17), dtVencimentoCaixa, wkValorDoc, Row1("contribuinte"), str_nossonumero_barra)
                                    Else
                                        ' The new-registration call also receives the segment,
                                        ' which the change call does not.
                                        wkTipoBoleto = RegistroWebServiceCaixa(Mid(boleto_convenio, 1, 6), Mid(boleto_agencia, 1, 4), Mid(Str_nossonumero_fatura, 1, 17), dtVencimentoCaixa, wkValorDoc, Row1("contribuinte"), str_nossonumero_barra, wkSegmento)
                                    End If
                                    ' Success is recognised only by a reply starting with
                                    ' "OPERACAO EFETUADA". Any other reply, including an empty
                                    ' one, is shown to the user and the row is still counted as
                                    ' printed.
                                    If Mid(wkTipoBoleto, 1, 17) <> "OPERACAO EFETUADA" Then
                                        ' The reply is shown as it came back, whether it holds a
                                        ' bank message or is empty.
                                        MsgBox(wkTipoBoleto)
                                    Else
                                        ' Everything before the 28th character of the reply is
                                        ' dropped, and at most 500 characters are kept as the Pix
                                        ' text.
                                        If wkTipoBoleto.Contains("<QRCODE>") Then
                                            wkUrlPix = Mid(wkTipoBoleto, 28, 500)
                                        End If
                                        If tipo_cobranca = "DAM" Then
                                            ' After a successful registration the DAM sequence is
                                            ' marked by its id. The DAM record is written again
                                            ' only when a Pix text was extracted.
                                            AtualizarSeqRemessa("DAM", False, seqsistema)
                                            If wkUrlPix <> "" Then
                                                GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                                            End If
                                        Else
                                            ' Debts mark their sequence by the barcode number. The
                                            ' record is updated only when a Pix text was
                                            ' extracted.
                                            AtualizarSeqRemessa("nossonumero", False, str_nossonumero_barra)
                                            If tipo_cobranca <> "DAM" And tipo_cobranca <> "NOTIFICACAO" And wkUrlPix <> "" Then
                                                ' The same arguments as the earlier GravarCodigo,
                                                ' now with the Pix URL, so the stored record gains
                                                ' the URL.
                                                GravarCodigoAtualiza(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' When a URL already exists, no call is made. The sequence is only
                            ' marked and the record updated with the URL.
                            If tipo_cobranca = "DAM" Then
                                ' The same marking and updating as after a successful
                                ' registration, but without calling the web service.
                                AtualizarSeqRemessa("DAM", False, seqsistema)
                                If wkUrlPix <> "" Then
                                    GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                                End If
                            Else
                                AtualizarSeqRemessa("nossonumero", False, str_nossonumero_barra)
                                If tipo_cobranca <> "DAM" And tipo_cobranca <> "NOTIFICACAO" And wkUrlPix <> "" Then
                                    GravarCodigoAtualiza(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                                End If
                            End If
                        End If
                    End If

                    ' wkTipoBoleto held the web service reply only for the checks above. It is
                    ' replaced here, so the caller always receives the layout name and never the
                    ' bank's message.
                    wkTipoBoleto = "cxcomregistro"
                    'FIM BANCO CAIXA ECONOMICA FEDERAL COM REGISTRO 104 - RG
                End If

                '===============================================================================================
                'INICIO BANCO TIPO = 748 SICREDI
                '================================================================================================
                If boleto_banco = "748" And boleto_tipo = "Cob. Simples Com Registro 17/19" Then
                    If tipo_cobranca = "DAM" Then 'gerando boleto DAM
                        nossonumero = Row1("id").ToString()
                        ' PadLeft never truncates, so an id above 99999 produces a longer number.
                        ' The message does not stop generation.
                        If CDbl(nossonumero) > 99999 Then
                            MsgBox("Erro ao gerar nosso numero DAM - Favor Entre em contato com suporte técnico!")
                        End If
                        ' Five digits after a leading 9: id 321 becomes "900321".
                        nossonumero = nossonumero.PadLeft(5, "0")
                        nossonumero = "9" & nossonumero

                        ' The number sent to Sicredi is the one returned by
                        ' BuscaSequenciaNossoDepara, not the DAM number itself.
                        ' AtualizaNossoNumeroDepara then stores the pair together with the
                        ' formatted number lista(3).
                        Nosso_numero_refatura = BuscaSequenciaNossoDepara(boleto_banco, WkExercicio, CDate(Row1("vencimento_dam").ToString()), CDec(Row1("valor_sugerido").ToString()), nossonumero, "DAM")
                        ' For DAM the year argument is the year of vencimento_dam, passed as text.
                        lista = objBarraSicredi.GERARBOLETO(boleto_agencia, boleto_carteira, boleto_convenio, Nosso_numero_refatura, CDec(Row1("valor_sugerido").ToString()), CDate(Row1("vencimento_dam").ToString()), Year(CDate(Row1("vencimento_dam"))).ToString)
                        Str_nossonumero_fatura = lista(3)
                        AtualizaNossoNumeroDepara(748, WkExercicio, CDbl(Nosso_numero_refatura), CDbl(nossonumero), CDate(Row1("vencimento_dam")), CDec(Row1("valor_sugerido").ToString()), Str_nossonumero_fatura)
                        ' Issuance is recorded under the DAM number, while the bank receives the
                        ' number taken from the depara table.
                        objGeral.GravarEmissaoTitulo("DAM", Now.Date, nossonumero, CDate(Row1("vencimento_dam").ToString()), CDec(Row1("valor_sugerido").ToString()), CDbl(Row1("contribuinte").ToString()), 0, CDbl(Row1("id").ToString()), 0, 0, 1, 0, 0, id_tipo_arrecadacao, "N")
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then 'gerando boleto taxas
                            nossonumero = Row1("notificacao_numero").ToString() & Mid(Row1("notificacao_exercicio").ToString(), 3, 2)
                            nossonumero = nossonumero.PadLeft(6, "0")
                            nossonumero = "8" & nossonumero
                            If boleto_tipo = "Cobrança 240 Posições" Then
                                lista = objBarraSicredi.GERARBOLETO(boleto_agencia, wkSegmento, boleto_convenio, nossonumero, CDec(Row1("total").ToString()), CDate(Row1("vencimento").ToString()), Year(CDate(Row1("vencimento"))).ToString)
                                objGeral.GravarEmissaoTitulo("NOTIFICACAO", Now.Date, nossonumero, CDate(Row1("vencimento").ToString()), CDec(Row1("total").ToString()), CDbl(Row1("contribuinte").ToString()), 0, CDbl(Row1("notificacao_numero").ToString()), CInt(Row1("notificacao_exercicio").ToString()), 0, 1, 0, 0, id_tipo_arrecadacao, "N")
                            Else
                                ' Notifications are passed straight to the builder with their
                                ' 8-prefixed number. No depara lookup is made for them.
                                lista = objBarraSicredi.GERARBOLETO(boleto_agencia, boleto_carteira, boleto_convenio, nossonumero, CDec(Row1("total").ToString()), CDate(Row1("vencimento").ToString()), Year(CDate(Row1("vencimento"))).ToString)
                            End If
                        Else  'gerando boleto iptu,issqn
                            wkValorDoc = CDec(Row1("valor").ToString())
                            If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc - ExpFinanceiro
                                End If
                                wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                                If ExpFinanceiro <> 0 Then
                                    wkValorDoc = wkValorDoc + ExpFinanceiro
                                End If
                            End If

                            'Para IPTU pegar sempre o ano de exercicio para comparar com o nosso numero para poder repetir no outro exercicio
                            Dim anoNossoNumero As Integer = WkExercicio
                            If FrmEmissaoBoleto.TxtTipoImpressao.Text = "IPTU" Then anoNossoNumero = ano


                            ' anoNossoNumero is the current exercise unless the print type is
                            ' IPTU. In that case the debt's own year is used, so the same bank
                            ' number can recur in another exercise.
                            Nosso_numero_refatura = BuscaSequenciaNossoDepara(boleto_banco, anoNossoNumero, CDate(Row1("vencimento").ToString()), wkValorDoc, CDbl(Row1("nossonumero").ToString()), "")

                            ' Here the year argument is the row's ano as an Integer, while the DAM
                            ' path passes the year of its due date.
                            lista = objBarraSicredi.GERARBOLETO(boleto_agencia, boleto_carteira, boleto_convenio, Nosso_numero_refatura, wkValorDoc, CDate(Row1("vencimento").ToString()), CInt(Row1("ano").ToString))
                            Str_nossonumero_fatura = lista(3)
                            AtualizaNossoNumeroDepara(748, anoNossoNumero, CDbl(Nosso_numero_refatura), CDbl(Row1("nossonumero").ToString()), CDate(Row1("vencimento")), wkValorDoc, Str_nossonumero_fatura)
                            ' As in the 033 registered layout, ordinary debts record issuance with
                            ' the full numeric debt key and the final argument "S".
                            objGeral.GravarEmissaoTitulo(tipo_cobranca, Now.Date, Row1("nossonumero").ToString(), CDate(Row1("vencimento").ToString()), wkValorDoc, CDbl(Row1("contribuinte").ToString()), CInt(Row1("sistema").ToString()), CDbl(Row1("seqsistema").ToString()), CInt(Row1("ano").ToString()), CInt(Row1("mes").ToString()), CInt(Row1("parcela").ToString()), CInt(Row1("cddivida").ToString()), CInt(Row1("cdsubdivida").ToString()), id_tipo_arrecadacao, "S")
                        End If
                    End If


                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        Str_nossonumero_fatura = nossonumero 'montando numero da fatura
                        str_nossonumero_barra = nossonumero 'numero para o codigo de barra
                    Else
                        Str_nossonumero_fatura = Row1("nossonumero").ToString() 'montando numero da fatura
                        str_nossonumero_barra = Row1("nossonumero").ToString()
                    End If

                    ' Sicredi returns the formatted number as lista(3), which replaces the plain
                    ' number set just above.
                    If lista.Count = 4 Then
                        Str_nossonumero_fatura = lista(3).ToString() 'borderô nosso numero para arquivo cnab
                    Else
                        Str_nossonumero_fatura = Str_nossonumero_fatura & " " & lista(2).ToString()
                    End If

                    ' Printed as agency.carteira.agreement, for example "0101.1.12345".
                    str_agencia = boleto_agencia & "." & boleto_carteira & "." & boleto_convenio
                    codigobarra = lista(0).ToString()
                    linhadigitavel = lista(1).ToString()

                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        ' The stored URL is looked up only while no URL is known for this row.
                        If wkUrlPix = "" Then
                            Dim DtUrl As New DataSet
                            ' nossonumero_bw is compared as text here, so the stored value must
                            ' match str_nossonumero_barra character for character, leading zeros
                            ' included. The Banco do Brasil lookup instead casts the column to
                            ' bigint.
                            Dim daUrl As SqlDataAdapter = New SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where nossonumero_bw = @nossonumero_bw", conn)
                            daUrl.SelectCommand.Parameters.Add("@nossonumero_bw", SqlDbType.VarChar).Value = str_nossonumero_barra
                            daUrl.Fill(DtUrl)
                            If DtUrl.Tables(0).Rows.Count > 0 Then
                                Dim rowurl As DataRow = DtUrl.Tables(0).Rows(0)
                                If IsDBNull(rowurl("url_qrcode")) = False Then
                                    wkUrlPix = rowurl("url_qrcode").ToString()
                                End If
                            End If
                        End If

                        If wkUrlPix = "" Then
                            If wkRegistroWebService = "S" Then
                                ' A reply of "Erro" means the registration failed. Nothing means
                                ' no URL came back. Any other text is the URL, which is stored in
                                ' tb_retorno_remessa as P1. The DAM is recorded either way.
                                wkRetornoRegistro = GerarBoletoSicred(boleto_convenio, Row1("contribuinte").ToString(), Str_nossonumero_fatura, CDate(Row1("vencimento_dam").ToString()), CDec(Row1("valor_sugerido").ToString()), wkAppKey, boleto_convenio & boleto_agencia, wkCodigoAcesso, wkTokenEndpoint, boleto_agencia, boleto_carteira, wkUrlApi)
                                If wkRetornoRegistro = "Erro" Then
                                    MsgBox("Erro no Registro do Boleto!")
                                Else
                                    wkUrlPix = wkRetornoRegistro
                                    ' In Visual Basic an empty string also compares equal to
                                    ' Nothing, so an empty reply takes this branch and nothing is
                                    ' stored.
                                    If wkUrlPix = Nothing Then
                                        wkUrlPix = ""
                                    Else
                                        ' The URL is stored in tb_retorno_remessa with code "P1",
                                        ' so a later reprint finds it through the lookup above
                                        ' instead of registering again.
                                        GravarRetornoRemessa(boleto_banco, 0, boleto_convenio, Str_nossonumero_fatura, 0, str_nossonumero_barra, CDec(Row1("valor_sugerido").ToString()), CDate(Row1("vencimento_dam").ToString()), "P1", wkUrlPix, "", "REGISTRO VIA API")
                                        AtualizarSeqRemessa("DAM", False, seqsistema)
                                    End If
                                End If
                            End If
                        End If
                        ' The DAM record is written whether or not registration succeeded, with
                        ' whatever URL is known.
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            GravarCodigo(Row1("contribuinte").ToString(), 0, Row1("notificacao_numero").ToString(), Row1("notificacao_exercicio").ToString(), 0, 1, 0, 0, Row1("total").ToString(), Row1("vencimento").ToString(), boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        Else
                            If CInt(objImpressaoArq.BuscaDebitoAnterior(WkExercicio, Row1("sistema"), Row1("seqsistema"))) > 0 Then
                                wkDebitoAnterior = "Cadastro Consta Débito(s) Anteriore(s)"
                            Else
                                wkDebitoAnterior = ""
                            End If
                            If wkUrlPix = "" Then
                                '-------------------------------------------------------------------------------------
                                Dim DtUrl As New DataSet
                                Dim daUrl As SqlDataAdapter = New SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where nossonumero_bw = @nossonumero_bw", conn)
                                ' Here the lookup key is the debt's stored number as text, not the
                                ' number returned by the depara table.
                                daUrl.SelectCommand.Parameters.Add("@nossonumero_bw", SqlDbType.VarChar).Value = Row1("nossonumero").ToString()
                                ' The timeout is raised to 240 seconds for this lookup.
                                daUrl.SelectCommand.CommandTimeout = 240
                                daUrl.Fill(DtUrl)
                                If DtUrl.Tables(0).Rows.Count > 0 Then
                                    Dim rowurl As DataRow = DtUrl.Tables(0).Rows(0)
                                    If IsDBNull(rowurl("url_qrcode")) = False Then
                                        wkUrlPix = rowurl("url_qrcode").ToString()
                                    End If
                                End If
                                '-------------------------------------------------------------------------------------
                                If wkUrlPix = "" And
                                    tipo_cobranca <> "carne_iptu_parcela" And
                                    tipo_cobranca <> "carne_iptu_capa" And
                                    tipo_cobranca <> "carne_iptu_recibo" And
                                    tipo_cobranca <> "carne_isstx_parcela" And
                                    tipo_cobranca <> "carne_isstx_capa" Then

                                    ' This block leaves every carnê page type out of registration,
                                    ' including carne_iptu_parcela and carne_isstx_parcela, which
                                    ' the 104 block does register.
                                    If wkRegistroWebService = "S" Then
                                        wkRetornoRegistro = GerarBoletoSicred(boleto_convenio, Row1("contribuinte").ToString(), Str_nossonumero_fatura, CDate(Row1("vencimento").ToString()), wkValorDoc, wkAppKey, boleto_convenio & boleto_agencia, wkCodigoAcesso, wkTokenEndpoint, boleto_agencia, boleto_carteira, wkUrlApi)
                                        If wkRetornoRegistro = "Erro" Then
                                            MsgBox("Erro no Registro do Boleto!")
                                        Else
                                            wkUrlPix = wkRetornoRegistro
                                            If wkUrlPix = Nothing Then
                                                wkUrlPix = ""
                                            Else
                                                GravarRetornoRemessa(boleto_banco, 0, boleto_convenio, Str_nossonumero_fatura, 0, str_nossonumero_barra, wkValorDoc, CDate(Row1("vencimento").ToString()), "P1", wkUrlPix, "", "REGISTRO VIA API")
                                                AtualizarSeqRemessa("nossonumero", False, str_nossonumero_barra)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' The URL stored in the record is the one found or registered just
                            ' above, or empty.
                            GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                            ' Cleared after recording, so the next row looks up or registers its
                            ' own Pix instead of inheriting this one.
                            wkUrlPix = ""
                        End If
                    End If

                    ' Returned for every row handled by the 748 block, whether or not registration
                    ' succeeded.
                    wkTipoBoleto = "748comregistro"
                    'FIM BANCO SICREDI 748
                End If

                '===============================================================================================
                'INICIO BANCO TIPO=ARRECADACAO
                '================================================================================================
                If boleto_tipo = "Arrecadação" Then
                    ' Collection-agreement barcode instead of a bank slip. DAM numbers are 17
                    ' digits: a 9 and 16 padded digits.
                    If tipo_cobranca = "DAM" Then
                        ' For DAM the collection-agreement barcode carries the 17-character DAM
                        ' number, the DAM value and its due date, with 1 in the position where
                        ' debts pass their parcela.
                        nossonumero = Row1("id").ToString()
                        nossonumero = nossonumero.PadLeft(16, "0")
                        nossonumero = "9" & nossonumero
                        wkValorDoc = CDec(Row1("valor_sugerido").ToString())
                        ' wkValorDelRegistro takes the DAM value here, so the record keeps the
                        ' original value next to the slip value.
                        wkValorDelRegistro = CDec(Row1("valor_sugerido").ToString())
                        codigobarra = ObjArrecad.GERACODIGODEBARRA(boleto_convenio, Row1("valor_sugerido").ToString(), nossonumero, Row1("vencimento_dam").ToString, 1, wkRecebeAposVencto, wkSegmento)
                        ' The typeable line is derived from the finished barcode, so it must be
                        ' recomputed after any change to the barcode.
                        linhadigitavel = ObjArrecad.LinhaDigitavel(codigobarra)

                        ' Unlike the Banco do Brasil slip block, this Pix does not require segment
                        ' HIBRIDO. The QR code is tied to the barcode of the guide.
                        If wkConvenioPix <> "" And
                            wkChaveAleatoria <> "" And
                            wkClientId <> "" And
                            wkClientSecret <> "" And
                            wkTokenEndpoint <> "" And
                            wkUrlApi <> "" And
                            wkAppKey <> "" And
                            boleto_banco = "001" Then

                            objPix.numeroConvenio = CInt(wkConvenioPix)
                            objPix.indicadorCodigoBarras = "S"
                            objPix.codigoGuiaRecebimento = codigobarra
                            objPix.valorOriginalSolicitacao = CDec(Row1("valor_sugerido").ToString())
                            objPix.nomeDevedor = "" 'Nome associado.
                            objPix.codigoSolicitacaoBancoCentralBrasil = wkChaveAleatoria
                            ' The QR code expires at 20:59:58 on the due date, as with the 001
                            ' slip charges.
                            wkUrlPix = objPixBB.GerarQrCodePix(objPix, CDate(Mid(Row1("vencimento_dam").ToString(), 1, 10) & " 20:59:58 PM"), wkClientId, wkClientSecret, wkTokenEndpoint, wkUrlApi, wkAppKey)
                            If wkUrlPix.Contains("Erro") Then
                                MsgBox("Erro na geração do pix para guia solicitada!")
                                wkUrlPix = ""
                            End If
                        End If
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            nossonumero = Row1("notificacao_numero").ToString() & Mid(Row1("notificacao_exercicio").ToString(), 3, 2)
                            nossonumero = nossonumero.PadLeft(16, "0")
                            nossonumero = "8" & nossonumero
                            ' Notifications pass their total and due date to the barcode builder,
                            ' with 1 as the parcela argument.
                            wkValorDoc = CDec(Row1("total").ToString())
                            codigobarra = ObjArrecad.GERACODIGODEBARRA(boleto_convenio, Row1("total").ToString(), nossonumero, Row1("vencimento").ToString, 1, wkRecebeAposVencto, wkSegmento)
                            linhadigitavel = ObjArrecad.LinhaDigitavel(codigobarra)
                        Else
                            If tipo_cobranca = "fatura_agua" Then
                                'Verificar Débito do Agua 
                                If Row1("parcelamento_valor") > 0 Then
                                    ' The bill value and the installment value are added, so 80.00
                                    ' plus 20.00 gives a DAM of 100.00.
                                    wkValorDoc = CDec(Row1("valor") + Row1("parcelamento_valor"))
                                    ' The new DAM is created for the bill's contributor and due
                                    ' date with the combined value. The returned number links the
                                    ' detail rows below to it.
                                    NumeroDamAgua = GravarDAM(Row1("contribuinte"), Row1("vencimento"), wkValorDoc, 0, 0, 0, wkValorDoc, WkCodUsuario, 0)
                                    '-----------------------------------------------------------------------------
                                    GravaDamDet(NumeroDamAgua, Row1("contribuinte"), Row1("sistema"), Row1("seqsistema"), Row1("ano"), Row1("mes"), Row1("parcela"), Row1("cddivida"), Row1("cdsubdivida"), Row1("valor"), Row1("vencimento"))
                                    Dim dtTmp As New DataSet
                                    ' Only links that are not deleted count here, and only entries
                                    ' with sistema 1 and cddivida above zero. Matching is on both
                                    ' nossonumero and cadastro.
                                    Dim daTmp As SqlDataAdapter = New SqlDataAdapter("SELECT dbo.tb_cadastro_financeiro.contribuinte, dbo.tb_cadastro_financeiro.sistema, dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.ano, dbo.tb_cadastro_financeiro.mes, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.cddivida, dbo.tb_cadastro_financeiro.cdsubdivida, dbo.tb_cadastro_financeiro.valor, dbo.tb_cadastro_financeiro.vencimento FROM dbo.tb_agua_vinculo_parcelamento INNER JOIN dbo.tb_cadastro_financeiro ON dbo.tb_agua_vinculo_parcelamento.nossonumero = dbo.tb_cadastro_financeiro.nossonumero AND dbo.tb_agua_vinculo_parcelamento.cadastro = dbo.tb_cadastro_financeiro.seqsistema where dbo.tb_cadastro_financeiro.sistema=1 and dbo.tb_cadastro_financeiro.cddivida>0 and dbo.tb_agua_vinculo_parcelamento.dt_exclusao is null and dbo.tb_agua_vinculo_parcelamento.cadastro=@cadastro_vinculo and dbo.tb_agua_vinculo_parcelamento.ano_vencimento=@ano_vinculo and dbo.tb_agua_vinculo_parcelamento.mes_vencimento=@mes_vinculo", conn)
                                    daTmp.SelectCommand.Parameters.Add("@cadastro_vinculo", SqlDbType.Int).Value = Row1("seqsistema")
                                    daTmp.SelectCommand.Parameters.Add("@ano_vinculo", SqlDbType.Int).Value = Row1("ano")
                                    daTmp.SelectCommand.Parameters.Add("@mes_vinculo", SqlDbType.Int).Value = Row1("mes")
                                    daTmp.SelectCommand.CommandTimeout = 240
                                    daTmp.Fill(dtTmp)
                                    ' Each linked installment debt becomes another detail of the
                                    ' same DAM, with its own value and due date.
                                    For Each Row22 As DataRow In dtTmp.Tables(0).Rows
                                        GravaDamDet(NumeroDamAgua, Row22("contribuinte"), Row22("sistema"), Row22("seqsistema"), Row22("ano"), Row22("mes"), Row22("parcela"), Row22("cddivida"), Row22("cdsubdivida"), Row22("valor"), Row22("vencimento"))
                                    Next
                                    daTmp = Nothing
                                    '----------------------------------------------------------------------------
                                    nossonumero = NumeroDamAgua
                                    ' The barcode for the combined bill carries the DAM number: 16
                                    ' digits with a leading 9, so DAM 345 becomes
                                    ' "90000000000000345". The jump that follows skips the
                                    ' discount and Pix steps. The number recorded below is still
                                    ' the bill's own nossonumero, and wkValorDelRegistro stays 0.
                                    nossonumero = nossonumero.PadLeft(16, "0")
                                    nossonumero = "9" & nossonumero

                                    ' The barcode carries the combined value and the bill's due
                                    ' date.
                                    codigobarra = ObjArrecad.GERACODIGODEBARRA(boleto_convenio, wkValorDoc, nossonumero, Row1("vencimento"), 1, wkRecebeAposVencto, wkSegmento)
                                    linhadigitavel = ObjArrecad.LinhaDigitavel(codigobarra)

                                    '-----------------------------------------------------------------------------------------------------------
                                    GoTo 1111

                                End If
                            End If
                            ' wkValorDelRegistro keeps the row value before the discount, while
                            ' wkValorDoc receives the discount. For the example above, 1000.00 and
                            ' 900.50 are recorded side by side.
                            wkValorDoc = CDec(Row1("valor").ToString())
                            wkValorDelRegistro = CDec(Row1("valor").ToString())
                            If FrmEmissaoBoleto.TxtIsento.Text = "" Then 'iptu, issqn, taxas
                                If wkValorDoc <> 0 And desconto_unica <> 0 And Row1("parcela") = 0 Then

                                    If ExpFinanceiro <> 0 Then
                                        wkValorDoc = wkValorDoc - ExpFinanceiro
                                    End If

                                    wkValorDoc = wkValorDoc - Math.Round(((wkValorDoc / 100) * desconto_unica), 2)
                                    If ExpFinanceiro <> 0 Then
                                        wkValorDoc = wkValorDoc + ExpFinanceiro
                                    End If
                                End If
                                ' The barcode carries the discounted value. The row's parcela goes
                                ' in the position where DAM and notification pass 1.
                                codigobarra = ObjArrecad.GERACODIGODEBARRA(boleto_convenio, wkValorDoc, Row1("nossonumero").ToString(), Row1("vencimento").ToString, Row1("parcela").ToString(), wkRecebeAposVencto, wkSegmento)
                                linhadigitavel = ObjArrecad.LinhaDigitavel(codigobarra)

                                ' Carnê cover and receipt pages get no Pix.
                                If tipo_cobranca <> "carne_iptu_recibo" And
                                    tipo_cobranca <> "carne_iptu_capa" Then 'nao gerar nosso numero
                                    '----------------------------------------------------------------------------------------------------------
                                    'GERAÇÃO DE URL PIX PARA GUIA DE PAGAMENTO
                                    If wkConvenioPix <> "" And
                                        wkChaveAleatoria <> "" And
                                        wkClientId <> "" And
                                        wkClientSecret <> "" And
                                        wkTokenEndpoint <> "" And
                                        wkUrlApi <> "" And
                                        wkAppKey <> "" And
                                        boleto_banco = "001" Then
                                        ' For bank 001 a stored URL is reused. A new QR code is
                                        ' requested only when no URL is found.
                                        wkUrlPix = objImpressaoArq.BuscaUrlPix(boleto_banco, Row1("nossonumero"), Row1("vencimento"), wkValorDoc, Row1("sistema"), Row1("seqsistema"), Row1("ano"), Row1("mes"), Row1("parcela"))
                                        If wkUrlPix = "" Then
                                            objPix.numeroConvenio = CInt(wkConvenioPix)
                                            objPix.indicadorCodigoBarras = "S"
                                            objPix.codigoGuiaRecebimento = codigobarra
                                            objPix.valorOriginalSolicitacao = wkValorDoc
                                            objPix.nomeDevedor = "" 'Nome associado.
                                            objPix.codigoSolicitacaoBancoCentralBrasil = wkChaveAleatoria
                                            ' The QR code is linked to the barcode just built, so
                                            ' it must be requested after the barcode is final.
                                            wkUrlPix = objPixBB.GerarQrCodePix(objPix, CDate(Mid(Row1("vencimento").ToString(), 1, 10) & " 20:59:58 PM"), wkClientId, wkClientSecret, wkTokenEndpoint, wkUrlApi, wkAppKey)
                                            If wkUrlPix.Contains("Erro") Then
                                                MsgBox("Erro na geração do pix para guia solicitada! - " & wkUrlPix)
                                                wkUrlPix = ""
                                            End If
                                        End If

                                    End If
                                End If
                            End If
1111:
                        End If
                    End If

                    ' DAM and notification use the generated number for both printing and lookups.
                    If tipo_cobranca = "DAM" Or tipo_cobranca = "NOTIFICACAO" Then
                        Str_nossonumero_fatura = nossonumero 'montando numero da fatura
                        str_nossonumero_barra = nossonumero
                    Else
                        ' Cover and receipt pages carry number 0. The "0" text also passes the
                        ' empty-number check below and goes to the print control.
                        If tipo_cobranca = "carne_iptu_capa" Or tipo_cobranca = "carne_iptu_recibo" Then
                            Str_nossonumero_fatura = 0 'borderô para arquivo cnab
                            str_nossonumero_barra = 0 'numero para o codigo de barra
                        Else
                            Str_nossonumero_fatura = Row1("nossonumero").ToString() 'borderô para arquivo cnab
                            str_nossonumero_barra = Row1("nossonumero").ToString() 'numero para o codigo de barra
                        End If
                    End If

                    Str_nossonumero_fatura = Str_nossonumero_fatura


                    '==============================================
                    str_agencia = boleto_agencia & " / " & boleto_convenio


                    ' For PAGAMENTO the caller's description is replaced by the full debt key,
                    ' with the "Divida: " prefix.
                    If tipo_cobranca = "PAGAMENTO" Then
                        descricao_debito = "Divida: " & Row1("contribuinte").ToString & "-" & Row1("sistema").ToString & "-" & Row1("seqsistema").ToString & "-" & Row1("ano").ToString & "-" & Row1("mes").ToString & "-" & Row1("parcela").ToString & "-" & Row1("cddivida").ToString & "-" & Row1("cdsubdivida").ToString
                    End If

                    If tipo_cobranca = "DAM" Then
                        GravarCodigoDam(seqsistema, boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkUrlPix)
                    Else
                        If tipo_cobranca = "NOTIFICACAO" Then
                            GravarCodigo(Row1("contribuinte").ToString(), 0, Row1("notificacao_numero").ToString(), Row1("notificacao_exercicio").ToString(), 0, 1, 0, 0, Row1("total").ToString(), Row1("vencimento").ToString(), boleto_banco, nossonumero, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                        Else
                            ' If the value ends at 0, the row's valor is used again. For example,
                            ' a 100% discount on 500.00 with no fee gives 500.00 − 500.00 = 0, and
                            ' this step records 500.00.
                            If wkValorDoc = 0 Then
                                wkValorDoc = CDec(Row1("valor").ToString()) 'regra para pegar valor de origem
                            End If

                            If FrmEmissaoBoleto.TxtIsento.Text = "" Then 'iptu, issqn, taxas
                                ' Only the collection-agreement layout records wkObservacao.
                                wkObservacao = BuscaDados(WkExercicio, Row1("sistema"), Row1("seqsistema"))
                                If CInt(objImpressaoArq.BuscaDebitoAnterior(WkExercicio, Row1("sistema"), Row1("seqsistema"))) > 0 Then
                                    wkDebitoAnterior = "Cadastro Consta Débito(s) Anteriore(s)"
                                Else
                                    wkDebitoAnterior = ""
                                End If
                                ' Cover pages are recorded with number 0 in place of the debt's
                                ' nossonumero.
                                If tipo_cobranca = "carne_iptu_capa" Then
                                    GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, 0, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, wkObservacao, "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                                Else
                                    GravarCodigo(Row1("contribuinte").ToString(), Row1("sistema").ToString(), Row1("seqsistema").ToString(), Row1("ano").ToString(), Row1("mes").ToString(), Row1("parcela").ToString(), Row1("cddivida").ToString(), Row1("cdsubdivida").ToString(), wkValorDoc, Row1("vencimento").ToString(), boleto_banco, CDbl(Row1("nossonumero").ToString()), Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, wkObservacao, "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                                End If
                            Else 'opcao de imprimir isenção
                                ' Exemption rows have no sistema column, so the caller's sistema
                                ' is combined with the row's cadastro for the lookup.
                                wkObservacao = BuscaDados(WkExercicio, sistema, Row1("cadastro"))

                                ' Exemptions printed in this layout never carry the earlier-debt
                                ' message.
                                wkDebitoAnterior = ""


                                ' For exemptions only cover and receipt pages are recorded; other
                                ' types record nothing here.
                                If tipo_cobranca = "carne_iptu_capa" Or tipo_cobranca = "carne_iptu_recibo" Then
                                    ' Exemption pages are recorded with the caller's sistema, the
                                    ' cadastro as seqsistema, the exercise as ano, zeros for the
                                    ' rest and the current date and time as due date.
                                    GravarCodigo(Row1("contribuinte").ToString(), sistema, Row1("cadastro").ToString(), Row1("exercicio").ToString(), 0, 0, 0, 0, wkValorDoc, Now, boleto_banco, 0, Str_nossonumero_fatura, "", str_agencia, linhadigitavel, codigobarra, "", "", "", instrucoes, id_tipo_arrecadacao, WkCodUsuario, descricao_debito, wkDebitoAnterior, wkUrlPix, wkValorDelRegistro)
                                End If


                            End If
                        End If
                    End If

                    ' Returned for every row handled by the collection-agreement block.
                    wkTipoBoleto = "Arrecadacao"
                    'FIM BANCO ARRECADACAO
                End If

                ' Lets the form repaint and handle input between rows. An action started by the
                ' user can run while this loop is paused.
                My.Application.DoEvents()
                ' This variable is not cleared per row, so it is empty only while no block has
                ' assigned it yet.
                If str_nossonumero_barra = "" Then
                    MsgBox("Erro na geração do nosso numero, contate o suporte técnico")
                End If
                If FrmEmissaoBoleto.TxtIsento.Text = "" Then
                    ' The print control receives the barcode number and the discounted value.
                    ' Exemptions are never written to it.
                    objGeral.GravarControleImpressao(str_nossonumero_barra, wkValorDoc, id_tipo_arrecadacao)
                End If
            Next
            ' The result is the layout name set by the last row processed. If the query returned
            ' no rows, it is an empty string.
            Return wkTipoBoleto

        Catch ex As Exception
            ' No transaction spans the loop, so records already written for earlier rows are kept
            ' when a later row fails. Any exception, including a missing tipo_arrecadacao row,
            ' ends here.
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function


End Class
