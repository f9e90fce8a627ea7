' Runs one-off maintenance passes over the financial, boleto and IPTU tables. Each pass is started
' by a button on the form, fills a DataSet through the shared SQL Server connection conn, and then
' works row by row. Button6 and Button7 compare the original and recomputed totals of each
' instalment agreement and pass any leftover difference to CorrigirMultaJurosSeqNovo. Button8
' rebuilds the barcode fields of stored boletos through the bank classes, and Button9 copies paid
' entries that still have open instalments into tb_consulta_debito, which DeletaDados clears
' first, before showing a Stimulsoft report. Button10 numbers nossonumero in sequence and Button11
' prunes extra IPTU sub-points. Each write opens conn, executes and closes it again, so conn is
' left closed between statements, and DoEvents runs after every row so the form keeps repainting.
Imports MySql.Data.MySqlClient

Imports System.Drawing.Image

Imports DevExpress.XtraGrid

Imports System.Math

Imports System.Data.OleDb

Imports DevExpress.Utils

Imports DevExpress.XtraCharts


Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every agreement made from 2014-01-20 for sistema 2, one row per contribuinte, sistema,
    ''' seqsistema, debt, subdebt and agreement date thanks to the GROUP BY. For each one it works
    ''' out how much fine and interest correction is still missing. Agreements whose recomputed
    ''' total is lower than the original are only added to a second running total and are left
    ''' unchanged.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim Dados As New DataSet
        Dim wsql As String = ""

        'contribuinte / sistem / seqsistema / cadastro complementar
        wsql = "select contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento from tb_cadastro_financeiro where data_parcelamento >= '2014-01-20' and sistema=2 group by contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento"
        Dim wContrib As Double = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wcddivida_parc As Integer = 0
        Dim wcdsubdivida_parc As Integer = 0
        Dim wdata_parcelamento As Date

        ' The two Decimal totals below accumulate across the whole loop and are only reported in
        ' the final message box.
        Dim wvalor_Parcelado As Decimal = 0
        Dim wvalor_Parcelado_novo_Mul_Jur As Decimal = 0
        Dim wvalor_pelo_novo_cadastro As Decimal = 0
        Dim wglobal_corrigir_Mul_Juros As Decimal = 0
        Dim wcorrigir_Mul_Juros As Decimal = 0
        Dim wPencentual As Decimal = 0
        Dim wtotal_corrigir_Mul_Juros As Decimal = 0
        Dim wtotal_de_parcelamento_menor As Decimal = 0

        ' The adapter opens and closes conn by itself during Fill, so no explicit Open is needed
        ' here.
        Dim mydata As SqlClient.SqlDataAdapter
        mydata = New SqlClient.SqlDataAdapter(wsql, conn)
        mydata.Fill(Dados)

        For w As Integer = 0 To Dados.Tables(0).Rows.Count - 1
            Dim registro As DataRow
            registro = Dados.Tables(0).Rows(w)

            wContrib = registro("contribuinte")
            wsistema = registro("sistema")
            wseqsistema = registro("seqsistema")
            wcddivida_parc = registro("cddivida_parc")
            wcdsubdivida_parc = registro("cdsubdivida_parc")
            wdata_parcelamento = registro("data_parcelamento")

            ' The original agreement total depends on the agreement date as well as the keys,
            ' while the two correction sums below use only the keys.
            wvalor_Parcelado = SomaValorParcelado(wContrib, wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc, wdata_parcelamento)
            ' corrigir 
            wcorrigir_Mul_Juros = SomaCorreJurMul_Parcto(wContrib, wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc)
            wvalor_Parcelado_novo_Mul_Jur = SomaValorParceladoNovo(wContrib, wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc)
            ' se o parcelamento for menor, saltar o registro
            If wvalor_Parcelado_novo_Mul_Jur < wvalor_Parcelado Then
                ' Example: original 1000 and recomputed 900 add 100 to the "parcelamento menor"
                ' total, and the GoTo skips every correction step for this row.
                wtotal_de_parcelamento_menor = wtotal_de_parcelamento_menor + (wvalor_Parcelado - wvalor_Parcelado_novo_Mul_Jur)
                GoTo PulaRegistro
            End If
            ' From here on the recomputed total is at least the original, so this difference is
            ' zero or positive. For example, 1050 recomputed against 1000 original gives 50.
            wvalor_pelo_novo_cadastro = wvalor_Parcelado_novo_Mul_Jur - wvalor_Parcelado
            ' SomaCorreValorParceladoNovo takes no contribuinte, so it sums the corrections
            ' already recorded for the agreement across sistema, seqsistema, debt and subdebt
            ' only.
            wglobal_corrigir_Mul_Juros = SomaCorreValorParceladoNovo(wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc)
            ' juntar as correções 
            If wcorrigir_Mul_Juros <> 0 Then
                ' Continuing the example, an earlier fine and interest correction of 20 raises the
                ' expected correction from 50 to 70.
                wvalor_pelo_novo_cadastro = wvalor_pelo_novo_cadastro + wcorrigir_Mul_Juros
            End If

            ' When the expected correction already equals what is recorded, nothing remains to
            ' apply and the row is skipped.
            If wvalor_pelo_novo_cadastro = wglobal_corrigir_Mul_Juros Then
                GoTo PulaRegistro
            End If

            ' With 70 expected and 30 already recorded, 40 is added to the grand total. That same
            ' 40 becomes the amount handed to CorrigirMultaJurosSeqNovo.
            wtotal_corrigir_Mul_Juros = wtotal_corrigir_Mul_Juros + (wvalor_pelo_novo_cadastro - wglobal_corrigir_Mul_Juros)
            wcorrigir_Mul_Juros = wvalor_pelo_novo_cadastro - wglobal_corrigir_Mul_Juros

            ' The percentage is taken against the recomputed total, here valorpocentagem(1050,
            ' 40). Its sign is then dropped, so CorrigirMultaJurosSeqNovo receives a non-negative
            ' rate even when the amount is negative.
            wPencentual = valorpocentagem(wvalor_Parcelado_novo_Mul_Jur, wcorrigir_Mul_Juros)

            If wPencentual < 0 Then wPencentual = wPencentual * (-1)

            CorrigirMultaJurosSeqNovo(wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc, wcorrigir_Mul_Juros, wPencentual)
