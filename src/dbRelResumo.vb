' Builds a per-account revenue summary for a date range and can export it. GerarRelatorio and
' GerarRelatorioEstorno read payment or reversal rows, net out installment charges, and pass each
' row to GravaPlano. GravaPlano looks up the tax's accounts in tb_tributos and writes one
' tb_rel_resumo row per nonzero component through GravarRelResumo. All rows of a run share a
' codigo_geracao and the user in WkCodUsuario, and every query goes through the shared conn, which
' each command opens if closed and closes afterwards. Export writes a tb_resumo_exportacao header,
' reads back its identity, then groups the run's rows into detail rows; the Verifica functions and
' EstornoExportacao check and mark those headers by credit date.
Imports System.Data.SqlClient
Imports DevExpress.XtraLayout
Imports System.Data.OleDb
Public Class dbRelResumo

    ''' <summary>
    ''' Removes every tb_rel_resumo row of the given user across all codigo_geracao values, so all
    ''' of a user's earlier runs are cleared in one call.
    ''' </summary>
    Sub DeletaDados(id_usuario As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)

        cm.CommandText = "delete from tb_rel_resumo WHERE usuario = @usuario"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cm.Connection = conn
        ' The connection is opened only when closed and is closed again right after, the pattern
        ' every command in this class follows; DataAdapter Fill calls elsewhere open and close a
        ' closed connection by themselves.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Loads the accounts of one exercise into CmbPlano; a tb_planolocal row appears only if a
    ''' tb_planodecontas row has the same id and the same exercise.
    ''' </summary>
    Sub AlimentaPlanos(exercicio As Integer)

        ' Any exception is caught with no message, leaving CmbPlano with whatever source it had
        ' before.
        Try
            ' descri joins the account code and description, cast to at most 10 and 100
            ' characters; the bound value is tb_planolocal.id, the key that
            ' GravarDetalhesExportacao joins tb_rel_resumo.plano to.
            Dim da As New SqlClient.SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = @exercicio", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            Dim ds As New DataSet
            da.Fill(ds)

            FrmRelResumo.CmbPlano.DataSource = ds.Tables(0).DefaultView
            FrmRelResumo.CmbPlano.DisplayMember = "descri"
            FrmRelResumo.CmbPlano.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub

    Sub AlimentaBanco()

        Try
            ' nomeadd concatenates bank, branch and description with +, so under SQL Server's
            ' default null handling a null in any of the three makes the whole label null.
            Dim da As New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)

            Dim ds As New DataSet
            da.Fill(ds)

            FrmRelResumo.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmRelResumo.CmbBanco.DisplayMember = "nomeadd"
            FrmRelResumo.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            ' Unlike AlimentaPlanos, a failure here is reported to the user.
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Splits payments of a period into account rows tagged with a random code from 0 to 998 and
    ''' the current user. That code is returned, or the error of a failed export, shown first.
    ''' tipo_pagamento "P" filters and dates by payment date; any other value uses credit date. An
    ''' empty wid_banco means all banks, otherwise it must hold an integer id. An empty id_plano
    ''' means all accounts.
    ''' </summary>
    Function GerarRelatorio(tipo_pagamento As String, data_inicial As Date, data_final As Date, wid_banco As String, id_plano As String, exportar As String)
        ' controle receives the id of the export header and is used only when exportar is "S".
        Dim controle As Integer = 0
        Dim rnd As New Random
        Dim codigo_geracao As Integer = 0
        ' Later queries pick the run's rows by this code together with the user and, for export,
        ' the date.
        codigo_geracao = rnd.Next(999)
        Dim sistema As Integer = 0
        ' seqsistema is held as Double and handed to BuscaSistema, which binds it as BigInt.
        Dim seqsistema As Double = 0
        Dim tributo As Integer = 0
        Dim pagamento As Date
        Dim inscrito_divida As String = ""
        Dim pago As Decimal = 0
        Dim desconto As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim id_banco As Integer = 0
        Dim correcao_parcelamento As Decimal = 0
        Dim multa_parcelamento As Decimal = 0
        Dim juros_parcelamento As Decimal = 0
        Dim honorario_parcelamento As Decimal = 0
        Dim honorarios As Decimal = 0
        Dim auxiliar As Decimal = 0
        Dim parcelamento As Decimal = 0
        Dim responsedov As String = ""

        Dim ds As New DataSet
        Dim query As String = ""
        ' Both branches select the same columns and join seq to finan on all seven key columns.
        ' They differ only in whether pagamento or data_credito supplies the date filter, the sort
        ' order and the date read from each row. Only rows with finan.valor_pago above zero are
        ' read.
        If tipo_pagamento = "P" Then
            query = "Select seq.sistema,seq.seqsistema,seq.tributo," &
                "seq.valor_pago,seq.valor_desconto,seq.valor_correcao," &
                "seq.valor_multa,seq.valor_juros,seq.valor_outros," &
                "seq.valor_honorarios," &
                "seq.correcao_parcelamento,seq.multa_parcelamento," &
                "seq.juros_parcelamento,seq.honorario_parcelamento,seq.desconto_parcelamento," &
                "finan.pagamento,finan.id_banco_baixa,finan.data_inscricao_divida from tb_cadastro_financeiro_seq as seq inner join tb_cadastro_financeiro as finan " &
         "on seq.sistema=finan.sistema and seq.seqsistema=finan.seqsistema and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida " &
          "where finan.pagamento between @dataini and @datafin and finan.valor_pago > 0"
            ' The bank filter is appended only for a non-empty wid_banco, and its parameter is
            ' added under the same test, so the SQL text and its parameters stay in step.
            If wid_banco <> "" Then
                query = query & " and finan.id_banco_baixa=@widbanco"
            End If
            query = query & " order by finan.pagamento"
        Else
            query = "Select seq.sistema,seq.seqsistema,seq.tributo," &
            "seq.valor_pago,seq.valor_desconto,seq.valor_correcao," &
            "seq.valor_multa,seq.valor_juros,seq.valor_outros," &
            "seq.valor_honorarios," &
            "seq.correcao_parcelamento,seq.multa_parcelamento," &
            "seq.juros_parcelamento,seq.honorario_parcelamento,seq.desconto_parcelamento," &
            "finan.data_credito,finan.id_banco_baixa,finan.data_inscricao_divida from tb_cadastro_financeiro_seq as seq inner join tb_cadastro_financeiro as finan " &
         "on seq.sistema=finan.sistema and seq.seqsistema=finan.seqsistema and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida " &
          "where finan.data_credito between @dataini and @datafin and finan.valor_pago > 0"
            If wid_banco <> "" Then
                query = query & " and finan.id_banco_baixa=@widbanco"
            End If
            query = query & " order by finan.data_credito"
        End If
        Dim da As New SqlClient.SqlDataAdapter(query, conn)

        ' Both bounds are sent as Date, dropping any time part, and BETWEEN includes both ends.
        da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_inicial
        da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_final
        ' Allows up to 120 seconds for the join over the period instead of the default 30.
        da.SelectCommand.CommandTimeout = 120
        If wid_banco <> "" Then
            da.SelectCommand.Parameters.Add("@widbanco", SqlDbType.Int).Value = wid_banco
        End If
        da.Fill(ds)
        ' Every per-row variable is reset first, so a null column in this row never inherits the
        ' previous row's value.
        For Each row As DataRow In ds.Tables(0).Rows
            seqsistema = 0
            sistema = 0
            tributo = 0
            inscrito_divida = ""
            id_banco = 0
            pago = 0
            correcao = 0
            multa = 0
            juros = 0
            honorarios = 0
            desconto = 0
            correcao_parcelamento = 0
            multa_parcelamento = 0
            juros_parcelamento = 0
            honorario_parcelamento = 0
            parcelamento = 0
            auxiliar = 0
            ' sistema must be non-null here; a value of zero is resolved later through
            ' BuscaSistema.
            sistema = CInt(row("sistema").ToString)
            If sistema = 2 And CDbl(row("seqsistema").ToString) = 3020 Then
                Dim epa As String = ""
            End If
            seqsistema = CDbl(row("seqsistema").ToString)
            ' The date read follows tipo_pagamento, the same column the query filtered on, and
            ' becomes the pagamento stored in tb_rel_resumo.
            If tipo_pagamento = "P" Then
                pagamento = CDate(row("pagamento").ToString)
            Else
                pagamento = CDate(row("data_credito").ToString)
            End If
            ' A non-empty inscrito_divida makes GravaPlano choose the debt accounts of the tax
            ' instead of the regular ones.
            If IsDBNull(row("data_inscricao_divida")) = False Then
                inscrito_divida = CStr(row("data_inscricao_divida"))
            Else
                inscrito_divida = ""
            End If
            ' A null tributo raises an exception that is not caught here, which ends the run with
            ' the rows already inserted left in place.
            tributo = CInt(row("tributo"))
            If IsDBNull(row("id_banco_baixa")) = False Then
                id_banco = CInt(row("id_banco_baixa"))
            Else
                id_banco = 0
            End If
            If IsDBNull(row("correcao_parcelamento")) = False Then
                correcao_parcelamento = CDec(row("correcao_parcelamento"))
            Else
                correcao_parcelamento = 0
            End If
            If IsDBNull(row("multa_parcelamento")) = False Then
                multa_parcelamento = CDec(row("multa_parcelamento"))
            Else
                multa_parcelamento = 0
            End If
            If IsDBNull(row("juros_parcelamento")) = False Then
                juros_parcelamento = CDec(row("juros_parcelamento"))
            Else
                juros_parcelamento = 0
            End If
            If IsDBNull(row("honorario_parcelamento")) = False Then
                honorario_parcelamento = CDec(row("honorario_parcelamento"))
            Else
                honorario_parcelamento = 0
            End If
            ' desconto_parcelamento is kept in parcelamento, the installment discount that the
            ' cascade below spends against the installment charges.
            If IsDBNull(row("desconto_parcelamento")) = False Then
                parcelamento = CDec(row("desconto_parcelamento"))
            Else
                parcelamento = 0
            End If
            ' A row whose seq.valor_pago is null is skipped entirely through the proximo label;
            ' the query's valor_pago test applies to finan, not seq.
            If IsDBNull(row("valor_pago")) = False Then
                pago = CDec(row("valor_pago"))
            Else
                GoTo proximo
            End If
            If IsDBNull(row("valor_correcao")) = False Then
                correcao = CDec(row("valor_correcao"))
            Else
                correcao = 0
            End If
            If IsDBNull(row("valor_multa")) = False Then
                multa = CDec(row("valor_multa"))
            Else
                multa = 0
            End If
            If IsDBNull(row("valor_juros")) = False Then
                juros = CDec(row("valor_juros"))
            Else
                juros = 0
            End If
            ' valor_outros is added into juros, so other charges are reported under the interest
            ' account.
            If IsDBNull(row("valor_outros")) = False Then
                juros = juros + row("valor_outros")
            End If
            If IsDBNull(row("valor_honorarios")) = False Then
                honorarios = CDec(row("valor_honorarios"))
            Else
                honorarios = 0
            End If
            If IsDBNull(row("valor_desconto")) = False Then
                desconto = CDec(row("valor_desconto"))
            Else
                desconto = 0
            End If
            If desconto > 0 Then
                Dim fdg As String = ""
                fdg = 1
            End If
            ' The installment discount is spent on interest first, then fine, then correction, the
            ' same order GravaPlano uses for desconto. Example: parcelamento 50, juros 10, multa
            ' 20, correcao 30; 50 is not above 60 but is above 30, so interest and fine drop to 0,
            ' 20 remains, and correction becomes 30 - 20 = 10.
            If parcelamento > 0 Then
                If parcelamento > correcao_parcelamento + multa_parcelamento + juros_parcelamento Then
                    parcelamento = parcelamento - (correcao_parcelamento + multa_parcelamento + juros_parcelamento)
                    correcao_parcelamento = 0
                    multa_parcelamento = 0
                    juros_parcelamento = 0
                    ' When the discount exceeds all three charges, the leftover comes off pago
                    ' only for payments dated before 2019; from that year on the leftover is
                    ' dropped.
                    If Year(pagamento) < 2019 Then
                        pago = pago - parcelamento
                    End If
                ElseIf parcelamento > multa_parcelamento + juros_parcelamento Then
                    parcelamento = parcelamento - (juros_parcelamento + multa_parcelamento)
                    multa_parcelamento = 0
                    juros_parcelamento = 0
                    correcao_parcelamento = correcao_parcelamento - parcelamento
                ElseIf parcelamento > juros_parcelamento Then
                    parcelamento = parcelamento - juros_parcelamento
                    juros_parcelamento = 0
                    multa_parcelamento = multa_parcelamento - parcelamento
                ElseIf parcelamento <= juros_parcelamento Then
                    juros_parcelamento = juros_parcelamento - parcelamento
                End If
            End If
            ' Installment charges come out of pago because GravaPlano writes them as separate rows
            ' under the correction, fine, interest and fee accounts, so pago keeps only the
            ' remaining principal. Example: pago 100 with installment correction 10 and fee 5
            ' leaves 85.
            pago = pago - (correcao_parcelamento + multa_parcelamento + juros_parcelamento + honorario_parcelamento)
            ' When correction, fine and interest sum to a negative amount, that amount is taken
            ' off pago. Example: correction -15, fine 5, interest 0 sum to -10, so pago drops by
            ' 10, and GravaPlano then skips those rows because 15 exceeds 5.
            If correcao < 0 Or multa < 0 Or juros < 0 Then
                auxiliar = correcao + multa + juros
                If auxiliar < 0 Then
                    auxiliar = auxiliar * -1
                    pago = pago - auxiliar
                End If
            End If
            ' A zero sistema is looked up in tb_parcelamento by seqsistema; if that lookup fails
            ' it stays 0.
            If sistema = 0 Then
                sistema = CInt(BuscaSistema(seqsistema))
            End If
            ' A payment made in a year before the debt inscription year is classified as regular
            ' revenue. Year() converts the stored text back to a date, so that text must parse
            ' under the current culture.
            If inscrito_divida <> "" Then
                If Year(pagamento) < Year(inscrito_divida) Then
                    inscrito_divida = ""
                End If
            End If
            ' responsedov is overwritten for each row and not examined here; GravaPlano shows its
            ' own message boxes on failure.
            responsedov = GravaPlano(codigo_geracao, sistema, tributo, pagamento, inscrito_divida, id_banco, pago, correcao, multa, juros, desconto, correcao_parcelamento, multa_parcelamento, juros_parcelamento, honorario_parcelamento, "", id_plano, honorarios)

proximo:
            ' DoEvents lets the form repaint between rows; skipped rows also land here.
            My.Application.DoEvents()
        Next
        ' data_inicial serves both as the header's credit date and as the detail filter, so only
        ' rows whose stored date equals data_inicial reach the detail table.
        If exportar = "S" Then
            ' The header id is 0 if the insert affected no row and -99 if the identity lookup
            ' failed; either value is passed on as the detail rows' header id.
            controle = GravarResumoExportacao(0, data_inicial)
            responsedov = GravarDetalhesExportacao(controle, codigo_geracao, data_inicial)
            If responsedov <> "" Then
                MsgBox("Erro na exportação do resumo: " & responsedov)
                Return responsedov
            End If
        End If

        ' With no declared return type the result is an Object, an Integer on success and a String
        ' after an export error, so callers must check its type.
        Return codigo_geracao
    End Function

    ''' <summary>
    ''' Sums the run's tb_rel_resumo rows for one user, code and date by the plan's ficha and by
    ''' bank, and writes one tb_resumo_exportacao_det row per group under the given header.
    ''' </summary>
    Function GravarDetalhesExportacao(id_resumo_exportacao As Integer, codigo_geracao As Integer, data_credito As Date)
        Try
            '''''''''monta campos para inserir
            Dim campos As String = ""
            Dim ds_d As New DataSet
            Dim query_d As String

            ' The joins are LEFT joins, so a plan with no tb_planolocal row groups under a null
            ' ficha, and a bank missing from tb_cadbanc gives null names.
            query_d = "SELECT tb_planolocal.ficha, tb_rel_resumo.id_banco, tb_cadbanc.descricao, tb_cadbanc.agencia, tb_cadbanc.banco, sum(tb_rel_resumo.valor) as valor FROM tb_rel_resumo LEFT JOIN tb_planolocal ON tb_rel_resumo.exercicio = tb_planolocal.exercicio AND tb_rel_resumo.plano = tb_planolocal.id LEFT JOIN tb_planodecontas ON tb_planodecontas.id = tb_planolocal.id_planodecontas AND tb_planolocal.exercicio = tb_planodecontas.exercicio LEFT JOIN tb_cadbanc ON tb_rel_resumo.id_banco = tb_cadbanc.id WHERE tb_rel_resumo.codigo_geracao = @codigo_geracao and tb_rel_resumo.pagamento = @data_credito and tb_rel_resumo.usuario = @usuario"
            query_d = query_d & " group by dbo.tb_planolocal.ficha, dbo.tb_rel_resumo.id_banco, dbo.tb_cadbanc.descricao, dbo.tb_cadbanc.agencia, dbo.tb_cadbanc.banco"
            Dim da_d As New SqlClient.SqlDataAdapter(query_d, conn)
            da_d.SelectCommand.Parameters.Add("@data_credito", SqlDbType.Date).Value = data_credito
            da_d.SelectCommand.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            da_d.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            da_d.Fill(ds_d)

            ' A null ficha, id_banco or descricao cannot convert to the Integer and String
            ' parameters of GravarResumoExportacaoDet. The exception is caught below and returned
            ' as text, and detail rows already inserted stay in the table because each insert runs
            ' on its own.
            For Each row_d As DataRow In ds_d.Tables(0).Rows
                GravarResumoExportacaoDet(id_resumo_exportacao, row_d("ficha"), row_d("valor"), row_d("id_banco"), row_d("descricao"))
