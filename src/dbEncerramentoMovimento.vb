' Database and screen helpers for closing a month's service notes: they read settings, bank,
' fiscal-register and note rows from SQL Server and write closing, slip, financial, nosso número,
' fiscal book, log and print-control rows, along with the matching deletes. Every database method
' shares the connection conn: command methods open it only when it is closed and close it
' afterwards, while data adapters open and close it themselves inside Fill, so calls run one after
' another on the same connection. Most write and delete methods catch their own exceptions and
' report failure as 0, "Erro", False or nothing at all, so callers must check return values rather
' than expect exceptions. Query rows become typed objects through ConverteDataTableParaLista,
' ConvertDataRowParaLista and CriaItem, which match column names to property names. Certificate
' tracking codes come from GerarCodigoRastreamento, which uses GetRandomCode and asks Validar,
' through Retornar, whether a code is already taken.
Imports System.Net
Imports System.Reflection
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors

Public Class dbEncerramentoMovimento

    ''' <summary>
    ''' Looks up the company name for a CPF/CNPJ in tb_cadastro_fiscal and returns the text "0" when
    ''' there is none, so callers test for "0" rather than Nothing. The function has no declared
    ''' return type, so the value comes back as an Object holding a String.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim SqlCmd As New SqlClient.SqlCommand("", conn)
        SqlCmd.CommandText = "Select razaosocial from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A Nothing document is sent as an empty string, so the query still runs and simply finds
        ' no match instead of failing on an unset parameter.
        SqlCmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        SqlCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' Convert.ToString turns both a missing row (Nothing) and a NULL razaosocial (DBNull) into
        ' an empty string, so the check below sees a single case for both.
        Dim razao As String = Convert.ToString(SqlCmd.ExecuteScalar())
        conn.Close()
        ' In Visual Basic, a String compared with = to Nothing counts as equal when it is empty,
        ' so an empty name also takes the "0" branch.
        If razao = Nothing Then
            Return "0"
        Else
            Return razao
        End If
    End Function

    ''' <summary>
    ''' Fills the given combo with the twelve months as "MM Name" items, selects the current month,
    ''' and writes WkExercicio into the year box on the FrmEncerramentoMovimento default form. Any
    ''' error is swallowed, which leaves whatever had been filled up to that point.
    ''' </summary>
    Public Sub ALIMENTA_REFERENCIA(ByVal combo As ComboBoxEdit)
        Try
            combo.Properties.Items.Clear()
            combo.Properties.Items.Add("01 Janeiro")
            combo.Properties.Items.Add("02 Fevereiro")
            combo.Properties.Items.Add("03 Março")
            combo.Properties.Items.Add("04 Abril")
            combo.Properties.Items.Add("05 Maio")
            combo.Properties.Items.Add("06 Junho")
            combo.Properties.Items.Add("07 Julho")
            combo.Properties.Items.Add("08 Agosto")
            combo.Properties.Items.Add("09 Setembro")
            combo.Properties.Items.Add("10 Outubro")
            combo.Properties.Items.Add("11 Novembro")
            combo.Properties.Items.Add("12 Dezembro")

            ' Items are added in month order starting at index 0, so subtracting one maps the
            ' month to its item: in March, Now.Month is 3 and index 2 holds "03 Março".
            combo.SelectedIndex = Now.Month - 1


            ' The year box is filled from WkExercicio, not from Now, so the year shown can differ
            ' from the calendar year while the selected month follows the calendar.
            FrmEncerramentoMovimento.TxtAno.Text = WkExercicio
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works out the next installment number for one contributor, system, sequence, year and month,
    ''' counting only rows whose cdDivida and cdSubDivida are both 0. It returns 1 when no such row
    ''' exists, and otherwise the highest stored parcela plus one. Errors are not caught here and
    ''' reach the caller.
    ''' </summary>
    Friend Function RecuperarParcela(contribuinte As Integer, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer) As Integer
        Dim parcela As Integer = 1
        ' The count decides whether MAX is needed at all: with no matching rows MAX would return
        ' NULL, so the count keeps that case on the default of 1.
        Dim sql = "SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE 
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"

        Dim SqlCmd1 As New SqlClient.SqlCommand(sql, conn)
        SqlCmd1.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        SqlCmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        SqlCmd1.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
        SqlCmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        SqlCmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        ' Both codes are fixed at 0, so rows with any other debt or sub-debt code never affect the
        ' numbering.
        SqlCmd1.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
        SqlCmd1.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0

        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qtdParcelas As Integer = SqlCmd1.ExecuteScalar()
        conn.Close()

        ' Worked example: with rows for parcelas 1 and 2, the count is 2, MAX returns 2 and the
        ' method returns 3. The second command repeats the same filter, so both queries look at
        ' the same set of rows.
        If qtdParcelas > 0 Then
            Dim sql2 = "SELECT MAX(parcela) FROM tb_cadastro_financeiro WHERE
                                    contribuinte = @contribuinte
                                    AND sistema = @sistema
                                    AND seqsistema = @seqsistema
                                    AND ano = @ano
                                    AND mes = @mes
                                    AND cdDivida = @cdDivida
                                    AND cdSubDivida = @cdSubDivida"

            Dim SqlCmd2 As New SqlClient.SqlCommand(sql2, conn)
            SqlCmd2.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            SqlCmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            SqlCmd2.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            SqlCmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            SqlCmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            SqlCmd2.Parameters.Add("@cdDivida", SqlDbType.Int).Value = 0
            SqlCmd2.Parameters.Add("@cdSubDivida", SqlDbType.Int).Value = 0

            If conn.State = ConnectionState.Closed Then conn.Open()
            parcela = SqlCmd2.ExecuteScalar()
            conn.Close()
            ' The increment is applied to the MAX value read back, so the result is one above the
            ' highest existing parcela even when numbers are missing in between: parcelas 1 and 4
            ' give 5.
            parcela += 1
        End If

        Return parcela

    End Function

    ''' <summary>
    ''' With the default exercicio of 0, both branches of the OR match the same row, so only the
    ''' year-0 row for the key can come back.
    ''' </summary>
    Public Function BUSCAR(chave As String, Optional exercicio As Int32 = 0) As DataRow
        Try
            ' Matches the row for the given year or the year-0 row for the key. Returns the year's
            ' row before the year-0 row, or Nothing when none exists or the query fails.
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave AND ((Exercicio = @exercicio) OR (Exercicio = 0)) ORDER BY Exercicio DESC", conn)
            adapter.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim Tabela As New DataSet()
            adapter.Fill(Tabela)
            Return Tabela.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first bank row joined to its collection type, filtered on the agua flag. ISNULL
    ''' maps a NULL agua to 0, so asking for False also matches rows where the flag was never set.
    ''' </summary>
    Public Function BuscarBanco(ByVal agua As Boolean) As DataRow
        Try
            ' This first attempt joins tb_tipo_arrecadacao on its id. Any exception, including an
            ' empty result where Rows(0) has nothing to return, sends control to the second query.
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT
	                    B.ID,
	                    B.Mensagem,
	                    B.descricao_complementar AS DescricaoComplementar,
	                    A.tipo, 
	                    A.id AS id_tipo_arrecadacao
                    FROM
	                    web_tb_banco B
	                    INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.id
                    WHERE ISNULL(agua, 0) = @agua", conn)
            adapter.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim Tabela As New DataSet()
            adapter.Fill(Tabela)
            Return Tabela.Tables(0).Rows(0)
        Catch ex As Exception
            ' The fallback joins on A.banco instead of A.id and has no handler of its own, so a
            ' failure or an empty result here raises to the caller rather than returning Nothing.
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT
	                        B.ID,
	                        B.Mensagem,
	                        B.descricao_complementar AS DescricaoComplementar,
	                        A.tipo, 
	                        A.id AS id_tipo_arrecadacao
                        FROM
	                        web_tb_banco B
	                        INNER JOIN tb_tipo_arrecadacao A ON B.ID = A.banco
                        WHERE ISNULL(agua, 0) = @agua", conn)
            adapter.SelectCommand.Parameters.Add("@agua", SqlDbType.Bit).Value = agua
            Dim Tabela As New DataSet()
            adapter.Fill(Tabela)
            Return Tabela.Tables(0).Rows(0)
        End Try
    End Function

    ''' <summary>
    ''' Unlike BUSCAR, ignores the year and returns the key's row with the highest Exercicio; that
    ''' is the year-0 row only when no yearly row exists. Returns Nothing when the key is absent or
    ''' the query fails.
    ''' </summary>
    Public Function BUSCAR_ULTIMA(chave As String) As DataRow
        Try
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT TOP 1 Chave, Exercicio, Valor FROM web_tb_Configs WHERE Chave = @chave ORDER BY Exercicio DESC", conn)
            adapter.SelectCommand.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            Dim Tabela As New DataSet()
            adapter.Fill(Tabela)
            Return Tabela.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first fiscal-register row for a document together with the street name, city
    ''' name and state abbreviation, or Nothing on failure or no match. All the joins are INNER, so
    ''' a register whose city, state, contributor or street code has no matching row is not returned
    ''' at all.
    ''' </summary>
    Public Function CADASTRO_MOBILIARIO(documento As String) As DataRow
        Try
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT TOP 1 
		                                                    cf.*, 
		                                                    log.nome AS LogradouroNome, 
                                                            c.CidNome,
                                                            e.EstadoSigla
	                                                    FROM 
		                                                    tb_cadastro_fiscal cf
		                                                    INNER JOIN tb_cidades c ON c.CidadeID = cf.cidade
                                                            INNER JOIN tb_estados e ON e.EstadoID = cf.uf
		                                                    INNER JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte
		                                                    INNER JOIN tb_logradouro log ON log.codigo = cf.logradouro
	                                                    WHERE cf.cpfcnpj = @documento", conn)
            adapter.SelectCommand.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            Dim Tabela As New DataSet()
            adapter.Fill(Tabela)
            Return Tabela.Tables(0).Rows(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Issues a fresh control number by inserting a row dated now into tb_nossonumero_controle and
    ''' reading back the identity that insert created. Every call consumes one number even if the
    ''' caller discards it, and 0 means no number was obtained.
    ''' </summary>
    Public Function BuscarNossoNumeroControle() As Integer
        Try
            Dim numero As Integer = 0
            ' SCOPE_IDENTITY runs in the same batch as the insert, so it returns this insert's
            ' identity and not one created by another session at the same moment.
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_nossonumero_controle(data) values (@data); SELECT SCOPE_IDENTITY()", conn)
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            numero = cmd.ExecuteScalar
            conn.Close()
            Return numero
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inserts one closing record and returns its new id, or 0 when anything fails. The optional
    ''' fields (due date, period, reversal date, reversal user and reason) are written as NULL when
    ''' left as Nothing; the remaining fields are sent as given.
    ''' </summary>
    Public Function Gravar(encerramento As NfsEncerramentoMovimento) As Integer
        Try
            Dim Id As Integer = 0
            Dim SqlCmd As New SqlClient.SqlCommand("INSERT INTO [dbo].[nfs_encerramento_movimento] (
	                                    [data_geracao],
	                                    [id_usuario],
	                                    [cpfcnpj],
	                                    [vencimento],
	                                    [periodo_ini],
	                                    [periodo_fim],
	                                    [data_estorno],
	                                    [id_usuario_estorno],
	                                    [motivo_estorno],
	                                    [tipo],
	                                    [ano_competencia],
	                                    [mes_competencia], 
		                                [seqsistema]) 
                                    VALUES (
		                                @data_geracao,
		                                @id_usuario,
		                                @cpfcnpj,
		                                @vencimento,
		                                @periodo_ini,
		                                @periodo_fim,
		                                @data_estorno,
		                                @id_usuario_estorno,
		                                @motivo_estorno,
		                                @tipo,
		                                @ano_competencia,
		                                @mes_competencia, 
		                                @seqsistema
                                    ); SELECT SCOPE_IDENTITY()", conn)


            SqlCmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = encerramento.Data_geracao
            SqlCmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = encerramento.Id_usuario
            SqlCmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = encerramento.CpfCnpj
            ' SqlClient does not treat a parameter value of Nothing as SQL NULL, so each optional
            ' field is replaced with DBNull.Value explicitly.
            If encerramento.Vencimento Is Nothing Then
                SqlCmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = encerramento.Vencimento
            End If
            If encerramento.Periodo_ini Is Nothing Then
                SqlCmd.Parameters.Add("@periodo_ini", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@periodo_ini", SqlDbType.Date).Value = encerramento.Periodo_ini
            End If
            If encerramento.Periodo_fim Is Nothing Then
                SqlCmd.Parameters.Add("@periodo_fim", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@periodo_fim", SqlDbType.Date).Value = encerramento.Periodo_fim
            End If
            If encerramento.Data_estorno Is Nothing Then
                SqlCmd.Parameters.Add("@data_estorno", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@data_estorno", SqlDbType.Date).Value = encerramento.Data_estorno
            End If
            If encerramento.Id_usuario_estorno Is Nothing Then
                SqlCmd.Parameters.Add("@id_usuario_estorno", SqlDbType.Int).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@id_usuario_estorno", SqlDbType.Int).Value = encerramento.Id_usuario_estorno
            End If
            If encerramento.Motivo_estorno Is Nothing Then
                SqlCmd.Parameters.Add("@motivo_estorno", SqlDbType.VarChar).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@motivo_estorno", SqlDbType.VarChar).Value = encerramento.Motivo_estorno
            End If
            SqlCmd.Parameters.Add("@tipo", SqlDbType.VarChar).Value = encerramento.Tipo
            SqlCmd.Parameters.Add("@ano_competencia", SqlDbType.Int).Value = encerramento.Ano_competencia
            SqlCmd.Parameters.Add("@mes_competencia", SqlDbType.Int).Value = encerramento.Mes_competencia
            SqlCmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = encerramento.Seqsistema

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' CInt converts the decimal returned by SCOPE_IDENTITY into the Integer id that
            ' callers store on later rows.
            Id = CInt(SqlCmd.ExecuteScalar)
            conn.Close()

            Return Id
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inserts one payment slip and returns its new id, or 0 on failure. Almost every field may be
    ''' Nothing and is then stored as NULL; only CpfCnpj, Tipo and Seqsistema are always sent as
    ''' given.
    ''' </summary>
    Public Function GravarBoleto(boleto As NfsBoleto) As Integer
        Try
            Dim id As Integer = 0
            Dim SqlCmd As New SqlClient.SqlCommand("INSERT INTO [dbo].[nfs_boleto] (
	                                    [data_geracao],
	                                    [id_usuario],
	                                    [cpfcnpj],
	                                    [id_tipo_arrecadacao],
	                                    [vencimento_guia],
	                                    [valor],
	                                    [periodo_ini],
	                                    [periodo_fim],
	                                    [nossonumero],
	                                    [parcela],
	                                    [data_extorno],
	                                    [id_usuario_extorno],
	                                    [motivo_extorno],
	                                    [tipo],
	                                    [ano_competencia],
	                                    [mes_competencia], 
                                        [seqsistema]) 
                                    VALUES (
		                                @data_geracao,
		                                @id_usuario,
		                                @cpfcnpj,
		                                @id_tipo_arrecadacao,
		                                @vencimento_guia,
		                                @valor,
		                                @periodo_ini,
		                                @periodo_fim,
		                                @nossonumero,
		                                @parcela,
		                                @data_extorno,
		                                @id_usuario_extorno,
		                                @motivo_extorno,
		                                @tipo,
		                                @ano_competencia,
		                                @mes_competencia, 
                                        @seqsistema
                                    ); SELECT SCOPE_IDENTITY()", conn)

            ' data_geracao is sent as SqlDbType.Date here, so only the day is stored, whereas
            ' Gravar sends the closing's generation time as DateTime.
            If boleto.Data_geracao Is Nothing Then
                SqlCmd.Parameters.Add("@data_geracao", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@data_geracao", SqlDbType.Date).Value = boleto.Data_geracao
            End If
            If boleto.Id_usuario Is Nothing Then
                SqlCmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = boleto.Id_usuario
            End If
            SqlCmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = boleto.CpfCnpj
            If boleto.Id_tipo_arrecadacao Is Nothing Then
                SqlCmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = boleto.Id_tipo_arrecadacao
            End If

            If boleto.Vencimento_guia Is Nothing Then
                SqlCmd.Parameters.Add("@vencimento_guia", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@vencimento_guia", SqlDbType.Date).Value = boleto.Vencimento_guia
            End If
            If boleto.Valor Is Nothing Then
                SqlCmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = boleto.Valor
            End If
            If boleto.Periodo_ini Is Nothing Then
                SqlCmd.Parameters.Add("@periodo_ini", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@periodo_ini", SqlDbType.Date).Value = boleto.Periodo_ini
            End If
            If boleto.Periodo_fim Is Nothing Then
                SqlCmd.Parameters.Add("@periodo_fim", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@periodo_fim", SqlDbType.Date).Value = boleto.Periodo_fim
            End If

            If boleto.Nossonumero Is Nothing Then
                SqlCmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = boleto.Nossonumero
            End If
            If boleto.Parcela Is Nothing Then
                SqlCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = boleto.Parcela
            End If

            If boleto.Data_extorno Is Nothing Then
                SqlCmd.Parameters.Add("@data_extorno", SqlDbType.Date).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@data_extorno", SqlDbType.Date).Value = boleto.Data_extorno
            End If


            If boleto.Id_usuario_extorno Is Nothing Then
                SqlCmd.Parameters.Add("@id_usuario_extorno", SqlDbType.Int).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@id_usuario_extorno", SqlDbType.Int).Value = boleto.Id_usuario_extorno
            End If
            If boleto.Motivo_extorno Is Nothing Then
                SqlCmd.Parameters.Add("@motivo_extorno", SqlDbType.VarChar).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@motivo_extorno", SqlDbType.VarChar).Value = boleto.Motivo_extorno
            End If

            SqlCmd.Parameters.Add("@tipo", SqlDbType.VarChar).Value = boleto.Tipo
            If boleto.Ano_competencia Is Nothing Then
                SqlCmd.Parameters.Add("@ano_competencia", SqlDbType.Int).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@ano_competencia", SqlDbType.Int).Value = boleto.Ano_competencia
            End If
            If boleto.Mes_competencia Is Nothing Then
                SqlCmd.Parameters.Add("@mes_competencia", SqlDbType.Int).Value = DBNull.Value
            Else
                SqlCmd.Parameters.Add("@mes_competencia", SqlDbType.Int).Value = boleto.Mes_competencia
            End If
            SqlCmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = boleto.Seqsistema


            If conn.State = ConnectionState.Closed Then conn.Open()
            id = CInt(SqlCmd.ExecuteScalar)
            conn.Close()
            Return id
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes one row to tb_cadastro_financeiro from the given record and returns 1 on success or 0
    ''' on any failure. No field has a NULL branch, so every property is sent as it stands.
    ''' </summary>
    Public Function GravarFinanceiro(cadastroFinanceiro As CadastroFinanceiro) As Integer
        Try

            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro (
                    contribuinte,
                    sistema,
                    seqsistema,
                    ano,
                    mes,
                    parcela,
                    cddivida,
                    cdsubdivida,
                    valor,
                    vencimento,
                    nossonumero)
                VALUES(
                    @contribuinte,
                    @sistema,
                    @seqsistema,
                    @ano,
                    @mes,
                    @parcela,
                    @cddivida,
                    @cdsubdivida,
                    @valor,
                    @vencimento,
                    @nossonumero)", conn)
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = cadastroFinanceiro.Contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = cadastroFinanceiro.Sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = cadastroFinanceiro.Seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = cadastroFinanceiro.Ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = cadastroFinanceiro.Mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = cadastroFinanceiro.Parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cadastroFinanceiro.Cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cadastroFinanceiro.Cdsubdivida
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = cadastroFinanceiro.Valor
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = cadastroFinanceiro.Vencimento
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = cadastroFinanceiro.Nossonumero
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            ' Only success or failure is reported and no identity is read, because the row is
            ' located later by its key fields, as DeletarFinanceiro does.
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes one row of tb_cadastro_financeiro_seq from separate values and returns 1 on success
    ''' or 0 on failure. It also stores a tributo code, which GravarFinanceiro does not write.
    ''' DeletarFinanceiroSeq removes such rows by the same key, without tributo.
    ''' </summary>
    Public Function GravarFinanceiroSeq(sistema As Integer, seqsistema As Integer, ano As Integer, mes As Integer, parcela As Integer, cdDivida As Integer, cdSubdivida As Integer, tributo As Integer, valor As Decimal, vencimento As Date) As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_cadastro_financeiro_seq (
	                    sistema,
	                    seqsistema,
	                    ano,
	                    mes,
	                    parcela,
	                    cddivida,
	                    cdsubdivida,
	                    tributo,
	                    valor,
	                    vencimento)
                    VALUES(
                        @sistema,
                        @seqsistema,
                        @ano,
                        @mes,
                        @parcela,
                        @cddivida,
                        @cdsubdivida,
                        @tributo,
                        @valor,
                        @vencimento)", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cdDivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdSubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento


            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Copies a financial record into tb_nossonumero with the same key, value, due date and number,
    ''' adding a user and the current time. Returns 1 on success and 0 on failure.
    ''' </summary>
    Public Function GravarNossoNumero(cadastroFinanceiro As CadastroFinanceiro) As Integer
        Try

            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_nossonumero (
	                    contribuinte,
	                    sistema,
	                    seqsistema,
	                    ano,
	                    mes,
	                    parcela,
	                    cddivida,
	                    cdsubdivida,
	                    valor,
	                    vencimento,
	                    nossonumero,
	                    usuario,
	                    data_geracao)
                    VALUES(
                        @contribuinte,
                        @sistema,
                        @seqsistema,
                        @ano,
                        @mes,
                        @parcela,
                        @cddivida,
                        @cdsubdivida,
                        @valor,
                        @vencimento,
                        @nossonumero,
                        @usuario,
                        @data_geracao)", conn)

            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = cadastroFinanceiro.Contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = cadastroFinanceiro.Sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = cadastroFinanceiro.Seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = cadastroFinanceiro.Ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = cadastroFinanceiro.Mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = cadastroFinanceiro.Parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cadastroFinanceiro.Cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cadastroFinanceiro.Cdsubdivida
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = cadastroFinanceiro.Valor
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = cadastroFinanceiro.Vencimento
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = cadastroFinanceiro.Nossonumero
            ' The user column is always the constant 9999 here, whoever runs the program.
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = 9999
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = DateTime.Now


            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Saves a fiscal book and links each given note to it. A book id of 0 from the insert skips
    ''' the links and is returned as is.
    ''' </summary>
    Public Function GravarLivro(livro As NfsLivroFiscal, notas As List(Of NfsNotaFiscal)) As Integer
        Dim livroId As Integer = GravarLivro(livro)
        If livroId > 0 Then

            Try
                ' GravarLivroLog catches its own errors, so a failed link does not stop the loop.
                ' Only an exception from the loop itself, such as one raised by a Nothing list,
                ' reaches the catch below.
                For Each nota In notas
                    GravarLivroLog(New NfsLivroFiscalLog(livroId, nota.ID, Nothing))
                Next
            Catch ex As Exception
                ' Returning 0 here does not remove the book row already inserted; DeletarLivro
                ' deletes a book by id.
                Return 0
            End Try
        End If
        Return livroId

    End Function

    ''' <summary>
    ''' Inserts one row linking a book id to a note id. Errors are swallowed and nothing is
    ''' returned, so the caller cannot tell whether the link was stored.
    ''' </summary>
    Friend Sub GravarLivroLog(log As NfsLivroFiscalLog)
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO [dbo].[nfs_livro_fiscal_log] 
	                                ([LivroID], [NotaID])
                                VALUES
	                                (@LivroID, @NotaID);", conn)
            cmd.Parameters.Add("@LivroID", SqlDbType.Int).Value = log.LivroID
            cmd.Parameters.Add("@NotaID", SqlDbType.Int).Value = log.NotaID

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the tb_cadastro_financeiro_seq rows that match all seven key values. Finding no
    ''' matching row is not an error, and failures are swallowed.
    ''' </summary>
    Friend Sub DeletarFinanceiroSeq(sistema As Integer, seqsistema As Integer, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("DELETE FROM tb_cadastro_financeiro_seq 
                  WHERE
	                    sistema = @sistema
	                    AND seqsistema = @seqsistema
	                    AND ano = @ano
	                    AND mes = @mes
	                    AND parcela = @parcela
	                    AND cddivida = @cddivida
	                    AND cdsubdivida = @cdsubdivida", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the financial rows that match all nine values, including nossonumero, so a row
    ''' written with a different number is left in place. Errors are swallowed.
    ''' </summary>
    Friend Sub DeletarFinanceiro(contribuinte As Integer, sistema As Integer, seqsistema As Integer, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, nossonumero As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("DELETE FROM tb_cadastro_financeiro 
                  WHERE 
                    contribuinte = @contribuinte
                    AND sistema = @sistema
                    AND seqsistema = @seqsistema
                    AND ano = @ano
                    AND mes = @mes
                    AND parcela = @parcela
                    AND cddivida = @cddivida
                    AND cdsubdivida = @cdsubdivida
                    AND nossonumero = @nossonumero", conn)
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes one closing record by id. The caller gets no result, and errors are swallowed.
    ''' </summary>
    Friend Sub DeletarEncerramentoControle(idEncerramento As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("DELETE FROM [dbo].[nfs_encerramento_movimento]
                                    WHERE
	                                    [id] = @ID;", conn)
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = idEncerramento

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes one slip by id, staying silent on error in the same way.
    ''' </summary>
    Friend Sub DeletarControleBoleto(idBoleto As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("DELETE FROM [dbo].[nfs_boleto]
                                       WHERE
	                                        [id] = @ID;", conn)
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = idBoleto

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes one fiscal book by id. The link rows written by GravarLivroLog are not deleted here.
    ''' </summary>
    Friend Sub DeletarLivro(livroID As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("DELETE FROM [dbo].[nfs_livro_fiscal]
                                WHERE
	                                [ID] = @ID;", conn)
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = livroID

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns, as text, the first address the resolver lists for this machine's host name; with no
    ''' declared type it comes back as an Object. Depending on the resolver's order, that first
    ''' entry may be an IPv6 address.
    ''' </summary>
    Public Function GetIP()
        Dim strHostName As String
        Dim strIPAddress As String
        Dim objIpHost As IPHostEntry

        strHostName = Dns.GetHostName()
        objIpHost = Dns.GetHostEntry(strHostName)
        ' An empty address list makes index 0 throw, and nothing in this method catches it.
        strIPAddress = objIpHost.AddressList(0).ToString()

        Return strIPAddress
    End Function


    ''' <summary>
    ''' Inserts one fiscal book and returns its identity from SCOPE_IDENTITY, or 0 on failure.
    ''' Situacao, the dates, EstornoIP, BoletoID and EncerramentoID become NULL when Nothing; the
    ''' code, provider, reference year and month and EncerramentoIP are sent as given.
    ''' </summary>
    Friend Function GravarLivro(livro As NfsLivroFiscal) As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO [dbo].[nfs_livro_fiscal] (
	                                        [CodigoVerificacao],
	                                        [PrestadorCpfCnpj],
	                                        [ReferenciaAno],
	                                        [ReferenciaMes],
	                                        [Situacao],
	                                        [EncerramentoData],
	                                        [EncerramentoIP],
	                                        [EstornoData],
	                                        [EstornoIP],
	                                        [BoletoID],
	                                        [EncerramentoID])
                                        VALUES (
	                                        @CodigoVerificacao,
	                                        @PrestadorCpfCnpj,
	                                        @ReferenciaAno,
	                                        @ReferenciaMes,
	                                        @Situacao,
	                                        @EncerramentoData,
	                                        @EncerramentoIP,
	                                        @EstornoData,
	                                        @EstornoIP, 
	                                        @BoletoID, 
	                                        @EncerramentoID);
	                                        SELECT SCOPE_IDENTITY();", conn)

            cmd.Parameters.Add("@CodigoVerificacao", SqlDbType.VarChar).Value = livro.CodigoVerificacao
            cmd.Parameters.Add("@PrestadorCpfCnpj", SqlDbType.VarChar).Value = livro.PrestadorCpfCnpj
            ' The reference year and month go to the database as text, unlike the integer year and
            ' month used by the other tables written in this class.
            cmd.Parameters.Add("@ReferenciaAno", SqlDbType.VarChar).Value = livro.ReferenciaAno
            cmd.Parameters.Add("@ReferenciaMes", SqlDbType.VarChar).Value = livro.ReferenciaMes
            If livro.Situacao Is Nothing Then
                cmd.Parameters.Add("@Situacao", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@Situacao", SqlDbType.Int).Value = livro.Situacao
            End If

            If livro.EncerramentoData Is Nothing Then
                cmd.Parameters.Add("@EncerramentoData", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@EncerramentoData", SqlDbType.Date).Value = livro.EncerramentoData
            End If

            cmd.Parameters.Add("@EncerramentoIP", SqlDbType.VarChar).Value = livro.EncerramentoIP
            If livro.EstornoData Is Nothing Then
                cmd.Parameters.Add("@EstornoData", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@EstornoData", SqlDbType.Date).Value = livro.EstornoData
            End If
            If livro.EstornoIP Is Nothing Then
                cmd.Parameters.Add("@EstornoIP", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@EstornoIP", SqlDbType.VarChar).Value = livro.EstornoIP
            End If

            If livro.BoletoID Is Nothing Then
                cmd.Parameters.Add("@BoletOID", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@BoletOID", SqlDbType.Int).Value = livro.BoletoID
            End If

            If livro.EncerramentoID Is Nothing Then
                cmd.Parameters.Add("@EncerramentoID", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@EncerramentoID", SqlDbType.Int).Value = livro.EncerramentoID
            End If

            ' ExecuteScalar returns the first column of the first result set. The INSERT produces
            ' no result set, so the value read is the one from SELECT SCOPE_IDENTITY.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim livroID = CInt(cmd.ExecuteScalar)
            conn.Close()
            Return livroID
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Logs a change of state of a note and gives the note that state (nfs_nota.Status), so a
    ''' closed note leaves the open ones and is found under its slip.
    ''' </summary>
    Friend Sub GravarLog(log As NfsLog)
        Try
            ' Both statements travel in one command and share @NfsID and @NfsStatus, so the log
            ' row and the note's Status are written from the same values. Exceptions are
            ' swallowed, so the caller is not told if either statement failed.
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO [dbo].[nfs_log] (
	                LogData,
	                LogIp,
	                NfsID,
	                NfsStatus,
	                BoletoNossoNumero,
                    BoletoVencimento,
	                ReferenciaMes,
	                ReferenciaAno, 
                    IdBoleto, 
                    IdEncerramento
                )
                VALUES
	                (
		                @LogData,
		                @LogIp,
		                @NfsID,
		                @NfsStatus,
		                @BoletoNossoNumero,
                        @BoletoVencimento,
		                @ReferenciaMes,
		                @ReferenciaAno, 
                        @IdBoleto, 
                        @IdEncerramento
	                ); UPDATE [dbo].[nfs_nota] SET Status = @NfsStatus WHERE ID = @NfsID", conn)

            ' LogData is sent as Date, so the log keeps the day of the event but not its time.
            cmd.Parameters.Add("@LogData", SqlDbType.Date).Value = log.LogData
            cmd.Parameters.Add("@LogIp", SqlDbType.VarChar).Value = log.LogIp
            cmd.Parameters.Add("@NfsID", SqlDbType.Int).Value = log.NfsId
            cmd.Parameters.Add("@NfsStatus", SqlDbType.Int).Value = log.NfsStatus
            If log.BoletoNossonumero Is Nothing Then
                cmd.Parameters.Add("@BoletoNossoNumero", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@BoletoNossoNumero", SqlDbType.Int).Value = log.BoletoNossonumero
            End If
            If log.BoletoVencimento Is Nothing Then
                cmd.Parameters.Add("@BoletoVencimento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@BoletoVencimento", SqlDbType.Date).Value = log.BoletoVencimento
            End If

            cmd.Parameters.Add("@ReferenciaMes", SqlDbType.Int).Value = log.ReferenciaMes
            cmd.Parameters.Add("@ReferenciaAno", SqlDbType.Int).Value = log.ReferenciaAno
            If log.IdBoleto Is Nothing Then
                cmd.Parameters.Add("@IdBoleto", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@IdBoleto", SqlDbType.Int).Value = log.IdBoleto
            End If
            If log.IdEncerramento Is Nothing Then
                cmd.Parameters.Add("@IdEncerramento", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@IdEncerramento", SqlDbType.Int).Value = log.IdEncerramento
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Records one print of a document in tb_controle_impressao with the current time. Returns ""
    ''' on success and "Erro" on failure; with no declared type, the result is an Object holding
    ''' that string.
    ''' </summary>
    Public Function GravarControleImpressao(ByVal nossonumero As Double, ByVal valor_docto As Decimal, ByVal id_tipo_arrecadacao As Integer, ByVal usuario As Integer)
        Dim sql As String
        Dim SqlCmd As New SqlClient.SqlCommand("", conn)
        Dim id As Integer = 0
        Try
            sql = "INSERT INTO tb_controle_impressao(nossonumero,valor_docto,usuario,data_impressao,id_tipo_arrecadacao) values (@nossonumero,@valor_docto,@usuario,@data_impressao,@id_tipo_arrecadacao)"

            SqlCmd.CommandText = sql

            ' nossonumero arrives as a Double and is sent as BigInt, so SqlClient converts it to a
            ' whole number when the command runs.
            SqlCmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            SqlCmd.Parameters.Add("@valor_docto", SqlDbType.Decimal).Value = valor_docto
            SqlCmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            SqlCmd.Parameters.Add("@data_impressao", SqlDbType.DateTime).Value = Now
            SqlCmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao

            If conn.State = ConnectionState.Closed Then conn.Open()
            SqlCmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            ' The connection is closed here as well, so a failure after opening does not leave it
            ' open for the next method that shares it.
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Builds a 12-character tracking code: a two-digit year, a two-digit certificate type, then
    ''' eight random letters or digits. For ITBI (7), the type part is "07".
    ''' </summary>
    Public Function GerarCodigoRastreamento(tipoCertidao As CertidaoTipo) As String
        Dim codigo As String = ""

        ' The "yy" format gives the last two digits of the current year.
        codigo &= Date.Now.ToString("yy")
        codigo &= CInt(tipoCertidao).ToString("00")
        codigo &= GetRandomCode(8)

        ' Validar reports Valido only when a certificate already carries this code, so a clash
        ' makes the method call itself for a new code. The recursion continues until an unused
        ' code comes up.
        Dim aut As AutenticarResultado = Validar(codigo)
        If aut.Valido Then
            Return GerarCodigoRastreamento(tipoCertidao)
        End If

        Return codigo
    End Function


    ''' <summary>
    ''' Describes a tracking code: the type read from its third and fourth characters, that type's
    ''' name, and whether a certificate with the code exists. Valido depends only on that lookup,
    ''' not on the type parsed.
    ''' </summary>
    Public Function Validar(codRastreamento As String, Optional ip As String = "") As AutenticarResultado

        Dim tipo As Integer = 0
        Dim TipoCert As CertidaoTipo = Nothing

        Try

            ' For a code built by GerarCodigoRastreamento with type 7, Substring(2, 2) is "07" and
            ' tipo becomes 7. A code shorter than four characters, or with non-digits in that
            ' position, throws; the exception is ignored, leaving tipo at 0 and TipoCert at
            ' Nothing.
            tipo = Convert.ToInt32(codRastreamento.Substring(2, 2))
            TipoCert = CType(tipo, CertidaoTipo)

        Catch

        End Try
        Dim cert = Retornar(codRastreamento)

        Dim resultado = New AutenticarResultado()
        resultado.CodRastreio = codRastreamento
        resultado.TipoCertidaoID = tipo
        resultado.TipoCertidaoNome = CertidaoTipoDescricao(TipoCert)
        ' Retornar gives Nothing both when no certificate has this code and when the lookup fails,
        ' so either case reads as not valid.
        resultado.Valido = cert IsNot Nothing
        resultado.Certidao = cert

        Return resultado
    End Function


    ''' <summary>
    ''' Maps a certificate type to its display name by assigning to the function name. Nenhuma,
    ''' Livro_Fiscal and any value outside the enum fall through to the Else text.
    ''' </summary>
    Public Function CertidaoTipoDescricao(tipoCertidao As CertidaoTipo) As String

        Select Case tipoCertidao
            Case CertidaoTipo.ValorVenal_CVV
                CertidaoTipoDescricao = "Certidão de Valor Venal"
            Case CertidaoTipo.NegativaDebitos_CND
                CertidaoTipoDescricao = "Certidão Negativa de Débito"
            Case CertidaoTipo.PositivaDebitos_CPD
                CertidaoTipoDescricao = "Certidão Positiva de Débito"
            Case CertidaoTipo.PositivaEfeitoNegativaDebitos_CPND
                CertidaoTipoDescricao = "Certidão Positiva com efeito Negativa"
            Case CertidaoTipo.DocumentoArecadaçãoMunicipal_DAM
                CertidaoTipoDescricao = "Documento de Arrecadação Municipal - DAM"
            Case CertidaoTipo.SegundaVia_IPTU
                CertidaoTipoDescricao = "Segunda Via de IPTU"
            Case CertidaoTipo.ITBI
                CertidaoTipoDescricao = "Imposto sobre a Transmissão de Bens Imóveis"
            Case CertidaoTipo.Cadastro_Municipal_Pessoa_Juridica
                CertidaoTipoDescricao = "Cadastro Municipal da Pessoal Jurídica"
            Case CertidaoTipo.Negativa_Contribuinte

                CertidaoTipoDescricao = "Certidão Negativa de Débitos do Contribuinte"
            Case Else
                CertidaoTipoDescricao = "*** Certidão Não Reconhecida *** "
        End Select

    End Function


    ''' <summary>
    ''' Draws length characters from A–Z, plus 0–9 unless onlyLetters is True, using a cryptographic
    ''' generator. length must be zero or more, because the loop ends only when the code's length
    ''' equals it exactly.
    ''' </summary>
    Public Function GetRandomCode(Optional length As Integer = 8, Optional onlyLetters As Boolean = False) As String
        Dim caracteres As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ" & If(onlyLetters, "", "1234567890")
        Dim code As String = ""
        Using rng As RNGCryptoServiceProvider = New RNGCryptoServiceProvider()

            Do While code.Length <> length
                Dim one_byte As Byte() = New Byte(0) {}
                rng.GetBytes(one_byte)

                ' Each byte becomes a character with code 0 to 255 and is kept only if it is in
                ' the allowed set, so every allowed character is equally likely. With digits
                ' included, 36 of the 256 byte values are accepted, so 8 characters take about 57
                ' bytes on average.
                Dim character As Char = ChrW(one_byte(0))

                If caracteres.Contains(character) Then code += character

            Loop
        End Using

        Return code
    End Function

    ''' <summary>
    ''' Returns the notes of one provider for a given status and competence month, mapped to
    ''' NfsNotaFiscal, or Nothing if the query or the mapping fails. An empty result gives an empty
    ''' list, not Nothing.
    ''' </summary>
    Public Function BUSCAR_NOTAS(status As Int32, prestadorCpfCnpj As String, anoReferencia As Int32, mesReferencia As Int32) As List(Of NfsNotaFiscal)

        Try
            ' The INNER JOIN to nfs_servicos drops notes that have no service row and repeats a
            ' note once for each of its service rows. Because no service columns are selected,
            ' DISTINCT folds those repeats back into one row. ExigibilidadeIss values outside 1–7
            ' give NULL, while any RegimeEspecialTributacao outside 1–6 gives "Outros".
            Dim adapter As New SqlClient.SqlDataAdapter(" SELECT DISTINCT
                                    n.ID,
	                                n.NumeroNfs,
	                                n.DataEmissaoNfs,
	                                n.ValorIss,
	                                n.Competencia,
	                                CASE
		                                WHEN n.ExigibilidadeIss = 1 THEN
			                                'Exigível'
		                                WHEN n.ExigibilidadeIss = 2 THEN
			                                'Não incidência'
		                                WHEN n.ExigibilidadeIss = 3 THEN
			                                'Isenção'
		                                WHEN n.ExigibilidadeIss = 4 THEN
			                                'Exportação'
		                                WHEN n.ExigibilidadeIss = 5 THEN
			                                'Imunidade'
		                                WHEN n.ExigibilidadeIss = 6 THEN
			                                'Exigibilidade Suspensa por Decisão Judicial'
		                                WHEN n.ExigibilidadeIss = 7 THEN
			                                'Exigibilidade Suspensa por Processo Administrativo'
	                                END AS ExigibilidadeIssString,
	                                CASE
		                                WHEN n.RegimeEspecialTributacao = 1 THEN
		                                 'Microempresa Municipal'
		                                WHEN n.RegimeEspecialTributacao = 2 THEN
		                                 'Estimativa'
		                                WHEN n.RegimeEspecialTributacao = 3 THEN
		                                 'Sociedade de Profissionais'
		                                WHEN n.RegimeEspecialTributacao = 4 THEN
		                                 'Cooperativa'
		                                WHEN n.RegimeEspecialTributacao = 5 THEN
		                                 'Microempresário Individual (MEI)'
		                                WHEN n.RegimeEspecialTributacao = 6 THEN
		                                 'Microempresário e Empresa de Pequeno Porte (ME EPP)'
                                        ELSE
                                         'Outros'
	                                END AS RegimeEspecialTributacaoString,
	                                CASE
										WHEN n.OptanteSimplesNacional = 1 THEN 
											'S'
										ELSE 'N'
									END AS SimplesNacional,
	                                n.ValorServicos,
	                                n.ItemListaServico,
	                                n.TomadorCpfCnpj,
                                    n.TomadorRazaoSocial,
	                                n.PrestadorCpfCnpj,
	                                n.ValorLiquidoNfs,
	                                n.IssRetido,
	                                n.ValorRecolher,
	                                n.MunicipioIncidenciaCod,
	                                n.MunicipioPrestacaoServicoCod,
                                    n.DataVencimento,
	                                sv.DescItemLista AS ItemListaServicoDescricao
                                FROM
	                                [dbo].[nfs_nota] n
                                INNER JOIN [dbo].[nfs_servicos] s ON n.ID = s.IdNfs
                                LEFT JOIN [dbo].[web_tb_Servico] sv ON n.ItemListaServico = sv.SubItemLista
                               WHERE
	                                n.Status = @status
                                AND n.PrestadorCpfCnpj = @prestadorCpfCnpj
                                AND YEAR(n.Competencia) = @anoReferencia
                                AND MONTH(n.Competencia) = @mesReferencia
                               ", conn)
            adapter.SelectCommand.Parameters.Add("@status", SqlDbType.Int).Value = status
            adapter.SelectCommand.Parameters.Add("@prestadorCpfCnpj", SqlDbType.VarChar).Value = prestadorCpfCnpj
            adapter.SelectCommand.Parameters.Add("@anoReferencia", SqlDbType.Int).Value = anoReferencia
            adapter.SelectCommand.Parameters.Add("@mesReferencia", SqlDbType.Int).Value = mesReferencia
            Dim Tabela As New DataSet()
            adapter.Fill(Tabela)
            ' Every selected column name must match a writable property of NfsNotaFiscal, because
            ' CriaItem looks up each one by name.
            Return CType(ConverteDataTableParaLista(Of NfsNotaFiscal)(Tabela.Tables(0)), List(Of NfsNotaFiscal))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the certificate whose Rastreamento equals the code, mapped to Web_Tb_Certidao, or
    ''' Nothing. If several rows share the code, the first one read is returned.
    ''' </summary>
    Public Function Retornar(codRastreamento As String) As Web_Tb_Certidao
        Try
            Dim adapter As New SqlClient.SqlDataAdapter("select  * from web_tb_certidoes where Rastreamento = @codigo", conn)
            adapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codRastreamento

            Dim ds As New DataSet()
            adapter.Fill(ds)

            Dim listaDeRetorno As IList(Of Web_Tb_Certidao) = ConverteDataTableParaLista(Of Web_Tb_Certidao)(ds.Tables(0))
            ' With no rows, index 0 throws; the exception is caught and control falls through to
            ' the Nothing below.
            Return listaDeRetorno(0)
        Catch ex As Exception

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Certificate types. Their numbers appear as the two-digit type inside tracking codes, so
    ''' changing a value changes how Validar reads existing codes.
    ''' </summary>
    Public Enum CertidaoTipo
        Nenhuma = 0
        ValorVenal_CVV = 1
        NegativaDebitos_CND = 2
        PositivaDebitos_CPD = 3
        PositivaEfeitoNegativaDebitos_CPND = 4
        DocumentoArecadaçãoMunicipal_DAM = 5
        SegundaVia_IPTU = 6
        ITBI = 7
        Cadastro_Municipal_Pessoa_Juridica = 8
        Negativa_Contribuinte = 9
        Livro_Fiscal = 10
    End Enum

    ''' <summary>
    ''' Converts every row of a table into a new T. A Nothing table gives Nothing, and an empty
    ''' table gives an empty list.
    ''' </summary>
    Public Shared Function ConverteDataTableParaLista(Of T)(tabela As DataTable) As IList(Of T)
        If tabela Is Nothing Then
            Return Nothing
        End If

        Dim linhas As List(Of DataRow) = New List(Of DataRow)()

        For Each row As DataRow In tabela.Rows
            linhas.Add(row)
        Next

        Return ConvertDataRowParaLista(Of T)(linhas)
    End Function

    ''' <summary>
    ''' Maps each row through CriaItem, keeping the order. A Nothing list gives Nothing rather than
    ''' an empty list.
    ''' </summary>
    Public Shared Function ConvertDataRowParaLista(Of T)(linhas As IList(Of DataRow)) As IList(Of T)
        Dim lista As IList(Of T) = Nothing

        If linhas IsNot Nothing Then
            lista = New List(Of T)()

            For Each row As DataRow In linhas
                Dim item As T = CriaItem(Of T)(row)
                lista.Add(item)
            Next
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Creates a T and copies each column into the property of the same name, turning DBNull into
    ''' Nothing. A Nothing row gives the default value of T.
    ''' </summary>
    Public Shared Function CriaItem(Of T)(row As DataRow) As T
        Dim obj As T = Nothing

        If row IsNot Nothing Then
            ' Activator.CreateInstance(Of T) needs a public parameterless constructor on T;
            ' without one it throws before any column is read.
            obj = Activator.CreateInstance(Of T)()
            Dim coluna As String

            For Each columm As DataColumn In row.Table.Columns

                coluna = columm.ColumnName

                ' GetProperty matches the column name exactly, case-sensitively, among public
                ' properties. A column with no such property yields Nothing here, and SetValue
                ' then throws.
                Dim prop As PropertyInfo = obj.[GetType]().GetProperty(coluna)
                Try
                    ' A DBNull cell becomes Nothing, which leaves reference and nullable
                    ' properties empty and sets value-type properties to their default.
                    Dim valor = If(row(coluna).[GetType]() Is GetType(DBNull), Nothing, row(coluna))
                    prop.SetValue(obj, valor, Nothing)
                Catch
                    ' The exception is rethrown unchanged, so one mismatched column or type stops
                    ' the whole conversion. Callers such as BUSCAR_NOTAS and Retornar turn that
                    ' exception into Nothing.
                    Throw
                End Try
            Next
        End If

        Return obj
    End Function

    ''' <summary>
    ''' Makes sure the current year has its own DiaRecolhimentoImposto setting by copying the latest
    ''' year's value into the current year, then returns the current year's row. Returns Nothing if
    ''' the key does not exist or any step fails.
    ''' </summary>
    Public Function CONFIGURAR_DIA_RECOLHIMENTO_IMPOSTO() As DataRow
        Try
            ' With no row for the key, config is Nothing and reading config("Chave") throws, which
            ' the catch turns into Nothing.
            Dim config As DataRow = BUSCAR_ULTIMA("DiaRecolhimentoImposto")
            ' SALVAR inserts when the current year has no row of its own and otherwise overwrites
            ' it with the latest value. When no later year exists, that latest row is the current
            ' year's own, so a second call in the same year writes back the same value.
            Dim salvo As Boolean = SALVAR(CStr(config("Chave")), Now.Year, CStr(config("Valor")))
            If salvo Then
                Return BUSCAR("DiaRecolhimentoImposto", Now.Year)
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Updates the key's row for the year, or inserts one when BUSCAR finds none or only the
    ''' year-0 row. Returns True once the statement runs.
    ''' </summary>
    Public Function SALVAR(chave As String, exercicio As Int32, valor As String) As Boolean
        Try
            Dim config As DataRow = BUSCAR(chave, exercicio)
            ' A key that exists only for year 0 comes back from BUSCAR with Exercicio 0, which
            ' differs from any non-zero exercicio, so a row for that year is inserted and the
            ' year-0 default stays unchanged. Saving with exercicio 0 itself matches the year-0
            ' row and updates it.
            If config Is Nothing OrElse CInt(config("Exercicio")) <> exercicio Then
                Dim SqlCmd As New SqlClient.SqlCommand("INSERT INTO web_tb_Configs ([Chave], [Exercicio], [Valor]) VALUES (@Chave, @Exercicio, @Valor) ", conn)
                SqlCmd.Parameters.Add("@Chave", SqlDbType.VarChar).Value = chave
                SqlCmd.Parameters.Add("@Exercicio", SqlDbType.Int).Value = exercicio
                SqlCmd.Parameters.Add("@Valor", SqlDbType.VarChar).Value = valor
                If conn.State = ConnectionState.Closed Then conn.Open()
                SqlCmd.ExecuteNonQuery()
                conn.Close()
            Else
                ' The UPDATE filters on both key and year, so only the row BUSCAR returned is
                ' changed.
                Dim SqlCmd As New SqlClient.SqlCommand("UPDATE web_tb_Configs SET [Valor] = @Valor WHERE [Chave] = @Chave AND Exercicio = @Exercicio", conn)
                SqlCmd.Parameters.Add("@Chave", SqlDbType.VarChar).Value = chave
                SqlCmd.Parameters.Add("@Exercicio", SqlDbType.Int).Value = exercicio
                SqlCmd.Parameters.Add("@Valor", SqlDbType.VarChar).Value = valor
                If conn.State = ConnectionState.Closed Then conn.Open()
                SqlCmd.ExecuteNonQuery()
                conn.Close()
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads per-provider totals of status-0 notes for a competence month into the grid, optionally
    ''' limited to one CPF/CNPJ, sets the five column captions, and writes the note count and amount
    ''' totals into the two labels. Any failure shows a message box instead of raising.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal ano As Integer, ByVal mes As Integer, ByVal label1 As System.Windows.Forms.Label, ByVal label2 As System.Windows.Forms.Label, ByVal cpfcnpj As String)
        Try
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()
            label1.Text = "Total de notas emitidas: " & 0
            label2.Text = "Total a recolher: R$ 0,00"
            ' The inner query lists each status-0 note of the month once, using DISTINCT over the
            ' service join. The outer query groups by provider, counting NumeroNfs, summing
            ' ValorRecolher and looking up the provider's name. The constant BIT 1 column makes
            ' every row start ticked in the Sel column.
            Dim sql = "SELECT CONVERT (BIT,'1') AS Seleção,tb1.PrestadorCpfCnpj, ( SELECT TOP 1 CF.RazaoSocial FROM tb_cadastro_fiscal CF WHERE CF.cpfcnpj = tb1.PrestadorCpfCnpj ) AS PrestadorRazaoSocial, COUNT (tb1.NumeroNfs) AS Qtd, SUM (tb1.ValorRecolher) AS ValorRecolher FROM ( SELECT DISTINCT n.ID, n.NumeroNfs, n.DataEmissaoNfs, n.ValorIss, n.Competencia, CASE WHEN n.ExigibilidadeIss = 1 THEN 'Exigível' WHEN n.ExigibilidadeIss = 2 THEN 'Não incidência' WHEN n.ExigibilidadeIss = 3 THEN 'Isenção' WHEN n.ExigibilidadeIss = 4 THEN 'Exportação' WHEN n.ExigibilidadeIss = 5 THEN 'Imunidade' WHEN n.ExigibilidadeIss = 6 THEN 'Exigibilidade Suspensa por Decisão Judicial' WHEN n.ExigibilidadeIss = 7 THEN 'Exigibilidade Suspensa por Processo Administrativo' END AS ExigibilidadeIssString, CASE WHEN n.RegimeEspecialTributacao = 1 THEN 'Microempresa Municipal' WHEN n.RegimeEspecialTributacao = 2 THEN 'Estimativa' WHEN n.RegimeEspecialTributacao = 3 THEN 'Sociedade de Profissionais' WHEN n.RegimeEspecialTributacao = 4 THEN 'Cooperativa' WHEN n.RegimeEspecialTributacao = 5 THEN 'Microempresário Individual (MEI)' WHEN n.RegimeEspecialTributacao = 6 THEN 'Microempresário e Empresa de Pequeno Porte (ME EPP)' ELSE 'Outros' END AS RegimeEspecialTributacaoString, CASE WHEN n.OptanteSimplesNacional = 1 THEN 'S' ELSE 'N' END AS SimplesNacional, n.ValorServicos, n.ItemListaServico, n.TomadorCpfCnpj, n.TomadorRazaoSocial, n.PrestadorCpfCnpj, n.ValorLiquidoNfs, n.IssRetido, n.ValorRecolher, n.MunicipioIncidenciaCod, n.MunicipioPrestacaoServicoCod, n.DataVencimento, sv.DescItemLista AS ItemListaServicoDescricao FROM [dbo].[nfs_nota] n INNER JOIN [dbo].[nfs_servicos] s ON n.ID = s.IdNfs LEFT JOIN [dbo].[web_tb_Servico] sv ON n.ItemListaServico = sv.SubItemLista WHERE n.Status = 0 AND YEAR (n.Competencia) = @ano AND MONTH (n.Competencia) = @mes ) AS tb1"
            ' Nothing and "" both compare equal to "" in Visual Basic, so either one lists every
            ' provider. The filter applies to the derived table before GROUP BY, and its parameter
            ' is added under the same test below.
            If cpfcnpj <> "" Then
                sql &= " where tb1.PrestadorCpfCnpj = @cpfcnpj"
            End If
            sql &= " GROUP BY tb1.PrestadorCpfCnpj"

            Dim adapter = New SqlClient.SqlDataAdapter(sql, conn)
            adapter.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            If cpfcnpj <> "" Then
                adapter.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            End If
            Dim Tabela As New DataSet
            adapter.Fill(Tabela)
            ' DataMember takes the table's name, which is what DataTable.ToString returns; Fill
            ' names the first table "Table".
            consultaGridControl.DataSource = Tabela
            consultaGridControl.DataMember = Tabela.Tables(0).ToString
            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = True
            ' Columns are configured by position 0 to 4, which must follow the SELECT order
            ' Seleção, PrestadorCpfCnpj, PrestadorRazaoSocial, Qtd, ValorRecolher. Only the first
            ' column is editable, so the user can untick providers.
            Dim index As Integer = -1
            index = index + 1
            consultaGridView.Columns(index).Visible = True
            consultaGridView.Columns(index).Caption = "Sel"
            consultaGridView.Columns(index).Width = 10
            consultaGridView.Columns(index).OptionsColumn.AllowEdit = True
            consultaGridView.Columns(index).OptionsColumn.AllowMove = False
            index = index + 1
            consultaGridView.Columns(index).Visible = True
            consultaGridView.Columns(index).Caption = "CPF/CNPJ"
            consultaGridView.Columns(index).Width = 80
            consultaGridView.Columns(index).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(index).OptionsColumn.AllowMove = False
            index = index + 1
            consultaGridView.Columns(index).Visible = True
            consultaGridView.Columns(index).Caption = "Prestador Razão Social"
            consultaGridView.Columns(index).Width = 300
            consultaGridView.Columns(index).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(index).OptionsColumn.AllowMove = False
            index = index + 1
            consultaGridView.Columns(index).Visible = True
            consultaGridView.Columns(index).Caption = "Qtd. Notas"
            consultaGridView.Columns(index).Width = 40
            consultaGridView.Columns(index).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(index).OptionsColumn.AllowMove = False
            index = index + 1
            consultaGridView.Columns(index).Visible = True
            consultaGridView.Columns(index).Caption = "Valor Recolher (R$)"
            consultaGridView.Columns(index).Width = 60
            consultaGridView.Columns(index).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(index).OptionsColumn.AllowMove = False

            Dim qtdTotal As Integer = 0
            Dim valorTotal As Decimal = 0.0
            ' Example: two providers with Qtd 3 and 5 and ValorRecolher 10.50 and 20.00 give
            ' "Total de notas emitidas: 8" and a total of 30.50.
            For Each row As DataRow In Tabela.Tables(0).Rows
                qtdTotal += row("Qtd")
                valorTotal += row("ValorRecolher")
            Next
            label1.Text = "Total de notas emitidas: " & qtdTotal
            ' Format uses the current culture's separators, so 1234.5 is shown as 1.234,50 under a
            ' Brazilian culture and as 1,234.50 under an English one.
            label2.Text = "Total a recolher: R$" & Format(valorTotal, "#,###0.00")

        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", vbCritical)

        End Try
    End Sub

End Class