' Label targeted by both skip branches, so DoEvents still runs for skipped rows.
PulaRegistro:
            My.Application.DoEvents()
        Next

        MsgBox("Conversão Gerada com Sucesso: " & wtotal_corrigir_Mul_Juros & " parcelamento menor: " & wtotal_de_parcelamento_menor, vbInformation)

    End Sub
    ''' <summary>
    ''' Same correction pass as Button6, but driven by payments made on 2014-03-28. It covers
    ''' agreements of any date that have a non-null wcoddivlan.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim Dados As New DataSet
        Dim wsql As String = ""

        ' Grouping also by wcoddivlan and pagamento means one key can produce several rows when it
        ' has more than one wcoddivlan. Each such row is then corrected on its own.
        wsql = "select contribuinte,wcoddivlan,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,pagamento,sum(valor) as total_parcelado from tb_cadastro_financeiro where pagamento='2014-03-28' and not data_parcelamento is null and not wcoddivlan is null group by contribuinte,wcoddivlan,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,pagamento order by pagamento"

        Dim wContrib As Double = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wcddivida_parc As Integer = 0
        Dim wcdsubdivida_parc As Integer = 0

        Dim wvalor_Parcelado As Decimal = 0
        Dim wvalor_Parcelado_novo_Mul_Jur As Decimal = 0
        Dim wvalor_pelo_novo_cadastro As Decimal = 0
        Dim wglobal_corrigir_Mul_Juros As Decimal = 0
        Dim wcorrigir_Mul_Juros As Decimal = 0
        Dim wPencentual As Decimal = 0
        Dim wtotal_corrigir_Mul_Juros As Decimal = 0
        Dim wtotal_de_parcelamento_menor As Decimal = 0

        Dim mydata As SqlClient.SqlDataAdapter
        mydata = New SqlClient.SqlDataAdapter(wsql, conn)
        mydata.Fill(Dados)

        For w As Integer = 0 To Dados.Tables(0).Rows.Count - 1
            Dim registro As DataRow
            registro = Dados.Tables(0).Rows(w)

            wContrib = registro("contribuinte")
            wsistema = registro("sistema")
            wseqsistema = registro("seqsistema")
            wcddivida_parc = registro("cddivida_parc")
            wcdsubdivida_parc = registro("cdsubdivida_parc")

            ' Here the original total comes from the SQL sum(valor) of the grouped rows instead of
            ' SomaValorParcelado, so only rows paid on that date count toward it.
            wvalor_Parcelado = registro("total_parcelado")

            ' corrigir 
            wcorrigir_Mul_Juros = SomaCorreJurMul_Parcto(wContrib, wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc)
            wvalor_Parcelado_novo_Mul_Jur = SomaValorParceladoNovo(wContrib, wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc)
            ' se o parcelamento for menor, saltar o registro
            If wvalor_Parcelado_novo_Mul_Jur < wvalor_Parcelado Then
                ' A lower recomputed total is tallied and skipped exactly as in Button6.
                wtotal_de_parcelamento_menor = wtotal_de_parcelamento_menor + (wvalor_Parcelado - wvalor_Parcelado_novo_Mul_Jur)
                GoTo PulaRegistro
            End If
            wvalor_pelo_novo_cadastro = wvalor_Parcelado_novo_Mul_Jur - wvalor_Parcelado
            ' The rest of the loop repeats Button6 step for step: combine the differences, skip
            ' when they already match, then apply the remainder with an unsigned percentage.
            wglobal_corrigir_Mul_Juros = SomaCorreValorParceladoNovo(wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc)
            ' juntar as correções 
            If wcorrigir_Mul_Juros <> 0 Then
                wvalor_pelo_novo_cadastro = wvalor_pelo_novo_cadastro + wcorrigir_Mul_Juros
            End If

            If wvalor_pelo_novo_cadastro = wglobal_corrigir_Mul_Juros Then
                GoTo PulaRegistro
            End If

            wtotal_corrigir_Mul_Juros = wtotal_corrigir_Mul_Juros + (wvalor_pelo_novo_cadastro - wglobal_corrigir_Mul_Juros)
            wcorrigir_Mul_Juros = wvalor_pelo_novo_cadastro - wglobal_corrigir_Mul_Juros

            wPencentual = valorpocentagem(wvalor_Parcelado_novo_Mul_Jur, wcorrigir_Mul_Juros)

            If wPencentual < 0 Then wPencentual = wPencentual * (-1)

            CorrigirMultaJurosSeqNovo(wsistema, wseqsistema, wcddivida_parc, wcdsubdivida_parc, wcorrigir_Mul_Juros, wPencentual)
PulaRegistro:
            My.Application.DoEvents()
        Next

        MsgBox("Conversão Gerada com Sucesso: " & wtotal_corrigir_Mul_Juros & " parcelamento menor: " & wtotal_de_parcelamento_menor, vbInformation)

    End Sub
    ''' <summary>
    ''' Regenerates the barcode, digitable line, cedente code and formatted nossonumero of each
    ''' boleto from number 1168155 upward stored with BANCO 33. The bank settings come from
    ''' tb_tipo_arrecadacao row id 2.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim sql As String = ""

        ' clases de conta
        Dim fbarra001 As New dbBarraBBSemRegistro
        ' Of these helpers only fbarra001 and fbarra033SLREG are called below. Which one runs
        ' depends on the bank number and bloqueto type read from the settings row.
        Dim fbarra104 As New dbBarraCaixaFederalSR
        Dim fbarra033SR As New dbBarra033SemRegistro
        Dim fbarra033SL As New dbBarra033_240
        Dim fbarra033SLREG As New dbBarra033_240REG
        Dim fbarra237SL As New dbBarra237SemRegistro

        Dim ClassArrecadacao As New dbArrecadacao
        Dim wvalor As Decimal = 0

        Dim wretornarri As New ArrayList
        Dim wnumerobanco As String = ""
        Dim wtipo_bloqueto As String = ""
        Dim wconvenio As String = ""
        Dim wcarteira As String = ""
        Dim wagencia As String = ""
        Dim wconta As String = ""

        Dim wbanco As String = ""
        Dim wnumerodoc As String = ""
        Dim wnossonumero As String = ""
        Dim wcodigocedente As String = ""
        Dim wseunumero As String = ""
        Dim wbarracompensacao As String = ""
        Dim wlinhadigitavel As String = ""

        Dim Dados As New DataSet
        Dim wvalortotal As Decimal = 0

        Dim wnossonumero1 As String = ""

        Dim DadosBanco As New DataSet
        Dim mydatabanco As SqlClient.SqlDataAdapter
        ' Joins to tb_cadbanc so that banc holds the bank number compared against "001" and "033"
        ' below.
        mydatabanco = New SqlClient.SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = 2", conn)
        mydatabanco.Fill(DadosBanco)

        Dim registrobanco As DataRow
        ' Rows(0) requires tb_tipo_arrecadacao to contain id 2; an empty result throws here before
        ' any boleto is touched.
        registrobanco = DadosBanco.Tables(0).Rows(0)
        wnumerobanco = registrobanco.Item("banc").ToString
        wtipo_bloqueto = registrobanco.Item("tipo").ToString
        wconvenio = registrobanco.Item("convenio_cedente").ToString
        wcarteira = registrobanco.Item("carteira").ToString
        wagencia = registrobanco.Item("agencia").ToString
        wconta = registrobanco.Item("conta").ToString

        sql = "Select * from BOLETOS WHERE NUMERODOC>=1168155 AND BANCO=33"
        Dim mydata As SqlClient.SqlDataAdapter
        mydata = New SqlClient.SqlDataAdapter(sql, conn)
        mydata.Fill(Dados)

        For w As Integer = 0 To Dados.Tables(0).Rows.Count - 1
            Dim registro As DataRow
            registro = Dados.Tables(0).Rows(w)

            ' The output fields are reset for every boleto. When the settings match neither
            ' branch, the update still runs and writes empty strings into all four columns.
            wvalortotal = 0
            wbanco = ""
            wnumerodoc = ""
            wnossonumero = ""
            wcodigocedente = ""
            wseunumero = ""
            wbarracompensacao = ""
            wlinhadigitavel = ""
            wnossonumero1 = ""

            ' bb sem registro
            If wnumerobanco = "001" And wtipo_bloqueto = "Cobrança Sem Registro" Then

                ' valortotal goes through a string and is converted implicitly to Decimal, so the
                ' conversion follows the current culture's number format.
                wvalor = registro("valortotal").ToString
                wretornarri = fbarra001.GerarBoleto(registro("nossonumero").ToString, wvalor, registro("datavencto").ToString, wconvenio, wcarteira)
                wnossonumero1 = registro("nossonumero").ToString
                ' The nosso número is left-padded to 10 digits and prefixed with the convenio.
                ' With convenio 1234567, a stored 123 becomes 12345670000000123.
                wnossonumero1 = wnossonumero1.PadLeft(10, "0")
                wnossonumero1 = wconvenio & wnossonumero1

                wcodigocedente = wagencia & " / " & wconta

                wbarracompensacao = wretornarri.Item(0).ToString
                wlinhadigitavel = wretornarri.Item(1).ToString

            End If

            ' Cobrança 240 Posições
            If wnumerobanco = "033" And (wtipo_bloqueto = "Cobrança 240 Posições" Or wtipo_bloqueto = "Cob. Reg. 240 Posições Santander") Then

                wvalor = registro("valortotal").ToString
                ' The Santander helper takes agency and convenio first. Its result list supplies
                ' item 0 for the compensation barcode, item 1 for the digitable line and item 2,
                ' which is appended to the nosso número after a space.
                wretornarri = fbarra033SLREG.GERARBOLETO(wagencia, wconvenio, registro("nossonumero").ToString, wvalor, registro("datavencto").ToString)
                wnossonumero1 = registro("nossonumero").ToString & " " & wretornarri.Item(2).ToString
                wcodigocedente = wagencia & " / " & wconvenio

                wbarracompensacao = wretornarri.Item(0).ToString
                wlinhadigitavel = wretornarri.Item(1).ToString

            End If

            Dim CommandT As New SqlClient.SqlCommand("", conn)
            ' The update is keyed on numerodoc alone, so each DataSet row rewrites exactly the
            ' boleto it was read from.
            CommandT.CommandText = "update boletos set linhadigitavel = @linhadigitavel,codigocedente = @codigocedente,nossonumero1=@nossonumero1,barracompensacao=@barracompensacao where numerodoc=@numerodoc"
            CommandT.Parameters.Add("@numerodoc", SqlDbType.Int).Value = registro("numerodoc").ToString
            CommandT.Parameters.Add("@linhadigitavel", SqlDbType.VarChar).Value = wlinhadigitavel
            CommandT.Parameters.Add("@codigocedente", SqlDbType.VarChar).Value = wcodigocedente
            CommandT.Parameters.Add("@nossonumero1", SqlDbType.VarChar).Value = wnossonumero1
            CommandT.Parameters.Add("@barracompensacao", SqlDbType.VarChar).Value = wbarracompensacao
            ' Open is called without checking the state, so conn must be closed when each
            ' iteration reaches this point. The Close right after restores that condition for the
            ' next row.
            conn.Open()
            CommandT.ExecuteNonQuery()
            CommandT = Nothing
            conn.Close()

            My.Application.DoEvents()
        Next
        MsgBox("fim")

    End Sub
    ''' <summary>
    ''' Asks for a year and finds each paid entry of that year with parcela 0 and cddivida 0. If
    ''' unpaid instalments exist for the same sistema, seqsistema and subdebt, it can mark them as
    ''' paid with the same payment date, and it lists the entry in tb_consulta_debito for the
    ''' report.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim Dados As New DataSet
        Dim wsql As String = ""

        Dim wcontrib As Double = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela_ As Integer = 0

        Dim wdtpagto As Date

        Dim wcddivida As Integer = 0

        Dim wano_limit As Integer = 0
        ' A non-numeric answer or Cancel leaves TryParse at 0, which the check below treats as
        ' invalid.
        Integer.TryParse(InputBox("Digite o exercicio a verificar: "), wano_limit)
        If wano_limit = 0 Then
            MsgBox("Exercicio Inválido!")
            Exit Sub
        End If

        ' This user's rows are cleared first, so the report shows only this run; other users' rows
        ' are untouched.
        DeletaDados(WkCodUsuario)

        Dim wcodsuddivida As Integer = 0
        Dim wexiste As Integer = 0

        ' Orders the rows by sistema, seqsistema, ano, mes and parcela, so the listing and any
        ' updates follow that sequence.
        wsql = "select * from tb_cadastro_financeiro where not pagamento is null and valor_pago > 0 and ano = @ano and parcela=0 and cddivida=0 order by sistema,seqsistema,ano,mes,parcela"

        Dim mydata As SqlClient.SqlDataAdapter
        mydata = New SqlClient.SqlDataAdapter(wsql, conn)
        mydata.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = wano_limit
        mydata.Fill(Dados)

        For w As Integer = 0 To Dados.Tables(0).Rows.Count - 1
            Dim registro As DataRow
            registro = Dados.Tables(0).Rows(w)

            wcontrib = registro("contribuinte")
            wsistema = registro("sistema")
            wseqsistema = registro("seqsistema")
            wano = registro("ano")
            wmes = registro("mes")
            wparcela_ = registro("parcela")
            ' datas sobre o credito
            wdtpagto = registro("pagamento")
            ' codigo da subdivida
            wcodsuddivida = registro("cdsubdivida")

            ' e se ja tiver uma parcela dentro do pago, nao abre essa 09
            Dim macomm As New SqlClient.SqlCommand("", conn)
            wexiste = 0
            ' ano >= @ano also counts open instalments of later years. A payment in 2015 with
            ' parcela 3 of 2015 and parcela 1 of 2016 still open gives a count of 2.
            macomm.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and ano >= @ano and parcela > 0 and cddivida = 0 and cdsubdivida = @cdsubdivida and pagamento is null"
            macomm.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
            macomm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
            macomm.Parameters.Add("@ano", SqlDbType.Int).Value = wano
            macomm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcodsuddivida
            macomm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The count is taken before the optional update below, so the entry is listed even
            ' when the checkbox then closes those instalments.
            wexiste = macomm.ExecuteScalar
            conn.Close()

            If wexiste > 0 Then

                ' Only with ChCorrigir checked are the open instalments stamped with the payment
                ' date of the parcela 0 entry. The WHERE clause repeats the count's filter, so it
                ' updates exactly the rows that were counted.
                If ChCorrigir.Checked = True Then
                    Dim myCommand As New SqlClient.SqlCommand("", conn)
                    myCommand.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano>=@ano and cddivida=0 and cdsubdivida=@cdsubdivida and parcela > 0 and pagamento is null"
                    myCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = wdtpagto
                    myCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    myCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
                    myCommand.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                    myCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcodsuddivida
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    myCommand.ExecuteNonQuery()
                    conn.Close()
                End If

                ' wcddivida is never assigned and stays 0, which matches the cddivida=0 filter of
                ' the source query.
                Dim Command As New SqlClient.SqlCommand("", conn)
                Command.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"
                Command.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                ' codigo_geracao 1 is the same value passed to the report as wcodigogeracao. Both
                ' must change together if either changes.
                Command.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = 1
                Command.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wcontrib
                Command.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                Command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
                Command.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                Command.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                Command.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela_
                Command.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                Command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcodsuddivida
                Command.Parameters.Add("@vencimento", SqlDbType.Date).Value = registro("vencimento")
                Command.Parameters.Add("@valor", SqlDbType.Decimal).Value = registro("valor")
                ' The entry is listed at its face value: correction, fine and interest are zero
                ' and valor_corrigido equals valor. valor_pago is 0 and pagamento is null, even
                ' though the source row is paid.
                Command.Parameters.Add("@correcao", SqlDbType.Decimal).Value = 0
                Command.Parameters.Add("@multa", SqlDbType.Decimal).Value = 0
                Command.Parameters.Add("@juros", SqlDbType.Decimal).Value = 0
                Command.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = registro("valor")
                Command.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = ""
                Command.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = Now
                Command.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = 0
                Command.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
                Command.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = ""
                Command.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = ""
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Command.ExecuteNonQuery()
                conn.Close()
                mydata = Nothing
            End If
            My.Application.DoEvents()

        Next
        MsgBox("Final da Operação , Teclhe Enter para Visualizar o relatório", vbInformation)

        ' The report file is loaded from wk_caminho_rel. Its data source is replaced by a SQL
        ' connection named fonte_dados built from rel_caminho before it is compiled and shown.
        Dim report As New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel & "\rel_consulta_geral.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("tipo_consulta").Value = "à Receber"
        report.Dictionary.Variables("atualizado").Value = ""
        ' The user code and generation code are passed as report parameters, matching the usuario
        ' and codigo_geracao values written above.
        report("wuser") = WkCodUsuario
        report("wcodigogeracao") = 1
        report.Compile()
        report.Show()

    End Sub
    ''' <summary>
    ''' Removes every tb_consulta_debito row of the given user. It opens conn only when it is closed
    ''' and closes it afterwards, so it can be called whatever the current state of conn is.
    ''' </summary>
    Sub DeletaDados(ByVal id_usuario As Integer)
        Dim myCommandX As New SqlClient.SqlCommand("", conn)
        myCommandX.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        myCommandX.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        myCommandX.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        myCommandX.ExecuteNonQuery()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Deletes the tb_cadastro_fiscal rows whose cadastro is 277 or higher, leaving lower numbers
    ''' in place.
    ''' </summary>
    Sub DeletaDadosUniao()
        Dim myCommandX As New SqlClient.SqlCommand("", conn)
        myCommandX.CommandText = "delete from tb_cadastro_fiscal WHERE cadastro >= 277"
        myCommandX.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        myCommandX.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Has no WHERE clause, so it empties tb_cadastro_fiscal_cnae completely.
    ''' </summary>
    Sub DeletaDadosUniaoCNAE()
        Dim myCommandX As New SqlClient.SqlCommand("", conn)
        myCommandX.CommandText = "delete from tb_cadastro_fiscal_cnae"
        myCommandX.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        myCommandX.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Gives consecutive nossonumero values, starting at 4390, to the 2016 entries of sistema 2
    ''' with cddivida 0 and cdsubdivida 0 that have none yet.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim Dados As New DataSet
        Dim wsql As String = ""

        ' The counter goes up once per selected row. The first row in the query order gets 4390,
        ' the second 4391, and so on.
        Dim wnossonumero As Double = 4390

        Dim wcontrib As Double = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela_ As Integer = 0
        ' These two stay 0 and match the query filter, so the update's key targets the same row
        ' that was read.
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0

        wsql = "select * from tb_cadastro_financeiro where sistema=2 and ano=2016 and cddivida=0 and cdsubdivida=0 and nossonumero is null order by sistema,seqsistema,ano,mes,parcela"

        Dim mydata As SqlClient.SqlDataAdapter
        mydata = New SqlClient.SqlDataAdapter(wsql, conn)
        mydata.Fill(Dados)

        For w As Integer = 0 To Dados.Tables(0).Rows.Count - 1
            Dim registro As DataRow
            registro = Dados.Tables(0).Rows(w)

            wcontrib = registro("contribuinte")
            wsistema = registro("sistema")
            wseqsistema = registro("seqsistema")
            wano = registro("ano")
            wmes = registro("mes")
            wparcela_ = registro("parcela")

            Dim myCommandE As New SqlClient.SqlCommand("", conn)
            ' Every key column is in the WHERE clause. If two stored rows shared all of them, both
            ' would get the same number and the counter would still advance twice.
            myCommandE.CommandText = "update tb_cadastro_financeiro set nossonumero=@nossonumero where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            myCommandE.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wcontrib
            myCommandE.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
            myCommandE.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
            myCommandE.Parameters.Add("@ano", SqlDbType.Int).Value = wano
            myCommandE.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
            myCommandE.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela_
            myCommandE.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
            myCommandE.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
            ' The Double counter is stored as an Int parameter, so the numbering has to stay
            ' within the SQL int range.
            myCommandE.Parameters.Add("@nossonumero", SqlDbType.Int).Value = wnossonumero
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            myCommandE.ExecuteNonQuery()
            conn.Close()
            mydata = Nothing

            My.Application.DoEvents()
            ' Incremented after the update, so a number is used even when the update matched no
            ' row.
            wnossonumero = wnossonumero + 1
        Next
        MsgBox("Final da Operação ", vbInformation)

    End Sub

    ''' <summary>
    ''' For each 2016 IPTU point, keeps the row with the lowest subponto of each exercicio, cadastro
    ''' and ponto and deletes the rest.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim Dados As New DataSet
        Dim wsql As String = ""

        Dim wnossonumero As Double = 4390

        Dim wexercicio As Integer = 0
        Dim wcadastro As Double = 0
        Dim wponto As Integer = 0
        Dim wsubponto As Integer = 0

        ' Ordering by subponto inside each cadastro and ponto makes the first row seen for a point
        ' the one with the smallest subponto.
        wsql = "select * from tb_cadastro_iptu_pontos where exercicio=2016 order by exercicio,cadastro,ponto,subponto"

        Dim mydata As SqlClient.SqlDataAdapter
        mydata = New SqlClient.SqlDataAdapter(wsql, conn)
        mydata.Fill(Dados)

        For w As Integer = 0 To Dados.Tables(0).Rows.Count - 1
            Dim registro As DataRow
            registro = Dados.Tables(0).Rows(w)

            wexercicio = registro("exercicio")
            wcadastro = registro("cadastro")
            wponto = registro("ponto")
            wsubponto = registro("subponto")

            Dim myCommandE As New SqlClient.SqlCommand("", conn)
            ' Example: subpontos 1, 2 and 3 of one point. The first iteration deletes 2 and 3, and
            ' the later iterations, which still come from the in-memory DataSet, delete nothing.
            myCommandE.CommandText = "delete from tb_cadastro_iptu_pontos where exercicio=@exercicio and cadastro=@cadastro and ponto=@ponto and subponto>@subponto"
            myCommandE.Parameters.Add("@exercicio", SqlDbType.Int).Value = wexercicio
            myCommandE.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
            myCommandE.Parameters.Add("@ponto", SqlDbType.Int).Value = wponto
            myCommandE.Parameters.Add("@subponto", SqlDbType.Int).Value = wsubponto
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            myCommandE.ExecuteNonQuery()
            conn.Close()
            ' Clearing mydata inside the loop does not stop it, because the rows are already held
            ' in Dados.
            mydata = Nothing

            My.Application.DoEvents()
        Next
        MsgBox("Final da Operação ", vbInformation)

    End Sub

End Class