123:
                My.Application.DoEvents()
            Next


            ' An empty string signals success; GerarRelatorio shows and returns any other text.
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns the sistema stored on the tb_parcelamento row whose id is cadastro.
    ''' </summary>
    Function BuscaSistema(cadastro As Double)
        Try
            Dim sistema As Integer = 0
            Dim dst As New DataSet
            Dim dat As New SqlClient.SqlDataAdapter("Select sistema from tb_parcelamento where id = @cadastro", conn)
            dat.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dat.Fill(dst)
            ' With no matching row Rows(0) throws, and with a null sistema CInt of an empty string
            ' throws; both cases land in the Catch and yield 0.
            Dim row_t As DataRow = dst.Tables(0).Rows(0)
            sistema = CInt(row_t("sistema").ToString)

            Return sistema
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes reversal rows from tb_estorno_receitas_seq into tb_rel_resumo under the
    ''' codigo_geracao the caller passes in, so they can join a code already in use, tagged with
    ''' tipo "extorno".
    ''' </summary>
    Function GerarRelatorioEstorno(data_inicial As Date, data_final As Date, codigo_geracao As Integer)
        Dim rnd As New Random
        Dim sistema As Integer = 0
        Dim tributo As Integer = 0
        Dim estorno As Date
        Dim inscrito_divida As String = ""
        Dim pago As Decimal = 0
        Dim desconto As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim honorarios As Decimal = 0
        Dim id_banco As Integer = 0
        Dim correcao_parcelamento As Decimal = 0
        Dim multa_parcelamento As Decimal = 0
        Dim juros_parcelamento As Decimal = 0
        Dim honorario_parcelamento As Decimal = 0
        Dim responsedov As String = ""

        Dim ds As New DataSet
        Dim query As String = ""
        ' Reversals join tb_cadastro_financeiro on the same seven keys as payments but are
        ' filtered and sorted by seq.data_estorno; no bank filter applies and no bank column is
        ' read.
        query = "Select seq.data_estorno,seq.sistema,seq.tributo," &
            "seq.valor_pago,seq.valor_desconto,seq.valor_correcao," &
            "seq.valor_multa,seq.valor_juros,seq.valor_outros," &
            "seq.valor_honorarios," &
            "seq.correcao_parcelamento,seq.multa_parcelamento," &
            "seq.juros_parcelamento,seq.honorario_parcelamento," &
            "finan.data_inscricao_divida from tb_estorno_receitas_seq as seq inner join tb_cadastro_financeiro as finan " &
         "on seq.sistema=finan.sistema and seq.seqsistema=finan.seqsistema and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida " &
          "where seq.data_estorno between @dataini and @datafin"
        query = query & " order by seq.data_estorno"
        Dim da As New SqlClient.SqlDataAdapter(query, conn)

        da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_inicial
        da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_final
        da.Fill(ds)
        For Each row As DataRow In ds.Tables(0).Rows
            sistema = 0
            tributo = 0
            inscrito_divida = ""
            id_banco = 0
            pago = 0
            correcao = 0
            multa = 0
            juros = 0
            desconto = 0
            honorarios = 0
            correcao_parcelamento = 0
            multa_parcelamento = 0
            juros_parcelamento = 0
            honorario_parcelamento = 0
            ' Unlike GerarRelatorio, a zero sistema stays 0 and is not looked up through
            ' BuscaSistema.
            sistema = CInt(row("sistema").ToString)

            estorno = CDate(row("data_estorno").ToString)

            If IsDBNull(row("data_inscricao_divida")) = False Then
                inscrito_divida = CStr(row("data_inscricao_divida"))
            Else
                inscrito_divida = ""
            End If
            tributo = CInt(row("tributo"))
            ' Reversal rows are always written with bank 0.
            id_banco = 0
            If IsDBNull(row("correcao_parcelamento")) = False Then
                correcao_parcelamento = CDec(row("correcao_parcelamento"))
            Else
                correcao_parcelamento = 0
            End If
            If IsDBNull(row("multa_parcelamento")) = False Then
                multa_parcelamento = CDec(row("multa_parcelamento"))
            Else
                multa_parcelamento = 0
            End If
            If IsDBNull(row("juros_parcelamento")) = False Then
                juros_parcelamento = CDec(row("juros_parcelamento"))
            Else
                juros_parcelamento = 0
            End If
            If IsDBNull(row("honorario_parcelamento")) = False Then
                honorario_parcelamento = CDec(row("honorario_parcelamento"))
            Else
                honorario_parcelamento = 0
            End If
            If IsDBNull(row("valor_pago")) = False Then
                pago = CDec(row("valor_pago"))
            Else
                GoTo proximo
            End If
            If IsDBNull(row("valor_correcao")) = False Then
                correcao = CDec(row("valor_correcao"))
            Else
                correcao = 0
            End If
            If IsDBNull(row("valor_multa")) = False Then
                multa = CDec(row("valor_multa"))
            Else
                multa = 0
            End If
            If IsDBNull(row("valor_juros")) = False Then
                juros = CDec(row("valor_juros"))
            Else
                juros = 0
            End If
            If IsDBNull(row("valor_outros")) = False Then
                juros = juros + row("valor_outros")
            End If
            If IsDBNull(row("valor_honorarios")) = False Then
                honorarios = CDec(row("valor_honorarios"))
            Else
                honorarios = 0
            End If
            If IsDBNull(row("valor_desconto")) = False Then
                desconto = CDec(row("valor_desconto"))
            Else
                desconto = 0
            End If
            If desconto > 0 Then
                Dim fdg As String = ""
                fdg = 1
            End If
            ' Installment charges come out of pago as in GerarRelatorio, but this path has no
            ' installment discount, no negative-total adjustment and no inscription-year check.
            pago = pago - (correcao_parcelamento + multa_parcelamento + juros_parcelamento + honorario_parcelamento)

            ' An empty wid_plano means every account is written.
            responsedov = GravaPlano(codigo_geracao, sistema, tributo, estorno, inscrito_divida, id_banco, pago, correcao, multa, juros, desconto, correcao_parcelamento, multa_parcelamento, juros_parcelamento, honorario_parcelamento, "extorno", "", honorarios)

