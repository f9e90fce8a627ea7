' Supports the water-service cut-off workflow: it finds water connections (system 1) with enough
' unpaid regular bills in a due-date range and lists them in the form's grid. It then copies the
' checked rows' bills into a per-user debt extract, and creates cut-off notifications with
' per-bill charge breakdowns that can later be listed, marked excluded or printed. Every query
' goes through the shared CadSis.conn connection, and each method opens it only when it is closed.
' The grid filled by ConsultaDivida is the input to GravaExtrato, whose column 0 check box decides
' which rows are used. GravarNotificacao relies on fIdentity running on the still-open connection
' right after its header insert to learn the new notification id.
Imports System.Data.SqlClient
Public Class dbAgua_ControleCorte
    ''' <summary>
    ''' Supplies the correction, fine and interest calculations that GravarNotificacao applies to
    ''' each overdue bill.
    ''' </summary>
    Protected objGeral As New dbGeral
    Public Function fIdentity() As Integer
        Try
            Dim dset As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", CadSis.conn)
            da.Fill(dset)
            Return Integer.Parse(dset.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Empties the grid on the form's default instance; ConsultaDivida clears the same grid before
    ''' refilling it.
    ''' </summary>
    Public Sub limpar()
        FrmAgua_ControleCorte.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Returns the contributor name linked to a water connection by joining the connection row to
    ''' its contributor. ExecuteScalar yields Nothing when no row matches, so the caller's grid cell
    ''' then holds no name. The connection is closed after each lookup, and ConsultaDivida calls
    ''' this once per result row.
    ''' </summary>
    Function BuscaNomeCadastro(ByVal cadastro As Double)
        Dim Cmd As New SqlClient.SqlCommand("", CadSis.conn)
        Cmd.CommandText = "Select contrib.nome from tb_cadlig_agua as cadlig inner join tb_contribuinte as contrib on cadlig.contribuinte = contrib.codigo " & _
         " WHERE cadastro = @cadastro"
        Cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Cmd.Connection = CadSis.conn

        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        Dim retorno As String = Cmd.ExecuteScalar()
        CadSis.conn.Close()

        Return retorno

    End Function
    ''' <summary>
    ''' Lists registrations whose count of unpaid regular installments (system 1, cddivida and
    ''' cdsubdivida both 0) due inside the period reaches qtdvencidas, and fills the grid with one
    ''' pre-checked row per registration. An empty razao or rota means no filter on that field.
    ''' </summary>
    Public Sub ConsultaDivida(periodoini As Date, periodofin As Date, qtdvencidas As Integer, razao As String, rota As String)


        Dim Dt As New DataSet
        Dim wksql As String = "SELECT cf.seqsistema,COUNT(cf.seqsistema) FROM tb_cadastro_financeiro cf" & _
                              " LEFT JOIN tb_cadlig_agua ca ON cf.seqsistema=ca.cadastro" & _
                              " WHERE cf.sistema=1 AND cf.cddivida=0 AND cf.cdsubdivida=0 AND cf.pagamento IS NULL" & _
                              " AND cf.vencimento BETWEEN @dataini AND @datafin "
        ' The filters on ca columns are appended only when given, and the matching parameters
        ' below are added under the same conditions so the SQL text and the parameter list agree.
        ' With a filter, registrations lacking a tb_cadlig_agua row drop out despite the LEFT
        ' JOIN, since ca.razao or ca.rota is NULL for them.
        If razao <> "" Then
            wksql = wksql & " AND ca.razao=@razao"
        End If
        If rota <> "" Then
            wksql = wksql & " AND ca.rota=@rota"
        End If

        ' HAVING keeps only registrations with at least qtdvencidas overdue bills: with
        ' qtdvencidas = 3, a registration with 2 unpaid bills in range is left out and one with 4
        ' appears with count 4.
        wksql = wksql + " GROUP BY cf.seqsistema HAVING COUNT(cf.seqsistema)>=@qtdvencidas ORDER BY cf.seqsistema"

        Dim Da As New SqlDataAdapter(wksql, CadSis.conn)
        With Da.SelectCommand.Parameters
            .Add("@dataini", SqlDbType.Date).Value = periodoini
            .Add("@datafin", SqlDbType.Date).Value = periodofin
            .Add("@qtdvencidas", SqlDbType.Int).Value = qtdvencidas
            If razao <> "" Then
                .Add("@razao", SqlDbType.VarChar).Value = razao
            End If
            If rota <> "" Then
                .Add("@rota", SqlDbType.VarChar).Value = rota
            End If
        End With
        ' Allows the query up to 120 seconds instead of the 30-second default.
        Da.SelectCommand.CommandTimeout = 2 * 60
        Da.Fill(Dt)

        ' Previous results are removed first, so each search replaces the grid contents rather
        ' than appending.
        FrmAgua_ControleCorte.GridItens.Rows.Clear()
        For Each row As DataRow In Dt.Tables(0).Rows
            Dim Linha As New DataGridViewRow
            Dim gdView As DataGridViewCell

            '01 - Codigo
            gdView = New DataGridViewCheckBoxCell
            ' Cells are added in grid column order: check box, registration, name, overdue count.
            ' GravaExtrato reads column 0 as the selection flag, so starting it True selects every
            ' row by default.
            gdView.Value = True
            Linha.Cells.Add(gdView)

            gdView = New DataGridViewTextBoxCell
            gdView.Value = row("seqsistema").ToString
            gdView.ReadOnly = False
            Linha.Cells.Add(gdView)

            gdView = New DataGridViewTextBoxCell
            ' One extra database round trip per row; the seqsistema text is converted implicitly
            ' to the Double parameter.
            gdView.Value = BuscaNomeCadastro(row("seqsistema").ToString)
            Linha.Cells.Add(gdView)

            gdView = New DataGridViewTextBoxCell
            ' Column 1 of the result is the unnamed COUNT, so it is read by position.
            gdView.Value = row(1).ToString
            Linha.Cells.Add(gdView)

            FrmAgua_ControleCorte.GridItens.Rows.Add(Linha)
            ' Lets the form repaint and handle input while long result sets load, so user actions
            ' can run before the loop ends.
            My.Application.DoEvents()

            Linha = Nothing
        Next

    End Sub
    ''' <summary>
    ''' Removes every tb_consulta_debito row of the given user, across all generation codes written
    ''' by GravaExtrato; the affected-row count is not used.
    ''' </summary>
    Sub DeletaDados(id_usuario As Integer)

        Dim Cmd As New SqlClient.SqlCommand("", CadSis.conn)
        Cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        Cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        Cmd.Connection = CadSis.conn

        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If


        Dim R As Integer = Cmd.ExecuteNonQuery()
        CadSis.conn.Close()


    End Sub
    ''' <summary>
    ''' Copies the unpaid regular bills due within the period for every checked grid row into
    ''' tb_consulta_debito, stamped with the current user and one random generation code shared by
    ''' the whole run. Returns that code on success; on any exception it returns the string "Erro"
    ''' instead, and rows inserted before the failure stay in the table.
    ''' </summary>
    Function GravaExtrato(ByVal dataini As Date, ByVal datafin As Date)
        Dim seqsistema As Double = 0

        Dim wkCodigoGeracao As Integer = 0
        Dim wkContribuinte As Double = 0
        Dim wkSistema As Integer = 0
        Dim wkSeqSistema As Double = 0
        Dim wkAno As Integer = 0
        Dim wkMes As Integer = 0
        Dim wkParcela As Integer = 0
        Dim wkDivida As Integer = 0
        Dim wkSubDivida As Integer = 0

        Dim WkValor As Decimal = 0
        Dim wkVencimento As Date

        Dim random As New Random()
        ' Random.Next(999) yields a value from 0 to 998 inclusive.
        wkCodigoGeracao = random.Next(999)


        Dim dset As DataSet

        Dim wksql As String
        Try

            For Each row As DataGridViewRow In FrmAgua_ControleCorte.GridItens.Rows
                ' CBool of an unchecked or unset cell is False, so those rows are skipped.
                If Not CBool(row.Cells(0).Value) Then Continue For
                ' Reads the registration from the column named cadastro, so that name must match
                ' the grid's column name.
                seqsistema = row.Cells("cadastro").Value
                dset = New DataSet()
                wksql = "SELECT contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento" & _
                    " from tb_cadastro_financeiro" & _
                    " where sistema=1 and seqsistema=@seqsistema and cddivida= 0 and cdsubdivida = 0" & _
                    " and vencimento between @dataini and @datafin" & _
                    " and pagamento is null"

                Dim daItens2 As New SqlDataAdapter(wksql, CadSis.conn)
                With daItens2.SelectCommand.Parameters
                    .Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                    .Add("@dataini", SqlDbType.Date).Value = dataini
                    .Add("@datafin", SqlDbType.Date).Value = datafin
                End With

                daItens2.SelectCommand.CommandTimeout = 120
                daItens2.Fill(dset)
                For Each rowItens As DataRow In dset.Tables(0).Rows '------------------------
                    ' Each field goes through ToString and is turned back into the typed locals by
                    ' implicit conversion before being bound as parameters.
                    wkContribuinte = rowItens("contribuinte").ToString
                    wkSistema = rowItens("sistema").ToString
                    wkSeqSistema = rowItens("seqsistema").ToString
                    wkAno = rowItens("ano").ToString
                    wkMes = rowItens("mes").ToString
                    wkParcela = rowItens("parcela").ToString
                    wkDivida = rowItens("cddivida").ToString
                    wkSubDivida = rowItens("cdsubdivida").ToString
                    WkValor = rowItens("valor").ToString
                    wkVencimento = rowItens("vencimento").ToString

                    Dim CmdCriaDebito As New SqlClient.SqlCommand("", CadSis.conn)
                    CmdCriaDebito.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor)" & _
                                                    " VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor)"

                    CmdCriaDebito.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
                    CmdCriaDebito.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = wkCodigoGeracao
                    CmdCriaDebito.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wkContribuinte
                    CmdCriaDebito.Parameters.Add("@sistema", SqlDbType.Int).Value = wkSistema
                    CmdCriaDebito.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wkSeqSistema
                    CmdCriaDebito.Parameters.Add("@ano", SqlDbType.Int).Value = wkAno
                    CmdCriaDebito.Parameters.Add("@mes", SqlDbType.Int).Value = wkMes
                    CmdCriaDebito.Parameters.Add("@parcela", SqlDbType.Int).Value = wkParcela
                    CmdCriaDebito.Parameters.Add("@cddivida", SqlDbType.Int).Value = wkDivida
                    CmdCriaDebito.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wkSubDivida
                    CmdCriaDebito.Parameters.Add("@vencimento", SqlDbType.Date).Value = wkVencimento
                    CmdCriaDebito.Parameters.Add("@valor", SqlDbType.Decimal).Value = WkValor

                    ' The connection is opened and closed around each single insert, giving one
                    ' open/close pair per bill copied.
                    If CadSis.conn.State = ConnectionState.Closed Then
                        CadSis.conn.Open()
                    End If

                    Dim x As Integer = CmdCriaDebito.ExecuteNonQuery()

                    CadSis.conn.Close()
                    CmdCriaDebito = Nothing

                    My.Application.DoEvents()
                Next
            Next

            ' Reaching here means every checked row was processed; a grid with no checked rows
            ' still returns the code with nothing written.
            Return wkCodigoGeracao

        Catch ex As Exception
            Return "Erro"
        End Try


    End Function
    ''' <summary>
    ''' Creates one cut-off notification for a registration: a header row in
    ''' tb_agua_notificacao_corte and one detail row per unpaid regular bill due in the period, each
    ''' with correction, fine, interest and a suggested total as of data_geracao. Returns the new
    ''' notification id, -1 after showing a message on a failure, or Nothing when the header insert
    ''' affects no rows. The nested Try blocks pick the error message by stage: text lookup, debt
    ''' query, or writing.
    ''' </summary>
    Public Function GravarNotificacao(ByVal seqsistema As Double, ByVal data_ini As Date, ByVal data_fin As Date, ByVal data_geracao As Date, usuario As Integer)

        Dim retorno As Integer = 0
        Dim dsDebitos As DataTable

        Dim wk_ano As Integer = 0
        Dim wk_mes As Integer = 0
        Dim wk_parcela As Integer = 0
        Dim wk_divida As Integer = 0
        Dim wk_subdivida As Integer = 0
        Dim wk_vencimento As Date
        Dim wk_valor As Decimal
        Dim wk_nossonumero As Double
        Dim wk_inscricao As String = ""

        Dim wksql As String

        Try
            'BUSCAR O CODIGO DO TEXTO DE NOTIFICACAO_CORTE_AGUA
            Dim dtTexto As New DataTable
            wksql = "SELECT id FROM tb_corpotexto WHERE tipo = 'NOTIFICACAO_CORTE_AGUA'"
            Dim daTexto As New SqlDataAdapter(wksql, CadSis.conn)
            daTexto.Fill(dtTexto)
            Dim wkTexto As DataRow
            ' Rows(0) throws when no text of that type is registered, which lands in the outermost
            ' Catch with the message asking to register it; when several exist, the first row's id
            ' is used.
            wkTexto = dtTexto.Rows(0)
            Dim wk_codigo_texto As Integer = wkTexto("id")

            Try

                'BUSCAAS DIVIDAS ATIVAS PARA A NOTIFICACao
                dsDebitos = New DataTable()
                ' Same bill filter as ConsultaDivida and GravaExtrato, ordered by due date so
                ' detail rows are inserted oldest first.
                wksql = "SELECT contribuinte,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,nossonumero,data_inscricao_divida" & _
                        " FROM tb_cadastro_financeiro" & _
                        " WHERE sistema=1 AND seqsistema=@seqsistema AND cddivida=0 AND cdsubdivida=0 and pagamento is null AND vencimento BETWEEN @dataini AND @datafin" & _
                        " ORDER BY vencimento"

                Dim daDebitos As New SqlDataAdapter(wksql, CadSis.conn)
                With daDebitos.SelectCommand.Parameters
                    .Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                    .Add("@dataini", SqlDbType.Date).Value = data_ini
                    .Add("@datafin", SqlDbType.Date).Value = data_fin
                End With

                daDebitos.Fill(dsDebitos)

                Try
                    retorno = 0
                    Dim CmdNotificacao As New SqlClient.SqlCommand("", CadSis.conn)
                    CmdNotificacao.CommandText = "INSERT INTO tb_agua_notificacao_corte ( data_geracao, usuario, codigo_texto, seqsistema )" & _
                                                     " VALUES( @data_geracao, @usuario, @codigo_texto, @seqsistema )"

                    CmdNotificacao.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = data_geracao
                    CmdNotificacao.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
                    CmdNotificacao.Parameters.Add("@codigo_texto", SqlDbType.Int).Value = wk_codigo_texto
                    CmdNotificacao.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

                    If CadSis.conn.State = ConnectionState.Closed Then
                        CadSis.conn.Open()
                    End If

                    ' The connection is left open here, so fIdentity's query runs in the same
                    ' session and @@IDENTITY returns this header's id.
                    retorno = CmdNotificacao.ExecuteNonQuery()

                    ' retorno switches meaning here from affected-row count to notification id.
                    ' When the period has no unpaid bills, the header is still kept and its id
                    ' returned with no detail rows.
                    If retorno > 0 Then
                        'BUSCA O ID DA NOTIFICAÇÃO
                        retorno = fIdentity()

                        'GRAVA OS DADOS DE CADA DÍVIDA DA NOTIFICAÇÃO
                        For Each rowDebitos As DataRow In dsDebitos.Rows

                            wk_ano = rowDebitos("ano")
                            wk_mes = rowDebitos("mes")
                            wk_parcela = rowDebitos("parcela")
                            wk_divida = rowDebitos("cddivida")
                            wk_subdivida = rowDebitos("cdsubdivida")
                            wk_vencimento = rowDebitos("vencimento")
                            wk_valor = rowDebitos("valor")
                            ' A NULL nossonumero is stored as 0 and a NULL inscription date is
                            ' passed on to CalculaJuros as an empty string.
                            If Not IsDBNull(rowDebitos("nossonumero")) Then
                                wk_nossonumero = rowDebitos("nossonumero")
                            Else
                                wk_nossonumero = 0
                            End If
                            If Not IsDBNull(rowDebitos("data_inscricao_divida")) Then
                                wk_inscricao = rowDebitos("data_inscricao_divida").ToString()
                            Else
                                wk_inscricao = ""
                            End If

                            Dim valor_correcao As Decimal
                            Dim valor_multa As Decimal
                            Dim valor_juros As Decimal
                            Dim valor_sugerido As Decimal
                            Dim qtd_dias_atraso As Integer = 0
                            ' Charges apply only to bills overdue at data_geracao with a positive
                            ' value; otherwise all charges are 0 and the suggested value equals
                            ' the original.
                            If data_geracao > wk_vencimento And wk_valor > 0 Then
                                valor_correcao = objGeral.CalculaCorrecao(wk_vencimento, data_geracao, wk_valor)
                                valor_sugerido = wk_valor + valor_correcao
                                qtd_dias_atraso = DateDiff(DateInterval.Day, wk_vencimento, data_geracao)
                                ' Weekend grace: with Sunday as day 1, a due date on Sunday (1) or
                                ' Saturday (7) that is at most 2 days late counts as 0 days. For
                                ' example, due Saturday and generated the following Monday gives 2
                                ' days, reset to 0; due Friday and generated Monday gives 3 days,
                                ' which is kept.
                                If qtd_dias_atraso <= 2 Then
                                    Dim wkDayofWeek = Weekday(wk_vencimento, FirstDayOfWeek.Sunday)
                                    If wkDayofWeek = 1 Or wkDayofWeek = 7 Then
                                        qtd_dias_atraso = 0
                                    End If
                                End If
                                ' The fine is computed over value plus correction, and the
                                ' original value is passed separately as the last argument.
                                valor_multa = objGeral.CalculaMulta(wk_vencimento, data_geracao, valor_sugerido, qtd_dias_atraso, "", 0, wk_valor)
                                valor_sugerido = valor_sugerido + valor_multa
                                ' The first character of CadSis.WkAcumulaMulta chooses the
                                ' interest base: "1" leaves the fine out, anything else includes
                                ' it. For value 100, correction 2 and a fine of 2.04, the base is
                                ' 102 in the first case and 104.04 in the second.
                                If Mid(CadSis.WkAcumulaMulta, 1, 1) = "1" Then
                                    valor_juros = objGeral.CalculaJuros(wk_vencimento, data_geracao.Date, valor_sugerido - valor_multa, qtd_dias_atraso, wk_inscricao, 0)
                                Else
                                    valor_juros = objGeral.CalculaJuros(wk_vencimento, data_geracao, valor_sugerido, qtd_dias_atraso, wk_inscricao, 0)
                                End If
                                ' The suggested total is now value + correction + fine + interest.
                                valor_sugerido = valor_sugerido + valor_juros
                            Else
                                qtd_dias_atraso = 0
                                valor_correcao = 0
                                valor_multa = 0
                                valor_juros = 0
                                valor_sugerido = wk_valor
                            End If

                            'adicionando a divida
                            Try
                                ' Each detail insert closes the connection afterwards, and the
                                ' next iteration reopens it.
                                Dim CmdNotificacaoCorteDebito As New SqlClient.SqlCommand("", CadSis.conn)

                                CmdNotificacaoCorteDebito.CommandText = "INSERT INTO tb_agua_notificacao_corte_det (id_notificacao,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,valor_correcao,valor_multa,valor_juros,valor_sugerido,nossonumero)" & _
                                                                     " VALUES (@id_notificacao,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@nossonumero)"

                                ' retorno holds the id from fIdentity, which links each detail row
                                ' to its header.
                                CmdNotificacaoCorteDebito.Parameters.Add("@id_notificacao", SqlDbType.Int).Value = retorno
                                CmdNotificacaoCorteDebito.Parameters.Add("@ano", SqlDbType.Int).Value = wk_ano
                                CmdNotificacaoCorteDebito.Parameters.Add("@mes", SqlDbType.Int).Value = wk_mes
                                CmdNotificacaoCorteDebito.Parameters.Add("@parcela", SqlDbType.Int).Value = wk_parcela
                                CmdNotificacaoCorteDebito.Parameters.Add("@cddivida", SqlDbType.Int).Value = wk_divida
                                CmdNotificacaoCorteDebito.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wk_subdivida
                                CmdNotificacaoCorteDebito.Parameters.Add("@vencimento", SqlDbType.Date).Value = wk_vencimento
                                CmdNotificacaoCorteDebito.Parameters.Add("@valor", SqlDbType.Decimal).Value = wk_valor
                                CmdNotificacaoCorteDebito.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
                                CmdNotificacaoCorteDebito.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
                                CmdNotificacaoCorteDebito.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
                                CmdNotificacaoCorteDebito.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
                                CmdNotificacaoCorteDebito.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = wk_nossonumero

                                If CadSis.conn.State = ConnectionState.Closed Then
                                    CadSis.conn.Open()
                                End If

                                Dim ret As Integer = CmdNotificacaoCorteDebito.ExecuteNonQuery()
                                CadSis.conn.Close()
                            Catch ex As Exception
                                'deleta notificação
                                Dim CmdDeletaNotificacao As New SqlClient.SqlCommand("", CadSis.conn)

                                ' On a detail failure, the header and the detail rows already
                                ' written under this id are deleted, and -1 is returned without
                                ' writing the remaining bills.
                                CmdDeletaNotificacao.CommandText = "DELETE FROM tb_agua_notificacao_corte WHERE id = @id_notificacao"

                                CmdDeletaNotificacao.Parameters.Add("@id_notificacao", SqlDbType.Int).Value = retorno

                                If CadSis.conn.State = ConnectionState.Closed Then
                                    CadSis.conn.Open()
                                End If

                                Dim ret As Integer = CmdDeletaNotificacao.ExecuteNonQuery()

                                'deleta debitos da notificação
                                Dim CmdDeletaNotificacaoDebito As New SqlClient.SqlCommand("", CadSis.conn)

                                CmdDeletaNotificacaoDebito.CommandText = "DELETE FROM tb_agua_notificacao_corte_det WHERE id_notificacao = @id_notificacao"

                                CmdDeletaNotificacaoDebito.Parameters.Add("@id_notificacao", SqlDbType.Int).Value = retorno

                                If CadSis.conn.State = ConnectionState.Closed Then
                                    CadSis.conn.Open()
                                End If

                                Dim r As Integer = CmdDeletaNotificacaoDebito.ExecuteNonQuery()

                                CadSis.conn.Close()

                                MsgBox("Não foi possível gravar a notificação no banco de dados: " & ex.Message)
                                Return -1
                            End Try
                        Next

                        Return retorno

                    Else
                        ' With no header row written there is nothing to link details to, so
                        ' Nothing is returned without a message.
                        Return Nothing
                    End If

                Catch ex As Exception
                    MsgBox("Não foi possível gravar a notificação no banco de dados: " & ex.Message)
                    Return -1
                End Try

            Catch ex As Exception
                MsgBox("Não foi possível gerar a notificação: Erro ao buscar as dívidas. " & ex.Message)
                Return -1
            End Try

        Catch ex As Exception
            MsgBox("Não foi possível gerar a notificação: Corpo do texto do tipo 'NOTIFICACAO_CORTE_AGUA' não encontrado! Por favor, cadastre esse tipo de corpo de texto")
            Return -1
        End Try

    End Function


    ''' <summary>
    ''' Shows notifications through the rel_agua_notificacao_corte.mrt template found under
    ''' CadSis.wk_caminho_rel. The template's databases are replaced by one connection named
    ''' fonte_dados built from CadSis.rel_caminho, and the two ids are handed over as the report
    ''' variables id_inicial and id_final.
    ''' </summary>
    Public Sub ImprimirNotificacao(ByVal id_inicial As Integer, ByVal id_final As Integer, ByVal resumida As Boolean)

        Dim report As New Stimulsoft.Report.StiReport

        report.Load(CadSis.wk_caminho_rel & "\rel_agua_notificacao_corte.mrt")

        ' Clearing first leaves only the fonte_dados connection added below, so the template's own
        ' stored connection is not used.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        report("id_inicial") = id_inicial
        report("id_final") = id_final

        Dim DataBand As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")

        Dim srcTextoNotificacao As Stimulsoft.Report.Dictionary.StiSqlSource = DataBand.DataSource

        ' The summary layout turns off these named text components and lines, and DataBand1
        ' itself; the names must match those in the .mrt template.
        If resumida Then

            Dim T18 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text18")
            Dim T19 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text19")
            Dim T20 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text20")
            Dim T21 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text21")
            Dim T22 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text22")
            Dim T23 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text23")
            Dim T24 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text24")
            Dim T25 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text25")
            Dim T26 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text26")
            Dim T27 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text27")
            Dim T28 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text28")
            Dim T40 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text40")
            Dim T41 As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text41")
            Dim H1 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = report.GetComponentByName("HorizontalLinePrimitive1")
            Dim H2 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = report.GetComponentByName("HorizontalLinePrimitive2")
            Dim H3 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = report.GetComponentByName("HorizontalLinePrimitive3")

            T18.Enabled = False
            T19.Enabled = False
            T20.Enabled = False
            T21.Enabled = False
            T22.Enabled = False
            T23.Enabled = False
            T24.Enabled = False
            T25.Enabled = False
            T26.Enabled = False
            T27.Enabled = False
            T28.Enabled = False
            T40.Enabled = False
            T41.Enabled = False
            H1.Enabled = False
            H2.Enabled = False
            H3.Enabled = False

            DataBand.Enabled = False
            ' CalcInvisible keeps the disabled band's data counted in aggregate calculations, so
            ' totals elsewhere in the report still reflect the hidden rows.
            DataBand.CalcInvisible = True

        End If

        ' Compile builds the report with the variables set above before Show opens the preview
        ' window.
        report.Compile()
        report.Show()

    End Sub
    Public Sub ReimprimirNotificacao(ByVal id_inicial As Integer, ByVal id_final As Integer)

    End Sub

    ''' <summary>
    ''' Lists notifications generated within the date range, one row each, with the registration,
    ''' the contributor name and a Seleção bit column preset to 1 for grid check boxes.
    ''' Notifications marked excluded are listed too, with status EXCLUIDA instead of EMITIDA, based
    ''' on whether data_exclusao is set.
    ''' </summary>
    Public Function ConsultarNotificacao(ByVal cadastro As Double, ByVal data_ini As DateTime, ByVal data_fin As DateTime)

        Try
            Dim dt_notificacao As New DataTable
            Dim da_notificacao As New SqlDataAdapter("", CadSis.conn)
            ' data_geracao is cast to DATE so whole days are compared: data_ini = data_fin = one
            ' day matches every time on that day. A cadastro of 0 makes the CASE compare
            ' seqsistema with itself, so no registration filter applies. The inner joins leave out
            ' notifications whose registration or contributor has no matching row.
            da_notificacao.SelectCommand.CommandText = "SELECT CONVERT (BIT,'1') AS Seleção,n.id AS num_notificacao,n.data_geracao,n.seqsistema,c.nome AS compromissario,CASE WHEN data_exclusao IS NULL THEN 'EMITIDA' ELSE 'EXCLUIDA' END AS STATUS,n.data_exclusao,n.motivo_exclusao,n.usuario_exclusao" & _
                                                       " FROM tb_agua_notificacao_corte n" & _
                                                       " INNER JOIN tb_cadlig_agua ca" & _
                                                       " ON n.seqsistema=ca.cadastro" & _
                                                       " INNER JOIN tb_contribuinte c" & _
                                                       " ON ca.contribuinte=c.codigo" & _
                                                       " WHERE CAST (n.data_geracao AS DATE) BETWEEN @data_ini AND @data_fin" & _
                                                       " AND n.seqsistema=CASE WHEN @cadastro=0 THEN n.seqsistema ELSE @cadastro END" & _
                                                       " ORDER BY c.nome"
            da_notificacao.SelectCommand.Parameters.Add("@data_ini", SqlDbType.Date).Value = data_ini
            da_notificacao.SelectCommand.Parameters.Add("@data_fin", SqlDbType.Date).Value = data_fin
            da_notificacao.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro

            da_notificacao.Fill(dt_notificacao)

            Return dt_notificacao
        Catch ex As Exception
            ' On error an empty DataTable is returned after the message.
            MsgBox("Erro ao trazer os dados para o grid: " & ex.Message)
            Return New DataTable
        End Try

    End Function

    ''' <summary>
    ''' Marks a notification as excluded instead of removing it: it stores the reason, the date and
    ''' the current user, and ConsultarNotificacao then shows it as EXCLUIDA. Detail rows are
    ''' untouched. Returns the affected-row count: 1 for an existing id, 0 for an unknown id or on
    ''' any exception.
    ''' </summary>
    Public Function DeletarNotificacao(ByVal id_notificacao As Integer, ByVal motivo_exclusao As String, ByVal data_exclusao As DateTime)

        Dim retorno As Integer = 0
        Try

            Dim cmd_deleta_notificacao As New SqlClient.SqlCommand("", CadSis.conn)
            cmd_deleta_notificacao.CommandText = "UPDATE tb_agua_notificacao_corte SET motivo_exclusao = @motivo_exclusao, data_exclusao = @data_exclusao, usuario_exclusao = @usuario_exclusao WHERE id = @id_notificacao"
            cmd_deleta_notificacao.Parameters.Add("@id_notificacao", SqlDbType.Int).Value = id_notificacao
            cmd_deleta_notificacao.Parameters.Add("@motivo_exclusao", SqlDbType.VarChar).Value = motivo_exclusao
            cmd_deleta_notificacao.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = data_exclusao
            cmd_deleta_notificacao.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = CadSis.WkCodUsuario

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            retorno = cmd_deleta_notificacao.ExecuteNonQuery()
        Catch ex As Exception
            retorno = 0
        End Try

        ' Runs after both success and failure, since it sits outside the Try.
        CadSis.conn.Close()

        Return retorno

    End Function


End Class
