' Reads water-billing parameters from SQL Server, mostly filtered by year through
' CadSis.WkExercicio or an exercicio argument, and returns them as single values or DataTables;
' two helpers append two-cell rows to DataGridViews. Every query uses the shared CadSis.conn.
' Reader-based methods open it when closed and close it afterward, while DataAdapter methods rely
' on Fill to open and close a closed connection. Failure handling differs: some methods return a
' sentinel, one shows a message box, and the table readers rethrow.
Partial Public Class dbAgua_ArquivoTexto

    ''' <summary>
    ''' Returns calculo_agua for the current year, or "" when no row matches; if several rows match,
    ''' the last one read wins. Any exception also yields "" after closing the connection, so a
    ''' failure looks the same as a missing setting.
    ''' </summary>
    Function BuscarTipoCalculo()
        Try
            Dim tipoCalculo As String = ""
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT p.calculo_agua FROM [dbo].[tb_parametros] p WHERE p.exercicio = @exercicio"
            cmd.Parameters.Add("@exercicio", SqlDbType.VarChar).Value = CadSis.WkExercicio
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            While dr.Read()
                tipoCalculo = dr!calculo_agua
            End While
            CadSis.conn.Close()
            Return tipoCalculo
        Catch ex As Exception
            CadSis.conn.Close()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns id_tipo_arr_agua for the current year, or -1 when no row matches, when the column is
    ''' NULL, or when anything throws, so a -1 can mean any of those cases.
    ''' </summary>
    Function BuscarIDTipoArrecadacao()
        Try
            Dim id As Integer = -1
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT id_tipo_arr_agua FROM tb_parametros WHERE exercicio = @exercicio"
            cmd.Parameters.Add("@exercicio", SqlDbType.VarChar).Value = CadSis.WkExercicio
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            While dr.Read()
                ' The NULL check leaves id at its previous value, so a NULL row does not overwrite
                ' a value read before it.
                If Not IsDBNull(dr!id_tipo_arr_agua) Then
                    id = dr!id_tipo_arr_agua
                End If

            End While
            CadSis.conn.Close()
            Return id
        Catch ex As Exception
            CadSis.conn.Close()
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Writes id into the same parameter row that BuscarIDTipoArrecadacao reads, keyed by the
    ''' current year. If no row has that year, the UPDATE changes nothing and raises no error.
    ''' Errors are shown in a message box and not passed on.
    ''' </summary>
    Sub AtualizaID(ByVal id As Integer)
        Try
            Dim sql As New SqlClient.SqlCommand("update tb_parametros set id_tipo_arr_agua=@id where exercicio=@exercicio ", CadSis.conn)
            sql.Parameters.Add("@id", SqlDbType.Int).Value = id
            sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            sql.ExecuteNonQuery()
            CadSis.conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao gravar Tipo de Arrecadação!" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the residential water and sewage minimum values for the current year and returns a
    ''' 12-character zero-padded string. With no matching row the result is "000000000000", and with
    ''' several rows the last one wins. Errors are not caught: the Finally only closes the
    ''' connection before the exception propagates.
    ''' </summary>
    Function BuscarValorMinimo()
        Dim vMinimo As Decimal
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        cmd.CommandText = "SELECT valor_agua_resid, valor_esgoto_resid FROM tb_cadminimo_agua WHERE exercicio = @exercicio"
        cmd.Parameters.Add("@exercicio", SqlDbType.VarChar).Value = CadSis.WkExercicio
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Try
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            While dr.Read()
                vMinimo = Convert.ToDecimal(dr!valor_agua_resid + dr!valor_esgoto_resid)
            End While
        Finally
            CadSis.conn.Close()
        End Try
        ' Padding happens before the comma is replaced, so the separator counts toward the 12
        ' characters: a sum printed as "25,50" becomes "000000025,50" and then "000000025.50".
        ' Where the culture already prints a dot, Replace changes nothing.
        Return vMinimo.ToString.PadLeft(12, "0"c).Replace(",", ".")
    End Function

    ''' <summary>
    ''' Appends a row to GridRazaoRota on the default FrmAguaArquivoTexto instance, with razao in
    ''' the first cell and rota in the second, so the grid's first two columns must be in that
    ''' order.
    ''' </summary>
    Sub AdicionaItem(ByVal razao As Integer, ByVal rota As Integer)
        Dim row As New DataGridViewRow
        Dim cell As DataGridViewCell = New DataGridViewTextBoxCell
        cell.Value = razao
        row.Cells.Add(cell)
        Dim cell1 As DataGridViewCell = New DataGridViewTextBoxCell
        cell1.Value = rota
        row.Cells.Add(cell1)

        FrmAguaArquivoTexto.GridRazaoRota.Rows.Add(row)
        row = Nothing
    End Sub

    ''' <summary>
    ''' Builds the same two-cell row as the other overload, holding the code and the name, and adds
    ''' it to whichever grid the caller passes.
    ''' </summary>
    Sub AdicionaItem(ByVal codigoLogradouro As Integer, ByVal nomeLogradouro As String, ByVal grid As DataGridView)
        Dim row As New DataGridViewRow
        Dim cell As DataGridViewCell = New DataGridViewTextBoxCell
        cell.Value = codigoLogradouro
        row.Cells.Add(cell)
        Dim cell1 As DataGridViewCell = New DataGridViewTextBoxCell
        cell1.Value = nomeLogradouro
        row.Cells.Add(cell1)

        grid.Rows.Add(row)
        row = Nothing
    End Sub

    ''' <summary>
    ''' The result's shape depends on tipoCalculo. For "Tabela Cobrança" it returns each codigo as
    ''' categoria plus the upper-cased descricao. Otherwise it returns a single categoria column in
    ''' which each codigo is remapped and DISTINCT merges duplicates: codes 0 through 7 give only 1,
    ''' 2, 5, 4 and 3, because 2, 3, 4 and 6 all map to 5.
    ''' </summary>
    Function BuscarParametrosCategoriaInovacao(ByVal tipoCalculo As String)

        Dim dt As New DataTable
        Dim sql As String = ""
        ' A "" from BuscarTipoCalculo, whether from a failure or a missing setting, also takes the
        ' remapping branch.
        If tipoCalculo <> "Tabela Cobrança" Then
            sql = "SELECT DISTINCT " &
                    "CASE [codigo] " &
                    "WHEN 0 THEN 1 " &
                    "WHEN 1 THEN 2 " &
                    "WHEN 2 THEN 5 " &
                    "WHEN 3 THEN 5 " &
                    "WHEN 4 THEN 5 " &
                    "WHEN 5 THEN 4 " &
                    "WHEN 6 THEN 5 " &
                    "ELSE 3 END AS categoria " &
                  "FROM [dbo].[tb_agua_categoria]"
        Else
            sql = "SELECT DISTINCT [dbo].[tb_agua_categoria].[codigo] AS categoria, " &
                      "UPPER ([dbo].[tb_agua_categoria].[descricao]) AS descricao " &
                  "FROM [dbo].[tb_agua_categoria]"
        End If

        ' There is no exception handling here, so a database error from Fill reaches the caller.
        Dim Sql1 As New SqlClient.SqlDataAdapter(sql, CadSis.conn)
        Sql1.Fill(dt)

        Return dt

    End Function


    Function BuscarParametrosCategoria()

        Dim dt As New DataTable
        Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT [dbo].[tb_agua_categoria].[codigo], [dbo].[tb_agua_categoria].[descricao] " & _
                                                    "FROM [dbo].[tb_agua_categoria]", CadSis.conn)
        Sql1.Fill(dt)

        Return dt

    End Function

    ''' <summary>
    ''' Returns the minimum-charge rows for the given year, with quantidade, the water and sewage
    ''' value columns and valor_expediente.
    ''' </summary>
    Function BuscarParametrosCadMinimoAgua(ByVal exercicio As Integer)

        Dim dt As New DataTable
        Try
            Dim sql As String
            sql = "SELECT [dbo].[tb_cadminimo_agua].[quantidade], [dbo].[tb_cadminimo_agua].[valor_agua_resid], [dbo].[tb_cadminimo_agua].[valor_agua_comercial], " & _
                      "[dbo].[tb_cadminimo_agua].[valor_agua_industrial], [dbo].[tb_cadminimo_agua].[valor_agua_outros], [dbo].[tb_cadminimo_agua].[valor_esgoto_resid], " & _
                      "[dbo].[tb_cadminimo_agua].[valor_esgoto_comercial], [dbo].[tb_cadminimo_agua].[valor_esgoto_industrial], [dbo].[tb_cadminimo_agua].[valor_esgoto_outros], " & _
                      "[dbo].[tb_cadminimo_agua].[valor_expediente] " & _
                  "FROM [dbo].[tb_cadminimo_agua] " & _
                  "WHERE [dbo].[tb_cadminimo_agua].[exercicio] = @exercicio"

            ' For firm 13 only, rows whose quantidade is zero, negative or NULL are dropped; the
            ' clause is appended after the WHERE, so it joins the year filter with AND.
            If CadSis.WkCodFirma = 13 Then
                sql += " and quantidade > 0"
            End If

            Dim Sql1 As New SqlClient.SqlDataAdapter(sql, CadSis.conn)

            Sql1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.VarChar).Value = exercicio
            Sql1.Fill(dt)

        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack trace, so this
            ' Try only passes errors on.
            Throw
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns the excess bands for the year, sorted by qtd_minima ascending, so a caller walking
    ''' the rows meets the lowest band first.
    ''' </summary>
    Function BuscarParametrosCadExcessoAgua(ByVal exercicio As Integer)

        Dim dt As New DataTable
        Try
            Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT [dbo].[tb_cadexcesso_agua].[qtd_minima], [dbo].[tb_cadexcesso_agua].[qtd_maxima], " & _
                                                     "[dbo].[tb_cadexcesso_agua].[valor_agua_resid], [dbo].[tb_cadexcesso_agua].[valor_agua_comercial], " & _
                                                     "[dbo].[tb_cadexcesso_agua].[valor_agua_industrial], [dbo].[tb_cadexcesso_agua].[valor_agua_outros], " & _
                                                     "[dbo].[tb_cadexcesso_agua].[valor_esgoto_resid], [dbo].[tb_cadexcesso_agua].[valor_esgoto_comercial], " & _
                                                     "[dbo].[tb_cadexcesso_agua].[valor_esgoto_industrial], [dbo].[tb_cadexcesso_agua].[valor_esgoto_outros] " & _
                                                    "FROM [dbo].[tb_cadexcesso_agua] " & _
                                                    "WHERE [dbo].[tb_cadexcesso_agua].[exercicio] = @exercicio " & _
                                                    "ORDER BY [dbo].[tb_cadexcesso_agua].[qtd_minima] ASC ", CadSis.conn)


            Sql1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.VarChar).Value = exercicio
            Sql1.Fill(dt)

        Catch ex As Exception
            Throw
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Reads from tb_cobranca_agua only the band that starts at consumo_minimo 1 for the year; the
    ''' ORDER BY matters only if several rows share that start.
    ''' </summary>
    Function BuscarParametrosCadSocialminimo(ByVal exercicio As Integer)

        Dim dt As New DataTable
        Try
            Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT valor_agua,valor_esgoto,valor_expediente,consumo_minimo,consumo_maximo " & _
                                                    "from tb_cobranca_agua where exercicio=@exercicio and consumo_minimo=1  " & _
                                                    "order by consumo_minimo asc", CadSis.conn)


            Sql1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.VarChar).Value = exercicio
            Sql1.Fill(dt)
        Catch ex As Exception
            Throw
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns every band above the first for the year, with both bounds shifted down by 10, so a
    ''' band stored as 11 to 20 comes back as 1 to 10. Together with
    ''' BuscarParametrosCadSocialminimo, it splits the same table into the first band and the rest.
    ''' </summary>
    Function BuscarParametrosCadSocialExcesso(ByVal exercicio As Integer)

        Dim dt As New DataTable
        Try
            Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT valor_agua,valor_esgoto,valor_expediente," & _
                                                     "consumo_minimo - 10 as consumo_minimo,consumo_maximo - 10 as consumo_maximo " & _
                                                    "from tb_cobranca_agua where exercicio=@exercicio and consumo_minimo>1  " & _
                                                    "order by consumo_minimo asc", CadSis.conn)


            Sql1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.VarChar).Value = exercicio
            Sql1.Fill(dt)
        Catch ex As Exception
            Throw
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns every billing band for the year, in no set order, with codigo, the trimmed
    ''' description, the three values and the consumption bounds.
    ''' </summary>
    Function BuscarParametrosCobrancaAgua(ByVal exercicio As Integer)

        Dim dt As New DataTable
        Try
            ' The description drops its first four characters. For example, "ABCDxyz" becomes
            ' "XYZ". A description shorter than four characters gives SUBSTRING a negative length,
            ' which SQL Server rejects, so the whole query fails and the error reaches the caller.
            Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT [dbo].[tb_cobranca_agua].[codigo], " & _
                                                "UPPER ( SUBSTRING ( [dbo].[tb_cobranca_agua].[descricao], 5, LEN( [dbo].[tb_cobranca_agua].[descricao] ) - 4 )) AS descricao, " & _
                                                "[dbo].[tb_cobranca_agua].[valor_agua], [dbo].[tb_cobranca_agua].[valor_esgoto], " & _
                                                "[dbo].[tb_cobranca_agua].[valor_expediente], " & _
                                                "[dbo].[tb_cobranca_agua].[consumo_minimo], [dbo].[tb_cobranca_agua].[consumo_maximo] " & _
                                                "FROM [dbo].[tb_cobranca_agua] " & _
                                                "WHERE [dbo].[tb_cobranca_agua].[exercicio] = @exercicio", CadSis.conn)

            Sql1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.VarChar).Value = exercicio
            Sql1.Fill(dt)

        Catch ex As Exception
            Throw
        End Try



        Return dt

    End Function

    ''' <summary>
    ''' Returns every anomaly row with its code, description and the zerar_leitura_ant, media and
    ''' m3_inicial columns, without any year filter.
    ''' </summary>
    Function BuscarParametrosAnormalidades()

        Dim dt As New DataTable
        Try
            Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT [dbo].[tb_anormalidade_agua].[codigo], [dbo].[tb_anormalidade_agua].[descricao],[dbo].[tb_anormalidade_agua].[zerar_leitura_ant],[dbo].[tb_anormalidade_agua].[media],[dbo].[tb_anormalidade_agua].[m3_inicial] FROM [dbo].[tb_anormalidade_agua]", CadSis.conn)
            Sql1.Fill(dt)
        Catch ex As Exception
            Throw
        End Try


        Return dt

    End Function

    ''' <summary>
    ''' Returns the code and description of every sector, without any year filter.
    ''' </summary>
    Function BuscarParametrosSetor()

        Dim dt As New DataTable
        Try
            Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT [dbo].[tb_setor_agua].[codigo], [dbo].[tb_setor_agua].[descricao] " & _
                                                     "FROM [dbo].[tb_setor_agua]", CadSis.conn)
            Sql1.Fill(dt)

        Catch ex As Exception
            Throw
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns all analysis rows matching the given year and month, with setor and the seven value
    ''' columns; here the year is sent as Int.
    ''' </summary>
    Function BuscarParametrosAnaliseInovacao(ByVal exercicio As Integer, ByVal mes As Integer)

        Dim dt As New DataTable
        Try
            Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT [dbo].[tb_analise_agua].[setor], [dbo].[tb_analise_agua].[valor1], [dbo].[tb_analise_agua].[valor2], [dbo].[tb_analise_agua].[valor3], " & _
                                                     "[dbo].[tb_analise_agua].[valor4], [dbo].[tb_analise_agua].[valor5], [dbo].[tb_analise_agua].[valor6], [dbo].[tb_analise_agua].[valor7] " & _
                                                    "FROM [dbo].[tb_analise_agua] " & _
                                                    "WHERE [dbo].[tb_analise_agua].[exercicio] = @exercicio " & _
                                                    "AND [dbo].[tb_analise_agua].[mes] = @mes", CadSis.conn)

            Sql1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Sql1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Sql1.Fill(dt)

        Catch ex As Exception
            Throw
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Runs the same query as BuscarParametrosAnaliseInovacao but limited to one row. With no ORDER
    ''' BY, the server decides which row comes back when several match.
    ''' </summary>
    Function BuscarParametrosAnalise(ByVal exercicio As Integer, ByVal mes As Integer)

        Dim dt As New DataTable
        Try
            Dim Sql1 As New SqlClient.SqlDataAdapter("SELECT TOP 1 [dbo].[tb_analise_agua].[setor], [dbo].[tb_analise_agua].[valor1], [dbo].[tb_analise_agua].[valor2], [dbo].[tb_analise_agua].[valor3], " & _
                                                     "[dbo].[tb_analise_agua].[valor4], [dbo].[tb_analise_agua].[valor5], [dbo].[tb_analise_agua].[valor6], [dbo].[tb_analise_agua].[valor7] " & _
                                                    "FROM [dbo].[tb_analise_agua] " & _
                                                    "WHERE [dbo].[tb_analise_agua].[exercicio] = @exercicio " & _
                                                    "AND [dbo].[tb_analise_agua].[mes] = @mes", CadSis.conn)

            Sql1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Sql1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Sql1.Fill(dt)

        Catch ex As Exception
            Throw
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns the contribuinte for a cadastro, or 0 when no row matches; if several rows match,
    ''' the last one read wins. The Finally closes the connection even when the read throws, and the
    ''' exception still reaches the caller.
    ''' </summary>
    Function BuscarContribuinte(ByVal cadastro As Double)
        Dim contribuinte As Integer
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        cmd.CommandText = "SELECT [dbo].[tb_cadlig_agua].[contribuinte] FROM [dbo].[tb_cadlig_agua] WHERE [dbo].[tb_cadlig_agua].[cadastro] = @cadastro"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Try
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            While dr.Read()
                contribuinte = dr!contribuinte
            End While
        Finally
            CadSis.conn.Close()
        End Try
        Return contribuinte
    End Function

    ''' <summary>
    ''' Does the same lookup as BuscarContribuinte for debito_automatico; the result starts as
    ''' "Não", which is what comes back when no row matches.
    ''' </summary>
    Function BuscarDebitoAutomatico(ByVal cadastro As Double)
        Dim debito_automatico As String = "Não"
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        cmd.CommandText = "SELECT [dbo].[tb_cadlig_agua].[debito_automatico] FROM [dbo].[tb_cadlig_agua] WHERE [dbo].[tb_cadlig_agua].[cadastro] = @cadastro"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Try
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            While dr.Read()
                debito_automatico = dr!debito_automatico
            End While
        Finally
            CadSis.conn.Close()
        End Try
        Return debito_automatico
    End Function

    ''' <summary>
    ''' Returns the referencia of the first tb_ufm row for the year and month. A missing row shows a
    ''' warning and returns 0, a NULL referencia returns 0 silently, and any exception also returns
    ''' 0 with no message. The no-row and error paths return a boxed Integer 0, while the other
    ''' paths return a Decimal.
    ''' </summary>
    Function BuscaUFMCompetencia(ByVal exercicio As Integer, ByVal mes As Integer)

        Try


            Dim ufm As Decimal = 0

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_ufm where exercicio = @exercicio and mes=@mes", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes

            da.Fill(ds)

            If ds.Tables(0).Rows.Count = 0 Then
                MsgBox("ATENÇÃO!!! Favor Cadastrar UFM para essa Competência!")
                Return 0
            Else

                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)

                If Not IsDBNull(dr!referencia) Then
                    ufm = dr!referencia
                Else
                    ufm = 0


                End If

            End If

            Return ufm
        Catch

            Return 0
        End Try

    End Function
End Class
