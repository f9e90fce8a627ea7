' Lists payment slips from a web MySQL database in a form grid and reverses a chosen slip across
' both that database and the local SQL Server database. The methods write straight into the
' controls of FrmNotaEletronica_ExclusaoFaturamento and use two shared connections: conn for SQL
' Server and conn_internet for MySQL. Each method opens a connection itself and closes it when
' done. Extornar is the main path. It checks the local slip record, calls VerificaConexao, resets
' note statuses in the web tables, deletes the web slip, and then stamps the local record and
' deletes its financial entries.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
''' <summary>
''' The class keeps no fields of its own, so all of its state lives in the form's controls and in
''' the two shared connections.
''' </summary>
Public Class dbNotaEletronica_ExclusaoFaturamento

    ''' <summary>
    ''' Clears the filters to empty text and the current date and empties the grid, so the next
    ''' search starts from a blank state.
    ''' </summary>
    Sub Limpar()
        FrmNotaEletronica_ExclusaoFaturamento.TxtCpfCnpj.Text = ""
        ' ValueMember is cpfcnpj, so assigning -1 selects no row unless some CPF/CNPJ equals -1.
        FrmNotaEletronica_ExclusaoFaturamento.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_ExclusaoFaturamento.TxtDataIni.Value = Now()
        FrmNotaEletronica_ExclusaoFaturamento.TxtDataFin.Value = Now()
        FrmNotaEletronica_ExclusaoFaturamento.TxtMotivo.Text = ""
        FrmNotaEletronica_ExclusaoFaturamento.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no tb_cadastro_fiscal row has the given CPF/CNPJ and "" when at least
    ''' one does. For example, a count of 2 still gives "". No return type is declared, so the
    ''' result is an Object.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
        cmd.Connection = conn
        ' Opens conn only if it is closed, but closes it afterwards in every case, even when it
        ' was already open on entry.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim ret As Integer = 0
        ret = cmd.ExecuteScalar
        conn.Close()
        If ret = 0 Then Return "Erro"
        Return ""
    End Function
    ''' <summary>
    ''' Binds the taxpayer combo to rows flagged notaeletronica = 'Sim', sorted by razaosocial. Any
    ''' exception is swallowed, and the combo keeps its previous source.
    ''' </summary>
    Sub AlimentaCadastroFiscal()
        Try
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_ExclusaoFaturamento.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_ExclusaoFaturamento.CmbCadFiscal.DisplayMember = "razaosocial"
            ' With cpfcnpj as ValueMember, SelectedValue gives the CPF/CNPJ string that
            ' AlimentaGrid and Extornar take as input.
            FrmNotaEletronica_ExclusaoFaturamento.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the single "notaeletronica" row of tb_configuracao_web and hands its settings to
    ''' ConectaInternet. The result is "" only when ConectaInternet returns "". Otherwise it is a
    ''' settings message, a message about the missing row, or "Erro" on an exception.
    ''' </summary>
    Function VerificaConexao()
        Dim Servidor As String = "", BandoDados As String = "", Usuario As String = "", Porta As String = "", Senha As String = "", ConfMsg As String = ""
        Try

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    Servidor = .Item("host_name").ToString
                    BandoDados = .Item("data_base").ToString
                    Usuario = .Item("usuario").ToString
                    Porta = .Item("porta").ToString
                    ' The stored password goes through Crypt before use, and the empty check below
                    ' tests the result of that call.
                    Senha = Crypt(.Item("senha"))
                    ' Host, database, user and password must all be non-empty, but the port is not
                    ' checked, so an empty port still reaches ConectaInternet.
                    If Servidor = "" Or BandoDados = "" Or Usuario = "" Or Senha = "" Then
                        ConfMsg = "Parâmetros de configuração inválido!"
                    Else
                        ' ConectaInternet's message becomes the result unchanged, so its "" is
                        ' what lets Extornar go on to the web updates.
                        ConfMsg = ConectaInternet(Servidor, Usuario, Senha, BandoDados, Porta)
                    End If
                End With
            Else
                ConfMsg = "Configurar conexão com o banco de dados web"
            End If
            Return ConfMsg
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills GridItens with web slips whose due date lies in the given range, joined to cadfiscal
    ''' for the company name. A blank cpfcnpj lists every taxpayer. The method does not call
    ''' VerificaConexao, so it runs on conn_internet as it stands. Errors are swallowed silently.
    ''' </summary>
    Sub AlimentaGrid(ByVal cpfcnpj As String, ByVal datainicial As Date, ByVal datafinal As Date)
        Dim ds As New DataSet
        Dim da As MySqlDataAdapter
        Try
            Dim strsql As String
            ' date() drops the time part, so BETWEEN takes whole days at both ends. A slip due at
            ' 18:00 on the final day is still included.
            strsql = "Select boletos.datavencto,boletos.numerodoc,boletos.cpfcnpj,cadfiscal.razaosocial,boletos.valortotal from boletos inner join cadfiscal on boletos.cpfcnpj = cadfiscal.cpfcnpj where date(boletos.datavencto) BETWEEN @dataini AND @datafin"
            ' The CPF/CNPJ clause and its parameter below are added under the same test and must
            ' stay in step, or the query would refer to a parameter that was never added.
            If cpfcnpj <> "" Then
                strsql &= " and boletos.cpfcnpj = @cpfcnpj"
            End If
            strsql &= " order by boletos.datavencto"
            da = New MySqlDataAdapter(strsql, conn_internet)
            If cpfcnpj <> "" Then
                da.SelectCommand.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
            End If

            da.SelectCommand.Parameters.Add("dataini", MySqlDbType.Date).Value = datainicial
            da.SelectCommand.Parameters.Add("datafin", MySqlDbType.Date).Value = datafinal
            da.Fill(ds)
            ' The grid is cleared only after Fill succeeds, so a failed query leaves the earlier
            ' rows on screen. The cells are added in column order: due date, document number,
            ' CPF/CNPJ, name, total.
            FrmNotaEletronica_ExclusaoFaturamento.GridItens.Rows.Clear()
            For Each row As DataRow In ds.Tables(0).Rows
                Dim r As New DataGridViewRow()
                Dim c1 As New DataGridViewTextBoxCell
                ' Keeps the first ten characters of the date's text, which is the date part when
                ' the culture formats it as dd/MM/yyyy followed by the time.
                c1.Value = Mid(row.Item("datavencto").ToString, 1, 10)
                r.Cells.Add(c1)
                Dim c2 As New DataGridViewTextBoxCell
                c2.Value = row.Item("numerodoc").ToString
                r.Cells.Add(c2)
                Dim c3 As New DataGridViewTextBoxCell
                c3.Value = row.Item("cpfcnpj").ToString
                r.Cells.Add(c3)
                Dim c4 As New DataGridViewTextBoxCell
                c4.Value = row.Item("razaosocial").ToString
                r.Cells.Add(c4)
                Dim c5 As New DataGridViewTextBoxCell
                c5.Value = row.Item("valortotal").ToString
                r.Cells.Add(c5)

                FrmNotaEletronica_ExclusaoFaturamento.GridItens.Rows.Add(r)
                r = Nothing

            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the contribuinte value of the matching taxpayer as an Object. The exception path
    ''' returns 0 and leaves conn as it was.
    ''' </summary>
    Function BuscaContribuinte(ByVal cpfcnpj As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim contribuinte = 0
            cmd.CommandText = "Select contribuinte from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contribuinte = cmd.ExecuteScalar
            conn.Close()
            Return contribuinte
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as BuscaContribuinte, but for the cadastro column. The result is 0 on an
    ''' exception.
    ''' </summary>
    Function BuscaCadastro(ByVal cpfcnpj As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim cadastro = 0
            cmd.CommandText = "Select cadastro from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cadastro = cmd.ExecuteScalar
            conn.Close()
            Return cadastro
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts the invoiced-note links for a slip number. Extornar uses zero versus non-zero to
    ''' choose between a period-wide status reset and a reset of each control number. The Double is
    ''' placed into the SQL text by string conversion.
    ''' </summary>
    Function conta_controle(ByVal nossonumero As Double)
        Dim cmd As New SqlCommand("", conn)
        Try
            cmd.CommandText = "Select count(*) from tb_notaeletronica_notas_faturadas where nosso_numero = " & nossonumero
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim controle As Integer = 0
            controle = cmd.ExecuteScalar
            conn.Close()
            Return controle
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts the sistema 8 financial entries for the slip number that have a payment date, so any
    ''' non-zero result means at least one entry was paid. The result is 0 on an exception.
    ''' </summary>
    Function verifica_pagamento(ByVal nossonumero As Double)
        Dim cmd As New SqlCommand("", conn)
        Try
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro  WHERE tb_cadastro_financeiro.nossonumero = " & nossonumero & " AND tb_cadastro_financeiro.sistema=8 and not pagamento is null"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim controle As Integer = 0
            controle = cmd.ExecuteScalar
            conn.Close()
            Return controle
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reverses a slip and returns "" on success, a message when a check fails, or "Erro" on an
    ''' exception. The steps run without a transaction, so a failure midway keeps the changes
    ''' already made. Web changes happen before local ones.
    ''' </summary>
    Function Extornar(ByVal guia As Integer, cpfcnpj As String, valor As Decimal, motivo As String)
        Dim id As Integer
        Dim tipo, ConfMsg As String
        Dim wid_solicitacao As Double
        Dim periodo_ini, periodo_fim As Date
        Dim ds As DataSet
        Dim valor_extorno As Decimal
        Dim da As SqlDataAdapter
        Dim dr As DataRow
        Dim nrnota As String
        Dim controle As Double
        Try
            tipo = ""
            wid_solicitacao = 0
            ConfMsg = ""
            ds = New DataSet
            valor_extorno = 0
            nrnota = ""
            controle = 0
            ' This count is taken before anything changes, since it later decides how the web
            ' statuses are reset.
            controle = conta_controle(guia)
            ' Sorting by id descending makes Rows(0) the newest record for this taxpayer and slip.
            ' That id is what gets stamped at the end.
            da = New SqlDataAdapter("Select * from tb_notaeletronica_boletos where cpfcnpj = @cpfcnpj and nossonumero=@guia order by id desc", conn)
            da.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            da.SelectCommand.Parameters.Add("@guia", SqlDbType.Int).Value = guia
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                dr = ds.Tables(0).Rows(0)
                ' The stored value must equal valor exactly as a Decimal, so 150.00 and 150 match.
                ' Any other difference stops the reversal with the support message.
                valor_extorno = dr.Item("valor").ToString
                ' A null period leaves the Date at its default, Date.MinValue, and that value is
                ' still passed to the period parameters later.
                If IsDBNull(dr.Item("periodo_ini")) = False Then
                    periodo_ini = dr.Item("periodo_ini").ToString
                End If
                If IsDBNull(dr.Item("periodo_fim")) = False Then
                    periodo_fim = dr.Item("periodo_fim").ToString
                End If
                id = dr.Item("id").ToString
                ' The first character picks the web table: "1" for notas_emitidas, "2" for
                ' escrituracao as TOMADOR, "3" for escrituracao as PRESTADOR, "4" for
                ' declaracao_servicos. Any other value sets no statement text.
                tipo = Mid(dr.Item("tipo"), 1, 1)
                If valor_extorno <> valor Then
                    ConfMsg = "Guia com Problemas, contate o suporte técnico!"
                End If
                ' "solicitacao" switches to the request path keyed by wid_solicitacao. Otherwise,
                ' for type 2, a non-empty value also filters by codigonf.
                nrnota = dr.Item("nrnota")
                If nrnota = "solicitacao" Then
                    wid_solicitacao = dr.Item("wid_solicitacao").ToString
                End If
            Else
                ConfMsg = "Guia Não Encontrada no Financeiro!"
            End If
            If ConfMsg = "" Then


                ' The web connection is checked only after the local checks pass, and any
                ' non-empty message ends the method with nothing changed.
                ConfMsg = VerificaConexao()
                If ConfMsg = "" Then

                    ' On the request path, notes with status 3 that are listed in
                    ' tb_encerramento_det under this request id go back to status 0. Types 2 and 3
                    ' run the same statement.
                    If nrnota = "solicitacao" Then
                        Dim cmdi As New MySqlCommand("", conn_internet)
                        If tipo = "1" Then

                            cmdi.CommandText = "update notas_emitidas  INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE set notas_emitidas.statusnf=0 WHERE tb_encerramento_det.id_encerramento = @id and notas_emitidas.statusnf = 3"
                        End If
                        If tipo = "2" Then
                            cmdi.CommandText = "update escrituracao INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE set escrituracao.statusnf=0  WHERE tb_encerramento_det.id_encerramento = @id and escrituracao.statusnf =3"
                        End If
                        If tipo = "3" Then
                            cmdi.CommandText = "update escrituracao INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE set escrituracao.statusnf=0  WHERE tb_encerramento_det.id_encerramento = @id and escrituracao.statusnf =3"
                        End If
                        If tipo = "4" Then
                            cmdi.CommandText = "update declaracao_servicos  INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE set declaracao_servicos.statusnf=0 WHERE tb_encerramento_det.id_encerramento = @id and declaracao_servicos.statusnf = 3"
                        End If

                        cmdi.Parameters.Add("@id", MySqlDbType.Double).Value = wid_solicitacao
                        cmdi.Connection = conn_internet
                        ' Open is called without a state check. If conn_internet is already open,
                        ' ADO.NET throws, and the catch returns "Erro".
                        conn_internet.Open()
                        cmdi.ExecuteNonQuery()
                        conn_internet.Close()

                    End If
                    ' The web slip is deleted before the status resets, and from then on it no
                    ' longer appears in AlimentaGrid.
                    conn_internet.Open()
                    Dim cmdp As New MySqlCommand("", conn_internet)
                    cmdp.CommandText = "delete from boletos where numerodoc = " & guia & " and cpfcnpj = @cpfcnpjboleto"
                    cmdp.Parameters.Add("@cpfcnpjboleto", MySqlDbType.VarChar).Value = cpfcnpj
                    cmdp.Connection = conn_internet
                    cmdp.ExecuteNonQuery()
                    cmdp.Dispose()
                    If nrnota = "solicitacao" Then
                        conn_internet.Close()
                    Else
                        ' With no invoiced-note links, notes are reset by taxpayer and slip
                        ' period. With links, only the recorded control numbers are reset.
                        If controle = 0 Then

                            If tipo = "1" Then
                                cmdp.CommandText = "Update notas_emitidas set StatusNF = '0' where cpfcnpj = @cpfcnpj and statusnf = '3' and valorretido = 0 and date(dataemissao) BETWEEN @dataini AND @datafin"
                            End If
                            If tipo = "2" And nrnota = "" Then
                                cmdp.CommandText = "Update escrituracao set StatusNF = '0' where cpfcnpjtomador = @cpfcnpj and statusnf = '3' and tipoescrituracao = 'TOMADOR' and date(dataemissao) BETWEEN @dataini AND @datafin"
                            End If
                            If tipo = "2" And nrnota <> "" Then
                                cmdp.CommandText = "Update escrituracao set StatusNF = '0' where cpfcnpjtomador = @cpfcnpj and statusnf = '3' and tipoescrituracao = 'TOMADOR' and date(dataemissao) BETWEEN @dataini AND @datafin and codigonf = @codigonf"
                                cmdp.Parameters.Add("@codigonf", MySqlDbType.VarChar).Value = nrnota
                            End If
                            If tipo = "3" Then
                                cmdp.CommandText = "Update escrituracao set StatusNF = '0' where cpfcnpjtomador = @cpfcnpj and statusnf = '3' and tipoescrituracao = 'PRESTADOR' and date(dataemissao) BETWEEN @dataini AND @datafin"
                            End If
                            If tipo = "4" Then
                                ' Type 4 matches the competence month and year of periodo_ini
                                ' instead of a date range, so the datafin parameter is not
                                ' referenced in this statement.
                                cmdp.CommandText = "Update declaracao_servicos set StatusNF = '0' where cpfcnpj = @cpfcnpj and statusnf = '3' and declaracao_servicos.mes_competencia = month(@dataini) AND declaracao_servicos.ano_competencia = year(@dataini)"
                            End If
                            cmdp.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
                            cmdp.Parameters.Add("dataini", MySqlDbType.Date).Value = periodo_ini
                            cmdp.Parameters.Add("datafin", MySqlDbType.Date).Value = periodo_fim
                            cmdp.Connection = conn_internet
                            cmdp.ExecuteNonQuery()
                            cmdp.Dispose()
                        Else
                            Dim dsc As New DataSet
                            ' Each recorded control number gets its own update. The number is
                            ' placed into the SQL text, and the same taxpayer and period filters
                            ' apply, except for type 4, which ignores the period.
                            Dim dac As New SqlDataAdapter("Select numero_controle from tb_notaeletronica_notas_faturadas where nosso_numero = " & guia & "", conn)
                            dac.Fill(dsc)
                            For Each row As DataRow In dsc.Tables(0).Rows
                                Dim cmdpx As New MySqlCommand("", conn_internet)
                                cmdpx.Connection = conn_internet
                                If tipo = "1" Then
                                    cmdpx.CommandText = "Update notas_emitidas set StatusNF = '0' where numerocontrole = " & row.Item("numero_controle") & " and cpfcnpj = @cpfcnpj and statusnf = '3' and valorretido = 0 and date(dataemissao) BETWEEN @dataini AND @datafin"
                                End If
                                If tipo = "2" And nrnota = "" Then
                                    cmdpx.CommandText = "Update escrituracao set StatusNF = '0' where numerocontrole = " & row.Item("numero_controle") & " and cpfcnpjtomador = @cpfcnpj and statusnf = '3' and tipoescrituracao = 'TOMADOR' and date(dataemissao) BETWEEN @dataini AND @datafin"
                                End If
                                If tipo = "2" And nrnota <> "" Then
                                    cmdpx.CommandText = "Update escrituracao set StatusNF = '0' where numerocontrole = " & row.Item("numero_controle") & " and cpfcnpjtomador = @cpfcnpj and statusnf = '3' and tipoescrituracao = 'TOMADOR'  and codigonf = @codigonf and date(dataemissao) BETWEEN @dataini AND @datafin"
                                    cmdpx.Parameters.Add("@codigonf", MySqlDbType.VarChar).Value = nrnota
                                End If
                                If tipo = "3" Then
                                    cmdpx.CommandText = "Update escrituracao set StatusNF = '0' where numerocontrole = " & row.Item("numero_controle") & " and cpfcnpjtomador = @cpfcnpj and statusnf = '3' and tipoescrituracao = 'PRESTADOR' and date(dataemissao) BETWEEN @dataini AND @datafin"
                                End If
                                If tipo = "4" Then
                                    cmdpx.CommandText = "Update declaracao_servicos set StatusNF = '0' where numerocontrole = " & row.Item("numero_controle") & " and cpfcnpj = @cpfcnpj and statusnf = '3'"
                                End If
                                cmdpx.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
                                cmdpx.Parameters.Add("dataini", MySqlDbType.Date).Value = periodo_ini
                                cmdpx.Parameters.Add("datafin", MySqlDbType.Date).Value = periodo_fim
                                cmdpx.Connection = conn_internet
                                cmdpx.ExecuteNonQuery()
                                cmdpx.Dispose()
                                cmdpx = Nothing

                            Next
                        End If
                        conn_internet.Close()
                    End If
99:
                    ' The local record chosen above (same slip and id) is stamped with today's
                    ' date, the current user in WkCodUsuario, and the reason.
                    Dim cmd2 As New SqlCommand("", conn)
                    cmd2.CommandText = "update tb_notaeletronica_boletos set data_extorno=@dataextorno,id_usuario_extorno=@usuario,motivo_extorno=@motivo where nossonumero=@guia and id=@id"
                    cmd2.Parameters.Add("@dataextorno", SqlDbType.Date).Value = Now()
                    cmd2.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    cmd2.Parameters.Add("@motivo", SqlDbType.VarChar).Value = motivo
                    cmd2.Parameters.Add("@guia", SqlDbType.Int).Value = guia
                    cmd2.Parameters.Add("@id", SqlDbType.Int).Value = id
                    cmd2.Connection = conn
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd2.ExecuteNonQuery()
                    conn.Close()
                    cmd2.Dispose()

                    ' The sequence rows are deleted first, matched on seven key columns to the
                    ' sistema 8 financial entries, because the join could not find them once those
                    ' entries are gone. Parameters from the earlier statement stay attached to
                    ' cmd2.
                    cmd2.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  WHERE finan.nossonumero = @nosso AND finan.sistema=8"
                    cmd2.Parameters.Add("@nosso", SqlDbType.Int).Value = guia
                    cmd2.Connection = conn
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd2.ExecuteNonQuery()
                    conn.Close()
                    cmd2.Dispose()

                    ' Finally, the sistema 8 financial entries for this slip number are removed.
                    cmd2.CommandText = "DELETE from tb_cadastro_financeiro  WHERE tb_cadastro_financeiro.nossonumero = @nosso1 AND tb_cadastro_financeiro.sistema=8"
                    cmd2.Parameters.Add("@nosso1", SqlDbType.Int).Value = guia
                    cmd2.Connection = conn
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd2.ExecuteNonQuery()
                    conn.Close()

                End If
            End If
            Return ConfMsg
        Catch ex As Exception
            ' Only conn_internet is closed here, and conn stays in whatever state the failure left
            ' it.
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function

End Class
