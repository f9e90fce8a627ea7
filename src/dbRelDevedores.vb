Public Class dbRelDevedores
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Resets the form's filters to their defaults: no tax system selected, the debt-registered and
    ''' executed filters off, and the instalment-agreement option on.
    ''' </summary>
    Sub limpar()
        FrmRelDevedores.CmbSistema.SelectedValue = -1
        FrmRelDevedores.ChDivida.Checked = False
        FrmRelDevedores.ChExecutados.Checked = False
        FrmRelDevedores.ChParcelamento.Checked = True
    End Sub
    ''' <summary>
    ''' Fills the tax-system selector from tb_sistemas, ordered by code. Each item shows "code -
    ''' description" and carries the numeric code as its value. If the query fails, the exception is
    ''' swallowed and the selector keeps whatever it held before.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12  " & _
                                                   " FROM tb_sistemas order by codigo", CadSis.conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRelDevedores.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmRelDevedores.CmbSistema.DisplayMember = "coluna12"
            FrmRelDevedores.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the neighbourhood selector from the registry table that matches the tax system: 1
    ''' reads water connections, 2 reads property tax for the current fiscal year, 3 and 4 read the
    ''' business registry, and 6 reads taxpayers. Any other code leaves sql empty, so Fill throws,
    ''' the exception is swallowed and the selector is not replaced.
    ''' </summary>
    Sub AlimentaBairro(ByVal sistema As Integer)
        Try
            Dim sql As String = ""
            If sistema = 2 Then sql = "select distinct bairro from tb_cadastro_iptu where exercicio= @exercicio"
            If sistema = 3 Or sistema = 4 Then sql = "select distinct bairro from tb_cadastro_fiscal"
            If sistema = 1 Then sql = "select distinct bairro from tb_cadlig_agua"
            If sistema = 6 Then sql = "select distinct bairro from tb_contribuinte"

            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sql, CadSis.conn)
            ' Only the property-tax query has the @exercicio placeholder, so the parameter is
            ' added just for system 2. It uses the session's fiscal year, so neighbourhoods come
            ' from that year's records only.
            If sistema = 2 Then da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRelDevedores.CmbBairro.DataSource = ds.Tables(0).DefaultView
            FrmRelDevedores.CmbBairro.DisplayMember = "bairro"
            FrmRelDevedores.CmbBairro.ValueMember = "bairro"
            FrmRelDevedores.CmbBairro.SelectedValue = -1

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds one report run. It selects overdue unpaid instalments with the optional filters,
    ''' computes correction, fine and interest up to referencia for each, and writes each through
    ''' GravaExtrato under a shared codigo_geracao. It returns that code on success and the string
    ''' "Erro" on any exception, so callers must check which one came back. When qtd_parcela is
    ''' used, GravaExtrato keeps one row per registration with a running instalment count, and
    ''' DeleteConsulta can then drop the registrations with too few.
    ''' </summary>
    Function GeraTemp(ByVal sistema As String, ByVal referencia As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal bairro As String, ByVal Chdivida As Boolean, ByVal cadastro_ini As String, ByVal cadastro_final As String, ByVal ChExecutados As Boolean, ByVal exercicioini As String, ByVal exerciciofin As String, ByVal qtd_parcela As String, ByVal parcelamento As Double, ByVal simples As Boolean)
        Try
            Dim dias As Integer = 0
            Dim correcao_valo As Decimal = 0
            Dim multa_valo As Decimal = 0
            Dim juros_valo As Decimal = 0
            Dim valor_extrato As Decimal = 0
            Dim valor_corrigido As Decimal = 0
            Dim valor_correcao As Decimal = 0
            Dim inscricao_divida As String = ""
            Dim vencimento As Date
            Dim ds_dread As New DataSet
            Dim sql As String
            Dim codigo_geracao As Integer = 0
            Dim random As New Random

            ' Tags every row written in this run; Next(999) gives a value from 0 to 998. Rows are
            ' later matched by user plus this code, so two runs by the same user can collide if
            ' they draw the same number and the earlier rows were not cleared with DeletaDados.
            codigo_geracao = random.Next(999)

            ' Base filter: only rows with a system, and only instalments due strictly before the
            ' reference date. Each optional filter below is appended only when its text is
            ' non-empty, and its parameter is added under the same condition further down.
            sql = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null and vencimento < @referencia"
            If sistema <> "" Then sql = sql & " and sistema = @sistema"
            If cadastro_ini <> "" Then sql = sql & " and seqsistema >= @cadastroini"
            If cadastro_final <> "" Then sql = sql & " and seqsistema <= @cadastrofin"
            If exercicioini <> "" Then sql = sql & " and ano >= @exercicioini"
            If exerciciofin <> "" Then sql = sql & " and ano <= @exerciciofin"

            ' Keeps only instalments with no payment date and a positive instalment number, so
            ' single-payment quota rows (parcela 0) never reach the loop.
            sql = sql & " and pagamento is null and parcela > 0"

            If Chdivida = True Then sql = sql & " and not data_inscricao_divida is null"
            If ChExecutados = True Then sql = sql & " and not numero_certidao is null"
            ' When parcelamento is 0, only rows with cddivida equal to 0 are kept; any other value
            ' leaves cddivida unfiltered.
            If parcelamento = 0 Then sql = sql & " and  cddivida = 0"

            ' This ordering makes rows of the same contributor and registration arrive together,
            ' which the per-registration accumulation in GravaExtrato follows.
            sql = sql & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"
            Dim adp_extrato As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sql, CadSis.conn)
            adp_extrato.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = referencia
            ' The filter values arrive as strings and are sent as BigInt. Text that is not numeric
            ' makes the command fail, and GeraTemp then returns "Erro".
            If sistema <> "" Then adp_extrato.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            If cadastro_ini <> "" Then adp_extrato.SelectCommand.Parameters.Add("@cadastroini", SqlDbType.BigInt).Value = cadastro_ini
            If cadastro_final <> "" Then adp_extrato.SelectCommand.Parameters.Add("@cadastrofin", SqlDbType.BigInt).Value = cadastro_final
            If exercicioini <> "" Then adp_extrato.SelectCommand.Parameters.Add("@exercicioini", SqlDbType.BigInt).Value = exercicioini
            If exerciciofin <> "" Then adp_extrato.SelectCommand.Parameters.Add("@exerciciofin", SqlDbType.BigInt).Value = exerciciofin
            ' Allows the query up to 120 seconds, since it scans the whole financial table for the
            ' chosen range.
            adp_extrato.SelectCommand.CommandTimeout = 120
            adp_extrato.Fill(ds_dread)

            '==============================  Carrega Vencimentos para Correção e Juros  ========================================
            For Each R As DataRow In ds_dread.Tables(0).Rows
                If IsDBNull(R.Item("valor_pago")) And R.Item("parcela").ToString = 0 Then Continue For
                If Not IsDBNull(R.Item("valor_pago")) Then If R.Item("valor_pago") = 0 And R.Item("parcela").ToString = 0 Then Continue For
                If Not IsDBNull(R.Item("valor_cancelado")) Then
                    ' The cancelled amount is subtracted from the face value below. For example,
                    ' valor 100 and valor_cancelado 30 give a base of 70 for every later
                    ' calculation.
                    valor_correcao = R.Item("valor_cancelado").ToString
                Else
                    valor_correcao = 0
                End If

                If Not IsDBNull(R.Item("valor")) Then
                    valor_extrato = R.Item("valor").ToString
                Else
                    valor_extrato = 0
                End If

                ' The debt-registration date is passed as text, or as empty when missing, to the
                ' fine and interest calculations.
                If Not IsDBNull(R.Item("data_inscricao_divida")) Then
                    inscricao_divida = R.Item("data_inscricao_divida").ToString
                Else
                    inscricao_divida = ""
                End If

                'Se houver cancelamento que ja é aviso de Notificação Entra aqui.
                valor_extrato = valor_extrato - valor_correcao

                vencimento = R.Item("vencimento").ToString
                ' Only an instalment that is past due on the reference date gets correction, fine
                ' and interest. Otherwise the else branch zeroes all three and reports the net
                ' value unchanged.
                If referencia > vencimento Then
                    If chcorrecao = True Then
                        correcao_valo = objGeral.CalculaCorrecao(vencimento, referencia, valor_extrato)
                        ' With correction on, the corrected value is the net value plus
                        ' correction. Fine and interest are then stacked on this figure in that
                        ' order.
                        valor_corrigido = valor_extrato + correcao_valo
                    Else
                        valor_corrigido = valor_extrato
                    End If

                    ' Counts whole calendar days from the due date to the reference date. The
                    ' count is passed to both the fine and the interest calculation.
                    dias = DateDiff(DateInterval.Day, vencimento, referencia)

                    ' Weekday uses Sunday as 1 and Saturday as 7. A due date on a weekend that is
                    ' at most two days late therefore counts as 0 days. For example, a Saturday
                    ' due date with a Monday reference gives dias 2, which is reset to 0.
                    If dias <= 2 Then
                        Dim dia_semana As Integer = Weekday(vencimento)
                        If dia_semana = 1 Or dia_semana = 7 Then dias = 0
                    End If

                    If chmulta = True Then
                        multa_valo = objGeral.CalculaMulta(vencimento, referencia, valor_corrigido, dias, inscricao_divida, 0, valor_extrato)
                    Else
                        multa_valo = 0
                    End If
                    ' The fine is added before interest is computed, so the interest base depends
                    ' on the setting checked below.
                    valor_corrigido = valor_corrigido + multa_valo

                    If chjuros = True Then
                        ' When the first character of WkAcumulaMulta is "1", interest is charged
                        ' on the value without the fine; otherwise the fine is included. For
                        ' example, with a corrected value of 100 and a fine of 2, the interest
                        ' base is 100 in the first case and 102 in the second.
                        If Mid(CadSis.WkAcumulaMulta, 1, 1) = "1" Then
                            juros_valo = objGeral.CalculaJuros(vencimento, referencia, valor_corrigido - multa_valo, dias, inscricao_divida, 0)
                        Else
                            juros_valo = objGeral.CalculaJuros(vencimento, referencia, valor_corrigido, dias, inscricao_divida, 0)
                        End If
                    Else
                        juros_valo = 0
                    End If

                    valor_corrigido = valor_corrigido + juros_valo

                Else
                    dias = 0
                    correcao_valo = 0
                    multa_valo = 0
                    juros_valo = 0
                    valor_corrigido = valor_extrato
                End If

                ' Lets the form repaint and respond between rows, since each row costs several
                ' database round trips.
                My.Application.DoEvents()
                ' The simplified-tax filter applies only to systems 3 and 4. A registration that
                ' VerificaOptante does not find as an opted-in business is skipped before anything
                ' is written.
                If simples = True AndAlso (sistema = "3" Or sistema = "4") Then
                    If VerificaOptante(R.Item("seqsistema").ToString) = 0 Then Continue For
                End If

                ' The string columns are converted implicitly to GravaExtrato's Integer and Double
                ' parameters. The net value is passed as valor, and the correction, fine, interest
                ' and final total are passed separately. The return value is ignored, so rows
                ' filtered out by neighbourhood, or rows whose write failed, simply do not appear
                ' in tb_consulta_debito.
                GravaExtrato(referencia, _
                       codigo_geracao, _
                       R.Item("contribuinte").ToString, _
                       R.Item("sistema").ToString, _
                       R.Item("seqsistema").ToString, _
                       R.Item("ano").ToString, _
                       R.Item("mes").ToString, _
                       R.Item("parcela").ToString, _
                       R.Item("cddivida").ToString, _
                       R.Item("cdsubdivida").ToString, _
                       valor_extrato, _
                       vencimento, _
                       correcao_valo, _
                        multa_valo, _
                        juros_valo, _
                        valor_corrigido, valor_correcao, bairro, qtd_parcela)
            Next

            Return codigo_geracao
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Looks up the registration's address for systems 1 to 5 and applies the neighbourhood filter.
    ''' It then either inserts a row into tb_consulta_debito or, when qtd_parcela is set and the
    ''' registration already has a row, adds this instalment's amounts to that row. It returns an
    ''' empty string both when it writes a row and when it skips one for the neighbourhood filter,
    ''' and "Erro" on an exception.
    ''' </summary>
    Public Function GravaExtrato(ByVal atualizado As Date, ByVal codigo_geracao As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal valor_correcao As Decimal, ByVal valor_multa As Decimal, ByVal valor_juros As Decimal, ByVal valor_sugerido As Decimal, ByVal cancelada As String, ByVal bairro As String, ByVal qtd_parcela As String)
        Try
            Dim endereco_loc As String = ""
            Dim pagamento As String = ""
            Dim valor_pago As Decimal = 0
            Dim parcelado As String = ""
            Dim situacao As String = ""
            Dim verifica As Integer = 0

            situacao = ""
            endereco_loc = ""

            If parcelado <> "" Then situacao = "Parcelado"
            If pagamento <> "" And valor_pago > 0 Then situacao = "Pago"
            ' pagamento is still empty at this point, so situacao is "em Débito" unless the
            ' instalment count overwrites it below.
            If pagamento = "" Then situacao = "em Débito"

            If sistema = 1 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim ad As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", CadSis.conn)
                ad.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
                ad.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                ad.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    ' The address text joins the street code, street name, number and
                    ' neighbourhood. An empty address is what the neighbourhood check further down
                    ' relies on.
                    endereco_loc = dr("cod_logradouro").ToString & "-" & dr("nome").ToString & ", N.º " & dr("numero").ToString & "   Bairro: " & dr("bairro").ToString

                    ' The row is dropped only when a neighbourhood filter is set and the stored
                    ' neighbourhood is non-null and different. A registration with a null
                    ' neighbourhood passes the filter.
                    If bairro <> "" Then If Not IsDBNull(dr("bairro")) Then If dr("bairro") <> bairro Then Return ""
                End If
                ds = Nothing
                dr = Nothing
                ad = Nothing
            End If
            If sistema = 2 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim ad As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", CadSis.conn)
                ad.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
                ad.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                ad.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    ' For property tax, block and lot are appended to the address. The lookup uses
                    ' the session's fiscal year, so a registration missing from that year gets no
                    ' address.
                    endereco_loc = dr("codigo_logradouro").ToString & "-" & dr("nome").ToString & ", N.º " & dr("numero").ToString & "   Bairro: " & dr("bairro").ToString & "  Quadra: " & dr("quadra").ToString & "  Lote: " & dr("lote_inscricao").ToString

                    If bairro <> "" Then If Not IsDBNull(dr("bairro")) Then If dr("bairro") <> bairro Then Return ""
                End If
                ds = Nothing
                dr = Nothing
                ad = Nothing
            End If
            If sistema = 3 Or sistema = 4 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim ad As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", CadSis.conn)
                ad.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                ad.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    endereco_loc = dr("logradouro").ToString & "-" & dr("nome").ToString & ", N.º " & dr("numero").ToString & "   Bairro: " & dr("bairro").ToString

                    If bairro <> "" Then If Not IsDBNull(dr("bairro")) Then If dr("bairro") <> bairro Then Return ""
                End If
                ds = Nothing
                dr = Nothing
                ad = Nothing
            End If
            If sistema = 5 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                ' Rural-road registrations have no neighbourhood column. Their location is
                ' property name plus location, and no neighbourhood comparison is made for them.
                Dim ad As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", CadSis.conn)
                ad.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                ad.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    endereco_loc = dr("nome_propriedade").ToString & "-" & dr("localizacao").ToString
                End If
                ds = Nothing
                dr = Nothing
                ad = Nothing
            End If


            ' A registration with no address found cannot be checked against a neighbourhood
            ' filter, so it is excluded whenever one is set. This always excludes system 6, which
            ' has no address lookup here, when a neighbourhood is chosen.
            If endereco_loc = "" And bairro <> "" Then Return ""

            ' The existing-row check runs only in instalment-count mode. Without qtd_parcela,
            ' verifica stays 0 and every instalment gets its own inserted row.
            If qtd_parcela <> "" Then verifica = VerificaConsulta(codigo_geracao, contribuinte, sistema, seqsistema)

            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

            If verifica = 0 Then
                cmd.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"
                cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
                cmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
                cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
                cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
                cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
                cmd.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_loc
                cmd.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
                If pagamento <> "" Then
                    cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                Else
                    cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = System.DBNull.Value
                End If
                cmd.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = parcelado
                ' In count mode, situacao is used as a counter that starts at 1 for the
                ' registration's first instalment. The update below raises it by 1 for each later
                ' instalment.
                If qtd_parcela <> "" Then situacao = 1
                cmd.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = situacao

            Else
                ' Merges this instalment into the registration's existing row by adding its value,
                ' correction, fine, interest and total, and raising the counter. For example,
                ' three overdue instalments of 50 for one registration leave a single row with
                ' valor 150 and situacao 3.
                cmd.CommandText = "update tb_consulta_debito set valor=valor+@valor,correcao=correcao + @correcao,multa=multa + @multa,juros=juros + @juros,valor_corrigido=valor_corrigido + @valor_corrigido ,situacao = convert(integer,situacao) + 1 where usuario=@usuario and codigo_geracao=@codigo_geracao and contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema"
                cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
                cmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
                cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
                cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
                cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
            End If
            ' The shared connection is opened only if closed and is closed after each write. The
            ' data adapters above open and close it themselves during Fill.
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()

            cmd = Nothing

            My.Application.DoEvents()

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts the rows already written for this run code, contributor, system and registration. A
    ''' count of 0 means GravaExtrato must insert a row, and anything higher means it must update.
    ''' </summary>
    Function VerificaConsulta(ByVal codigo_geracao As Double, ByVal contribuinte As Double, ByVal sistema As Integer, ByVal cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        cmd.CommandText = "Select count(*) from tb_consulta_debito WHERE usuario=@usuario and codigo_geracao=@codigo_geracao and contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        cmd.Parameters.Add("@codigo_geracao", SqlDbType.BigInt).Value = codigo_geracao
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim qtd As Integer = cmd.ExecuteScalar()

        CadSis.conn.Close()

        Return qtd
    End Function
    ''' <summary>
    ''' Returns how many business-registry records with this registration number are flagged as
    ''' simplified-tax, either through optante_simples 'S' or through the regime text. GeraTemp
    ''' treats 0 as not opted in.
    ''' </summary>
    Function VerificaOptante(ByVal cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal WHERE (optante_simples='S' or regime='SIMPLES NACIONAL') and cadastro=@cadastro"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim qtd As Integer = cmd.ExecuteScalar()

        CadSis.conn.Close()

        Return qtd
    End Function
    ''' <summary>
    ''' Removes this user's rows for the given run whose instalment counter is below qtd_parcelas,
    ''' leaving only registrations with at least that many overdue instalments. For example, with
    ''' qtd_parcelas 3, a row with situacao 2 is deleted and one with situacao 3 is kept. It relies
    ''' on situacao holding a number, which is true only for rows written in count mode.
    ''' </summary>
    Function DeleteConsulta(ByVal codigo_geracao As Double, ByVal qtd_parcelas As Integer)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario and codigo_geracao=@codigo_geracao and convert(integer,situacao) < @qtd_parcelas"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        cmd.Parameters.Add("@codigo_geracao", SqlDbType.BigInt).Value = codigo_geracao
        cmd.Parameters.Add("@qtd_parcelas", SqlDbType.BigInt).Value = qtd_parcelas
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim qtd As Integer = cmd.ExecuteScalar()

        CadSis.conn.Close()

        Return qtd
    End Function
    ''' <summary>
    ''' Deletes every row in tb_consulta_debito for the given user, whatever its run code, so that
    ''' user's earlier results do not mix with a new run.
    ''' </summary>
    Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Disables all six filter groups on the form together. Destravar re-enables exactly the same
    ''' six, so the two must be used as a pair.
    ''' </summary>
    Sub Travar()
        'Exercicio
        FrmRelDevedores.Grupo1.Enabled = False

        'Sistema 
        FrmRelDevedores.Grupo2.Enabled = False

        'Contribuinte
        FrmRelDevedores.Grupo3.Enabled = False

        'Ordem
        FrmRelDevedores.Grupo4.Enabled = False

        'Inscrições
        FrmRelDevedores.Grupo5.Enabled = False

        'Correção Monetária LDO
        FrmRelDevedores.Grupo6.Enabled = False
    End Sub
    ''' <summary>
    ''' Re-enables the six filter groups that Travar disabled.
    ''' </summary>
    Sub Destravar()
        'Exercicio
        FrmRelDevedores.Grupo1.Enabled = True

        'Sistema 
        FrmRelDevedores.Grupo2.Enabled = True

        'Contribuinte
        FrmRelDevedores.Grupo3.Enabled = True

        'Ordem
        FrmRelDevedores.Grupo4.Enabled = True

        'Inscrições
        FrmRelDevedores.Grupo5.Enabled = True

        'Correção Monetária LDO
        FrmRelDevedores.Grupo6.Enabled = True
    End Sub
End Class
