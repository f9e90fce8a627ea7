' Data-access methods for financial installments, water readings and water calculations in SQL
' Server, all on the shared conn connection except BuscaCodIsencao, which opens its own. An
' installment is identified by sistema, seqsistema, year (ano/exercicio), mes, parcela, cddivida
' and cdsubdivida, and the same key also addresses its per-tributo rows in
' tb_cadastro_financeiro_seq. Each method that uses conn opens it only when it is closed and
' closes it after its statement, so calls run one at a time and leave conn closed on the normal
' path. Failures come back as a status string, 0 or Nothing, depending on the method, so callers
' must check for the value each method uses.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports Outubro

Partial Public Class dbAgua_ArquivoTexto

    ''' <summary>
    ''' Records a payment date on one installment of tb_cadastro_financeiro, matched on all seven
    ''' key columns; it returns "sucesso" whether or not a row matched, and "Erro" when anything
    ''' throws.
    ''' </summary>
    Public Function AtualizarFinanceiroPagto(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                                         ByVal pagamento As Date)

        Dim sql As New SqlCommand("", conn)
        Dim x As Integer = 0
        Dim strSQL As String

        Try

            ' The WHERE clause must match every key column, so the UPDATE touches only the single
            ' installment; dropping a condition would stamp the date on sibling installments too.
            strSQL = "UPDATE [dbo].[tb_cadastro_financeiro] SET [dbo].[tb_cadastro_financeiro].[pagamento] = @pagamento " &
                     "WHERE [dbo].[tb_cadastro_financeiro].[seqsistema] = @seqsistema " &
                     "And [dbo].[tb_cadastro_financeiro].[sistema] = @sistema " &
                     "And [dbo].[tb_cadastro_financeiro].[ano] = @ano " &
                     "And [dbo].[tb_cadastro_financeiro].[mes] = @mes " &
                     "And [dbo].[tb_cadastro_financeiro].[parcela] = @parcela " &
                     "And [dbo].[tb_cadastro_financeiro].[cddivida] = @cddivida " &
                     "And [dbo].[tb_cadastro_financeiro].[cdsubdivida] = @cdsubdivida"

            sql.CommandText = strSQL

            ' SqlClient binds parameters by name, so adding them in a different order from their
            ' place in the SQL text is harmless; each name must still match a placeholder exactly.
            sql.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sql.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sql.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sql.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sql.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sql.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sql.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

            ' conn is shared by the class, so it is opened only when closed; the Close that
            ' follows returns it to the closed state the next method expects.
            If conn.State = ConnectionState.Closed Then conn.Open()
            sql.ExecuteNonQuery()

            conn.Close()

            Return "sucesso"

        Catch ex As Exception
            ' Closing here as well keeps conn from being left open after a failed statement, since
            ' the next call opens it only when it is closed.
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Overwrites the value and due date of one tribute line in tb_cadastro_financeiro_seq, matched
    ''' on the installment key plus tributo; success returns an empty string, unlike the "sucesso"
    ''' from AtualizarFinanceiroPagto.
    ''' </summary>
    Public Function AtualizarValorFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                                         ByVal valor As Decimal, ByVal vencimento As Date, ByVal tributo As Integer)

        Dim sql As New SqlCommand("", conn)
        Dim x As Integer = 0
        Dim strSQL As String

        Try

            ' This is a plain assignment: a line holding 10.00 updated with valor 2.50 ends at
            ' 2.50, whatever it held before.
            strSQL = "UPDATE [dbo].[tb_cadastro_financeiro_seq] SET [dbo].[tb_cadastro_financeiro_seq].[valor] = @valor, [dbo].[tb_cadastro_financeiro_seq].vencimento = @vencimento " &
                     "WHERE [dbo].[tb_cadastro_financeiro_seq].[sistema] = @sistema " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[seqsistema] = @seqsistema " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[ano] = @ano " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[mes] = @mes " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[parcela] = @parcela " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[cddivida] = @cddivida " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[cdsubdivida] = @cdsubdivida " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[tributo] = @tributo"

            sql.CommandText = strSQL

            sql.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sql.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sql.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sql.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sql.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sql.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sql.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            sql.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            sql.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento

            If conn.State = ConnectionState.Closed Then conn.Open()
            sql.ExecuteNonQuery()

            conn.Close()

            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Updates one tribute line of an installment, either replacing or adding to its value
    ''' depending on tributo and WkCodFirma; the due date is always replaced, and the result is ""
    ''' on success or "Erro" on failure.
    ''' </summary>
    Public Function AtualizarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                                     ByVal valor As Decimal, ByVal vencimento As Date, ByVal tributo As Integer)

        Dim sql As New SqlCommand("", conn)
        Dim x As Integer = 0
        Dim strSQL As String = ""

        Try

            ' tributo is compared with the string "99", which VB converts for an Integer
            ' comparison, so the replace branch runs only when tributo is 99 and the class-level
            ' WkCodFirma is 145 together.
            If tributo = "99" And WkCodFirma = 145 Then

                strSQL = "UPDATE [dbo].[tb_cadastro_financeiro_seq] SET [dbo].[tb_cadastro_financeiro_seq].[valor] = @valor, [dbo].[tb_cadastro_financeiro_seq].vencimento = @vencimento " &
                     "WHERE [dbo].[tb_cadastro_financeiro_seq].[sistema] = @sistema " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[seqsistema] = @seqsistema " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[ano] = @ano " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[mes] = @mes " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[parcela] = @parcela " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[cddivida] = @cddivida " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[cdsubdivida] = @cdsubdivida " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[tributo] = @tributo"

            Else

                ' Here the value accumulates: a line holding 10.00 updated with valor 2.50 ends at
                ' 12.50, so calling this twice with the same amount adds it twice.
                strSQL = "UPDATE [dbo].[tb_cadastro_financeiro_seq] SET [dbo].[tb_cadastro_financeiro_seq].[valor] = valor + @valor, [dbo].[tb_cadastro_financeiro_seq].vencimento = @vencimento " &
                     "WHERE [dbo].[tb_cadastro_financeiro_seq].[sistema] = @sistema " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[seqsistema] = @seqsistema " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[ano] = @ano " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[mes] = @mes " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[parcela] = @parcela " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[cddivida] = @cddivida " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[cdsubdivida] = @cdsubdivida " &
                     "AND [dbo].[tb_cadastro_financeiro_seq].[tributo] = @tributo"

            End If

            sql.CommandText = strSQL

            sql.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sql.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sql.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sql.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sql.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sql.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sql.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            sql.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            sql.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento

            If conn.State = ConnectionState.Closed Then conn.Open()
            sql.ExecuteNonQuery()

            conn.Close()

            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Deletes one installment from tb_cadastro_financeiro and, only when that removed at least one
    ''' row, its tribute lines from tb_cadastro_financeiro_seq; it returns "sucesso" or an error
    ''' text that includes seqsistema and the exception message.
    ''' </summary>
    Public Function DeletarFinanceiro(ByVal seqsistema As Double, ByVal sistema As Integer, ByVal exercicio As Integer,
                                      ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer,
                                      ByVal cdsubdivida As Integer) As Object

        Dim strRetorno As String = ""
        Try

            Dim deleteFinanceiro As SqlCommand = New SqlCommand("", conn)
            ' The same seven-column key is used in both DELETEs, so the seq rows removed are
            ' exactly those belonging to the deleted installment.
            deleteFinanceiro.CommandText = "DELETE FROM tb_cadastro_financeiro WHERE sistema=@sistema And ano = @ano And mes = @mes And " &
                                           "parcela = @parcela And cddivida = @cddivida And cdsubdivida = @cdsubdivida And seqsistema = @seqsistema"

            deleteFinanceiro.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            deleteFinanceiro.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
            deleteFinanceiro.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            deleteFinanceiro.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            deleteFinanceiro.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            deleteFinanceiro.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            deleteFinanceiro.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteNonQuery returns the number of rows deleted, which decides below whether the
            ' seq table is touched.
            Dim retorno As Integer = deleteFinanceiro.ExecuteNonQuery()
            conn.Close()

            strRetorno = "sucesso"

            ' With no installment deleted (retorno 0) the seq rows are left as they are, and
            ' strRetorno is still "sucesso" from the line above.
            If retorno > 0 Then

                Dim deleteFinanceiroSeq As SqlCommand = New SqlCommand("", conn)
                deleteFinanceiroSeq.CommandText = "DELETE FROM tb_cadastro_financeiro_seq WHERE sistema=@sistema And ano = @ano And mes = @mes And " &
                                               "parcela = @parcela And cddivida = @cddivida And cdsubdivida = @cdsubdivida And seqsistema = @seqsistema"

                deleteFinanceiroSeq.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                deleteFinanceiroSeq.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                deleteFinanceiroSeq.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                deleteFinanceiroSeq.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                deleteFinanceiroSeq.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                deleteFinanceiroSeq.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                deleteFinanceiroSeq.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

                ' conn was closed after the first DELETE, so it has to be reopened here; the two
                ' statements run separately, not in one transaction.
                If conn.State = ConnectionState.Closed Then conn.Open()
                deleteFinanceiroSeq.ExecuteNonQuery()

                strRetorno = "sucesso"

                conn.Close()

            End If


        Catch ex As Exception

            ' If the seq DELETE fails after the main DELETE succeeded, the installment stays
            ' deleted while this error text is returned.
            strRetorno = "Erro ao deletar financeiro do cadastro " & seqsistema & " no banco de dados. " & ex.Message
            conn.Close()

        End Try

        Return strRetorno

    End Function

    ''' <summary>
    ''' Deletes the water reading of one cadastro for a given exercicio and month from
    ''' tb_cadleitura_agua; it returns "sucesso" even when no row matched, or an error text with the
    ''' exception message.
    ''' </summary>
    Public Function DeletarLeitura(ByVal seqsistema As Double, ByVal exercicio As Integer,
                                      ByVal mes As Integer) As Object

        Dim strRetorno As String = ""
        Try

            Dim deleteLeitura As SqlCommand = New SqlCommand("", conn)
            ' The seqsistema argument is matched against the cadastro column; every reading row
            ' for that month is removed, not just one.
            deleteLeitura.CommandText = "DELETE FROM tb_cadleitura_agua WHERE exercicio = @exercicio AND mes = @mes AND cadastro = @cadastro"

            deleteLeitura.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            deleteLeitura.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            deleteLeitura.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim retorno As Integer = deleteLeitura.ExecuteNonQuery()
            conn.Close()

            strRetorno = "sucesso"

        Catch ex As Exception

            strRetorno = "Erro ao deletar a leitura do cadastro " & seqsistema & " no banco de dados. " & ex.Message
            conn.Close()

        End Try

        Return strRetorno

    End Function

    ''' <summary>
    ''' Deletes the water calculation of one cadastro for a given exercicio and month, returning
    ''' "sucesso" or an error text in the same way as DeletarLeitura.
    ''' </summary>
    Public Function DeletarCalculo(ByVal seqsistema As Double, ByVal exercicio As Integer,
                                      ByVal mes As Integer) As Object

        Dim strRetorno As String = ""
        Try

            Dim deleteCalculo As SqlCommand = New SqlCommand("", conn)
            ' Only rows with data_exclusao still NULL are deleted, so calculations already marked
            ' as excluded stay in the table.
            deleteCalculo.CommandText = "DELETE FROM tb_calculo_agua WHERE exercicio = @exercicio AND mes = @mes AND cadastro = @cadastro AND data_exclusao IS NULL"

            deleteCalculo.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            deleteCalculo.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            deleteCalculo.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim retorno As Integer = deleteCalculo.ExecuteNonQuery()
            conn.Close()

            strRetorno = "sucesso"

        Catch ex As Exception

            strRetorno = "Erro ao deletar o calculo do cadastro " & seqsistema & " no banco de dados. " & ex.Message
            conn.Close()

        End Try

        Return strRetorno

    End Function

    ''' <summary>
    ''' Reads the value column of one installment in tb_cadastro_financeiro, matched on the full
    ''' key.
    ''' </summary>
    Public Function BuscarValorTotalFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer,
                                      ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim valor As Decimal = 0
        Try

            Dim sqlVerificarFinanceiro As SqlCommand = New SqlCommand("", conn)
            sqlVerificarFinanceiro.CommandText = "SELECT cfs.valor " &
                                                 "FROM [dbo].[tb_cadastro_financeiro] cfs " &
                                                 "WHERE cfs.sistema = @sistema " &
                                                 "AND cfs.seqsistema = @seqsistema " &
                                                 "AND cfs.ano = @exercicio " &
                                                 "AND cfs.mes = @mes " &
                                                 "AND cfs.parcela = @parcela " &
                                                 "AND cfs.cddivida = @cddivida " &
                                                 "AND cfs.cdsubdivida = @cdsubdivida"

            sqlVerificarFinanceiro.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlVerificarFinanceiro.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlVerificarFinanceiro.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlVerificarFinanceiro.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sqlVerificarFinanceiro.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqlVerificarFinanceiro.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqlVerificarFinanceiro.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

            sqlVerificarFinanceiro.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' ExecuteScalar yields Nothing when no row matches, which converts to a Decimal 0, so
            ' a missing installment and a zero value both return 0.
            valor = sqlVerificarFinanceiro.ExecuteScalar()

            conn.Close()

        Catch ex As SqlException
            ' Only SqlException is caught; other exceptions, such as a failed conversion of the
            ' scalar, reach the caller without running the Close above.
            valor = Nothing
        End Try

        Return valor

    End Function

    ''' <summary>
    ''' Reads the contribuinte column of one installment, matched on the full key, returning 0 when
    ''' no row matches or a SqlException occurs.
    ''' </summary>
    Public Function BuscarContribuinteFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer,
                                      ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim contribuinte As Integer = 0
        Try

            Dim sqlVerificarFinanceiro As SqlCommand = New SqlCommand("", conn)
            sqlVerificarFinanceiro.CommandText = "SELECT cfs.contribuinte " &
                                                 "FROM [dbo].[tb_cadastro_financeiro] cfs " &
                                                 "WHERE cfs.sistema = @sistema " &
                                                 "AND cfs.seqsistema = @seqsistema " &
                                                 "AND cfs.ano = @exercicio " &
                                                 "AND cfs.mes = @mes " &
                                                 "AND cfs.parcela = @parcela " &
                                                 "AND cfs.cddivida = @cddivida " &
                                                 "AND cfs.cdsubdivida = @cdsubdivida"

            sqlVerificarFinanceiro.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlVerificarFinanceiro.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlVerificarFinanceiro.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlVerificarFinanceiro.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sqlVerificarFinanceiro.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqlVerificarFinanceiro.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqlVerificarFinanceiro.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

            sqlVerificarFinanceiro.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' A missing row gives Nothing, which converts to 0 in the Integer, the same result as
            ' the error path.
            contribuinte = sqlVerificarFinanceiro.ExecuteScalar()

            conn.Close()

        Catch ex As SqlException
            contribuinte = 0
        End Try

        Return contribuinte

    End Function

    ''' <summary>
    ''' Counts the tribute lines of an installment that carry a given tributo, so a caller can tell
    ''' whether the line already exists before updating or inserting.
    ''' </summary>
    Public Function BuscarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer,
                                      ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer)

        Dim retorno As Integer = 0
        Try

            Dim sqlVerificarFinanceiro As SqlCommand = New SqlCommand("", conn)
            ' COUNT(cfs.tributo) counts rows whose tributo is non-null, and the filter on tributo
            ' = @tributo makes that equal to the number of matching rows.
            sqlVerificarFinanceiro.CommandText = "SELECT COUNT (cfs.tributo) " &
                                                  "FROM [dbo].[tb_cadastro_financeiro_seq] cfs " &
                                                  "WHERE cfs.sistema = @sistema " &
                                                  "AND cfs.seqsistema = @seqsistema " &
                                                  "AND cfs.ano = @exercicio " &
                                                  "AND cfs.mes = @mes " &
                                                  "AND cfs.parcela = @parcela " &
                                                  "AND cfs.cddivida = @cddivida " &
                                                  "AND cfs.cdsubdivida = @cdsubdivida " &
                                                  "AND cfs.tributo = @tributo"

            sqlVerificarFinanceiro.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlVerificarFinanceiro.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlVerificarFinanceiro.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlVerificarFinanceiro.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sqlVerificarFinanceiro.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqlVerificarFinanceiro.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqlVerificarFinanceiro.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlVerificarFinanceiro.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo

            sqlVerificarFinanceiro.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' A SqlException also yields 0, so an error reads the same as no matching line.
            retorno = sqlVerificarFinanceiro.ExecuteScalar()

            conn.Close()

        Catch ex As SqlException
            retorno = 0
        End Try

        Return retorno

    End Function

    ''' <summary>
    ''' Loads the four water charge amounts of one cadastro, exercicio and month from
    ''' tb_calculo_agua into a DataTable; it returns Nothing on a SqlException.
    ''' </summary>
    Public Function BuscarValoresCalculoAgua(ByVal seqsistema As Double, ByVal exercicio As Integer,
                                      ByVal mes As Integer) As Object

        Try

            Dim sqlBuscarValores As New SqlDataAdapter("", conn)
            Dim dtValores As New DataTable

            ' Excluded calculations (data_exclusao set) are skipped, mirroring the filter in
            ' DeletarCalculo, so both methods see the same set of rows.
            sqlBuscarValores.SelectCommand.CommandText = "SELECT cfs.valor_agua, cfs.valor_esgoto, cfs.valor_expediente, cfs.valor_servicos " &
                                                         "FROM [dbo].[tb_calculo_agua] cfs " &
                                                         "WHERE cfs.cadastro = @cadastro " &
                                                         "AND cfs.exercicio = @exercicio " &
                                                         "AND cfs.mes = @mes " &
                                                         "AND cfs.data_exclusao IS NULL"


            sqlBuscarValores.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlBuscarValores.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlBuscarValores.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema

            sqlBuscarValores.SelectCommand.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' When nothing matches, the table keeps its four columns but has zero rows, so callers
            ' must check Rows.Count before reading values.
            sqlBuscarValores.Fill(dtValores)

            conn.Close()

            Return dtValores

        Catch ex As SqlException
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Looks up the description of an exemption code in tb_tipoisencao and returns it.
    ''' </summary>
    Public Function BuscaCodIsencao(ByVal codigo_isencao As Integer)

        ' This method runs on its own connection built from StringConexao, not on the shared conn,
        ' so opening and closing it here leaves conn's state as it was.
        Dim conexao As New SqlConnection(StringConexao)
        Dim sqlBuscarDescIsencao As SqlCommand = New SqlCommand("", conn)
        Dim descricao As String

        ' The lookup is limited to codigo_sistema = 1. When no code matches, descricao stays
        ' Nothing. The method catches nothing, so any database exception reaches the caller.
        sqlBuscarDescIsencao.CommandText = "Select descricao from tb_tipoisencao where codigo = " & codigo_isencao & " and codigo_sistema = 1"
        sqlBuscarDescIsencao.Connection = conexao
        Try
            conexao.Open()
            descricao = sqlBuscarDescIsencao.ExecuteScalar()
        Finally
            conexao.Close()
        End Try

        BuscaCodIsencao = descricao

    End Function

    ''' <summary>
    ''' Returns True when a matching installment has either a payment date or a cancellation date
    ''' set, and False when neither is set or no row matches.
    ''' </summary>
    Public Function BuscarPagamentoCancelamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer,
                                     ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim retorno As Boolean = False

        Dim sqlPagamentoCancelamento As SqlCommand = New SqlCommand("", conn)

        sqlPagamentoCancelamento.CommandText = "SELECT pagamento, data_cancelamento FROM tb_cadastro_financeiro WHERE sistema=@sistema And ano = @ano And mes = @mes And " &
                                           "parcela = @parcela And cddivida = @cddivida And cdsubdivida = @cdsubdivida And seqsistema = @seqsistema"

        sqlPagamentoCancelamento.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sqlPagamentoCancelamento.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
        sqlPagamentoCancelamento.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlPagamentoCancelamento.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        sqlPagamentoCancelamento.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        sqlPagamentoCancelamento.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        sqlPagamentoCancelamento.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

        sqlPagamentoCancelamento.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()

        ' Unlike most methods here, this one has no Try, so a database error reaches the caller
        ' and skips the Close below.
        Dim reader As SqlDataReader = sqlPagamentoCancelamento.ExecuteReader

        While reader.Read()

            ' Or makes either date enough: pagamento NULL with data_cancelamento filled still
            ' gives True, and once True is set it is never reset for later rows.
            If Not IsDBNull(reader("pagamento")) Or Not IsDBNull(reader("data_cancelamento")) Then
                retorno = True
            End If

        End While

        ' Closing conn also closes the open reader, which must happen before the next method runs
        ' a command on this connection.
        conn.Close()

        Return retorno


    End Function

    ''' <summary>
    ''' Returns True when at least one installment row matches the full key, for example a count of
    ''' 3 gives True and a count of 0 gives False.
    ''' </summary>
    Public Function VerificarFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer,
                                ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim retorno As Boolean = False

        Dim sqlVerificarFinanceiro As SqlCommand = New SqlCommand("", conn)
        sqlVerificarFinanceiro.CommandText = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE sistema=@sistema And ano = @ano And mes = @mes And " &
                                           "parcela = @parcela And cddivida = @cddivida And cdsubdivida = @cdsubdivida And seqsistema = @seqsistema"

        sqlVerificarFinanceiro.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sqlVerificarFinanceiro.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
        sqlVerificarFinanceiro.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlVerificarFinanceiro.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        sqlVerificarFinanceiro.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        sqlVerificarFinanceiro.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        sqlVerificarFinanceiro.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

        sqlVerificarFinanceiro.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()

        ' COUNT(*) always returns one row, so ExecuteScalar never yields Nothing here and the CInt
        ' conversion receives a number.
        retorno = CInt(sqlVerificarFinanceiro.ExecuteScalar()) <> 0
        conn.Close()

        Return retorno

    End Function

    ''' <summary>
    ''' Reads the credit difference recorded in tb_controle_debito_credito for one launched
    ''' installment of a cadastro, returning 0 when none is found or anything fails.
    ''' </summary>
    Public Function BuscaCredito(ByVal ligacao As Double, ByVal ano_lancado As Integer, ByVal mes_lancado As Integer, ByVal parcela_lancado As Integer, ByVal cddivida_lancado As Integer, ByVal cdsubdivida_lancado As Integer)

        Dim valor_credito As Decimal = 0

        Try

            Dim dt As New DataSet
            ' The filters sistema=1 and credito_debito='C' are fixed in the SQL, so only credit
            ' entries of that system are read, whatever the caller passes.
            Dim da As New SqlDataAdapter("Select valor_diferenca from tb_controle_debito_credito where sistema=1 and credito_debito='C' and seqsistema=@cadastro and ano_lancado=@exercicio and mes_lancado=@mes and parcela_lancado=@parcela_lancado and cddivida_lancado=@cddivida_lancado and cdsubdivida_lancado=@cdsubdivida_lancado", conn)

            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = ligacao
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano_lancado
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes_lancado
            da.SelectCommand.Parameters.Add("@parcela_lancado", SqlDbType.Int).Value = parcela_lancado
            da.SelectCommand.Parameters.Add("@cddivida_lancado", SqlDbType.Int).Value = cddivida_lancado
            da.SelectCommand.Parameters.Add("@cdsubdivida_lancado", SqlDbType.Int).Value = cdsubdivida_lancado
            ' Fill opens conn itself when it is closed and closes it again afterwards, so no
            ' explicit Open or Close is needed here.
            da.Fill(dt)

            ' Only the first row is used; if several credit entries match, the others are ignored,
            ' and a NULL value leaves the result at 0.
            If dt.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = dt.Tables(0).Rows(0)

                If Not IsDBNull(row(0)) Then
                    valor_credito = (row(0))
                End If
            End If
            Return valor_credito

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the contribuinte linked to a water cadastro in tb_cadlig_agua as a Double.
    ''' </summary>
    Public Function BuscaContribuinteAgua(ByVal cadastro As Double)

        Dim contribuinte As Double = 0

        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select contribuinte from tb_cadlig_agua where cadastro = @cadastro", conn)

            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            da.Fill(dt)

            ' Rows(0) throws when the cadastro has no row, which sends control to the Catch below.
            Dim row As DataRow = dt.Tables(0).Rows(0)

            If Not IsDBNull(row("contribuinte")) Then
                contribuinte = CDbl(row("contribuinte"))
            End If

            Return contribuinte

        Catch ex As Exception
            ' A message box shows the error and an empty String is returned instead of a number,
            ' so callers converting the result must allow for that.
            MsgBox(ex.Message)
            Return ""
        End Try

    End Function

End Class
