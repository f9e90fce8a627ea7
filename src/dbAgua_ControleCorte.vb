Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Backs the water shut-off control form: it fills FrmAgua_ControleCorte.GridItens with connections
''' that have enough unpaid bills, copies those bills into tb_consulta_debito, writes notices with
''' their computed charges, prints them through Stimulsoft, lists them and marks them excluded.
''' Every method shares the module-level connection conn. Each one opens conn only when it is closed
''' and closes it again after its command.
''' </summary>
Public Class dbAgua_ControleCorte

    ''' <summary>
    ''' Supplies the correction, penalty and interest calculations that GravarNotificacao applies to
    ''' each overdue bill.
    ''' </summary>
    Protected objGeral As New dbGeral

    Public Function fIdentity() As Integer
        Try
            Dim dts As New DataSet
            Dim cmd As String
            cmd = "Select @@IDENTITY"
            Dim da As New SqlDataAdapter(cmd, conn)
            da.Fill(dts)
            ' The single cell holds the identity. If it is NULL, for example because no insert
            ' happened on this session, CInt throws and the catch returns -99.
            fIdentity = CInt(dts.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            ' -99 marks that no identity could be read.
            fIdentity = -99
        End Try

    End Function
    ''' <summary>
    ''' Clears the rows of the grid on the form's default instance, the same grid that
    ''' ConsultaDivida fills and GravaExtrato reads.
    ''' </summary>
    Public Sub limpar()
        FrmAgua_ControleCorte.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Returns the taxpayer name for a connection by joining tb_cadlig_agua.contribuinte to
    ''' tb_contribuinte.codigo. The return type is undeclared, so it is Object. ConsultaDivida calls
    ''' it once per grid row, and conn is closed after every call.
    ''' </summary>
    Public Function BuscaNomeCadastro(ByVal cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select contrib.nome from tb_cadlig_agua as cadlig " & _
            "inner join tb_contribuinte as contrib on cadlig.contribuinte = contrib.codigo  " & _
            "WHERE cadastro = " & cadastro
        cmd.Connection = conn

        ' Reuses conn if it is already open, but the close below happens either way.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' ExecuteScalar takes the first column of the first row. With no matching connection it
        ' yields Nothing, and the grid cell stays empty.
        Dim nome As String = cmd.ExecuteScalar()
        conn.Close()
        Return nome
    End Function

    ''' <summary>
    ''' Counts, per connection (seqsistema), the unpaid main-debt bills: system 1, cddivida and
    ''' cdsubdivida 0, and no payment date, due between periodoini and periodofin. It keeps
    ''' connections with at least qtdvencidas such bills and lists them in the grid. For example,
    ''' with qtdvencidas 3, a connection with 2 such bills is left out and one with 4 is shown with
    ''' count 4.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal periodoini As Date, ByVal periodofin As Date, ByVal qtdvencidas As Integer, ByVal razao As String, ByVal rota As String)

        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        Dim row As DataGridViewRow
        Dim ValorFaturas, ValorJuros, ValorMulta As DataGridViewCell

        Dim strSQL As String
        ' The LEFT JOIN only feeds the razao and rota filters. Once either filter is added to
        ' WHERE, bills whose connection has no tb_cadlig_agua row drop out.
        strSQL = "SELECT cf.seqsistema,COUNT(cf.seqsistema) " & _
                 "FROM tb_cadastro_financeiro cf " & _
                 "LEFT JOIN tb_cadlig_agua ca ON cf.seqsistema=ca.cadastro " & _
                 "WHERE cf.sistema=1 AND cf.cddivida=0 AND cf.cdsubdivida=0 AND cf.pagamento IS NULL " & _
                 "AND cf.vencimento BETWEEN @dataini AND @datafin "

        ' An empty string means no filter. The clause here and its parameter below are guarded by
        ' the same test, so the SQL text and the parameter list stay in step.
        If razao <> "" Then
            strSQL = strSQL & " AND ca.razao=@razao"
        End If

        If rota <> "" Then
            strSQL = strSQL & " AND ca.rota=@rota"
        End If

        ' HAVING applies the minimum count after grouping. The ORDER BY lists connections in
        ' ascending number.
        strSQL = strSQL & " GROUP BY cf.seqsistema HAVING COUNT(cf.seqsistema)>=@qtdvencidas ORDER BY cf.seqsistema"

        da = New SqlDataAdapter(strSQL, conn)
        da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = periodoini
        da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = periodofin
        da.SelectCommand.Parameters.Add("@qtdvencidas", SqlDbType.Int).Value = qtdvencidas
        If razao <> "" Then
            da.SelectCommand.Parameters.AddWithValue("@razao", razao)
        End If
        If rota <> "" Then
            da.SelectCommand.Parameters.AddWithValue("@rota", rota)
        End If
        ' Raises the timeout from the SqlCommand default of 30 seconds, because the grouped scan
        ' over a long period can run longer.
        da.SelectCommand.CommandTimeout = 120

        da.Fill(ds)

        ' Clearing first makes a repeated query replace the list instead of appending to it.
        FrmAgua_ControleCorte.GridItens.Rows.Clear()

        For Each dtlinha As DataRow In ds.Tables(0).Rows

            ' Cells are added in the grid's column order: selection checkbox, connection number,
            ' taxpayer name, count of unpaid bills. This order holds whatever the cell variables
            ' are called.
            row = New DataGridViewRow

            ' Every listed connection starts out ticked.
            ValorFaturas = New DataGridViewCheckBoxCell
            ValorFaturas.Value = True
            row.Cells.Add(ValorFaturas)

            ValorFaturas = New DataGridViewTextBoxCell
            ValorFaturas.Value = dtlinha("seqsistema").ToString
            ValorFaturas.ReadOnly = False
            row.Cells.Add(ValorFaturas)

            ValorJuros = New DataGridViewTextBoxCell
            ' One extra query runs per row. The connection number goes in as text and is converted
            ' to the Double parameter.
            ValorJuros.Value = BuscaNomeCadastro(dtlinha("seqsistema").ToString)
            row.Cells.Add(ValorJuros)

            ValorMulta = New DataGridViewTextBoxCell
            ' Index 1 is the unnamed COUNT column of the grouped query.
            ValorMulta.Value = dtlinha(1).ToString
            row.Cells.Add(ValorMulta)

            FrmAgua_ControleCorte.GridItens.Rows.Add(row)
            ' Lets the form repaint and respond while a long list is being built.
            Application.DoEvents()
            row = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Removes every tb_consulta_debito row of the given user, whatever its generation code. The id
    ''' is concatenated into the SQL text.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = " & id_usuario
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' For each grid row, reloads that connection's unpaid main-debt bills in the period and copies
    ''' each one into tb_consulta_debito. Each copy is stamped with WkCodUsuario and one generation
    ''' code shared by the whole run. It returns that code, or the string "Erro" if anything throws.
    ''' Rows already inserted before the error remain.
    ''' </summary>
    Public Function GravaExtrato(ByVal dataini As Date, ByVal datafin As Date)
        Try
            Dim codigo_geracao As Integer = 0
            Dim cadastro As Double = 0
            Dim codigo As Double = 0
            Dim sistema As Integer = 0
            Dim seqsistema As Double = 0
            Dim ano As Integer = 0
            Dim mes As Integer = 0
            Dim parcela As Integer = 0
            Dim cddivida As Integer = 0
            Dim cdsubdivida As Integer = 0
            Dim vencimento As Date
            Dim valor As Decimal = 0

            Dim rndnumero As New Random()
            ' Next(999) yields a value from 0 to 998. The same value is written on every row of
            ' this run.
            codigo_geracao = rndnumero.Next(999)

            For Each dtlinha As DataGridViewRow In FrmAgua_ControleCorte.GridItens.Rows
                If Not CBool(dtlinha.Cells(0).Value) Then Continue For

                ' Reads the grid column named cadastro, which must be the column holding the
                ' connection number that ConsultaDivida puts in the second cell.
                cadastro = dtlinha.Cells("cadastro").Value

                Dim tbCadastroFinanceiro As New DataSet
                ' Uses the same bill filter as the count in ConsultaDivida, so the copied bills
                ' match the ones that were counted, except for the razao and rota filters.
                Dim SQL As String = "SELECT contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro " & _
                "where sistema=1 and seqsistema=@seqsistema and cddivida= 0 and cdsubdivida = 0 and vencimento between @dataini and @datafin and pagamento is null"
                Dim dado As New SqlDataAdapter(SQL, conn)
                dado.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
                dado.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = dataini
                dado.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafin
                dado.SelectCommand.CommandTimeout = 120
                dado.Fill(tbCadastroFinanceiro)

                For Each vLinha As DataRow In tbCadastroFinanceiro.Tables(0).Rows
                    ' Each field is converted from its text form. A NULL field gives an empty
                    ' string, the conversion throws, and the whole run ends in the catch.
                    codigo = CDbl(vLinha("contribuinte").ToString)
                    sistema = CInt(vLinha("sistema").ToString)
                    seqsistema = CDbl(vLinha("seqsistema").ToString)
                    ano = CInt(vLinha("ano").ToString)
                    mes = CInt(vLinha("mes").ToString)
                    parcela = CInt(vLinha("parcela").ToString)
                    cddivida = CInt(vLinha("cddivida").ToString)
                    cdsubdivida = CInt(vLinha("cdsubdivida").ToString)
                    valor = CDec(vLinha("valor").ToString)
                    vencimento = CDate(vLinha("vencimento").ToString)

                    Dim objcmd As SqlCommand = New SqlCommand("", conn)
                    objcmd.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor)"
                    ' Stamping the current user ties these rows to the per-user delete in
                    ' DeletaDados.
                    objcmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    objcmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                    objcmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = codigo
                    objcmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    objcmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                    objcmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    objcmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    objcmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    objcmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                    objcmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                    objcmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                    objcmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor

                    ' The connection is opened and closed around every single insert.
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    objcmd.ExecuteNonQuery()
                    conn.Close()
                    objcmd = Nothing
                    Application.DoEvents()
                Next

            Next

            ' The function has no declared type, so callers receive either this Integer or the
            ' string from the catch and must tell them apart.
            Return codigo_geracao
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Builds one shut-off notice for a connection. It finds the NOTIFICACAO_CORTE_AGUA text id and
    ''' loads the unpaid bills, then inserts the header. It then reads the new id through fIdentity
    ''' and inserts one detail row per bill with correction, penalty and interest. It returns the
    ''' notice id, Nothing if the header insert affected no rows, or -1 after a message box on
    ''' failure.
    ''' </summary>
    Public Function GravarNotificacao(ByVal seqsistema As Double, ByVal data_ini As Date, ByVal data_fin As Date, ByVal data_geracao As Date, ByVal usuario As Integer)
        Dim id_notificacao As Integer = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim vencimento As Date
        Dim valor As Decimal = 0
        Dim nossonumero As Double
        Dim data_inscricao_divida As String = ""

        Try

            Dim dtDadosNotificacao As New DataTable
            ' If several texts have this type, the first row returned is used. If there is none,
            ' Rows(0) throws, and the outermost catch reports the missing text type.
            Dim sqlNot = "SELECT id FROM tb_corpotexto WHERE tipo = 'NOTIFICACAO_CORTE_AGUA'"
            Dim daNot As New SqlDataAdapter(sqlNot, conn)
            daNot.Fill(dtDadosNotificacao)

            Dim linhaNot As DataRow = dtDadosNotificacao.Rows(0)
            Dim id_texto As Integer = linhaNot("id")

            Try
                Dim cadFinanceiro As New DataTable
                ' Ordering by due date makes the detail rows go in oldest first.
                Dim SQL As String = "SELECT contribuinte,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,nossonumero,data_inscricao_divida FROM tb_cadastro_financeiro WHERE" &
                " sistema=1 AND seqsistema=@seqsistema AND cddivida=0 AND cdsubdivida=0 and pagamento is null AND vencimento BETWEEN @dataini AND @datafin ORDER BY vencimento"
                Dim dado As New SqlDataAdapter(SQL, conn)
                dado.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                dado.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_ini
                dado.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_fin
                dado.Fill(cadFinanceiro)

                ' No transaction is used. If a detail insert fails, the catch below deletes the
                ' header and its details by id.
                Try 'fazendo rollback manualmente
                    id_notificacao = 0
                    Dim cmdInsereNot As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
                    cmdInsereNot.CommandText = "INSERT INTO tb_agua_notificacao_corte ( data_geracao, usuario, codigo_texto, seqsistema )" &
                    " VALUES( @data_geracao, @usuario, @codigo_texto, @seqsistema )"
                    cmdInsereNot.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = data_geracao
                    cmdInsereNot.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
                    cmdInsereNot.Parameters.Add("@codigo_texto", SqlDbType.Int).Value = id_texto
                    cmdInsereNot.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If

                    ' ExecuteNonQuery returns the number of affected rows, not the new id. The id
                    ' is read next through fIdentity, and conn is still open at that point, as
                    ' fIdentity requires.
                    id_notificacao = cmdInsereNot.ExecuteNonQuery()
                    If (id_notificacao > 0) Then
                        id_notificacao = fIdentity()

                        For Each item As DataRow In cadFinanceiro.Rows
                            ano = item("ano")
                            mes = item("mes")
                            parcela = item("parcela")
                            cddivida = item("cddivida")
                            cdsubdivida = item("cdsubdivida")
                            vencimento = item("vencimento")
                            valor = item("valor")

                            ' A NULL nossonumero is stored as 0. A NULL data_inscricao_divida is
                            ' passed to CalculaJuros as an empty string.
                            If Not IsDBNull(item("nossonumero")) Then
                                nossonumero = item("nossonumero")
                            Else
                                nossonumero = 0
                            End If

                            If Not IsDBNull(item("data_inscricao_divida")) Then
                                data_inscricao_divida = item("data_inscricao_divida").ToString
                            Else
                                data_inscricao_divida = ""
                            End If

                            Dim valor_correcao, valor_multa, valor_juros, valor_sugerido As Decimal
                            Dim qtdDias As Integer = 0
                            ' Charges apply only when the generation date is after the due date
                            ' and the value is positive. Otherwise all charges are 0 and the
                            ' suggested value equals the bill value.
                            If (data_geracao > vencimento And valor > 0) Then
                                ' Correction is computed first, the penalty is then computed on
                                ' the corrected value, and interest follows. For example, a value
                                ' of 100 with correction 2 gives 102, and the penalty is taken on
                                ' 102.
                                valor_correcao = objGeral.CalculaCorrecao(vencimento, data_geracao, valor)
                                valor_sugerido = valor + valor_correcao

                                ' DateDiff counts calendar-day boundaries. Any time part of
                                ' data_geracao does not add days.
                                qtdDias = DateDiff(DateInterval.Day, vencimento, data_geracao)
                                ' Gaps of at most 2 days from a weekend due date count as zero
                                ' days. Due Saturday and generated Monday gives 2 days, weekday 7,
                                ' so 0. Due Friday and generated Monday gives 3, so it stays 3.
                                If Not (qtdDias > 2) Then
                                    Dim diaSemana = Weekday(vencimento, vbSunday)
                                    If (diaSemana = 1 Or diaSemana = 7) Then
                                        qtdDias = 0
                                    End If
                                End If
                                valor_multa = objGeral.CalculaMulta(vencimento, data_geracao, valor_sugerido, qtdDias, "", 0, valor)
                                valor_sugerido = valor_sugerido + valor_multa

                                ' When the first character of WkAcumulaMulta is "1", interest is
                                ' based on corrected value without the penalty and uses the date
                                ' without time. Otherwise interest is based on corrected value
                                ' plus penalty and uses data_geracao as given.
                                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                                    valor_juros = objGeral.CalculaJuros(vencimento, data_geracao.Date, valor_sugerido - valor_multa, qtdDias, data_inscricao_divida, 0)
                                Else
                                    valor_juros = objGeral.CalculaJuros(vencimento, data_geracao, valor_sugerido, qtdDias, data_inscricao_divida, 0)
                                End If
                                valor_sugerido = valor_sugerido + valor_juros
                            Else
                                qtdDias = 0
                                valor_correcao = 0
                                valor_multa = 0
                                valor_juros = 0
                                valor_sugerido = valor
                            End If

                            ' Each detail insert has its own Try. After a failure has been cleaned
                            ' up and reported, the function returns -1.
                            Try
                                Dim comando As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
                                comando.CommandText = "INSERT INTO tb_agua_notificacao_corte_det (id_notificacao,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,valor_correcao,valor_multa,valor_juros,valor_sugerido,nossonumero)" &
                                " VALUES (@id_notificacao,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@nossonumero)"
                                comando.Parameters.Add("@id_notificacao", SqlDbType.Int).Value = id_notificacao
                                comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                                comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                                comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                                comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                                comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                                comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                                comando.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                                comando.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
                                comando.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
                                comando.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
                                comando.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
                                comando.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero

                                If conn.State = ConnectionState.Closed Then
                                    conn.Open()
                                End If
                                Dim resultado As Integer = comando.ExecuteNonQuery()
                                ' The close after every detail means the cleanup path reopens conn
                                ' itself.
                                conn.Close()

                            Catch ex As Exception
                                ' The header row is deleted first, then any detail rows already
                                ' written for the same id.
                                Dim cmdDeleteNot As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
                                cmdDeleteNot.CommandText = "DELETE FROM tb_agua_notificacao_corte WHERE id = @id_notificacao"
                                cmdDeleteNot.Parameters.Add("@id_notificacao", SqlDbType.Int).Value = id_notificacao

                                If conn.State = ConnectionState.Closed Then
                                    conn.Open()
                                End If
                                Dim resultCorte As Integer = cmdDeleteNot.ExecuteNonQuery()

                                Dim cmdDeleteNotDet As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
                                cmdDeleteNotDet.CommandText = "DELETE FROM tb_agua_notificacao_corte_det WHERE id_notificacao = @id_notificacao"
                                cmdDeleteNotDet.Parameters.Add("@id_notificacao", SqlDbType.Int).Value = id_notificacao

                                If conn.State = ConnectionState.Closed Then
                                    conn.Open()
                                End If
                                Dim resultCorteDet As Integer = cmdDeleteNotDet.ExecuteNonQuery()
                                conn.Close()

                                MsgBox("Não foi possível gravar a notificação no banco de dados: " & ex.Message)
                                Return -1
                            End Try
                        Next

                        ' Reached after the loop over all bills, returning the id read through
                        ' fIdentity.
                        Return id_notificacao
                    End If

                    ' Reached only when the header insert affected no rows. The caller receives
                    ' Nothing, which is distinct from -1.
                    Return Nothing

                Catch ex As Exception
                    ' Covers the header insert and the identity read.
                    MsgBox("Não foi possível gravar a notificação no banco de dados: " & ex.Message)
                    Return -1
                End Try
            Catch ex As Exception
                ' Covers loading the bills for the connection and period.
                MsgBox("Não foi possível gerar a notificação: Erro ao buscar as dívidas. " & ex.Message)
                Return -1
            End Try

        Catch ex As Exception
            ' Covers the text lookup. Any exception there, including a connection error, shows
            ' this message about the missing text type.
            MsgBox("Não foi possível gerar a notificação: Corpo do texto do tipo 'NOTIFICACAO_CORTE_AGUA' não encontrado! Por favor, cadastre esse tipo de corpo de texto")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Loads the notice template from wk_caminho_rel. It replaces its data sources with one SQL
    ''' database named fonte_dados on rel_caminho and passes the id range as report variables. When
    ''' resumida is set, it disables the named texts, the lines and DataBand1 before compiling and
    ''' previewing.
    ''' </summary>
    Public Sub ImprimirNotificacao(ByVal id_inicial As Integer, ByVal id_final As Integer, ByVal resumida As Boolean)
        Dim objReport As New Stimulsoft.Report.StiReport
        objReport.Load(wk_caminho_rel + "\rel_agua_notificacao_corte.mrt")

        ' Clearing drops the database stored in the template. The added database must be named
        ' fonte_dados, the name the template's sources refer to.
        objReport.Dictionary.Databases.Clear()
        objReport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ' The template must define the variables id_inicial and id_final, which select the notices
        ' printed.
        objReport("id_inicial") = id_inicial
        objReport("id_final") = id_final

        ' The component names used here and below must exist in the template for the short form to
        ' work.
        Dim banda As Stimulsoft.Report.Components.StiDataBand = objReport.GetComponentByName("DataBand1")
        Dim Src As Stimulsoft.Report.Dictionary.StiSqlSource = banda.DataSource

        If resumida Then
            Dim texto18 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text18")
            Dim texto19 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text19")
            Dim texto20 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text20")
            Dim texto21 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text21")
            Dim texto22 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text22")
            Dim texto23 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text23")
            Dim texto24 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text24")
            Dim texto25 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text25")
            Dim texto26 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text26")
            Dim texto27 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text27")
            Dim texto28 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text28")
            Dim texto40 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text40")
            Dim texto41 As Stimulsoft.Report.Components.StiText = objReport.GetComponentByName("Text41")
            Dim linha1 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = objReport.GetComponentByName("HorizontalLinePrimitive1")
            Dim linha2 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = objReport.GetComponentByName("HorizontalLinePrimitive2")
            Dim linha3 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = objReport.GetComponentByName("HorizontalLinePrimitive3")

            texto18.Enabled = False
            texto19.Enabled = False
            texto20.Enabled = False
            texto21.Enabled = False
            texto22.Enabled = False
            texto23.Enabled = False
            texto24.Enabled = False
            texto25.Enabled = False
            texto26.Enabled = False
            texto27.Enabled = False
            texto28.Enabled = False
            texto40.Enabled = False
            texto41.Enabled = False
            linha1.Enabled = False
            linha2.Enabled = False
            linha3.Enabled = False

            ' With CalcInvisible set, the disabled band is still processed, so totals over its
            ' data are still computed although it does not print.
            banda.Enabled = False
            banda.CalcInvisible = True
        End If

        ' Compiling after the changes builds the report with the new database, variables and
        ' disabled components before Show opens the preview.
        objReport.Compile()
        objReport.Show()
    End Sub

    ''' <summary>
    ''' Prints the notices of the id range again, in the full layout.
    ''' </summary>
    Public Sub ReimprimirNotificacao(ByVal id_inicial As Integer, ByVal id_final As Integer)
        ImprimirNotificacao(id_inicial, id_final, False)
    End Sub

    ''' <summary>
    ''' Lists the notices whose generation date, with time dropped, lies in the period. A leading
    ''' ticked bit column serves grid selection, and STATUS is derived from data_exclusao. A
    ''' cadastro of 0 makes the CASE compare seqsistema with itself, so every connection matches,
    ''' while 1234 keeps only that connection. Rows are sorted by taxpayer name.
    ''' </summary>
    Public Function ConsultarNotificacao(ByVal cadastro As Double, ByVal data_ini As Date, ByVal data_fin As Date)
        Try


            Dim dadosNotificacao As New DataTable
            Dim daNot As New SqlDataAdapter("", conn)

            ' The inner joins leave out notices whose connection or taxpayer row is missing.
            daNot.SelectCommand.CommandText =
            "SELECT CONVERT (BIT,'1') AS Seleção,n.id AS num_notificacao,n.data_geracao,n.seqsistema,c.nome AS compromissario,CASE WHEN data_exclusao IS NULL THEN 'EMITIDA' ELSE 'EXCLUIDA' END AS STATUS,n.data_exclusao,n.motivo_exclusao,n.usuario_exclusao FROM tb_agua_notificacao_corte n" &
            " INNER JOIN tb_cadlig_agua ca ON n.seqsistema=ca.cadastro INNER JOIN tb_contribuinte c ON ca.contribuinte=c.codigo WHERE CAST (n.data_geracao AS DATE) BETWEEN @data_ini AND @data_fin AND n.seqsistema=CASE WHEN @cadastro=0 THEN n.seqsistema ELSE @cadastro END ORDER BY c.nome"
            daNot.SelectCommand.Parameters.Add("@data_ini", SqlDbType.Date).Value = data_ini
            daNot.SelectCommand.Parameters.Add("@data_fin", SqlDbType.Date).Value = data_fin
            ' The Double goes into an Int parameter, so it is converted to a 32-bit integer.
            daNot.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            daNot.Fill(dadosNotificacao)

            Return dadosNotificacao

        Catch ex As Exception
            ' On error the function returns the MsgBoxResult of the message box rather than a
            ' DataTable.
            Return MsgBox("Erro ao trazer os dados para o grid: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Marks a notice as excluded instead of deleting it, stamping reason, date and WkCodUsuario.
    ''' ConsultarNotificacao then shows it as EXCLUIDA. It returns the affected row count: 1 when
    ''' the id exists, and 0 when it does not or when the update throws.
    ''' </summary>
    Public Function DeletarNotificacao(ByVal id_notificacao As Integer, ByVal motivo_exclusao As String, ByVal data_exclusao As Date)
        Dim id_corte As Integer = 0

        Try
            'Primeiramente, marca-se a notificação com exclusão
            Dim cmdUpNot As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
            cmdUpNot.CommandText =
            "UPDATE tb_agua_notificacao_corte SET motivo_exclusao = @motivo_exclusao, data_exclusao = @data_exclusao, usuario_exclusao = @usuario_exclusao WHERE id = @id_notificacao"
            cmdUpNot.Parameters.Add("@id_notificacao", SqlDbType.Int).Value = id_notificacao
            cmdUpNot.Parameters.Add("@motivo_exclusao", SqlDbType.VarChar).Value = motivo_exclusao
            cmdUpNot.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = data_exclusao
            cmdUpNot.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            id_corte = cmdUpNot.ExecuteNonQuery()
        Catch ex As Exception
            id_corte = 0
        End Try

        ' Runs on both the success and the error path, so conn is always left closed.
        conn.Close()
        Return id_corte
    End Function

End Class
