' Reads and writes SQL Server tables used when importing and billing water files, all through the
' shared conn connection. Debit and credit differences are inserted into
' tb_controle_debito_credito by GravarDebitoCreditoDif without setting ano_lancado. The Buscar
' methods list them while ano_lancado is still null, and the GravarLancamento methods stamp
' ano_lancado and mes_lancado, which removes them from those lists. Each write opens conn only if
' it is closed, runs one command and closes conn again. The functions declare no return type, so
' one call can hand back a count, a DataTable, an ArrayList or the string "Erro", and callers must
' check which they got.
Imports System.Data.SqlClient

Partial Public Class dbAgua_ArquivoTexto

    ''' <summary>
    ''' Inserts one difference record and returns "" on success or "Erro" on any failure; the
    ''' exception itself is discarded. data_operacao and usuario are not parameters of the method:
    ''' they come from the clock and from WkCodUsuario.
    ''' </summary>
    Function GravarDebitoCreditoDif(ByVal wid_header As Double,
                                 ByVal seq_arquivo As Integer,
                                 ByVal credito_debito As String,
                                 ByVal contribuinte As Double,
                                 ByVal sistema As Integer,
                                 ByVal seqsistema As Double,
                                 ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal nossonumero As Double, ByVal vencimento_original As Date, ByVal pagamento As Date, ByVal credito As Date, ByVal valor_original As Decimal, ByVal valor_pago As Decimal, ByVal valor_diferenca As Decimal, ByVal observacao As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_controle_debito_credito (" &
                                        "id_header_importa," &
                                        "seq_arquivo," &
                                        "credito_debito," &
                                        "data_operacao," &
                                        "usuario," &
                                        "contribuinte," &
                                        "sistema," &
                                        "seqsistema," &
                                        "ano," &
                                        "mes," &
                                        "parcela," &
                                        "cddivida," &
                                        "cdsubdivida," &
                                        "nossonumero," &
                                        "vencimento_original," &
                                        "pagamento," &
                                        "credito," &
                                        "valor_original," &
                                        "valor_pago," &
                                        "valor_diferenca," &
                                        "observacao" &
                                        ") VALUES (" &
                                        "@arquivo," &
                                        "@seq_arquivo," &
                                        "@credito_debito," &
                                        "@data_operacao," &
                                        "@usuario," &
                                        "@contribuinte," &
                                        "@sistema," &
                                        "@seqsistema," &
                                        "@ano," &
                                        "@mes," &
                                        "@parcela," &
                                        "@cddivida," &
                                        "@cdsubdivida," &
                                        "@nossonumero," &
                                        "@vencimento_original," &
                                        "@pagamento," &
                                        "@credito," &
                                        "@valor_original," &
                                        "@valor_pago," &
                                        "@valor_diferenca," &
                                        "@observacao)"

            ' The parameter is named @arquivo but fills column id_header_importa. Named parameters
            ' bind by name, so the order of these Add calls does not matter.
            cmd.Parameters.Add("@arquivo", SqlDbType.BigInt).Value = wid_header
            cmd.Parameters.Add("@seq_arquivo", SqlDbType.Int).Value = seq_arquivo
            ' The one-character code stored here is what BuscarDebitoCredito matches on, and
            ' GravarLancamentoDebitoCreditoDebitos only touches rows holding 'D'.
            cmd.Parameters.Add("@credito_debito", SqlDbType.VarChar, 1).Value = credito_debito
            ' The operation time is the application machine's local clock at insert time, not a
            ' database timestamp.
            cmd.Parameters.Add("@data_operacao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' nossonumero arrives as a Double but is sent as VarChar(50), so it is stored as the
            ' text form of that number.
            cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar, 50).Value = nossonumero
            cmd.Parameters.Add("@vencimento_original", SqlDbType.Date).Value = vencimento_original
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            cmd.Parameters.Add("@credito", SqlDbType.Date).Value = credito
            cmd.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            cmd.Parameters.Add("@valor_diferenca", SqlDbType.Decimal).Value = valor_diferenca
            ' With a size of 150, longer observacao text is cut to 150 characters for an input
            ' parameter. BuscarIdValorDebitoCreditoJtdr later matches this column against an exact
            ' string.
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 150).Value = observacao
            ' A connection the caller already opened is reused as is, but it is closed again right
            ' after the insert either way.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            ' conn is closed on failure too, so the next call starts from a closed connection.
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Writes one row to the import error log and returns "" or "Erro". cadastro is stored in
    ''' column seqsistema, and leitura, calculo and financeiro are single-character flags.
    ''' </summary>
    Function GravarLog(ByVal arquivo As String, ByVal mes As Integer, ByVal ano As Integer, ByVal vencimento As Date, ByVal cadastro As Integer, ByVal mensagem_erro As String, ByVal data_erro As Date, ByVal usuario As Integer, ByVal leitura As Char, ByVal calculo As Char, ByVal financeiro As Char, ByVal tipo_arquivo As String)

        Dim cmd As New SqlCommand("", conn)
        Dim wrk As Integer = 0
        Try
            ' The column list puts financeiro before calculo, unlike the method's arguments.
            ' Binding is by parameter name, so each value still reaches its own column.
            cmd.CommandText = "INSERT INTO tb_agua_arquivo_log_erros(arquivo, mes, ano, vencimento, seqsistema, mensagem_erro, data_erro, usuario, leitura, financeiro, calculo, tipo_arquivo) values (@arquivo, @mes, @ano, @vencimento, @seqsistema, @mensagem_erro, @data_erro, @usuario, @leitura, @financeiro, @calculo, @tipo_arquivo)"
            cmd.Parameters.Add("@arquivo", SqlDbType.VarChar).Value = arquivo
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@mensagem_erro", SqlDbType.VarChar).Value = mensagem_erro
            cmd.Parameters.Add("@data_erro", SqlDbType.DateTime).Value = data_erro
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            cmd.Parameters.Add("@leitura", SqlDbType.Char).Value = leitura
            cmd.Parameters.Add("@calculo", SqlDbType.Char).Value = calculo
            cmd.Parameters.Add("@financeiro", SqlDbType.Char).Value = financeiro
            cmd.Parameters.Add("@tipo_arquivo", SqlDbType.VarChar).Value = tipo_arquivo
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Records that a leiturista's route file covered a logradouro in mes/ano;
    ''' BuscarLogradouroRotaLeitura reads these rows back. It returns the affected-row count,
    ''' normally 1, as an Integer, or the string "Erro" on failure.
    ''' </summary>
    Function GravarRotaLog(ByVal mes As Integer, ByVal ano As Integer, ByVal arquivo As String, ByVal leiturista As Integer, ByVal logradouro As Integer, data As Date, usuario As Integer)

        Dim cmd As New SqlCommand("", conn)
        Dim wrk As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO [dbo].[tb_agua_arquivo_rota_log](mes, ano, arquivo, leiturista, logradouro, data, usuario) values (@mes, @ano, @arquivo, @leiturista, @logradouro, @data, @usuario)"
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@arquivo", SqlDbType.VarChar).Value = arquivo
            cmd.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteNonQuery reports how many rows the INSERT wrote, and that count becomes the
            ' return value.
            Dim i As Integer = cmd.ExecuteNonQuery()
            conn.Close()
            Return i
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns a one-column DataTable of the distinct logradouro codes logged for a leiturista in
    ''' mes/ano. The table is empty when nothing matches, and the method returns "Erro" if the query
    ''' fails.
    ''' </summary>
    Function BuscarLogradouroRotaLeitura(ByVal mes As Integer, ByVal ano As Integer, ByVal leiturista As Integer)
        Dim dt As New DataTable
        Try
            Dim da As New SqlDataAdapter("SELECT DISTINCT [dbo].[tb_agua_arquivo_rota_log].[logradouro] FROM [dbo].[tb_agua_arquivo_rota_log] WHERE [dbo].[tb_agua_arquivo_rota_log].[mes] = @mes AND [dbo].[tb_agua_arquivo_rota_log].[ano] = @ano AND [dbo].[tb_agua_arquivo_rota_log].[leiturista] = @leiturista ", conn)
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            ' Fill opens conn itself when it is closed and closes it again afterwards, so no
            ' explicit Open is needed here.
            da.Fill(dt)
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Stores one raw text line of an imported file together with its metadata and an overwrite
    ''' flag. It returns the affected-row count or "Erro".
    ''' </summary>
    Function GravarLinhaArquivo(ByVal nome_arquivo As String, ByVal tipo_arquivo As String, ByVal data As Date, ByVal usuario As Integer, ByVal exercicio As Integer, ByVal mes As Integer, ByVal seqsistema As Integer, ByVal linha As String, ByVal sobrepor_leitura As Boolean)
        Dim cmd As New SqlCommand("", conn)
        Dim wrk As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO [dbo].[tb_agua_arquivo_leitura](nome_arquivo, tipo_arquivo, data, usuario, exercicio, mes, seqsistema, linha, sobrepor_leitura) VALUES (@nome_arquivo, @tipo_arquivo, @data, @usuario, @exercicio, @mes, @seqsistema, @linha, @sobrepor)"
            cmd.Parameters.Add("@nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo
            cmd.Parameters.Add("@tipo_arquivo", SqlDbType.VarChar).Value = tipo_arquivo
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            ' The Integer seqsistema is sent as VarChar, so it reaches the column as text, for
            ' example 1234 becomes "1234".
            cmd.Parameters.Add("@seqsistema", SqlDbType.VarChar).Value = seqsistema
            cmd.Parameters.Add("@linha", SqlDbType.VarChar).Value = linha
            ' The Boolean maps to a SQL bit, written to column sobrepor_leitura through parameter
            ' @sobrepor.
            cmd.Parameters.Add("@sobrepor", SqlDbType.Bit).Value = sobrepor_leitura
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim i As Integer = cmd.ExecuteNonQuery
            conn.Close()
            Return i
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the service-order installments due in ano/mes for the given connection cadastro as
    ''' codigo_servico, valor and descricao. The inner join drops installments whose id_os has no
    ''' tb_agua_os row. DISTINCT merges rows that agree on all three columns.
    ''' </summary>
    Function BuscarOrdemServico(ByVal ano As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim dt As New DataTable
        Try
            ' descricao reads like "O.S. nº 15 - Parcela 2 de 3", where 3 is the highest
            ' parcela number of that O.S. The subquery does not filter on dtexclusao, so
            ' excluded installments still count toward that total. Errors reach the
            ' caller.
            Dim da As New SqlDataAdapter("SELECT DISTINCT OP.id_os AS codigo_servico, OP.valor, 'O.S. nº' + CAST (OP.id_os AS VARCHAR) + ' - Parcela ' + CAST (OP.parcela AS VARCHAR) + ' de ' + CAST (( SELECT MAX (OP2.parcela) FROM tb_agua_os_parcelas OP2 WHERE OP2.id_os = OP.id_os ) AS VARCHAR ) AS descricao FROM tb_agua_os_parcelas OP INNER JOIN tb_agua_os OS ON OP.id_os = OS.id WHERE OP.ano_vencimento = @ano AND OP.mes_vencimento = @mes AND OP.cadastro_ligacao = @cadastro AND OP.dtexclusao IS NULL", conn)
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' The selection, join and DISTINCT rule are the same as in BuscarOrdemServico; only the shape
    ''' of descricao differs.
    ''' </summary>
    Function BuscarOrdemServicoDesc(ByVal ano As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim dt As New DataTable
        Try
            ' Same selection as BuscarOrdemServico, but the text is "O.S. 15 (Parcela 2/3): "
            ' followed by OS.observacoes. A null observacoes is treated as empty text.
            Dim da As New SqlDataAdapter("SELECT DISTINCT OP.id_os AS codigo_servico, OP.valor, 'O.S. ' + CAST (OP.id_os AS VARCHAR) + ' (Parcela ' + CAST (OP.parcela AS VARCHAR) + '/' + CAST (( SELECT MAX (OP2.parcela) FROM tb_agua_os_parcelas OP2 WHERE OP2.id_os = OP.id_os ) AS VARCHAR ) + '): ' + ISNULL(OS.observacoes, '') AS descricao FROM tb_agua_os_parcelas OP INNER JOIN tb_agua_os OS ON OP.id_os = OS.id WHERE OP.ano_vencimento = @ano AND OP.mes_vencimento = @mes AND OP.cadastro_ligacao = @cadastro AND OP.dtexclusao IS NULL", conn)
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Lists unbilled entries of one kind, where tipo is matched against the credito_debito code
    ''' written by GravarDebitoCreditoDif. sistema and cadastro are matched against the sistema and
    ''' seqsistema columns.
    ''' </summary>
    Function BuscarDebitoCredito(ByVal tipo As Char, ByVal sistema As Integer, ByVal cadastro As Double)
        Dim dt As New DataTable
        Try
            ' Lists only entries not yet billed (ano_lancado IS NULL). valor_diferenca is
            ' exposed as valor and observacao as descricao so the columns line up with the
            ' service-order lists. Errors reach the caller.
            Dim da As New SqlDataAdapter("SELECT dc.id AS codigo_servico, dc.valor_diferenca AS valor, dc.observacao AS descricao FROM [dbo].[tb_controle_debito_credito] dc WHERE dc.credito_debito = @tipo AND dc.sistema = @sistema AND dc.seqsistema = @cadastro and dc.ano_lancado is null", conn)
            da.SelectCommand.Parameters.Add("@tipo", SqlDbType.Char).Value = tipo
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Returns the valor_diferenca of the lowest-id unbilled entry as fixed-width text with a dot
    ''' decimal. It returns "00000.00" when no row matches or the value is null.
    ''' </summary>
    Function BuscarDebitoCreditoJtdr(ByVal tipo As Char, ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            Dim xvalor As String = "00000.00"
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("SELECT top 1 dc.valor_diferenca FROM [dbo].[tb_controle_debito_credito] dc WHERE dc.credito_debito = @tipo AND dc.sistema = @sistema AND dc.seqsistema = @cadastro AND dc.ano_lancado IS NULL order by id", conn)
            da.SelectCommand.Parameters.Add("@tipo", SqlDbType.Char).Value = tipo
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim r As DataRow = ds.Tables(0).Rows(0)
                ' Assigning the Decimal to a String uses the current culture's decimal separator,
                ' which may be a comma. That is why the next step replaces commas.
                If Not IsDBNull(r(0)) Then xvalor = r(0)

                ' Example: a value rendered as "12,50" becomes "12.50" and then "00012.50". Text
                ' already longer than 8 characters is left unchanged, because PadLeft never
                ' shortens.
                xvalor = xvalor.Replace(",", ".").PadLeft(8, "0")

            Else
                xvalor = "00000.00"
            End If
            Return xvalor
        Catch ex As Exception
            ' A query failure is passed on to the caller.
            Throw
        End Try
    End Function
    Function GravarLancamentoDebitoCredito(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal mes As Integer, ByVal vencimento As Date, ByVal id As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "UPDATE tb_controle_debito_credito SET ano_lancado=@exercicio, mes_lancado=@mes, parcela_lancado=1, cddivida_lancado=0, cdsubdivida_lancado=0, vencimento=@vencimento WHERE id = @id"
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Marks as billed every debit entry of seqsistema cadastro that is either unbilled or already
    ''' billed to the same exercicio/mes. Because of that second case, repeating the call for the
    ''' same month stamps the same rows again, for example with a new vencimento. sistema is not in
    ''' the filter, so matching debits of every sistema are included. Returns "" or "Erro".
    ''' </summary>
    Function GravarLancamentoDebitoCreditoDebitos(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal mes As Integer, ByVal vencimento As Date)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "UPDATE tb_controle_debito_credito SET ano_lancado=@exercicio, mes_lancado=@mes, parcela_lancado=1, cddivida_lancado=0, cdsubdivida_lancado=0, vencimento=@vencimento WHERE ((ano_lancado=@exercicio and mes_lancado=@mes) or ano_lancado is null) and credito_debito='D' and seqsistema=@cadastro"
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns an ArrayList of two items, id then valor_diferenca, for the lowest-id unbilled entry
    ''' whose observacao exactly equals the duplicate-payment text. On failure it returns "Erro"
    ''' rather than rethrowing, unlike BuscarDebitoCreditoJtdr.
    ''' </summary>
    Function BuscarIdValorDebitoCreditoJtdr(ByVal tipo As Char, ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            Dim ar As New ArrayList
            Dim xvalor As Decimal = 0
            xvalor = 0
            Dim xid As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("SELECT top 1 dc.id,dc.valor_diferenca FROM [dbo].[tb_controle_debito_credito] dc WHERE dc.credito_debito = @tipo AND dc.sistema = @sistema AND dc.seqsistema = @cadastro AND dc.ano_lancado IS NULL and observacao = 'CREDITO POR PAGAMENTO EM DUPLICIDADE' order by id", conn)
            da.SelectCommand.Parameters.Add("@tipo", SqlDbType.Char).Value = tipo
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim r As DataRow = ds.Tables(0).Rows(0)
                ' A null column leaves its default 0 in place, so a row with a null id still
                ' yields 0 in the first position.
                If Not IsDBNull(r(0)) Then xid = r(0)
                If Not IsDBNull(r(1)) Then xvalor = r(1)
                ar.Add(xid)
                ar.Add(xvalor)
            Else
                ' With no matching row both items are Integer zeros, whereas a found value is a
                ' Decimal. Callers comparing the types see different ones.
                ar.Add(0)
                ar.Add(0)
            End If
            Return ar
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Makes sure tb_Analise_Agua has a row for every sector code in tb_setor_agua for
    ''' exercicio/mes, inserting one filled with seven "0" texts where none exists; existing rows
    ''' are left untouched. There is no Try, so any database error propagates to the caller.
    ''' </summary>
    Sub GravarAnaliseAgua(ByVal exercicio As Integer, ByVal mes As Integer)
        Dim wregistros As Integer
        Dim ds1 As New DataSet
        Dim da1 As New SqlClient.SqlDataAdapter("Select codigo from tb_setor_agua order by codigo", conn)
        da1.Fill(ds1)
        For Each r1 As DataRow In ds1.Tables(0).Rows
            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' Counts the rows already present for this sector. The values are concatenated into
            ' the SQL text rather than passed as parameters.
            cmd.CommandText = "Select count(*) from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & r1("codigo").ToString
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteScalar returns the count as an Object, which is converted implicitly to
            ' Integer.
            wregistros = cmd.ExecuteScalar()
            conn.Close()
            If wregistros = 0 Then
                ' The INSERT has no column list, so the values must follow the table's column
                ' order: exercicio, mes, setor, then the seven values. A new command is created on
                ' each pass, so parameters never pile up across sectors.
                cmd.CommandText = "INSERT INTO tb_Analise_Agua VALUES (@exercicio,@mes,@setor,@valor1,@valor2,@valor3,@valor4,@valor5,@valor6,@valor7)"
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                ' The sector code is turned into text and then bound to an Int parameter, so it
                ' must be a whole-number code.
                cmd.Parameters.Add("@setor", SqlDbType.Int).Value = r1("codigo").ToString
                cmd.Parameters.Add("@valor1", SqlDbType.VarChar, 30).Value = "0"
                cmd.Parameters.Add("@valor2", SqlDbType.VarChar, 30).Value = "0"
                cmd.Parameters.Add("@valor3", SqlDbType.VarChar, 30).Value = "0"
                cmd.Parameters.Add("@valor4", SqlDbType.VarChar, 30).Value = "0"
                cmd.Parameters.Add("@valor5", SqlDbType.VarChar, 30).Value = "0"
                cmd.Parameters.Add("@valor6", SqlDbType.VarChar, 30).Value = "0"
                cmd.Parameters.Add("@valor7", SqlDbType.VarChar, 30).Value = "0"
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
                wregistros = 0
                cmd = Nothing
            End If
        Next
    End Sub
End Class