proximo:
            My.Application.DoEvents()
        Next

        ' Returns the code it was given.
        Return codigo_geracao
    End Function

    ''' <summary>
    ''' Sets the date of every row of a run and user to a fixed date. After that,
    ''' GravarDetalhesExportacao, which matches rows on pagamento, finds none of them for any real
    ''' credit date.
    ''' </summary>
    Sub PagamentoFalse(controle As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)

        cm.CommandText = "update tb_rel_resumo set pagamento = '01-01-0001' where codigo_geracao = @controle and usuario = @usuario"
        cm.Parameters.Add("@controle", SqlDbType.Int).Value = controle
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Sets the bank of every row of a run and user to 0, so GravarDetalhesExportacao groups them
    ''' all under bank 0 instead of their own banks.
    ''' </summary>
    Sub BancoFalse(controle As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)

        cm.CommandText = "update tb_rel_resumo set id_banco = 0 where codigo_geracao = @controle and usuario = @usuario"
        cm.Parameters.Add("@controle", SqlDbType.Int).Value = controle
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Classifies one payment or reversal. It looks up the tax's accounts, spends desconto against
    ''' its charges, and inserts a tb_rel_resumo row for each nonzero amount, or when wid_plano is
    ''' given, only for amounts whose account equals it. Returns an empty string or the exception
    ''' text.
    ''' </summary>
    Function GravaPlano(CodigoGeracao As Integer, sistema As Integer, tributo As Integer, pagamento As Date, divida As String, id_banco As Integer, valor As Decimal, correcao As Decimal, multa As Decimal, juros As Decimal, desconto As Decimal, correcao_parcelamento As Decimal, multa_parcelamento As Decimal, juros_parcelamento As Decimal, honorario_parcelamento As Decimal, tipo As String, wid_plano As String, valor_honorarios As Decimal)

        Dim codigo As Integer = 0
        Dim codigo_corrige As Integer = 0
        Dim codigo_multas As Integer = 0
        Dim codigo_juros As Integer = 0
        Dim codigo_honorario As Integer = 0
        Try
            Dim ds As New DataSet
            ' The tax lookup uses WkExercicio, not the year of pagamento, so every row is
            ' classified with that exercise's accounts.
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                ' An empty divida reads the plano, correcao, multa and juros columns; any other
                ' value reads dividaativa and the columns ending in _Div.
                If divida = "" Then
                    If IsDBNull(row("plano")) = False Then
                        codigo = CInt(row("plano").ToString)
                    Else
                        codigo = 0
                    End If
                    If IsDBNull(row("correcao")) = False Then
                        codigo_corrige = CInt(row("correcao").ToString)
                    Else
                        codigo_corrige = 0
                    End If
                    If IsDBNull(row("multa")) = False Then
                        codigo_multas = CInt(row("multa").ToString)
                    Else
                        codigo_multas = 0
                    End If
                    If IsDBNull(row("juros")) = False Then
                        codigo_juros = CInt(row("juros").ToString)
                    Else
                        codigo_juros = 0
                    End If
                Else
                    If IsDBNull(row("dividaativa")) = False Then
                        codigo = CInt(row("dividaativa").ToString)
                    Else
                        codigo = 0
                    End If
                    If IsDBNull(row("correcao_Div")) = False Then
                        codigo_corrige = CInt(row("correcao_Div").ToString)
                    Else
                        codigo_corrige = 0
                    End If
                    If IsDBNull(row("multa_Div")) = False Then
                        codigo_multas = CInt(row("multa_Div").ToString)
                    Else
                        codigo_multas = 0
                    End If
                    If IsDBNull(row("juros_Div")) = False Then
                        codigo_juros = CInt(row("juros_Div").ToString)
                    Else
                        codigo_juros = 0
                    End If
                End If

                ' Missing codes only raise a message; processing continues with 0, so rows can be
                ' inserted under plan 0.
                If codigo = 0 Or codigo_corrige = 0 Or codigo_multas = 0 Or codigo_juros = 0 Then
                    MsgBox("Erro na classificação do tributo: " & tributo & " sistema: " & sistema & "")
                End If
                If IsDBNull(row("honorario")) = False Then
                    codigo_honorario = CInt(row("honorario").ToString)
                Else
                    codigo_honorario = 0
                End If
                If codigo_honorario = 0 And honorario_parcelamento <> 0 Then
                    MsgBox("Erro na classificação do tributo HONORÁRIOS: " & tributo & " sistema: " & sistema & "")
                End If
            Else
                ' When the tax is not registered every code stays 0, and the amounts below are
                ' still written under plan 0.
                MsgBox("Erro no cadastramento do Tributo: " & tributo & " Sistema: " & sistema & " Exercício: " & WkExercicio)
            End If
            ' The discount is spent against interest, then fine, then correction, and any leftover
            ' after all three comes off valor. Example: desconto 12, correction 5, fine 4,
            ' interest 6; 12 is not above 15 but is above 10, so fine and interest become 0, 2
            ' remains, and correction becomes 3.
            If desconto > 0 Then
                If desconto > (correcao + multa + juros) Then
                    desconto = desconto - (correcao + multa + juros)
                    correcao = 0
                    multa = 0
                    juros = 0
                    valor = valor - desconto
                ElseIf desconto > multa + juros Then
                    desconto = desconto - (juros + multa)
                    multa = 0
                    juros = 0
                    correcao = correcao - desconto
                ElseIf desconto > juros Then
                    desconto = desconto - juros
                    juros = 0
                    multa = multa - desconto
                ElseIf desconto <= juros Then
                    juros = juros - desconto
                End If

            End If
            ' Without a plan filter, every nonzero component is written under its own account
            ' code.
            If wid_plano = "" Then
                If valor <> 0 Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo, valor, id_banco, pagamento, tipo)
                End If
                ' When the negative correction outweighs fine and interest together, which is the
                ' same test as their sum being negative, no correction, fine, interest or fee row
                ' is written; GerarRelatorio has already taken that net negative off pago.
                If correcao * (-1) > multa + juros Then

                Else
                    If correcao <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_corrige, correcao, id_banco, pagamento, tipo)
                    End If
                    If multa <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_multas, multa, id_banco, pagamento, tipo)
                    End If
                    If juros <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_juros, juros, id_banco, pagamento, tipo)
                    End If
                    If valor_honorarios <> 0 Then
                        If codigo_honorario = 0 Then
                            MsgBox("Favor Classificar Honorário para o Sistema\Tributo: " & sistema & "\" & tributo)
                        End If
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_honorario, valor_honorarios, id_banco, pagamento, tipo)
                    End If
                End If
                'Situação de parcelamentos
55:
                ' Installment charges are written whatever the sign test above decided.
                If correcao_parcelamento <> 0 Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_corrige, correcao_parcelamento, id_banco, pagamento, tipo)
                End If
                If multa_parcelamento <> 0 Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_multas, multa_parcelamento, id_banco, pagamento, tipo)
                End If
                If juros_parcelamento <> 0 Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_juros, juros_parcelamento, id_banco, pagamento, tipo)
                End If
                If honorario_parcelamento <> 0 Then
                    If codigo_honorario = 0 Then
                        MsgBox("Favor Classificar Honorário para o Sistema\Tributo: " & sistema & "\" & tributo)
                    End If
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_honorario, honorario_parcelamento, id_banco, pagamento, tipo)
                End If

            Else
                ' With a plan filter, each component is written only when its account code equals
                ' wid_plano. The Integer-to-String comparison converts wid_plano to a number, so a
                ' non-numeric value throws and is reported by the Catch.
                If valor <> 0 And codigo = wid_plano Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo, valor, id_banco, pagamento, tipo)
                End If
                If correcao * (-1) > multa + juros Then

                Else
                    If correcao <> 0 And codigo_corrige = wid_plano Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_corrige, correcao, id_banco, pagamento, tipo)
                    End If
                    If multa <> 0 And codigo_multas = wid_plano Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_multas, multa, id_banco, pagamento, tipo)
                    End If
                    If juros <> 0 And codigo_juros = wid_plano Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_juros, juros, id_banco, pagamento, tipo)
                    End If
                    If valor_honorarios <> 0 And codigo_honorario = wid_plano Then
                        If codigo_honorario = 0 Then
                            MsgBox("Favor Classificar Honorário para o Sistema\Tributo: " & sistema & "\" & tributo)
                        End If
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_honorario, valor_honorarios, id_banco, pagamento, tipo)
                    End If
                End If
56:
                If correcao_parcelamento <> 0 And codigo_corrige = wid_plano Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_corrige, correcao_parcelamento, id_banco, pagamento, tipo)
                End If
                If multa_parcelamento <> 0 And codigo_multas = wid_plano Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_multas, multa_parcelamento, id_banco, pagamento, tipo)
                End If
                If juros_parcelamento <> 0 And codigo_juros = wid_plano Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_juros, juros_parcelamento, id_banco, pagamento, tipo)
                End If
                If honorario_parcelamento <> 0 And codigo_honorario = wid_plano Then
                    If codigo_honorario = 0 Then
                        MsgBox("Favor Classificar Honorário para o Sistema\Tributo: " & sistema & "\" & tributo)
                    End If
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, codigo_honorario, honorario_parcelamento, id_banco, pagamento, tipo)
                End If

            End If
60:
            ' An empty string is returned even when the classification messages above were shown.
            Return ""
        Catch ex As Exception
            ' An exception from any insert stops the remaining inserts, while the rows already
            ' written for this payment stay in the table.
            MsgBox("Erro na classificação do tributo: " & tributo & " sistema: " & sistema & " - " & ex.Message)
            Return ex.Message
        End Try
    End Function

    Sub Limpar()
        FrmRelResumo.CmbBanco.SelectedValue = -1
        FrmRelResumo.CmbPlano.SelectedValue = -1

    End Sub

    ''' <summary>
    ''' Inserts one summary row tagged with WkCodUsuario. The Date parameter keeps only the date
    ''' part of pagamento, and tipo is sent as VARCHAR of up to 10 characters.
    ''' </summary>
    Sub GravarRelResumo(codigo_geracao As Integer, exercicio As Integer, sistema As Integer, plano As Integer, valor As Decimal, id_banco As Integer, pagamento As Date, tipo As String)

        Dim cm As New SqlClient.SqlCommand("", conn)
        Dim response As Integer = 0
        cm.CommandText = "INSERT INTO tb_rel_resumo(usuario,codigo_geracao,exercicio,sistema,plano,valor,id_banco,pagamento,tipo) values (@usuario,@codigo_geracao,@exercicio,@sistema,@plano,@valor,@id_banco,@pagamento,@tipo)"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
        cm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cm.Parameters.Add("@plano", SqlDbType.Int).Value = plano
        cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cm.Parameters.Add("@id_banco", SqlDbType.Int).Value = id_banco
        cm.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        cm.Parameters.Add("@tipo", SqlDbType.VarChar, 10).Value = tipo
        ' Each call opens and closes conn, so a run makes one database round trip per component
        ' written.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()


    End Sub

    ''' <summary>
    ''' Counts headers for a credit date that have no data_estorno; a count above zero means such a
    ''' header exists.
    ''' </summary>
    Function VerificaExportacaoResumo(credito As Date)
        Dim Response As Integer = 0
        Dim cm As New SqlClient.SqlCommand("", conn)

        cm.CommandText = "Select count(*) from tb_resumo_exportacao where data_credito = @credito and data_estorno is null"


        cm.Parameters.Add("@credito", SqlDbType.Date).Value = credito
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' The Object from ExecuteScalar is converted to Integer through late binding.
        Response = cm.ExecuteScalar
        conn.Close()

        Return Response
    End Function

    ''' <summary>
    ''' Counts the same headers minus those with data_import_contabil set, exactly the rows
    ''' EstornoExportacao would mark, so zero means a reversal would change nothing.
    ''' </summary>
    Function VerificaEstornoResumo(credito As Date)
        Dim Response As Integer = 0
        Dim cm As New SqlClient.SqlCommand("", conn)

        cm.CommandText = "Select count(*) from tb_resumo_exportacao where data_credito = @credito and data_estorno is null and data_import_contabil is null"


        cm.Parameters.Add("@credito", SqlDbType.Date).Value = credito
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Response = cm.ExecuteScalar
        conn.Close()

        Return Response
    End Function

    ''' <summary>
    ''' Inserts an export header for a credit date and returns its new id.
    ''' </summary>
    Function GravarResumoExportacao(id_movimento As Integer, data_credito As Date)
        Dim response As Integer = 0
        Dim cm As New SqlClient.SqlCommand("", conn)
        Dim resposta As Integer = 0
        cm.CommandText = "INSERT INTO tb_resumo_exportacao(id_movimento,data_credito,usuario,data_geracao) values (@id_movimento,@data_credito,@usuario,@data_geracao)"
        cm.Parameters.Add("@id_movimento", SqlDbType.Int).Value = id_movimento
        cm.Parameters.Add("@data_credito", SqlDbType.Date).Value = data_credito
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Date.Now
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' ExecuteNonQuery returns the number of rows affected; only a successful insert reads the
        ' identity, otherwise 0 is returned.
        response = cm.ExecuteNonQuery
        If response > 0 Then
            ' fIdentity has to run before conn.Close, because @@IDENTITY belongs to the
            ' connection's session; Fill leaves an already open connection open.
            response = fIdentity()
        End If

        conn.Close()
        Return response
    End Function

    Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception

            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Inserts one detail row under header id_resumo_exportacao; the bank description is sent as
    ''' VARCHAR of up to 30 characters.
    ''' </summary>
    Sub GravarResumoExportacaoDet(id_resumo_exportacao As Integer, ficha As Integer, valor As Decimal, id_banco As Integer, banco As String)

        Dim cm As New SqlClient.SqlCommand("", conn)
        Dim response As Integer = 0
        cm.CommandText = "INSERT INTO tb_resumo_exportacao_det(id_resumo_exportacao,ficha,valor,id_banco,banco) values (@id_resumo_exportacao,@ficha,@valor,@id_banco,@banco)"
        cm.Parameters.Add("@id_resumo_exportacao", SqlDbType.Int).Value = id_resumo_exportacao
        cm.Parameters.Add("@ficha", SqlDbType.Int).Value = ficha
        cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cm.Parameters.Add("@id_banco", SqlDbType.Int).Value = id_banco
        cm.Parameters.Add("@banco", SqlDbType.VarChar, 30).Value = banco
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cm.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Marks every header of the credit date that has neither data_estorno nor data_import_contabil
    ''' as reversed, with the current time and WkCodUsuario. Detail rows and tb_rel_resumo are left
    ''' as they are. Returns an empty string or the exception text.
    ''' </summary>
    Function EstornoExportacao(data_credito As Date)
        Dim res As String = ""
        Try
            Dim cm As New SqlClient.SqlCommand("", conn)

            cm.CommandText = "update tb_resumo_exportacao set data_estorno = @data ,usuario_estorno = @usuario where data_credito=@data_credito and data_estorno is null and data_import_contabil is null"
            cm.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now
            cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cm.Parameters.Add("@data_credito", SqlDbType.Date).Value = data_credito

            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' When no header qualifies, the update changes nothing and an empty string is still
            ' returned.
            cm.ExecuteNonQuery()
            conn.Close()
            res = ""
        Catch ex As Exception
            res = ex.Message
        End Try

        Return res
    End Function

End Class
