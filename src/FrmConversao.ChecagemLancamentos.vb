' Holds one-off correction routines behind form buttons that reconcile IPTU calculations, water
' calculations, invoices and installment agreements with financial entries in SQL Server. Each
' button handler loads a driving set through a SqlDataAdapter, walks its rows and calls small
' helpers that each run a single command. The handlers share the form's conn and CadSis.conn
' connections. update_Data_exclusao, update_retirar_Data_exclusao and Button15_Click open a
' connection without checking its state, while the other helpers open only when it is closed.
' My.Application.DoEvents inside each loop keeps the form repainting during long runs, and results
' are reported only through message boxes.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Security.Cryptography
Imports System.Math

Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reconciles one exercise's sistema 2 financial entries with IPTU calculations. For each
    ''' seqsistema whose summed installments differ from the result of SomaCalculo, every active
    ''' calculation row of that cadastro is stamped as excluded. Then the most recent excluded batch
    ''' whose total equals the financial sum is restored.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim x As New DataSet
        Dim sql As String = ""
        Dim sistema As Double = 0.0
        Dim sistema_lido As Integer = 0
        Dim cadastro As Double = 0.0
        Dim exercicio_comparacao As Integer = 0
        Dim somavalor As Decimal = 0
        Dim somavalorFinan As Decimal = 0

        ' InputBox returns a string, so Cancel or a non-numeric entry ends the routine before
        ' any query runs.
        If Not Integer.TryParse(InputBox("Digite o exercicio para comparação: "), exercicio_comparacao) Then Exit Sub
        ' The exercise is concatenated only after TryParse succeeded, so it is always an integer
        ' literal. Grouping by seqsistema gives one row per cadastro with its summed valor, and
        ' entries with parcela 0 are left out of that sum.
        sql = "select seqsistema,sum(valor) as valor from tb_cadastro_financeiro where sistema=2 and ano=" & exercicio_comparacao & " and parcela > 0 group by seqsistema order by seqsistema"

        Dim da As New System.Data.SqlClient.SqlDataAdapter(sql, conn)
        da.Fill(x)

        For Each rx As DataRow In x.Tables(0).Rows
            cadastro = rx("seqsistema")
            somavalor = rx("valor")

            ' Only the returned value is used, compared by Decimal equality, so any difference,
            ' even one cent, sends the cadastro down the exclusion path.
            somavalorFinan = SomaCalculo(cadastro, exercicio_comparacao, somavalor)

            If somavalorFinan <> somavalor Then
                'update data_exclusao
                update_Data_exclusao(exercicio_comparacao, cadastro)
                ' The exclusion must run before this lookup. Rows just stamped with Now become the
                ' newest data_exclusao batch, so if they summed to somavalor they are found first
                ' and restored. Example: the active rows total 150.00, the financial sum is 150.00
                ' and SomaCalculo returned 140.00. The rows are stamped, then the lookup finds the
                ' new 150.00 batch and clears it again.
                Dim data_exclusao As String = VerificaDataExclusao(exercicio_comparacao, cadastro, somavalor)
                ' An empty string means no excluded batch of this cadastro sums to somavalor, so
                ' the rows stamped above stay excluded.
                If data_exclusao <> "" Then
                    update_retirar_Data_exclusao(exercicio_comparacao, cadastro, data_exclusao)
                End If
            End If
            ' DoEvents lets the form repaint between cadastros, since the whole loop runs on the
            ' UI thread.
            My.Application.DoEvents()
        Next
        MsgBox("Conversão Gerada com Sucesso: ")
    End Sub

    ''' <summary>
    ''' Returns, as text, the data_exclusao of the newest excluded batch of calculation rows for the
    ''' exercise and cadastro whose summed valor equals valor. It returns an empty string when no
    ''' batch matches. Rows are grouped by their exact exclusion timestamp, so each group is one
    ''' exclusion batch.
    ''' </summary>
    Public Function VerificaDataExclusao(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal valor As Decimal)
        Dim x As New DataSet
        Dim sql As String = ""
        Dim data_calc As String = ""

        ' Style 121 keeps the milliseconds, so the text can be passed back as the @data parameter
        ' and still match the stored timestamp exactly. The column is read by position, rx(0),
        ' because its alias is the format text.
        sql = "select CONVERT(VARCHAR(23),data_exclusao,121) 'yyyy-MM-dd HH:mm:ss.fff',cadastro,sum(valor) as valor from tb_calculo_iptu " & _
            "where exercicio=" & exercicio & " and cadastro = " & cadastro & " and not data_exclusao is null group by data_exclusao,cadastro order by data_exclusao desc"

        Dim da As New System.Data.SqlClient.SqlDataAdapter(sql, conn)
        da.Fill(x)

        For Each rx As DataRow In x.Tables(0).Rows
            ' rx("valor") is an Object, so this comparison is late-bound. The first match wins
            ' because rows come newest first. Example: batches summing 120.00 (newer) and 150.00
            ' with valor 150.00 return the older batch's stamp.
            If rx("valor") = valor Then
                data_calc = rx(0)
                Return data_calc
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Stamps every still-active IPTU calculation row of the exercise and cadastro with the current
    ''' time and the user in WkCodUsuario. Rows already excluded keep their earlier stamp, which
    ''' lets VerificaDataExclusao tell batches apart.
    ''' </summary>
    Public Sub update_Data_exclusao(ByVal exercicio As Integer, ByVal seqsistema As Double)
        ' conn must be closed on entry because Open is called without checking its state. It is
        ' closed again even when ExecuteNonQuery fails.
        Dim cmd As New SqlCommand("", conn)

        ' Definindo o comando a ser executado
        cmd.CommandText = "update tb_calculo_iptu set data_exclusao = @data_exclusao,usuario_exclusao=@usuario where exercicio=@exercicio and cadastro=@cadastro and data_exclusao is null"
        ' Adicionando parametros a ser passado para o comando
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        ' One Now() value for the whole statement gives every row of this call the same timestamp,
        ' making them a single batch for the exact-match lookup later.
        cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now()
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        ' seqsistema arrives as a Double and is converted to the Int parameter type when the
        ' command runs.
        cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = seqsistema
        ' Abrindo a conexao
        conn.Open()
        Try
            ' Executando o comando
            cmd.ExecuteNonQuery()
            ' Limpando o o SqlCommand
            cmd = Nothing
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reverses one batch of update_Data_exclusao. Rows of the exercise and cadastro whose
    ''' data_exclusao equals the given timestamp get both data_exclusao and usuario_exclusao set
    ''' back to NULL.
    ''' </summary>
    Public Sub update_retirar_Data_exclusao(ByVal exercicio As Integer, ByVal seqsistema As Double, ByVal data_exclusao As String)
        Dim cmd As New SqlCommand("", conn)

        ' Definindo o comando a ser executado
        cmd.CommandText = "update tb_calculo_iptu set data_exclusao = @data_exclusao,usuario_exclusao=@usuario where exercicio=@exercicio and cadastro=@cadastro and data_exclusao =@data"
        ' Adicionando parametros a ser passado para o comando
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = System.DBNull.Value
        ' The timestamp arrives as the text produced by VerificaDataExclusao and is converted to
        ' DateTime for the comparison. It must match the stored value to the millisecond, or no
        ' row changes.
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data_exclusao
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = System.DBNull.Value
        cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = seqsistema
        ' Abrindo a conexao
        conn.Open()
        Try
            ' Executando o comando
            cmd.ExecuteNonQuery()
            ' Limpando o o SqlCommand
            cmd = Nothing
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the reverse check of Button12_Click for one exercise. Active IPTU calculation totals
    ''' per cadastro are compared with SomaCalculoFinan, and a cadastro whose totals differ has all
    ''' its active rows stamped as excluded, with no restore step.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim x As New DataSet
        Dim sql As String = ""
        Dim sistema As Double = 0.0
        Dim sistema_lido As Integer = 0
        Dim cadastro As Double = 0.0
        Dim exercicio_comparacao As Integer = 0
        Dim somavalor As Decimal = 0
        Dim somavalorFinan As Decimal = 0

        If Not Integer.TryParse(InputBox("Digite o exercicio para comparação: "), exercicio_comparacao) Then Exit Sub
        ' Only rows with a null data_exclusao are summed, so rows excluded by an earlier run drop
        ' out. A second run compares only what the first run left active.
        sql = "select cadastro,sum(valor) as valor from tb_calculo_iptu where exercicio= " & exercicio_comparacao & " and data_exclusao is null group by cadastro order by cadastro"

        Dim da As New System.Data.SqlClient.SqlDataAdapter(sql, conn)
        da.Fill(x)

        For Each rx As DataRow In x.Tables(0).Rows
            cadastro = rx("cadastro")
            somavalor = rx("valor")

            somavalorFinan = SomaCalculoFinan(cadastro, exercicio_comparacao, somavalor)

            If somavalorFinan <> somavalor Then
                'update data_exclusao
                update_Data_exclusao(exercicio_comparacao, cadastro)
            End If
            My.Application.DoEvents()
        Next
        MsgBox("Conversão Gerada com Sucesso: ")
    End Sub

    ''' <summary>
    ''' Reassigns sistema 8 financial entries from invoice numbers to fiscal cadastros. Each invoice
    ''' is looked up by its CPF/CNPJ. When a cadastro is found, the seq table is moved first, and
    ''' the financial table is moved only if that step succeeded.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim x As New DataSet
        Dim sql As String = ""
        Dim ret As String = ""
        Dim fatura As Double = 0.0
        Dim contribuinte As Double = 0.0
        Dim cpfcnpj As String = ""
        Dim cadastro As Double = 0.0

        ' DISTINCT applies to all three columns, so an invoice number carrying different document
        ' or name values appears once per combination and is processed once for each.
        sql = "SELECT DISTINCT numerodoc,cnpjcpf,RAZAONOME from notas_faturadas order by numerodoc"
        Dim da As New System.Data.SqlClient.SqlDataAdapter(sql, conn)
        da.Fill(x)
        For Each rx As DataRow In x.Tables(0).Rows
            fatura = rx("numerodoc")
            ' RAZAONOME is read into a Double and then used as the contribuinte key in both
            ' updates, so it must hold a numeric value.
            contribuinte = rx("RAZAONOME")
            cpfcnpj = rx("cnpjcpf")
            lblstatus.Text = fatura
            lblstatus.Refresh()
            My.Application.DoEvents()

            ' A return of 0 covers both a missing fiscal cadastro and a failed query, and either
            ' one leads to the not-found message.
            cadastro = BuscaCadastroFiscal(cpfcnpj, contribuinte)
            If cadastro > 0 Then
                ' The seq table must be updated before the financial table. Its update joins
                ' tb_cadastro_financeiro on the old seqsistema and cdsubdivida, which
                ' nota_atualiza_finan then overwrites. In the other order, the join would find
                ' nothing to match.
                ret = nota_atualiza_seq(cadastro, fatura, contribuinte)
                ' An empty string means the seq update ran without error. "Erro" skips the
                ' financial update, so both tables keep the old key.
                If ret = "" Then
                    nota_atualiza_finan(cadastro, fatura, contribuinte)
                End If
            Else
                MsgBox("Cadastro não encontrado para fatura: " & fatura)
            End If
        Next
        MsgBox("Final da conversao")
    End Sub

    ''' <summary>
    ''' Moves tb_cadastro_financeiro_seq rows paired with sistema 8 financial entries of the given
    ''' seqsistema and contribuinte to seqsistema_novo, and sets their cdsubdivida to 99. The
    ''' pairing joins on seven shared key columns. Any exception returns "Erro" instead of
    ''' propagating.
    ''' </summary>
    Public Function nota_atualiza_seq(ByVal seqsistema_novo As Double, ByVal seqsistema As Double, ByVal contribuinte As Double)
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)

            ' Definindo o comando a ser executado
            cmd.CommandText = "update tb_cadastro_financeiro_seq " & _
                "set tb_cadastro_financeiro_seq.seqsistema = @seqsistema_novo,tb_cadastro_financeiro_seq.cdsubdivida = 99 " & _
                "from tb_cadastro_financeiro_seq " & _
                "inner join tb_cadastro_financeiro on tb_cadastro_financeiro_seq.sistema = tb_cadastro_financeiro.sistema and tb_cadastro_financeiro_seq.seqsistema = tb_cadastro_financeiro.seqsistema and tb_cadastro_financeiro_seq.ano = tb_cadastro_financeiro.ano and tb_cadastro_financeiro_seq.mes = tb_cadastro_financeiro.mes and tb_cadastro_financeiro_seq.parcela = tb_cadastro_financeiro.parcela and tb_cadastro_financeiro_seq.cddivida = tb_cadastro_financeiro.cddivida and tb_cadastro_financeiro_seq.cdsubdivida = tb_cadastro_financeiro.cdsubdivida " & _
                "where tb_cadastro_financeiro.sistema=8 and tb_cadastro_financeiro.contribuinte=@contribuinte and tb_cadastro_financeiro.seqsistema=@seqsistema"
            ' Adicionando parametros a ser passado para o comando
            cmd.Parameters.Add("@seqsistema_novo", SqlDbType.BigInt).Value = seqsistema_novo
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            ' Abrindo a conexao
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' Executando o comando
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            ' Limpando o o SqlCommand
            cmd = Nothing

            Return ""

        Catch ex As Exception

            ' The caller tests only for the empty string, so the exception details are not kept.
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Applies the same key change to the sistema 8 financial entries themselves: seqsistema
    ''' becomes the fiscal cadastro and cdsubdivida becomes 99. Unlike nota_atualiza_seq it has no
    ''' Try, so a failure propagates to the click handler.
    ''' </summary>
    Public Sub nota_atualiza_finan(ByVal seqsistema_novo As Double, ByVal seqsistema As Double, ByVal contribuinte As Double)
        Dim cmd As New SqlCommand("", conn)

        ' Definindo o comando a ser executado
        cmd.CommandText = "update tb_cadastro_financeiro set seqsistema=@seqsistema_novo,cdsubdivida=99 where sistema=8 and seqsistema=@seqsistema and contribuinte=@contribuinte"
        ' Adicionando parametros a ser passado para o comando
        cmd.Parameters.Add("@seqsistema_novo", SqlDbType.BigInt).Value = seqsistema_novo
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        ' Abrindo a conexao
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' Executando o comando
        cmd.ExecuteNonQuery()
        conn.Close()
        ' Limpando o o SqlCommand
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Clears the 99 marker set by the reassignment, putting cdsubdivida back to 0 for sistema 8
    ''' financial entries. Only entries with cddivida 0 are reset; others keep 99.
    ''' </summary>
    Public Sub nota_atualiza_finanFinal()
        Dim cmd As New SqlCommand("", conn)

        ' Definindo o comando a ser executado
        cmd.CommandText = "update tb_cadastro_financeiro set cdsubdivida=0 where sistema=8 and cddivida=0 and cdsubdivida=99"
        ' Abrindo a conexao
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' Executando o comando
        cmd.ExecuteNonQuery()
        conn.Close()
        ' Limpando o o SqlCommand
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Performs the same reset on the seq table. Both tables must carry the same cdsubdivida for
    ''' the seven-column join used in nota_atualiza_seq to pair their rows.
    ''' </summary>
    Public Sub nota_atualiza_seqFinal()
        Dim cmd As New SqlCommand("", conn)

        ' Definindo o comando a ser executado
        cmd.CommandText = "update tb_cadastro_financeiro_seq set cdsubdivida=0 where sistema=8 and cddivida=0 and cdsubdivida=99"
        ' Abrindo a conexao
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' Executando o comando
        cmd.ExecuteNonQuery()
        conn.Close()
        ' Limpando o o SqlCommand
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Returns the cadastro from tb_cadastro_fiscal for the given CPF/CNPJ text, or 0 when none is
    ''' found or the query fails. With several matches, ExecuteScalar takes the first row the server
    ''' returns.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String, ByVal contribuinte As Double)
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            Dim cont As Integer = 0
            cmd.CommandText = "Select cadastro from tb_cadastro_fiscal " & _
                    "WHERE cpfcnpj = @cpfcnpj"
            cmd.Parameters.AddWithValue("@cpfcnpj", cpfcnpj)

            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' ExecuteScalar gives Nothing when no row matches, which converts to 0 here. A value
            ' outside the Integer range raises an exception, so it also ends as 0.
            cont = cmd.ExecuteScalar()
            CadSis.conn.Close()

            Return cont
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Keeps one water calculation per cadastro for the hard-coded exercise and month. Among rows
    ''' with valor_expediente 0 dated on day 6, the newest per cadastro is chosen. Every other
    ''' active row of that cadastro and month is excluded, and the rows with the chosen date are
    ''' reactivated.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim da As SqlDataAdapter
        Dim x As DataSet
        Dim sql As String = ""
        Dim cadastroAnterior As Double = 0
        Dim data As Date
        Dim exercicio As Integer = 0
        Dim mes As Integer = 0

        x = New DataSet()

        ' Ordering by cadastro and then by data descending puts each cadastro's newest qualifying
        ' row first, which the change test in the loop relies on. The day and expediente filters
        ' only narrow which row is chosen; the updates below reach every row of the month.
        sql = "SELECT dbo.tb_calculo_agua.exercicio, dbo.tb_calculo_agua.mes, dbo.tb_calculo_agua.cadastro, dbo.tb_calculo_agua.valor_agua, " & _
        "dbo.tb_calculo_agua.valor_esgoto, dbo.tb_calculo_agua.valor_expediente, dbo.tb_calculo_agua.valor_servicos, dbo.tb_calculo_agua.vencimento, " & _
        "dbo.tb_calculo_agua.data, dbo.tb_calculo_agua.usuario, dbo.tb_calculo_agua.data_exclusao, dbo.tb_calculo_agua.usuario_exclusao, " & _
        "dbo.tb_cadlig_agua.razao, dbo.tb_cadlig_agua.rota" & _
        " FROM dbo.tb_calculo_agua INNER JOIN dbo.tb_cadlig_agua ON dbo.tb_calculo_agua.cadastro = dbo.tb_cadlig_agua.cadastro" & _
        " WHERE dbo.tb_calculo_agua.exercicio = 2017 AND dbo.tb_calculo_agua.mes = 10 AND dbo.tb_calculo_agua.valor_expediente = 0" & _
        " AND DAY (DATA) = 6" & _
        " ORDER BY dbo.tb_calculo_agua.cadastro ASC, dbo.tb_calculo_agua.data DESC"

        da = New SqlDataAdapter(sql, CadSis.conn)
        da.Fill(x)

        For Each dr As DataRow In x.Tables(0).Rows
            ' Only the first row of each cadastro acts, and later rows of the same cadastro are
            ' skipped. Because cadastroAnterior starts at 0, a cadastro numbered 0 is never
            ' processed. Example: rows for one cadastro timed 10:30 and 08:00 on that day keep the
            ' 10:30 row.
            If cadastroAnterior <> dr("CADASTRO") Then
                cadastroAnterior = dr("CADASTRO")
                data = dr("data")
                exercicio = dr("exercicio")
                mes = dr("mes")

                'exclui todos, com data diferente desta
                Dim cmd As New SqlCommand("", CadSis.conn)
                ' Definindo o comando a ser executado
                cmd.CommandText = "update tb_calculo_agua set data_exclusao = @dataexclu where EXERCICIO=@exercicio and mes=@mes and cadastro=@cadastro and data<>@data and data_exclusao is null"
                ' Adicionando parametros a ser passado para o comando
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastroAnterior
                cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
                ' Every row excluded by this command shares one Now() stamp. The data_exclusao is
                ' null condition leaves earlier exclusions untouched.
                cmd.Parameters.Add("@dataexclu", SqlDbType.DateTime).Value = Now()
                ' Abrindo a conexao
                CadSis.conn.Open()
                ' Executando o comando
                cmd.ExecuteNonQuery()
                ' Limpando o o SqlCommand
                cmd = Nothing
                CadSis.conn.Close()

                ' Runs after the exclusion and clears data_exclusao on every row with the chosen
                ' date, including rows an earlier run had excluded, so the kept calculation ends
                ' up active.
                Dim cmd2 As New SqlCommand("", CadSis.conn)
                ' Definindo o comando a ser executado
                cmd2.CommandText = "update tb_calculo_agua set data_exclusao = null where EXERCICIO=@exercicio and mes=@mes and cadastro=@cadastro and data=@data"
                ' Adicionando parametros a ser passado para o comando
                cmd2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd2.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastroAnterior
                cmd2.Parameters.Add("@data", SqlDbType.DateTime).Value = data
                ' Abrindo a conexao
                CadSis.conn.Open()
                ' Executando o comando
                cmd2.ExecuteNonQuery()
                ' Limpando o o SqlCommand
                cmd2 = Nothing
                CadSis.conn.Close()
            End If
            My.Application.DoEvents()
        Next
        MsgBox("Conversão Gerada com Sucesso:", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Repairs active installment agreements whose financial entries are split between inscribed
    ''' and not yet inscribed in debt. When an agreement has at least one entry of each kind, its
    ''' uninscribed entries receive the agreement date as inscription and inclusion date.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim x As New DataSet
        Dim rs As String = ""
        Dim id As Double = 0.0
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0.0
        Dim cddivida_parc As Integer = 0
        Dim cdsubdivida_parc As Integer = 0
        Dim data_parcelamento As Date
        Dim ret As String = ""
        Dim ret1 As String = ""
        Dim cont As Integer = 0

        rs = "select * from tb_parcelamento where data_exclusao is null order by id"
        Dim da As New System.Data.SqlClient.SqlDataAdapter(rs, conn)
        da.Fill(x)

        For Each rx As DataRow In x.Tables(0).Rows

            ret = ""
            ret1 = ""

            id = rx("id")
            sistema = rx("sistema")
            cadastro = rx("cadastro")
            cddivida_parc = rx("cddivida_parc")
            cdsubdivida_parc = rx("cdsubdivida_parc")
            data_parcelamento = rx("data_parcelamento")

            ' Both counts use the same five keys and differ only in whether data_inscricao_divida
            ' is null, so together they cover every matching entry.
            If verificadivida(sistema, cadastro, cddivida_parc, cdsubdivida_parc, data_parcelamento) > 0 Then
                ret = "S"
            Else
                ret = ""
            End If

            If verificadividaCorrente(sistema, cadastro, cddivida_parc, cdsubdivida_parc, data_parcelamento) > 0 Then
                ret1 = "S"
            Else
                ret1 = ""
            End If


            ' cont grows even when AtualizadividaCorrente fails, because that method catches its
            ' own errors and only shows a message. The final count is of attempted updates.
            If ret = "S" And ret1 = "S" Then
                AtualizadividaCorrente(sistema, cadastro, cddivida_parc, cdsubdivida_parc, data_parcelamento)
                cont = cont + 1
            End If


            My.Application.DoEvents()
        Next
        MsgBox("Conversão Gerada com Sucesso: foram atualizados : " & cont & " parcelamentos", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Counts the agreement's financial entries that already have data_inscricao_divida. Any
    ''' exception yields 0, which the caller reads as no inscribed entries, so the agreement is
    ''' skipped.
    ''' </summary>
    Public Function verificadivida(ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date)
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            Dim cont As Integer = 0
            cmd.CommandText = "Select count(*) from tb_Cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento and not data_inscricao_divida is null"
            ' Adicionando parametros a ser passado para o comando
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            ' SqlDbType.Date sends only the calendar day of data_parcelamento, without its time
            ' part.
            cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cont = cmd.ExecuteScalar()
            CadSis.conn.Close()

            Return cont
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts the agreement's entries still lacking data_inscricao_divida, the complement of
    ''' verificadivida. Errors here also yield 0.
    ''' </summary>
    Public Function verificadividaCorrente(ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date)
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            Dim cont As Integer = 0
            cmd.CommandText = "Select count(*) from tb_Cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento and data_inscricao_divida is null"
            ' Adicionando parametros a ser passado para o comando
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cont = cmd.ExecuteScalar()
            CadSis.conn.Close()

            Return cont
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Sets data_inscricao_divida and data_inclusao_divida to the agreement date on entries still
    ''' lacking an inscription date. The null test in the WHERE clause leaves inscribed entries
    ''' untouched, so repeating the call changes nothing more.
    ''' </summary>
    Public Sub AtualizadividaCorrente(ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date)
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            Dim cont As Integer = 0
            cmd.CommandText = "update tb_Cadastro_financeiro set data_inscricao_divida=@data_parcelamento,data_inclusao_divida=@data_parcelamento where sistema=@sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento and data_inscricao_divida is null"
            ' Adicionando parametros a ser passado para o comando
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' ExecuteScalar still executes the update; its result is discarded.
            cmd.ExecuteScalar()
            CadSis.conn.Close()

        Catch ex As Exception
            ' The error is shown and then swallowed, so the caller's loop continues with the next
            ' agreement.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes each active agreement with desconto 100 to AtualizaDescontoFinanSeq, along with its
    ''' keys, discount and discount value, one call per agreement. No per-row result is checked, and
    ''' the closing message shows no count.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim x As New DataSet
        Dim rs As String = ""
        Dim id As Double = 0.0
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0.0
        Dim cddivida_parc As Integer = 0
        Dim cdsubdivida_parc As Integer = 0
        Dim desconto As Decimal = 0
        Dim valor_desconto As Decimal = 0

        rs = "select * from tb_parcelamento where data_exclusao is null and desconto = 100  order by id"
        Dim da As New System.Data.SqlClient.SqlDataAdapter(rs, conn)
        da.Fill(x)

        For Each rx As DataRow In x.Tables(0).Rows

            sistema = rx("sistema")
            cadastro = rx("cadastro")
            cddivida_parc = rx("cddivida_parc")
            cdsubdivida_parc = rx("cdsubdivida_parc")
            desconto = rx("desconto")
            valor_desconto = rx("valor_desconto")

            AtualizaDescontoFinanSeq(sistema, cadastro, cddivida_parc, cdsubdivida_parc, desconto, valor_desconto)

            My.Application.DoEvents()
        Next
        MsgBox("Conversão Gerada com Sucesso: foram atualizados", MsgBoxStyle.Information)
    End Sub

End Class
