' Queries and updates the SQL Server tables used to build the water-meter reading export file. It
' covers earlier readings per cadastro, service-order installments and debits due in a month,
' readers and their routes, collection agreements and nosso número records, and it logs each
' generated export. Every method runs on the shared conn connection. Methods using SqlDataAdapter
' let Fill open the connection when it is closed, and some also close it explicitly. Methods using
' SqlCommand open it if it is closed and close it afterwards. Failures are handled differently
' from method to method: some rethrow, some show a message box, some swallow the error and return
' an empty table, and the insert returns a status string.
Imports System.Data.SqlClient

Partial Public Class dbAgua_ArquivoTexto

    ''' <summary>
    ''' Returns a DataTable, as Object, with at most one row: the last reading before the given
    ''' period. Unlike BuscarLeituraAnterior it is not limited to the month just before, so a
    ''' skipped month still finds an older reading.
    ''' </summary>
    Public Function BuscarParametrosUltimaLeitura(cadastro As Integer, ano As Integer, mes As Integer)
        Dim dt As New DataTable
        Try
            ' Only periods strictly before (ano, mes) qualify, so with mes = 1 every month of
            ' earlier exercicios counts but none of the current one. The newest period wins, and
            ' dataleitura breaks ties within a month. An empty table means no earlier reading;
            ' errors reach the caller.
            Dim da As New SqlDataAdapter("SELECT TOP (1) [id], [exercicio], [mes], [cadastro], [dataleitura], [leitura], [consumo], [codigo_anormalidade], [leitura_anterior] FROM [dbo].[tb_cadleitura_agua] WHERE [cadastro] = @cadastro AND (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) ORDER BY [exercicio] DESC, [mes] DESC, [dataleitura] DESC", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Uses the same strictly-before-period filter as BuscarParametrosUltimaLeitura but keeps up to
    ''' six rows ordered by id. They are the six most recently inserted qualifying readings, not
    ''' necessarily the six latest periods. Example: ano 2024, mes 3 qualifies months 1 and 2 of
    ''' 2024 plus every month of 2023 and earlier. It also returns total_dias, and errors reach the
    ''' caller.
    ''' </summary>
    Public Function BuscarParametrosLeiturasAnteriores(cadastro As Integer, ano As Integer, mes As Integer)
        Dim dt As New DataTable
        Try
            Dim da As New SqlDataAdapter("SELECT TOP 6 [id], [exercicio], [mes], [cadastro], [dataleitura], [leitura], [consumo], [codigo_anormalidade], [leitura_anterior], [total_dias] FROM [dbo].[tb_cadleitura_agua] WHERE [cadastro] = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) ORDER BY [id] DESC  ", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Takes every reading of exercicio and earlier years with no month cutoff, so months of
    ''' exercicio after the current one are included if they exist. TOP 12 by id descending keeps
    ''' the twelve most recently inserted rows. Errors reach the caller.
    ''' </summary>
    Public Function BuscarParametrosLeiturasAnterioresAno(cadastro As Integer, exercicio As Integer)
        Dim dt As New DataTable
        Try
            Dim da As New SqlDataAdapter("SELECT TOP 12 [dbo].[tb_cadleitura_agua].[id], [dbo].[tb_cadleitura_agua].[exercicio], [dbo].[tb_cadleitura_agua].[mes], " &
                                         "[dbo].[tb_cadleitura_agua].[cadastro], [dbo].[tb_cadleitura_agua].[dataleitura], [dbo].[tb_cadleitura_agua].[leitura], " &
                                         "[dbo].[tb_cadleitura_agua].[consumo], [dbo].[tb_cadleitura_agua].[codigo_anormalidade], [dbo].[tb_cadleitura_agua].[leitura_anterior], [dbo].[tb_cadleitura_agua].[total_dias] " &
                                         "FROM [dbo].[tb_cadleitura_agua] WHERE [dbo].[tb_cadleitura_agua].[cadastro] = @cadastro AND [dbo].[tb_cadleitura_agua].[exercicio] <= @exercicio ORDER BY [dbo].[tb_cadleitura_agua].[id] DESC ", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the service-order installments due in ano/mes for one connection. Only installments
    ''' not excluded (dtexclusao null) and whose service maps to a tributo with sistema 1 are kept.
    ''' The columns returned depend on WkCodFirma, so callers must read them according to the branch
    ''' in effect.
    ''' </summary>
    Public Function BuscarParametrosOS(cadastro As Integer, ano As Integer, mes As Integer)
        Dim dt As New DataTable
        Try
            Dim strSQL As String = ""
            ' For firm 16 the tributo row is matched on the year the order was opened rather than
            ' the due year. The description is folded into a single observacoes column, e.g.
            ' descricao followed by ' Parcela: 2/5' for installment 2 of a 5-installment order. No
            ' separate codigo_servico or descricao column is returned.
            If WkCodFirma = 16 Then
                ' The tribute descricao is cast to varchar(max), so it is kept whole in the
                ' observacoes text.
                strSQL = "SELECT tb_agua_os_parcelas.id_os, tb_agua_os_parcelas.valor, tb_agua_os_parcelas.cadastro_ligacao, (cast(tb_tributos.descricao as varchar(max)) + ' Parcela: ' +  cast(tb_agua_os_parcelas.parcela as varchar)+ '/' +  cast(tb_agua_os.qtd_parcela as varchar)) as observacoes " & _
                    "FROM tb_agua_os_parcelas INNER JOIN tb_agua_os ON tb_agua_os_parcelas.id_os = tb_agua_os.id inner join tb_tributos on tb_agua_os.codigo_servico=tb_tributos.tributo and year(tb_agua_os.data_hora_abertura)=tb_tributos.exercicio " &
                    "WHERE tb_tributos.sistema=1 and tb_agua_os_parcelas.dtexclusao IS NULL AND tb_agua_os_parcelas.ano_vencimento = @ano AND tb_agua_os_parcelas.mes_vencimento = @mes AND tb_agua_os_parcelas.cadastro_ligacao = @cadastro"
            Else
                ' Otherwise the tributo is matched on the due year @ano and on the installment's
                ' own codigo_servico. observacoes comes from the order itself, and codigo_servico
                ' and descricao are returned as separate columns.
                strSQL = "SELECT [dbo].[tb_agua_os_parcelas].[id_os], [dbo].[tb_agua_os_parcelas].[valor], [tb_agua_os_parcelas].[cadastro_ligacao], [dbo].[tb_agua_os].[observacoes]," &
                    "[dbo].[tb_agua_os_parcelas].[codigo_servico],tb_tributos.descricao " &
                    "FROM [dbo].[tb_agua_os_parcelas] INNER JOIN [dbo].[tb_agua_os] ON [dbo].[tb_agua_os_parcelas].[id_os] = [dbo].[tb_agua_os].[id] " &
                    "inner join tb_tributos on tb_agua_os_parcelas.codigo_servico=tb_tributos.tributo " &
                    "WHERE tb_tributos.exercicio=@ano and tb_tributos.sistema=1 and [dbo].[tb_agua_os_parcelas].[dtexclusao] IS NULL AND [dbo].[tb_agua_os_parcelas].[ano_vencimento] = @ano AND " &
                    "[dbo].[tb_agua_os_parcelas].[mes_vencimento] = @mes AND [tb_agua_os_parcelas].[cadastro_ligacao] = @cadastro"
            End If

            ' Both query texts use the same three parameter names, so one set of bindings serves
            ' either branch.
            Dim da As New SqlDataAdapter(strSQL, conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Sums the debit differences of the cadastro that were launched in ano/mes or have no launch
    ''' year at all. A pending debit with a null ano_lancado is therefore counted in every period
    ''' until its launch year is set. The table always has one row, and its valor is DBNull when
    ''' nothing matches, which the caller must handle. Errors reach the caller.
    ''' </summary>
    Function BuscarParametrosDebitos(cadastro As Integer, ano As Integer, mes As Integer)
        Dim dt As New DataTable
        Try
            Dim strSQL As String = ""
            strSQL = "select sum(valor_diferenca) as valor from tb_controle_debito_credito where ((ano_lancado=@ano and mes_lancado=@mes) or ano_lancado is null) and credito_debito='D' and seqsistema=@cadastro"
            Dim da As New SqlDataAdapter(strSQL, conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Differs from BuscarParametrosDebitos in two ways: it counts only debits launched exactly in
    ''' ano/mes, leaving out those with no launch year, and it returns the sum itself as a Decimal
    ''' instead of a table. cadastro arrives as a Double and is bound as BigInt.
    ''' </summary>
    Function SomaDebitosJurosMulta(cadastro As Double, ano As Integer, mes As Integer)
        Dim ds As New DataSet
        Dim soma As Decimal = 0
        Try
            Dim strSQL As String
            strSQL = ""

            strSQL = "select sum(valor_diferenca) as valor from tb_controle_debito_credito where ano_lancado=@ano and mes_lancado=@mes and credito_debito='D'  and seqsistema=@cadastro"
            Dim da As New SqlDataAdapter(strSQL, conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            ' SUM without GROUP BY always returns one row. When no debit matches, its value is
            ' DBNull and soma stays 0. Errors reach the caller.
            Dim r As DataRow = ds.Tables(0).Rows(0)
            If ds.Tables(0).Rows.Count > 0 Then

                If Not IsDBNull(r(0)) Then
                    soma = CDec(r(0))
                End If

            Else
                soma = 0
            End If

        Catch ex As Exception
            Throw
        End Try
        Return soma
    End Function

    ''' <summary>
    ''' Lists every reader's code and name. Any error is swallowed and yields an empty table, so an
    ''' empty result can mean either no readers or a failed query.
    ''' </summary>
    Function BuscarLeituristas() As Object
        Dim dt As New DataTable
        Try
            Dim strSQL As String = "SELECT [codigo], [nome] FROM [dbo].[tb_leiturista_agua]"
            Dim da As New SqlDataAdapter(strSQL, conn)
            da.Fill(dt)
        Catch ex As Exception
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the streets of one reader's route in walking order (sequencia). The street code is
    ''' aliased as codigo and the upper-cased name as nome, ready for display and value binding.
    ''' Streets missing from tb_logradouro drop out through the inner join, and errors are
    ''' swallowed, giving an empty table.
    ''' </summary>
    Function BuscarRotasLeitura(codigoLeiturista As Integer, rota As Integer) As Object
        Dim dt As New DataTable
        Try
            Dim strSQL As String = "SELECT [dbo].[tb_agua_rotaleitura].[logradouro] AS codigo, UPPER ([dbo].[tb_logradouro].[nome]) AS nome FROM [dbo].[tb_agua_rotaleitura] " & _
                "INNER JOIN [dbo].[tb_logradouro] ON [dbo].[tb_agua_rotaleitura].[logradouro] = [dbo].[tb_logradouro].[codigo] WHERE [dbo].[tb_agua_rotaleitura].[leiturista] = @leiturista and tb_agua_rotaleitura.rota=@rota ORDER BY [dbo].[tb_agua_rotaleitura].[sequencia];"
            Dim da As New SqlDataAdapter(strSQL, conn)
            da.SelectCommand.Parameters.Add("@leiturista", SqlDbType.Int).Value = codigoLeiturista
            da.SelectCommand.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            da.Fill(dt)
        Catch ex As Exception
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Reads the valor_expediente charge configured for the exercicio. With no matching row the
    ''' loop never runs and 0 is returned.
    ''' </summary>
    Function busca_expediente(ano As Integer)
        Dim expediente As Decimal = 0
        Dim comando As New SqlCommand("", conn)
        comando.CommandText = "SELECT TOP 1 valor_expediente FROM tb_cobranca_agua where exercicio= @exercicio"
        comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim leitor As SqlDataReader = Nothing
        Try
            leitor = comando.ExecuteReader()
            While leitor.Read
                expediente = leitor("valor_expediente")
            End While
        Finally
            If leitor IsNot Nothing Then leitor.Close()
            ' Closes the shared connection even if the caller had opened it beforehand, so a
            ' caller that keeps conn open across several calls must reopen it afterwards.
            conn.Close()
        End Try
        Return expediente
    End Function

    ''' <summary>
    ''' Finds the convenio_cedente of the collection type for the 'Saneamento' segment. tipo is
    ''' upper-cased and compared with both the accented and the unaccented spelling, so either form
    ''' in the table matches. With no row convenio stays 0, and the connection is closed afterwards
    ''' as in busca_expediente.
    ''' </summary>
    Public Function BuscarConvenioArr()
        Dim convenio As Integer

        Dim comando As New SqlCommand("", conn)
        comando.CommandText = "SELECT TOP 1 [dbo].[tb_tipo_arrecadacao].[convenio_cedente] FROM [dbo].[tb_tipo_arrecadacao] WHERE (UPPER([dbo].[tb_tipo_arrecadacao].[tipo]) = 'ARRECADAÇÃO' OR UPPER([dbo].[tb_tipo_arrecadacao].[tipo]) = 'ARRECADACAO') and segmento = 'Saneamento'"
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim leitor As SqlDataReader = Nothing
        Try
            leitor = comando.ExecuteReader()
            While leitor.Read
                convenio = leitor("convenio_cedente")
            End While
        Finally
            If leitor IsNot Nothing Then leitor.Close()
            conn.Close()
        End Try
        Return convenio
    End Function

    ''' <summary>
    ''' Fetches the agreement code and segment of one collection type by id. On error a message box
    ''' is shown and the table is returned as filled so far. The connection is closed on both paths.
    ''' </summary>
    Public Function BuscarTipoArrecadacao(idArrecadacao As Integer) As Object
        Dim dt As New DataTable
        Try
            Dim da As New SqlDataAdapter("SELECT [dbo].[tb_tipo_arrecadacao].[convenio_cedente], [dbo].[tb_tipo_arrecadacao].[segmento] FROM [dbo].[tb_tipo_arrecadacao] WHERE [dbo].[tb_tipo_arrecadacao].[id] = @idArrecadacao", conn)

            da.SelectCommand.Parameters.Add("@idArrecadacao", SqlDbType.Int).Value = idArrecadacao
            da.Fill(dt)
            conn.Close()
        Catch ex As Exception
            conn.Close()
            MsgBox("Erro ao buscar os parametros de arrecadacao. " & ex.Message)
        End Try
        Return dt
    End Function


    ''' <summary>
    ''' Returns every column of the collection type plus the bank's code as banc. The inner join
    ''' drops the row when the type's banco has no tb_cadbanc entry, so an empty table means either
    ''' an unknown id or an unlinked bank. On error a message box is shown, and the connection is
    ''' closed on both paths.
    ''' </summary>
    Public Function BuscarDadosPix(idArrecadacao As Integer) As Object
        Dim dt As New DataTable
        Try
            Dim da As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = @idArrecadacao", conn)
            da.SelectCommand.Parameters.Add("@idArrecadacao", SqlDbType.Int).Value = idArrecadacao
            da.Fill(dt)
            conn.Close()
        Catch ex As Exception
            conn.Close()
            MsgBox("Erro ao buscar os parametros do PIX. " & ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Fills the given combo box with active 'Arrecadação' types (inativo null or 'N'), sorted by
    ''' bank description. Each item shows the bank code, bank description and type joined by ' - '
    ''' and carries the type id as its value. Errors are swallowed silently.
    ''' </summary>
    Sub AlimentaTipoArrecadacao(CmbArrecadacao As ComboBox)
        Try
            Dim DaArr As New SqlDataAdapter("SELECT tb_tipo_arrecadacao.id, tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo AS nomeadd FROM tb_tipo_arrecadacao INNER JOIN tb_cadbanc ON tb_tipo_arrecadacao.banco = tb_cadbanc.id WHERE tb_tipo_arrecadacao.tipo = 'Arrecadação' AND ( tb_tipo_arrecadacao.inativo IS NULL OR tb_tipo_arrecadacao.inativo = 'N' ) ORDER BY tb_cadbanc.descricao", conn)
            Dim DsArr As New DataSet
            DaArr.Fill(DsArr)
            CmbArrecadacao.DataSource = DsArr.Tables(0).DefaultView
            CmbArrecadacao.DisplayMember = "nomeadd"
            CmbArrecadacao.ValueMember = "id"

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the distinct route numbers of one reader to cmbRotaLeitura on FrmAguaArquivoTexto,
    ''' using the route number for both the text and the value. The selected value is therefore the
    ''' plain route number that BuscarRotasLeitura takes. Errors are swallowed silently.
    ''' </summary>
    Sub AlimentaRotaLeitura(leiturista As Integer)
        Try
            Dim DaArr As New SqlDataAdapter("SELECT distinct rota from tb_agua_rotaleitura where leiturista = @leiturista order by rota", conn)
            DaArr.SelectCommand.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            Dim DsArr As New DataSet
            DaArr.Fill(DsArr)
            FrmAguaArquivoTexto.cmbRotaLeitura.DataSource = DsArr.Tables(0).DefaultView
            FrmAguaArquivoTexto.cmbRotaLeitura.DisplayMember = "rota"
            FrmAguaArquivoTexto.cmbRotaLeitura.ValueMember = "rota"

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Logs one generated export file with its reference period, due dates, reader, message, file
    ''' name, current user (WkCodUsuario) and the local time of generation. Returns an empty string
    ''' on success and 'Erro' on any failure, closing the connection either way, so callers test the
    ''' returned string.
    ''' </summary>
    Function InserirRegistroImportacao(anoReferencia As Integer, mesReferencia As Integer, vencimento As DateTime, proximaFatura As DateTime, leiturista As Integer, nome_arquivo As String, razao As String, rota As String, mensagem As String)
        Dim comando As New SqlCommand("", conn)
        Dim merge As Integer = 0


        ' razao and rota arrive as text but are bound to Int parameters. An empty value becomes
        ' '0' so the conversion at execution succeeds; for example, rota '' is stored as 0.
        If razao = "" Then
            razao = "0"
        End If


        If rota = "" Then
            rota = "0"
        End If
        Try
            comando.CommandText = "INSERT INTO tb_agua_arquivo_exportacao(ano_referencia, mes_referencia, vencimento, proxima_fatura, razao, rota, leiturista, mensagem, data_geracao, usuario_geracao, nome_arquivo) values (@ano_referencia, @mes_referencia, @vencimento, @proxima_fatura, @razao, @rota, @leiturista, @mensagem, @data_geracao, @usuario_geracao, @nome_arquivo)"

            comando.Parameters.Add("@ano_referencia", SqlDbType.Int).Value = anoReferencia

            comando.Parameters.Add("@mes_referencia", SqlDbType.Int).Value = mesReferencia

            comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento

            comando.Parameters.Add("@proxima_fatura", SqlDbType.Date).Value = proximaFatura

            comando.Parameters.Add("@razao", SqlDbType.Int).Value = razao

            comando.Parameters.Add("@rota", SqlDbType.Int).Value = rota

            comando.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista

            comando.Parameters.Add("@mensagem", SqlDbType.VarChar).Value = mensagem

            comando.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Date.Now
            comando.Parameters.Add("@usuario_geracao", SqlDbType.Int).Value = WkCodUsuario

            comando.Parameters.Add("@nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo
            If conn.State = ConnectionState.Closed Then conn.Open()


            comando.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Looks up the nosso número issued for one installment. All eight keys must match, including
    ''' the exact due date, and the highest id wins when several rows match. Errors show a message
    ''' naming the cadastro and return the table as filled so far.
    ''' </summary>
    Function BuscarDadosNossoNumero(sistema As Integer, ano As Integer, mes As Integer, parcela As Integer, seqsistema As Integer, cddivida As Integer, cdsubdivida As Integer, vencimento As Date) As Object
        Dim dt As New DataTable
        Try
            Dim da As New SqlDataAdapter("SELECT TOP 1 [dbo].[tb_nossonumero].[contribuinte], [dbo].[tb_nossonumero].[seqsistema], [dbo].[tb_nossonumero].[valor], [dbo].[tb_nossonumero].[vencimento], [dbo].[tb_nossonumero].[nossonumero] FROM [dbo].[tb_nossonumero] WHERE [dbo].[tb_nossonumero].[sistema] = @sistema AND [dbo].[tb_nossonumero].[ano] = @ano AND [dbo].[tb_nossonumero].[mes] = @mes AND [dbo].[tb_nossonumero].[parcela] = @parcela AND [dbo].[tb_nossonumero].[seqsistema] = @seqsistema AND [dbo].[tb_nossonumero].[cddivida] = @cddivida AND [dbo].[tb_nossonumero].[cdsubdivida] = @cdsubdivida AND [dbo].[tb_nossonumero].[vencimento] = @vencimento ORDER BY [dbo].[tb_nossonumero].[id] DESC", conn)
            ' Parameters bind by name, so their order here need not follow the query text.
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            da.Fill(dt)
        Catch ex As Exception
            MsgBox("Erro ao buscar os dados do nossonúmero referentes ao cadastro  " & seqsistema & ". " & ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Looks up a nosso número in reverse, returning its owner, value, due date and reference
    ''' period (ano, mes). Errors show a message and return the table as filled so far.
    ''' </summary>
    Function BuscarDadosNossoNumero(nossonumero As Integer) As Object
        Dim dt As New DataTable
        Try
            Dim da As New SqlDataAdapter("SELECT TOP 1 [dbo].[tb_nossonumero].[contribuinte], [dbo].[tb_nossonumero].[seqsistema], [dbo].[tb_nossonumero].[valor], [dbo].[tb_nossonumero].[vencimento], [dbo].[tb_nossonumero].[ano], [dbo].[tb_nossonumero].[mes] FROM [dbo].[tb_nossonumero] WHERE [dbo].[tb_nossonumero].[nossonumero] = @nossonumero", conn)
            da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            da.Fill(dt)
        Catch ex As Exception
            MsgBox("Erro ao buscar os dados do nossonúmero " & nossonumero & ". " & ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the situacao of the connection as a string. When the query raises a SqlException the
    ''' result is an empty string. Other exception types are not caught and reach the caller.
    ''' </summary>
    Function BuscarSituacaoCadastro(cadastro As Integer)
        Dim comando As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
        Dim situacao As String = ""

        Try
            comando.CommandText = "SELECT c.situacao FROM [dbo].[tb_cadlig_agua] c WHERE c.cadastro = @cadastro"

            comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            comando.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' ExecuteScalar yields the first column of the first row. With no matching cadastro it
            ' returns Nothing, so the function returns Nothing rather than an empty string.
            situacao = comando.ExecuteScalar

            conn.Close()

        Catch ex As SqlException
            situacao = ""
        End Try


        Return situacao
    End Function

    ''' <summary>
    ''' Returns the exemption code of the cadastro in a one-column table. No row means the cadastro
    ''' is not in tb_cadlig_agua. Errors show a message and return the table as filled so far.
    ''' </summary>
    Public Function BuscarTipoIsencao(cadastro As Integer) As Object
        Dim dt As New DataTable
        Try
            Dim da As New SqlDataAdapter("SELECT codigo_isencao from tb_cadlig_agua WHERE cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            da.Fill(dt)
        Catch ex As Exception
            MsgBox("Erro ao buscar isencao do cadastro " & cadastro & ". " & ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Steps back exactly one month before querying, wrapping January to December of the previous
    ''' year. For example, exercicio 2024, mes 1 becomes 2023/12, while mes 5 becomes 2024/4. Only
    ''' that month is searched, so a missing previous reading gives an empty table even if older
    ''' readings exist.
    ''' </summary>
    Function BuscarLeituraAnterior(cadastro As Integer, exercicio As Integer, mes As Integer)
        If mes = 1 Then
            exercicio = exercicio - 1
            mes = 12
        Else
            mes = mes - 1
        End If
        Dim dt As New DataTable
        Try
            ' When that month has several readings, the one with the highest id is taken. Errors
            ' show a message and return the table as filled so far.
            Dim da As New SqlDataAdapter("SELECT TOP 1 [dbo].[tb_cadleitura_agua].[consumo], [dbo].[tb_cadleitura_agua].[leitura], [dbo].[tb_cadleitura_agua].[data_inclusao], [dbo].[tb_cadleitura_agua].[total_dias] FROM [dbo].[tb_cadleitura_agua] WHERE [dbo].[tb_cadleitura_agua].[cadastro] = @cadastro and tb_cadleitura_agua.exercicio=@exercicio and tb_cadleitura_agua.mes=@mes ORDER BY [dbo].[tb_cadleitura_agua].[id] DESC", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(dt)
        Catch ex As Exception
            MsgBox("Erro ao buscar a leitura anterior do cadastro " & cadastro & ". " & ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the id and consumo of the readings of exactly that period. An empty table means no
    ''' reading row exists for it yet.
    ''' </summary>
    Function BuscarLeitura(exercicio As Integer, mes As Integer, cadastro As Integer)
        Dim dt As New DataTable


        Try
            ' There is no TOP, so several readings for the same period all come back. Errors
            ' reach the caller.
            Dim strSQL As String = "SELECT [dbo].[tb_cadleitura_agua].[id], [dbo].[tb_cadleitura_agua].[consumo] FROM [dbo].[tb_cadleitura_agua] WHERE [dbo].[tb_cadleitura_agua].[exercicio] = @exercicio AND [dbo].[tb_cadleitura_agua].[mes] = @mes AND [dbo].[tb_cadleitura_agua].[cadastro] = @cadastro "

            Dim da As New SqlDataAdapter(strSQL, conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            da.Fill(dt)
        Catch ex As Exception
            Throw
        End Try
        Return dt
    End Function
End Class
