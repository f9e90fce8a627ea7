' Finds unpaid, registered-debt parcels that match the form's filters and prices each one with
' optional correction, fine and interest up to an update date. Each priced parcel goes into the
' session temp table #temp_debitos on conn_temporaria. The grid shows totals from that table, and
' for the grid rows the user selects it issues numbered certificates. For each certificate it
' writes a tb_execucao_debitos header, copies the staged rows into tb_execucao_debitos_det, stamps
' the certificate back on tb_cadastro_financeiro and can open processes. ConsultaDivida must run
' before GerarCertidoes on the same instance, because both depend on the temp table living on one
' open session. The Busca* lookups return their results through the shared address and document
' fields, which the two writers then read.
Imports Diversos.Mensagem
Imports Funcoes.Funcao
Imports Funcoes.dbAtualizacao
''' <summary>
''' An instance carries state between calls: the temp-table connection and the address and document
''' fields. The form must therefore use one instance from ConsultaDivida through GerarCertidoes, and
''' must not run two selections on it at the same time.
''' </summary>
Public Class dbGerarExecucaoDivida
    ''' <summary>
    ''' objGeral supplies CalculaCorrecao, CalculaMulta, CalculaJuros and
    ''' VerificaCancelamentoDesconto. Both pricing loops, ConsultaDivida and GerarTributos, add
    ''' these results into their totals.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' A dedicated connection, because SQL Server local temp tables like #temp_debitos are visible
    ''' only to the session that created them. Every statement that touches the temp table has to
    ''' run on this object while it stays open.
    ''' </summary>
    Dim conn_temporaria As New SqlClient.SqlConnection
    ''' <summary>
    ''' Scratch fields shared across calls. BuscaDadosAgua, BuscaDadosIptu, BuscaDadosFiscal and
    ''' BuscaContribuinte fill them, and GravaTempDebitos and GerarCertidoes read them right after.
    ''' Several lookups assign a field only when the column is non-null, so a caller has to clear
    ''' them before each lookup or a previous record's values leak through.
    ''' </summary>
    Dim cpf_cnpj As String = ""
    Dim rg_inscrestadual As String = ""
    Dim endereco As String = ""
    Dim bairro As String = ""
    Dim complemento As String = ""
    Dim cidade As Integer = 0
    Dim estado As Integer = 0
    Dim cep As String = ""
    Dim setor As String = ""
    Dim quadra As String = ""
    Dim lote As String = ""
    Dim razao_social As String = ""
    Dim wcodcompromissario As String = ""
    Dim end_correspondencia As String = ""
    ''' <summary>
    ''' Reports whether a contributor code exists by counting tb_contribuinte rows with that code.
    ''' It returns a status string rather than a Boolean.
    ''' </summary>
    Public Function ContaContribuinte(ByVal codigo As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim result As Integer
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
        cmd.Connection = conn
        ' Opens conn only when it is closed and closes it after the scalar. A caller cannot count
        ' on conn staying open after this call, and an exception before the Close leaves conn
        ' open.
        If conn.State = ConnectionState.Closed Then conn.Open()
        result = cmd.ExecuteScalar
        conn.Close()
        ' A count of zero gives "Erro" and anything else gives "". For example, with code 150
        ' absent the count is 0 and the caller receives "Erro".
        If result = 0 Then Return ("Erro") Else Return ("")
    End Function
    ''' <summary>
    ''' Returns how many live execution headers already use this certificate year and number. Any
    ''' result above zero means the pair is taken.
    ''' </summary>
    Public Function VerificaDuplicidadeCertidao(ByVal ano As Integer, ByVal certidao As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim result As Integer
        ' Headers with data_exclusao set are ignored, so the number of a deleted certificate
        ' counts as free again.
        cmd.CommandText = "Select count(*) from tb_execucao_debitos where certidao_exercicio = @ano and certidao_numero= @certidao and data_exclusao is null"
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@certidao", SqlDbType.BigInt).Value = certidao
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        result = cmd.ExecuteScalar
        conn.Close()
        Return (result)
    End Function
    Public Sub AlimentaContribuinte()
        Try
            ' Fills the contributor combo with live contributors sorted by name, storing codigo as
            ' the value. Any failure is swallowed, which leaves the combo unbound rather than
            ' raising an error.
            Dim sql As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            sql.Fill(ds)
            FrmGerarExecucaoDivida.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmGerarExecucaoDivida.CmbContribuinte.DisplayMember = "nome"
            FrmGerarExecucaoDivida.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Puts every filter control back to its starting state and zeros the counters. It does not
    ''' clear GridItens, so rows from a previous query stay visible until the next AlimentaGrid.
    ''' </summary>
    Public Sub limpar()
        FrmGerarExecucaoDivida.TxtContribuinte.Text = ""
        FrmGerarExecucaoDivida.CmbContribuinte.SelectedValue = -1
        FrmGerarExecucaoDivida.CmbSistema.SelectedValue = -1
        FrmGerarExecucaoDivida.TxtCadastroIni.Text = ""
        FrmGerarExecucaoDivida.TxtCadastroFin.Text = ""
        FrmGerarExecucaoDivida.TxtAnoIni.Text = ""
        FrmGerarExecucaoDivida.TxtAnoFin.Text = ""
        ' TxtVencimento defaults to today. GravaExecucao later stores this same control's Value as
        ' the header's data_geracao.
        FrmGerarExecucaoDivida.TxtVencimento.Text = Now.Date
        FrmGerarExecucaoDivida.ChCorrecao.Checked = True
        FrmGerarExecucaoDivida.ChMulta.Checked = True
        FrmGerarExecucaoDivida.ChJuros.Checked = True
        FrmGerarExecucaoDivida.RaTodos.Checked = False
        FrmGerarExecucaoDivida.RaAbertoDA.Checked = True
        FrmGerarExecucaoDivida.RaExecutados.Checked = False
        FrmGerarExecucaoDivida.Ra_Parc_Nao.Checked = True
        FrmGerarExecucaoDivida.Ra_Parc_Vencidos.Checked = False
        FrmGerarExecucaoDivida.Ra_Parc_Todos.Checked = False
        ' The "0,00" literals use a comma decimal separator, the same format FormatNumber produces
        ' under the culture SomarValorGrid relies on.
        FrmGerarExecucaoDivida.TxtValores_Acima.Text = "0,00"
        FrmGerarExecucaoDivida.LblRegistros.Text = "0"
        FrmGerarExecucaoDivida.LblTotal.Text = "0,00"
        FrmGerarExecucaoDivida.TxtDivida.Text = ""
        FrmGerarExecucaoDivida.TxtSubDivida.Text = ""
    End Sub
    Public Sub AlimentaSistema()
        Try
            ' Builds the display text as "codigo - descricao" in SQL. The combo shows that text
            ' and returns only the numeric codigo as SelectedValue. Errors are swallowed, as in
            ' AlimentaContribuinte.
            Dim sql As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            sql.Fill(ds)
            FrmGerarExecucaoDivida.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmGerarExecucaoDivida.CmbSistema.DisplayMember = "coluna12"
            FrmGerarExecucaoDivida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Ticks every row whose corrigido total is at or below valor; for example, with 100 a row of
    ''' exactly 100 is ticked. It never unticks rows and does not refresh the totals, so the caller
    ''' must call SomarValorGrid afterwards.
    ''' </summary>
    Public Sub ValorMenor(ByVal valor As Decimal)
        For Each Row As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If Row.Cells("corrigido").Value <= valor Then Row.Cells("selecao").Value = True
        Next
    End Sub
    ''' <summary>
    ''' The mirror of ValorMenor: it ticks rows at or above valor, the bound included. Earlier ticks
    ''' are kept, so calling both methods in turn selects the union of the two ranges.
    ''' </summary>
    Public Sub ValorMaior(ByVal valor As Decimal)
        For Each Row As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If Row.Cells("corrigido").Value >= valor Then Row.Cells("selecao").Value = True
        Next
    End Sub
    ''' <summary>
    ''' Main selection routine. It builds a filtered query over tb_cadastro_financeiro and walks the
    ''' rows in key order, skipping rows excluded by the exercise and prescription rules. Each
    ''' overdue positive parcel is priced and written to #temp_debitos, and the grid is then rebuilt
    ''' from that table. Empty string arguments mean "no filter".
    ''' </summary>
    Public Sub ConsultaDivida(ByVal sistema As String, ByVal cadastro_ini As String, ByVal cadastro_fin As String, ByVal ano_ini As String, ByVal ano_fin As String, ByVal Debito_Todos As Boolean, ByVal Debito_AbertoDA As Boolean, ByVal Debito_Executados As Boolean, ByVal dt_atualizar As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal parcelamento_todos As Boolean, ByVal parcelamento_vencidos As Boolean, ByVal parcelamento_nao As Boolean, ByVal contribuinte As String, ByVal compromissario As Boolean, ByVal RgCpf As Boolean, ByVal exercicio_inicial As Boolean, ByVal AgrupaContribuinte As Boolean, ByVal cddivida As String, ByVal cdsubdivida As String, ByVal prescrito As Boolean)
        Dim wprescrito As Integer = 0
        Dim meses As Integer = 0
        Dim dias As Integer = 0
        Dim valor_corrigido As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim valor_total As Decimal = 0
        Dim valor_cancelado As Decimal = 0
        Dim dtinscricao As String = ""
        Dim dt As New DataSet
        Dim wsql As String
        Dim wvencimento As Date
        Dim wcontribuinte As Double = 0
        Dim wcompromissario As String = ""
        Dim wquebra As String = ""
        Dim wexercicio_inicial As String = ""
        Dim wseqsistema As Double = 0
        Dim wsistema As Integer = 0
        ' Recreating the temp table first, on a freshly opened session, discards rows from any
        ' earlier query, so the grid reflects only this run.
        CriarTempDebitos()
        ' The base query keeps unpaid parcels with parcela above zero that have a
        ' debt-registration date. The two left joins find any live process for the parcel's
        ' certificate that already lists this exact parcel; requiring processo.najuizamento to be
        ' null drops such parcels. GerarProcessosAutomatico writes those same links, so a parcel
        ' it sends to a process stops appearing here.
        wsql = "Select finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.valor_pago,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao,finan.livro_numero,finan.livro_folha,finan.desconto_parcelamento as desconto,p.najuizamento from tb_cadastro_financeiro as finan left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where not finan.sistema is null and finan.pagamento is null and finan.parcela > 0 and processo.najuizamento is null and not finan.data_inscricao_divida is null"
        ' Each optional filter adds a placeholder only when its argument is non-empty. The
        ' parameter block further down repeats exactly the same conditions, so adding a filter
        ' means changing both places, or the command fails with an undeclared or unused parameter.
        If contribuinte <> "" Then
            wsql = wsql & " and finan.contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            wsql = wsql & " and finan.sistema = @sistema"
        End If
        If cadastro_ini <> "" Then
            wsql = wsql & " and finan.seqsistema >= @cadastro_ini"
        End If
        If cadastro_fin <> "" Then
            wsql = wsql & " and finan.seqsistema <= @cadastro_fin"
        End If
        If ano_ini <> "" Then
            wsql = wsql & " and finan.ano >= @ano_ini"
        End If
        If ano_fin <> "" Then
            wsql = wsql & " and finan.ano <= @ano_fin"
        End If
        ' Only parcelamento_nao narrows the query, keeping parcels with cddivida 0. The other two
        ' parcelamento choices add no condition here.
        If parcelamento_nao = True Then
            wsql = wsql & " and finan.cddivida = 0"
        End If
        ' AbertoDA keeps parcels without a certificate number and Executados keeps those with one.
        ' With neither set, both kinds pass.
        If Debito_AbertoDA = True Then
            wsql = wsql & " and finan.numero_certidao is null"
        End If
        If Debito_Executados = True Then
            wsql = wsql & " and not finan.numero_certidao is null"
        End If
        If cddivida <> "" Then
            wsql = wsql & " and finan.cddivida = @cddivida"
        End If
        If cdsubdivida <> "" Then
            wsql = wsql & " and finan.cdsubdivida = @cdsubdivida"
        End If
        ' This ordering is required by the loop: the sistema/seqsistema break detection and the
        ' first-row exercise check both assume that all rows of one cadastro arrive together,
        ' oldest year first.
        wsql = wsql & " order by finan.contribuinte,finan.seqsistema,finan.ano,finan.cddivida,finan.cdsubdivida,finan.mes,finan.parcela"
        Try
            Dim dr As New SqlClient.SqlDataAdapter(wsql, conn)
            If contribuinte <> "" Then
                ' Values arrive as strings and are converted to the declared SqlDbType when the
                ' command runs, so a non-numeric entry fails at Fill and is reported by the Catch
                ' below.
                dr.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            End If
            If sistema <> "" Then
                dr.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro_ini <> "" Then
                dr.SelectCommand.Parameters.Add("@cadastro_ini", SqlDbType.BigInt).Value = cadastro_ini
            End If
            If cadastro_fin <> "" Then
                dr.SelectCommand.Parameters.Add("@cadastro_fin", SqlDbType.BigInt).Value = cadastro_fin
            End If
            If ano_ini <> "" Then
                dr.SelectCommand.Parameters.Add("@ano_ini", SqlDbType.Int).Value = ano_ini
            End If
            If ano_fin <> "" Then
                dr.SelectCommand.Parameters.Add("@ano_fin", SqlDbType.Int).Value = ano_fin
            End If
            If cddivida <> "" Then
                dr.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            End If
            If cdsubdivida <> "" Then
                dr.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            End If
            ' Raises the timeout to 120 seconds because the joined query can scan large tables.
            ' Rows written to the temp table before a later failure remain there.
            dr.SelectCommand.CommandTimeout = 120
            dr.Fill(dt)
            For Each Row As DataRow In dt.Tables(0).Rows
                ' A change of sistema or seqsistema from the previous row marks a new cadastro
                ' (wquebra "S") and clears the skip flag. A new contributor with the same cadastro
                ' key does not count as a break.
                If wsistema <> Row("sistema") Or wseqsistema <> Row("seqsistema") Then
                    wquebra = "S"
                    wsistema = Row("sistema")
                    wseqsistema = Row("seqsistema")
                    wexercicio_inicial = ""
                Else
                    wquebra = ""
                End If
                ' With exercicio_inicial set, a cadastro is kept only if its first selected year
                ' equals ano_ini. For example, with ano_ini 2018 and a cadastro whose earliest
                ' remaining parcel is from 2019, the first row sets the flag and every later row
                ' of that cadastro is skipped. A cadastro that starts in 2018 keeps all its years.
                If exercicio_inicial = True And ano_ini <> "" Then
                    If wquebra = "S" Then
                        If Row("ano") <> ano_ini Then
                            wexercicio_inicial = "S"
                            Continue For
                        End If
                    Else
                        If wexercicio_inicial = "S" Then
                            Continue For
                        End If
                    End If
                End If
                ' Null amounts count as zero. The three reads go through ToString so that VB
                ' converts the text back to Decimal or String.
                If Not IsDBNull(Row("valor_cancelado")) Then
                    valor_cancelado = Row("valor_cancelado").ToString
                Else
                    valor_cancelado = 0
                End If
                If Not IsDBNull(Row("valor")) Then
                    valor_corrigido = Row("valor").ToString
                Else
                    valor_corrigido = 0
                End If
                If Not IsDBNull(Row("data_inscricao_divida")) Then
                    dtinscricao = Row("data_inscricao_divida").ToString
                Else
                    dtinscricao = ""
                End If
                ' Pricing starts from the net value. For example, valor 300 with valor_cancelado
                ' 100 gives 200. A fully cancelled parcel nets to 0 and is then excluded by the
                ' overdue test below.
                valor_corrigido = valor_corrigido - valor_cancelado
                wvencimento = Row("vencimento").ToString
                ' With prescrito set, parcels due 60 or more month boundaries before the update
                ' date are dropped, and at exactly 60 the day of month decides. Example: with the
                ' update on day 10, a due date on day 15 sixty months earlier gives meses 60, and
                ' 15 > 10 keeps the row; due on day 5, it is skipped. At 61 months a row is always
                ' skipped.
                If prescrito = True Then
                    meses = DateDiff(DateInterval.Month, wvencimento, dt_atualizar)
                    If meses > 60 Then
                        Continue For
                    Else
                        If meses = 60 Then
                            If wvencimento.Day > dt_atualizar.Day Then
                            Else
                                Continue For
                            End If
                        End If
                    End If
                End If
                ' Only parcels already past due on the update date and with a positive net value
                ' are priced and staged. Everything else falls to the Else branch and never
                ' reaches the temp table or the grid.
                If dt_atualizar > wvencimento And valor_corrigido > 0 Then
                    If chcorrecao = True Then
                        correcao = objGeral.CalculaCorrecao(wvencimento, dt_atualizar, valor_corrigido)
                        valor_total = valor_corrigido + correcao
                    Else
                        valor_total = valor_corrigido
                    End If
                    ' The day count passed to the fine and interest calculations drops to 0 when
                    ' the due date was a Saturday (7) or Sunday (1) and at most two days have
                    ' passed. For example, due on a Saturday and updated on the Monday gives dias
                    ' 2, which becomes 0. Three or more days always pass through unchanged.
                    dias = DateDiff(DateInterval.Day, wvencimento, dt_atualizar)
                    If dias > 2 Then
                    Else
                        Dim domingo As Integer = Weekday(wvencimento, FirstDayOfWeek.Sunday)
                        If domingo = 1 Or domingo = 7 Then
                            dias = 0
                        End If
                    End If
                    If chmulta = True Then
                        ' The fine is computed on the corrected total (net value plus correction),
                        ' and the uncorrected net value is passed separately as the last argument.
                        multa = objGeral.CalculaMulta(wvencimento, dt_atualizar, valor_total, dias, dtinscricao, 0, valor_corrigido)
                    Else
                        multa = 0
                    End If
                    valor_total = valor_total + multa
                    ' When the first character of WkAcumulaMulta is "1", interest is computed on
                    ' the total without the fine. Otherwise the fine is included in the base. For
                    ' example, with corrected value 110 and fine 2.20, the bases are 110 and
                    ' 112.20 respectively.
                    If chjuros = True Then
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            juros = objGeral.CalculaJuros(wvencimento, dt_atualizar, (valor_total - multa), dias, dtinscricao, 0)
                        Else
                            juros = objGeral.CalculaJuros(wvencimento, dt_atualizar, valor_total, dias, dtinscricao, 0)
                        End If
                    Else
                        juros = 0
                    End If
                    valor_total = valor_total + juros
                    ' A positive parcelling discount is added back to both interest and total, but
                    ' only when VerificaCancelamentoDesconto answers "S" for this parcel key on
                    ' the update date.
                    If Not IsDBNull(Row("desconto")) Then
                        If Row("desconto") > 0 Then
                            If objGeral.VerificaCancelamentoDesconto(Row("sistema"), Row("seqsistema"), Row("cddivida"), Row("cdsubdivida"), dt_atualizar) = "S" Then
                                juros = juros + Row("desconto")
                                valor_total = valor_total + Row("desconto")
                            End If
                        End If
                    End If
                    wcontribuinte = Row("contribuinte").ToString
                    ' For sistema 2 with compromissario set, the debt is attributed to the code
                    ' that BuscaCompromissarioIptu returns for the WkExercicio exercise, whenever
                    ' there is one. That substituted code is what the temp row and the grid show.
                    If compromissario = True Then
                        If Row("sistema").ToString = 2 Then
                            wcompromissario = BuscaCompromissarioIptu(WkExercicio, Row("seqsistema").ToString)
                            If wcompromissario <> "" Then
                                wcontribuinte = wcompromissario
                            End If
                        End If
                    End If
                    ' Drops rows whose attributed contributor has no RG, CPF or CNPJ.
                    ' VerificaRgCpf returns "" for an unknown code, and "" is not "N", so such a
                    ' row is kept.
                    If RgCpf = True Then
                        If VerificaRgCpf(wcontribuinte) = "N" Then
                            Continue For
                        End If
                    End If
                    ' The amounts passed here are the net value and its computed additions, and
                    ' valor_total becomes valor_sugerido, which AlimentaGrid sums. Null book,
                    ' folio or certificate columns arrive as "" and GravaTempDebitos maps them.
                    GravaTempDebitos(wcontribuinte, Row("sistema").ToString, Row("seqsistema").ToString, Row("ano").ToString, Row("mes").ToString, Row("parcela").ToString, Row("cddivida").ToString, Row("cdsubdivida").ToString, CDate(Row("vencimento").ToString), Row("data_inscricao_divida").ToString, valor_corrigido, correcao, multa, juros, valor_total, Row("livro_numero").ToString, Row("livro_folha").ToString, Row("ano_certidao").ToString, Row("numero_certidao").ToString)
                Else
                    ' Non-overdue rows only reset the working amounts. Nothing is written for
                    ' them.
                    dias = 0
                    correcao = 0
                    multa = 0
                    juros = 0
                    valor_total = valor_corrigido
                End If
                ' Pumps window messages so the form repaints during long runs. Form events can
                ' therefore fire while the loop is still working.
                My.Application.DoEvents()
            Next
            ' The grid is rebuilt only after the whole result set has been staged, so it never
            ' shows a partial run unless an exception stops the loop.
            AlimentaGrid(sistema, AgrupaContribuinte)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds GridItens from #temp_debitos with one row per group and the sum of valor_sugerido.
    ''' wunificar groups by contributor, while the plain mode also groups by cadastro when a sistema
    ''' filter is present.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal sistema As String, ByVal wunificar As Boolean)
        Dim sql As String
        Dim ds As New DataSet
        Dim contador As Integer = 0
        Dim cellSelecao As DataGridViewCheckBoxCell
        Dim cellContribuinte As DataGridViewCell
        Dim cellNome As DataGridViewCell
        Dim cellsistema As DataGridViewCell
        Dim cellcadastro As DataGridViewCell
        Dim cellvalor As DataGridViewCell
        ' The four query shapes: unified with sistema groups by contributor and sistema; unified
        ' without sistema groups by contributor; per-cadastro with sistema adds seqsistema;
        ' per-cadastro without sistema falls back to grouping by contributor, the same as the
        ' unified form.
        If wunificar = True Then
            If sistema <> "" Then
                sql = "Select temp.contribuinte,tb_contribuinte.nome,temp.sistema,sum(temp.valor_sugerido) as total from #temp_debitos as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome,temp.sistema"
            Else
                sql = "Select temp.contribuinte,tb_contribuinte.nome,sum(temp.valor_sugerido) as total from #temp_debitos as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome"
            End If
        Else
            If sistema <> "" Then
                sql = "Select temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema,sum(temp.valor_sugerido) as total from #temp_debitos as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome,temp.sistema,temp.seqsistema"
            Else
                sql = "Select temp.contribuinte,tb_contribuinte.nome,sum(temp.valor_sugerido) as total from #temp_debitos as temp inner join tb_contribuinte on temp.contribuinte = tb_contribuinte.codigo group by temp.contribuinte,tb_contribuinte.nome"
            End If
        End If
        Try
            ' Reads through conn_temporaria because #temp_debitos exists only on that session.
            ' Using conn here would fail with an invalid object name.
            Dim dr As New SqlClient.SqlDataAdapter(sql, conn_temporaria)
            dr.Fill(ds)
            FrmGerarExecucaoDivida.GridItens.Rows.Clear()
            For Each Row As DataRow In ds.Tables(0).Rows
                ' Cells are added by position: selection, contributor, name, sistema, cadastro,
                ' total. The grid's columns must be defined in that order, since other methods
                ' read them by the names selecao, contribuinte, sistema, cadastro and corrigido.
                Dim item As New DataGridViewRow
                cellSelecao = New DataGridViewCheckBoxCell
                cellSelecao.Value = False
                item.Cells.Add(cellSelecao)
                cellContribuinte = New DataGridViewTextBoxCell
                cellContribuinte.Value = Row("contribuinte").ToString
                item.Cells.Add(cellContribuinte)
                cellNome = New DataGridViewTextBoxCell
                cellNome.Value = Row("nome").ToString
                item.Cells.Add(cellNome)
                cellsistema = New DataGridViewTextBoxCell
                If sistema <> "" Then
                    cellsistema.Value = Row("sistema").ToString
                Else
                    cellsistema.Value = ""
                End If
                item.Cells.Add(cellsistema)
                cellcadastro = New DataGridViewTextBoxCell
                If wunificar = True Then
                    ' Unified rows carry cadastro 0, and rows without a sistema filter carry "".
                    ' GerarCertidoes and AtualizaNumeroCertidaoFinan treat both values as covering
                    ' every cadastro of the contributor.
                    cellcadastro.Value = 0
                Else
                    If sistema <> "" Then
                        cellcadastro.Value = Row("seqsistema").ToString
                    Else
                        cellcadastro.Value = ""
                    End If
                End If
                item.Cells.Add(cellcadastro)
                cellvalor = New DataGridViewTextBoxCell
                ' The total column is the grouped sum of valor_sugerido. SomarValorGrid and
                ' GerarCertidoes read it under the name corrigido.
                cellvalor.Value = Row("total").ToString
                item.Cells.Add(cellvalor)
                FrmGerarExecucaoDivida.GridItens.Rows.Add(item)
                My.Application.DoEvents()
                contador = contador + 1
                item = Nothing
            Next
            ' Refreshes the counters after filling. Any exception here is swallowed, so a failure
            ' shows up only as a grid that is empty or partly filled.
            SomarValorGrid()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Counts all grid rows and sums the corrigido values of the ticked ones. For example, three
    ''' rows with two ticked at 100 and 50.25 show 3 records, 2 selected and a total of 150.25,
    ''' formatted to two decimals in the current culture.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim valor As Decimal = 0
        Dim linhas As Integer = 0
        Dim selecionadas As Integer = 0
        For Each Row As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If Row.Cells("selecao").Value = True Then
                valor = valor + Row.Cells("corrigido").Value
                selecionadas = selecionadas + 1
            End If
            linhas = linhas + 1
        Next
        FrmGerarExecucaoDivida.LblTotal.Text = FormatNumber(valor, 2)
        FrmGerarExecucaoDivida.LblRegistros.Text = linhas
        FrmGerarExecucaoDivida.LblRegistroSel.Text = selecionadas
    End Sub
    ''' <summary>
    ''' Ticks or unticks every row and then refreshes the totals, unlike ValorMenor and ValorMaior,
    ''' which leave that to the caller.
    ''' </summary>
    Public Sub Selecao(ByVal opcao As Boolean)
        For Each Row As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If opcao = True Then
                Row.Cells("selecao").Value = True
            Else
                Row.Cells("selecao").Value = False
            End If
        Next
        SomarValorGrid()
    End Sub
    ''' <summary>
    ''' Inserts one priced parcel into #temp_debitos together with address data looked up for its
    ''' sistema. It must run on the session CriarTempDebitos opened.
    ''' </summary>
    Public Sub GravaTempDebitos(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal vencimento As Date, ByVal data_inscricao As String, ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal valor_sugerido As Decimal, ByVal livro As String, ByVal folha As String, ByVal ano_certidao As String, ByVal numero_Certidao As String)
        Dim cmd As New SqlClient.SqlCommand("", conn_temporaria)
        Try
            ' Clears the address fields that the lookups may leave unset. The document fields and
            ' end_correspondencia are not cleared here because this insert does not store them.
            endereco = ""
            bairro = ""
            complemento = ""
            cidade = 0
            estado = 0
            cep = ""
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""
            ' Chooses the address source: sistema 1 uses BuscaDadosAgua, 2 uses BuscaDadosIptu for
            ' WkExercicio, and 3, 4 and 8 use BuscaDadosFiscal. Any other value falls back to the
            ' contributor's own record.
            If sistema = 1 Then
                BuscaDadosAgua(seqsistema, contribuinte)
            Else
                If sistema = 2 Then
                    BuscaDadosIptu(WkExercicio, seqsistema, contribuinte)
                Else
                    If sistema = 3 Or sistema = 4 Or sistema = 8 Then
                        BuscaDadosFiscal(seqsistema)
                    Else
                        BuscaContribuinte(contribuinte)
                    End If
                End If
            End If
            cmd.CommandText = "insert into #temp_debitos(data_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,data_inscricao,valor,correcao,multa,juros,valor_sugerido,livro,folha,ano_certidao,numero_certidao,endereco,bairro,complemento,cidade,estado,cep,setor,quadra,lote,razao_social) values (@data_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@data_inscricao,@valor,@correcao,@multa,@juros,@valor_sugerido,@livro,@folha,@ano_certidao,@numero_certidao,@endereco,@bairro,@complemento,@cidade,@estado,@cep,@setor,@quadra,@lote,@razao_social) "
            cmd.Parameters.Add("@data_geracao", SqlDbType.Date).Value = Now.Date
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            ' A missing registration date is replaced by the due date so the date column gets a
            ' value. The Date is converted to the String parameter here and back to a date when
            ' the command runs.
            If data_inscricao = "" Then data_inscricao = vencimento
            cmd.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = data_inscricao
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            ' Empty book and folio become 0, because the Int parameters cannot take an empty
            ' string.
            If livro = "" Then livro = 0
            If folha = "" Then folha = 0
            cmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            cmd.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            ' An empty certificate year or number is stored as NULL. Later steps rely on this:
            ' only rows with a non-null numero_certidao are stamped into the financial table or
            ' copied to the detail table.
            If ano_certidao <> "" Then
                cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            Else
                cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = DBNull.Value
            End If
            If numero_Certidao <> "" Then
                cmd.Parameters.Add("@numero_Certidao", SqlDbType.BigInt).Value = numero_Certidao
            Else
                cmd.Parameters.Add("@numero_Certidao", SqlDbType.BigInt).Value = DBNull.Value
            End If
            ' The declared sizes match the temp table's varchar widths, so lookup text longer than
            ' a column is cut to fit by the parameter.
            cmd.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
            cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            cmd.Parameters.Add("@estado", SqlDbType.Int).Value = estado
            cmd.Parameters.Add("@cep", SqlDbType.VarChar, 15).Value = cep
            cmd.Parameters.Add("@setor", SqlDbType.VarChar, 10).Value = setor
            cmd.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
            cmd.Parameters.Add("@lote", SqlDbType.VarChar, 10).Value = lote
            cmd.Parameters.Add("@razao_social", SqlDbType.VarChar, 150).Value = razao_social
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed insert shows a message and returns normally. ConsultaDivida then carries on
            ' with the next parcel, so that one parcel is simply missing from the grid.
            MsgBox("Erro na Gravação do Temporário, entre em contato com suporte técnico!")
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Opens conn_temporaria on StringConexao and creates an empty #temp_debitos on that session.
    ''' </summary>
    Public Sub CriarTempDebitos()
        ' Closing an open connection first ends the previous session, which discards the old temp
        ' table, so the create statement below does not clash with an existing one.
        If conn_temporaria.State = ConnectionState.Open Then conn_temporaria.Close()
        conn_temporaria.ConnectionString = StringConexao
        conn_temporaria.Open()
        Dim cmd As New SqlClient.SqlCommand("", conn_temporaria)
        Try
            ' id_execucao stays null until AtualizaTempDebitos, and the certificate columns stay
            ' null for parcels without one until GerarCertidoes stamps them. A failure to create
            ' the table is swallowed, and the first insert then reports it.
            cmd.CommandText = "create table #temp_debitos(data_geracao date,contribuinte bigint,sistema int,seqsistema bigint,ano int,mes int,parcela int,cddivida int,cdsubdivida int,vencimento date,data_inscricao date,valor decimal(18,2),correcao decimal(18,2),multa decimal(18,2),juros decimal(18,2),valor_sugerido decimal(18,2),livro int,folha int,ano_certidao int,numero_certidao bigint,endereco varchar(200),bairro varchar(150),complemento varchar(150),cidade int,estado int,cep varchar(15),setor varchar(10),quadra varchar(10),lote varchar(10),razao_social varchar(150),id_execucao bigint)"
            cmd.Connection = conn_temporaria
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Issues one certificate per ticked grid row. It writes a header with address data, stamps
    ''' that certificate on the matching temp rows, and then runs the detail, financial and optional
    ''' process steps for the whole execution. It needs the temp table from ConsultaDivida still
    ''' open, and it closes it at the end.
    ''' </summary>
    Public Sub GerarCertidoes(ByVal id_execucao As Double, ByVal wsistema As Integer, ByVal chCompromissario As Boolean, ByVal wano_certidao As Integer, ByVal wnumerocertidao As Integer)
        Dim numerocertidao As Double = 0
        Dim anocertidao As Double = 0
        Dim wcontribuinte As Double = 0
        Dim res As Integer = 0
        Dim wcadastro As Double = 0
        Dim valor_corrigido As Decimal = 0
        Dim erro As String = ""
        ' When both the year and the number are 0, numbering continues in WkExercicio from
        ' BuscaNrCertidao. Otherwise it starts at the given pair. For example, passing 2024 and
        ' 500 gives the ticked rows 500, 501, 502 in that year.
        If wano_certidao = 0 And wnumerocertidao = 0 Then
            anocertidao = WkExercicio
            numerocertidao = BuscaNrCertidao()
        Else
            anocertidao = wano_certidao
            numerocertidao = wnumerocertidao
        End If
        For Each row As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
            If row.Cells("selecao").Value = True Then
                wcontribuinte = row.Cells("contribuinte").Value
                ' With no sistema filter, res and wcadastro keep their initial 0. The header is
                ' then written with sistema 0 and cadastro 0, and the contributor lookup supplies
                ' the address.
                If wsistema > 0 Then
                    res = row.Cells("sistema").Value
                    wcadastro = row.Cells("cadastro").Value
                End If
                valor_corrigido = row.Cells("corrigido").Value
                ' Every shared field is cleared before each row's lookup, since the lookups fill
                ' some fields only when a column is non-null, and end_correspondencia is built by
                ' appending.
                cpf_cnpj = ""
                rg_inscrestadual = ""
                endereco = ""
                bairro = ""
                complemento = ""
                cidade = 0
                estado = 0
                cep = ""
                setor = ""
                quadra = ""
                lote = ""
                razao_social = ""
                wcodcompromissario = ""
                end_correspondencia = ""
                ' A cadastro of 0 (unified grid) uses the contributor's own data. Otherwise it
                ' follows the same sistema dispatch as GravaTempDebitos, here also collecting
                ' documents and the correspondence address.
                If wsistema = 0 Or wcadastro = 0 Then
                    BuscaContribuinte(wcontribuinte)
                Else
                    If res = 1 Then
                        BuscaDadosAgua(wcadastro, wcontribuinte)
                    Else
                        If res = 2 Then
                            BuscaDadosIptu(WkExercicio, wcadastro, wcontribuinte)
                        Else
                            If res = 3 Or res = 4 Or res = 8 Then
                                BuscaDadosFiscal(wcadastro)
                            Else
                                BuscaContribuinte(wcontribuinte)
                            End If
                        End If
                    End If
                End If
                ' erro holds only the result of the most recently processed ticked row, and that
                ' value decides whether automatic processes run at the end.
                erro = GravaExecucao_Debitos(id_execucao, anocertidao, numerocertidao, wcontribuinte, res, wcadastro, valor_corrigido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social, wcodcompromissario, end_correspondencia)
                If erro <> "" Then
                    MsgBox("Erro na gravação Execução de Débitos Contribuinte " & wcontribuinte)
                Else
                    Dim cmd As New SqlClient.SqlCommand("", conn_temporaria)
                    ' Stamps the certificate on the temp rows this grid row stands for: one
                    ' cadastro of the contributor when both sistema and cadastro are known,
                    ' otherwise every staged parcel of the contributor.
                    If wsistema > 0 And wcadastro > 0 Then
                        cmd.CommandText = "update #temp_debitos set ano_certidao = @ano_certidao,numero_certidao = @numero_Certidao where sistema=@sistema and seqsistema=@seqsistema and contribuinte=@contribuinte"
                        cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = anocertidao
                        cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numerocertidao
                        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wcontribuinte
                        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = res
                        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                    Else
                        cmd.CommandText = "update #temp_debitos set ano_certidao = @ano_certidao,numero_certidao = @numero_Certidao where contribuinte=@contribuinte"
                        cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = anocertidao
                        cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numerocertidao
                        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wcontribuinte
                    End If
                    cmd.ExecuteNonQuery()
                    cmd = Nothing
                    ' The number advances only after a successful header write. For example,
                    ' starting at 58 with the second of three rows failing, the rows receive 58, a
                    ' message, and 59.
                    numerocertidao = numerocertidao + 1
                End If
            End If
            My.Application.DoEvents()
        Next
        ' The order is required. Temp rows get id_execucao first, so the rows
        ' AtualizaNumeroCertidaoFinan copies into tb_execucao_debitos_det carry it; then
        ' GravaExecucaoTempDebitos writes the certificates into tb_cadastro_financeiro. All three
        ' need the temp table, so they come before the Close.
        AtualizaTempDebitos(id_execucao)
        AtualizaNumeroCertidaoFinan()
        GravaExecucaoTempDebitos()
        ' Closing conn_temporaria ends the session, and #temp_debitos goes with it. Running any
        ' temp-table method after this point needs a new ConsultaDivida.
        conn_temporaria.Close()
        ' Processes are generated only when WkProcessoAutomatico is exactly "Sim" and the last
        ' header write succeeded.
        If WkProcessoAutomatico = "Sim" And erro = "" Then
            GerarProcessosAutomatico(id_execucao)
        End If
    End Sub
    ''' <summary>
    ''' Breaks each detail row of an execution into its tributes and prices each tribute with the
    ''' same correction, fine and interest rules as ConsultaDivida. The results are accumulated into
    ''' tb_execucao_tributos. There is no Try block, so database errors reach the caller, and the
    ''' return value is always "" otherwise.
    ''' </summary>
    Public Function GerarTributos(ByVal id_execucao As Double, ByVal dt_atualizar As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean)
        Dim valor_corrigido As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wtributo As Integer = 0
        Dim wano_certidao As Integer = 0
        Dim wnumero_certidao As Integer = 0
        Dim wvencimento As Date
        Dim wdtinscricao As String = ""
        Dim wvalor_corrigido As Decimal = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wcont_dtvencimento As Integer = 0
        Dim wvalor_total As Decimal = 0
        Dim wcorrecao_total As Decimal = 0
        Dim wmulta_total As Decimal = 0
        Dim wjuros_total As Decimal = 0
        Dim DtCorrecao As New DataSet
        ' Reads the parcels that AtualizaNumeroCertidaoFinan copied for this execution, ordered by
        ' certificate.
        Dim drCorrecao As New SqlClient.SqlDataAdapter("Select data_inscricao,ano_certidao,numero_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros from tb_execucao_debitos_det where id_execucao=@id_execucao order by ano_certidao,numero_certidao", conn)
        drCorrecao.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
        drCorrecao.Fill(DtCorrecao)
        For Each RowDet As DataRow In DtCorrecao.Tables(0).Rows
            wsistema = RowDet("sistema").ToString
            wseqsistema = RowDet("seqsistema").ToString
            wano = RowDet("ano").ToString
            wmes = RowDet("mes").ToString
            wparcela = RowDet("parcela").ToString
            wcddivida = RowDet("cddivida").ToString
            wcdsubdivida = RowDet("cdsubdivida").ToString
            wano_certidao = RowDet("ano_certidao").ToString
            wnumero_certidao = RowDet("numero_certidao").ToString
            wvencimento = RowDet("vencimento").ToString
            If Not IsDBNull(RowDet("data_inscricao")) Then
                wdtinscricao = RowDet("data_inscricao").ToString
            Else
                wdtinscricao = ""
            End If
            Dim tributos As New DataSet
            ' Fetches the parcel's tribute split, leaving out lines that carry a cancellation date
            ' or an exemption/cancellation code.
            Dim dtTributo As New SqlClient.SqlDataAdapter("Select sistema,tributo,valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and ( data_cancelamento is null and  codigo_isencao_cancelamento is null) order by sistema,tributo", conn)
            dtTributo.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
            dtTributo.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
            dtTributo.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = wano
            dtTributo.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
            dtTributo.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
            dtTributo.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
            dtTributo.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
            dtTributo.Fill(tributos)
            For Each Row As DataRow In tributos.Tables(0).Rows
                If Not IsDBNull(Row("valor")) Then
                    valor_corrigido = Row("valor")
                Else
                    valor_corrigido = 0
                End If
                wvalor_total = wvalor_total + valor_corrigido
                wtributo = Row("tributo")
                ' Same rules as in ConsultaDivida: correction on the tribute value, the weekend
                ' day-count rule, the fine on the corrected value, and the WkAcumulaMulta choice
                ' of interest base. A tribute not yet due or with a non-positive value keeps
                ' correction, fine and interest at 0 thanks to the resets at the end of the loop.
                If dt_atualizar > wvencimento And valor_corrigido > 0 Then
                    If chcorrecao = True Then
                        wcorrecao = objGeral.CalculaCorrecao(wvencimento, dt_atualizar, valor_corrigido)
                        wcorrecao_total = wcorrecao_total + wcorrecao
                        wvalor_corrigido = valor_corrigido + wcorrecao
                    Else
                        wvalor_corrigido = valor_corrigido
                    End If
                    wcont_dtvencimento = DateDiff(DateInterval.Day, wvencimento, dt_atualizar)
                    If wcont_dtvencimento > 2 Then
                    Else
                        Dim domingo As Integer = Weekday(wvencimento, FirstDayOfWeek.Sunday)
                        If domingo = 1 Or domingo = 7 Then
                            wcont_dtvencimento = 0
                        End If
                    End If
                    If chmulta = True Then
                        wmulta = objGeral.CalculaMulta(wvencimento, dt_atualizar, wvalor_corrigido, wcont_dtvencimento, wdtinscricao, 0, valor_corrigido)
                        wmulta_total = wmulta_total + wmulta
                    Else
                        wmulta = 0
                    End If
                    wvalor_corrigido = wvalor_corrigido + wmulta
                    If chjuros = True Then
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            wjuros = objGeral.CalculaJuros(wvencimento, dt_atualizar, (wvalor_corrigido - wmulta), wcont_dtvencimento, wdtinscricao, 0)
                        Else
                            wjuros = objGeral.CalculaJuros(wvencimento, dt_atualizar, wvalor_corrigido, wcont_dtvencimento, wdtinscricao, 0)
                        End If
                        wjuros_total = wjuros_total + wjuros
                    Else
                        wjuros = 0
                    End If
                End If
                ' Acts as an upsert on the full key from execution to tribute: a count decides
                ' between insert and accumulate, so running again adds amounts to rows that
                ' already exist instead of duplicating them.
                Dim cmd As New SqlClient.SqlCommand("", conn)
                cmd.CommandText = "Select count(*) from tb_execucao_tributos WHERE id_execucao = @id_execucao and ano_certidao = @ano_certidao and numero_certidao = @numero_certidao and sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and tributo = @tributo"
                cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wano_certidao
                cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wnumero_certidao
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = wtributo
                cmd.Connection = conn
                Dim res As Integer
                If conn.State = ConnectionState.Closed Then conn.Open()
                res = cmd.ExecuteScalar
                conn.Close()
                If res = 0 Then
                    cmd.Parameters.Clear()
                    cmd.CommandText = "INSERT INTO tb_execucao_tributos(id_execucao,ano_certidao,numero_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,correcao,multa,juros) values (@id_execucao,@ano_certidao,@numero_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@correcao,@multa,@juros)"
                    cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                    cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wano_certidao
                    cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wnumero_certidao
                    cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
                    cmd.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                    cmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                    cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                    cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                    cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                    cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = wtributo
                    ' valor stores the tribute's base value, with correction, fine and interest
                    ' kept in their own columns.
                    cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor_corrigido
                    cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecao
                    cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmulta
                    cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjuros
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                Else
                    cmd.Parameters.Clear()
                    ' Accumulates into the existing row. For example, an existing valor of 40 plus
                    ' a new 10 leaves 50, with the other amounts added the same way.
                    cmd.CommandText = "update tb_execucao_tributos set valor=valor+@valor,correcao=correcao+@correcao,multa=multa+@multa,juros=juros+@juros where  id_execucao = @id_execucao and ano_certidao = @ano_certidao and numero_certidao=@numero_certidao and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
                    cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                    cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = wano_certidao
                    cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = wnumero_certidao
                    cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseqsistema
                    cmd.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                    cmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                    cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                    cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                    cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                    cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = wtributo
                    cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor_corrigido
                    cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecao
                    cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmulta
                    cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjuros
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                End If
                ' Clears the per-tribute amounts so a following tribute that is not overdue writes
                ' zeros instead of the previous tribute's figures.
                wvalor_corrigido = 0
                wcorrecao = 0
                wmulta = 0
                wjuros = 0
                wcont_dtvencimento = 0
            Next
            wvalor_total = 0
            wcorrecao_total = 0
            wmulta_total = 0
            wjuros_total = 0
            wsistema = 0
            wseqsistema = 0
            wano = 0
            wmes = 0
            wparcela = 0
            wcddivida = 0
            wcdsubdivida = 0
            wano_certidao = 0
            wnumero_certidao = 0
            valor_corrigido = 0
            correcao = 0
            multa = 0
            juros = 0
            wdtinscricao = ""
        Next
        Return ("")
    End Function
    ''' <summary>
    ''' Copies the partners of each certificate's cadastro into tb_execucao_socios, once per
    ''' execution, certificate, cadastro and partner. It returns "" on success and a message string
    ''' if anything fails.
    ''' </summary>
    Public Function GravarSocios(ByVal id_execucao As Double)
        Dim socio As Integer = 0
        Dim wsistema As Integer = 0
        Dim wseqsistema As Double = 0
        Dim wano_certidao As Integer = 0
        Dim wnumero_certidao As Integer = 0
        Dim wsocios As String = ""
        Try
            Dim dts As New DataSet
            Dim drs As New SqlClient.SqlDataAdapter("Select distinct ano_certidao,numero_certidao,sistema,seqsistema from tb_execucao_debitos_det where id_execucao=@id_execucao order by ano_certidao,numero_certidao,sistema,seqsistema", conn)
            drs.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            drs.Fill(dts)
            For Each Row As DataRow In dts.Tables(0).Rows
                wsistema = Row("sistema").ToString
                wseqsistema = Row("seqsistema").ToString
                wano_certidao = Row("ano_certidao").ToString
                wnumero_certidao = Row("numero_certidao").ToString
                wsocios = "Select contribuinte from tb_socios where sistema = @sistema and cadastro=@cadastro "
                ' For sistema 2, partners are also filtered by exercise, using the certificate's
                ' year as the exercise.
                If wsistema = 2 Then wsocios = wsocios & " and exercicio=@exercicio"
                Dim dsm As New DataSet
                Dim drm As New SqlClient.SqlDataAdapter(wsocios, conn)
                drm.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                drm.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wseqsistema
                If wsistema = 2 Then drm.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = wano_certidao
                drm.Fill(dsm)
                For Each Row2 As DataRow In dsm.Tables(0).Rows
                    socio = Row2("contribuinte")
                    Dim cmd As New SqlClient.SqlCommand("", conn)
                    ' Checks for an existing row before inserting, so a repeated call adds only
                    ' partners not yet recorded.
                    cmd.CommandText = "Select count(*) from tb_execucao_socios WHERE id_execucao = @id_execucao and certidao_exercicio = @certidao_exercicio and certidao_numero = @certidao_numero and sistema = @sistema and cadastro = @cadastro and socio = @socio"
                    cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                    cmd.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = wano_certidao
                    cmd.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = wnumero_certidao
                    cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wseqsistema
                    cmd.Parameters.Add("@socio", SqlDbType.Int).Value = socio
                    cmd.Connection = conn
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    Dim result As Integer
                    result = cmd.ExecuteScalar
                    conn.Close()
                    If result = 0 Then
                        cmd.Parameters.Clear()
                        cmd.CommandText = "INSERT INTO tb_execucao_socios(id_execucao,certidao_exercicio,certidao_numero,sistema,cadastro,socio,observacao) values (@id_execucao,@certidao_exercicio,@certidao_numero,@sistema,@cadastro,@socio,@observacao)"
                        cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                        cmd.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = wano_certidao
                        cmd.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = wnumero_certidao
                        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wseqsistema
                        cmd.Parameters.Add("@socio", SqlDbType.Int).Value = socio
                        cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = ""
                        If conn.State = ConnectionState.Closed Then conn.Open()
                        cmd.ExecuteNonQuery()
                        conn.Close()
                    End If
                Next
                wsistema = 0
                wseqsistema = 0
                wano_certidao = 0
                wnumero_certidao = 0
            Next
            Return ("")
        Catch ex As Exception
            ' Rows inserted before the failure are kept. The message only reports that the run
            ' stopped partway.
            Return ("Erro na Geração dos Socios!")
        End Try
    End Function
    ''' <summary>
    ''' Stamps id_execucao on every temp row, including rows that received no certificate. Those are
    ''' never copied, because the copy requires a certificate number.
    ''' </summary>
    Public Sub AtualizaTempDebitos(ByVal id_execucao As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn_temporaria)
        cmd.CommandText = "update #temp_debitos set id_execucao = @id_execucao"
        cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
        cmd.ExecuteNonQuery()
        cmd = Nothing
    End Sub
    ''' <summary>
    ''' Writes each temp row's certificate back to tb_cadastro_financeiro, matched on the full
    ''' parcel key. An error is shown, as in AtualizaNumeroCertidaoFinan.
    ''' </summary>
    Public Sub GravaExecucaoTempDebitos()
        Dim cmd As New SqlClient.SqlCommand("", conn_temporaria)
        Try
            ' Runs on conn_temporaria because the join reads #temp_debitos. Only temp rows that
            ' received a certificate update the financial table, matched on all seven parcel key
            ' columns.
            cmd.CommandText = "update tb_cadastro_financeiro set tb_cadastro_financeiro.ano_certidao = #temp_debitos.ano_certidao,tb_cadastro_financeiro.numero_certidao = #temp_debitos.numero_certidao from tb_cadastro_financeiro inner join #temp_debitos on tb_cadastro_financeiro.sistema = #temp_debitos.sistema and tb_cadastro_financeiro.seqsistema = #temp_debitos.seqsistema and tb_cadastro_financeiro.ano = #temp_debitos.ano and tb_cadastro_financeiro.mes = #temp_debitos.mes and tb_cadastro_financeiro.parcela = #temp_debitos.parcela and tb_cadastro_financeiro.cddivida = #temp_debitos.cddivida and tb_cadastro_financeiro.cdsubdivida = #temp_debitos.cdsubdivida WHERE not #temp_debitos.numero_certidao is null"
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro 105 - problemas na Geração: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies staged parcels from #temp_debitos into tb_execucao_debitos_det for each ticked grid
    ''' row. It must run after AtualizaTempDebitos so the copied rows carry id_execucao.
    ''' </summary>
    Public Sub AtualizaNumeroCertidaoFinan()
        Dim wcontribuinte As Double = 0
        Dim wcadastro As Double = 0
        Dim cmd As New SqlClient.SqlCommand("", conn_temporaria)
        Try
            For Each row As DataGridViewRow In FrmGerarExecucaoDivida.GridItens.Rows
                If row.Cells("selecao").Value = True Then
                    wcontribuinte = row.Cells("contribuinte").Value
                    cmd.Parameters.Clear()
                    ' A grid cadastro of "0" or "" copies all certified temp rows of the
                    ' contributor. Otherwise only that contributor's rows with the given
                    ' seqsistema are copied. The first error ends the loop, and rows already
                    ' copied stay in place.
                    If row.Cells("cadastro").Value.ToString = "0" Or row.Cells("cadastro").Value.ToString = "" Then
                        wcadastro = 0
                        cmd.CommandText = "insert into tb_execucao_debitos_det(data_geracao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, data_inscricao, valor, correcao, multa, juros, valor_sugerido, livro, folha, ano_certidao, numero_certidao, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social, id_execucao) Select data_geracao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, data_inscricao, valor, correcao, multa, juros, valor_sugerido, livro, folha, ano_certidao, numero_certidao, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social, id_execucao from #temp_debitos where not numero_certidao is null and contribuinte = @contribuinte"
                        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wcontribuinte
                    Else
                        wcadastro = row.Cells("cadastro").Value
                        cmd.CommandText = "insert into tb_execucao_debitos_det(data_geracao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, data_inscricao, valor, correcao, multa, juros, valor_sugerido, livro, folha, ano_certidao, numero_certidao, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social, id_execucao) Select data_geracao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, data_inscricao, valor, correcao, multa, juros, valor_sugerido, livro, folha, ano_certidao, numero_certidao, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social, id_execucao from #temp_debitos where not numero_certidao is null and seqsistema = @seqsistema and contribuinte=@contribuinte"
                        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wcontribuinte
                    End If
                    cmd.ExecuteNonQuery()
                End If
            Next
        Catch ex As Exception
            MsgBox("Erro 105 - problemas na Geração: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one certificate header on conn and reports "" on success or "Erro" on any failure.
    ''' The caller advances certificate numbers only after "".
    ''' </summary>
    Public Function GravaExecucao_Debitos(ByVal id_execucao As Double, ByVal certidao_exercicio As Integer, ByVal certidao_numero As Double, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal valor_corrigido As Decimal, ByVal cpf_cnpj As String, ByVal rg_inscrestadual As String, ByVal endereco As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As Integer, ByVal estado As Integer, ByVal cep As String, ByVal setor As String, ByVal quadra As String, ByVal lote As String, ByVal razao_social As String, ByVal compromissario As String, ByVal end_correspondencia As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_execucao_debitos(id_execucao, certidao_exercicio, certidao_numero, contribuinte,sistema, cadastro, valor_corrigido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote, razao_social,compromissario,end_correspondencia) VALUES (@id_execucao,@certidao_exercicio,@certidao_numero,@contribuinte,@sistema,@cadastro,@valor_corrigido,@cpf_cnpj,@rg_inscrestadual, @endereco, @bairro, @complemento, @cidade, @estado, @cep, @setor, @quadra, @lote, @razao_social,@compromissario,@end_correspondencia)"
            cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            cmd.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = certidao_numero
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            cmd.Parameters.Add("@cpf_cnpj", SqlDbType.VarChar, 14).Value = cpf_cnpj
            cmd.Parameters.Add("@rg_inscrestadual", SqlDbType.VarChar, 20).Value = rg_inscrestadual
            cmd.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
            cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            cmd.Parameters.Add("@estado", SqlDbType.Int).Value = estado
            cmd.Parameters.Add("@cep", SqlDbType.VarChar, 15).Value = cep
            cmd.Parameters.Add("@setor", SqlDbType.VarChar, 10).Value = setor
            cmd.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
            cmd.Parameters.Add("@lote", SqlDbType.VarChar, 10).Value = lote
            cmd.Parameters.Add("@razao_social", SqlDbType.VarChar, 150).Value = razao_social
            ' An empty compromissario code is stored as NULL. A non-empty one is converted to
            ' BigInt when the command runs.
            If compromissario <> "" Then
                cmd.Parameters.Add("@compromissario", SqlDbType.BigInt).Value = compromissario
            Else
                cmd.Parameters.Add("@compromissario", SqlDbType.BigInt).Value = DBNull.Value
            End If
            cmd.Parameters.Add("@end_correspondencia", SqlDbType.VarChar, 255).Value = end_correspondencia
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ("")
        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function
    ''' <summary>
    ''' Inserts the execution header with the chosen filters and returns its new identity, which
    ''' ConsultaDivida's later steps use as id_execucao. Callers receive either a number or the
    ''' string "Erro".
    ''' </summary>
    Public Function GravaExecucao(ByVal sistema As Integer, ByVal exercicio_inicial As String, ByVal exercicio_final As String, ByVal executa_parcelamento As String, ByVal divida As String, ByVal valor_acima As Decimal, ByVal tipo_execucao As String, ByVal compromissario As Boolean, ByVal cpfrgcnpj As String, ByVal cadastro_ini As String, ByVal cadastro_fin As String)
        Try
            Dim result As Double = 0
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_execucao(data_geracao,usuario,sistema,exercicio_inicial,exercicio_final,executa_parcelamento,divida,valor_acima,tipo_execucao,compromissario,cadastro_ini,cadastro_fin,cpfrgcnpj) VALUES (@data_geracao,@usuario,@sistema,@exercicio_inicial,@exercicio_final,@executa_parcelamento,@divida,@valor_acima,@tipo_execucao,@compromissario,@cadastro_ini,@cadastro_fin,@cpfrgcnpj)"
            ' data_geracao comes from the form's TxtVencimento rather than the system clock, so it
            ' records the date the user picked.
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = FrmGerarExecucaoDivida.TxtVencimento.Value
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@exercicio_inicial", SqlDbType.VarChar, 4).Value = exercicio_inicial
            cmd.Parameters.Add("@exercicio_final", SqlDbType.VarChar, 4).Value = exercicio_final
            cmd.Parameters.Add("@executa_parcelamento", SqlDbType.VarChar, 20).Value = executa_parcelamento
            cmd.Parameters.Add("@divida", SqlDbType.VarChar, 20).Value = divida
            cmd.Parameters.Add("@valor_acima", SqlDbType.Decimal).Value = valor_acima
            cmd.Parameters.Add("@tipo_execucao", SqlDbType.VarChar, 20).Value = tipo_execucao
            cmd.Parameters.Add("@compromissario", SqlDbType.Bit).Value = compromissario
            cmd.Parameters.Add("@cadastro_ini", SqlDbType.VarChar, 15).Value = cadastro_ini
            cmd.Parameters.Add("@cadastro_fin", SqlDbType.VarChar, 15).Value = cadastro_fin
            cmd.Parameters.Add("@cpfrgcnpj", SqlDbType.VarChar, 5).Value = cpfrgcnpj
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' The identity is read while conn is still open, so SELECT @@IDENTITY runs on the same
            ' session as the insert. If no row was inserted, result stays 0.
            result = cmd.ExecuteNonQuery()
            If result > 0 Then
                result = fIdentity()
            End If
            conn.Close()
            Return (result)
        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            fIdentity = Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
            Return (fIdentity)
        Catch ex As Exception
            fIdentity = -99
        End Try
    End Function
    ''' <summary>
    ''' Proposes the next certificate number for WkExercicio: 1 when no financial row holds that
    ''' year, otherwise the highest number plus one. For example, a maximum of 57 gives 58.
    ''' </summary>
    Public Function BuscaNrCertidao()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim result As Integer
            Dim res As Integer = 0
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where ano_certidao = @ano_certidao"
            cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = WkExercicio
            cmd.Connection = conn
            cmd.CommandTimeout = 220
            If conn.State = ConnectionState.Closed Then conn.Open()
            res = cmd.ExecuteScalar
            conn.Close()
            ' If rows exist for the year but all their numbers are null, MAX returns NULL, the
            ' conversion fails, and the caller receives "Erro" after a message box.
            If res > 0 Then
                cmd.CommandText = "Select max(numero_certidao) from tb_cadastro_financeiro where ano_certidao = @ano_certidao"
                cmd.Connection = conn
                cmd.CommandTimeout = 120
                If conn.State = ConnectionState.Closed Then conn.Open()
                result = cmd.ExecuteScalar
                result = result + 1
                conn.Close()
            Else
                result = 1
            End If
            Return (result)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ("Erro")
        End Try
    End Function
    ''' <summary>
    ''' Loads the first tb_cadlig_agua record for the cadastro into the shared fields. Documents
    ''' come from the contributor passed in, not from the record. When nothing matches, every field
    ''' keeps whatever the caller set.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double, ByVal wcontribuinte As Double)
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim td As DataRow = ds.Tables(0).Rows(0)
                cpf_cnpj = BuscaCPFCNPJContribuinte(wcontribuinte)
                rg_inscrestadual = BuscaRGContribuinte(wcontribuinte)
                ' The street name comes from BuscaLogradouro, which returns "Erro" for an unknown
                ' or excluded code, so the text can read "Erro, N.º" plus the number.
                endereco = BuscaLogradouro(td("cod_logradouro")) & ", N.º " & td("numero").ToString
                If Not IsDBNull(td("bairro")) Then
                    bairro = td("bairro").ToString
                Else
                    bairro = ""
                End If
                If Not IsDBNull(td("complemento")) Then
                    complemento = td("complemento").ToString
                Else
                    complemento = ""
                End If
                If Not IsDBNull(td("cidade")) Then
                    cidade = td("cidade").ToString
                Else
                    cidade = 0
                End If
                If Not IsDBNull(td("UF")) Then
                    estado = td("uf").ToString
                Else
                    estado = 0
                End If
                If Not IsDBNull(td("cep")) Then
                    cep = td("cep").ToString
                Else
                    cep = ""
                End If
                If Not IsDBNull(td("cod_setor")) Then
                    setor = td("cod_setor").ToString
                Else
                    setor = ""
                End If
                If Not IsDBNull(td("quadra")) Then
                    quadra = td("quadra").ToString
                Else
                    quadra = ""
                End If
                If Not IsDBNull(td("lote")) Then
                    lote = td("lote").ToString
                Else
                    lote = ""
                End If
                razao_social = ""
                ' Builds the correspondence address from whichever delivery columns are non-null,
                ' in this order: street, ", N.º" number, "Bairro:", city name, "-" state
                ' abbreviation, "CEP:". Missing parts are skipped, and the text starts from the
                ' caller's value, which GerarCertidoes has cleared.
                If Not IsDBNull(td("endereco_entrega")) Then
                    end_correspondencia = td("endereco_entrega")
                End If
                If Not IsDBNull(td("numero_entrega")) Then
                    end_correspondencia = end_correspondencia & ", N.º " & td("numero_entrega")
                End If
                If Not IsDBNull(td("bairro_entrega")) Then
                    end_correspondencia = end_correspondencia & "  Bairro: " & td("bairro_entrega")
                End If
                If Not IsDBNull(td("cidade_entrega")) Then ' idcidade
                    end_correspondencia = end_correspondencia & "  " & BuscaCidade(td("cidade_entrega"))
                End If
                If Not IsDBNull(td("uf_entrega")) Then ' idestado
                    end_correspondencia = end_correspondencia & "-" & BuscaEstado(td("uf_entrega"))
                End If
                If Not IsDBNull(td("cep_entrega")) Then
                    end_correspondencia = end_correspondencia & "   CEP:" & td("cep_entrega")
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the first tb_cadastro_fiscal record for the cadastro. Documents come from the record's
    ''' contributor unless the record has its own CPF/CNPJ or state registration, which then take
    ''' precedence. A missing record or a null city or state shows a message and leaves the fields
    ''' as the caller set them.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim td As DataRow = ds.Tables(0).Rows(0)
                ' The contributor's document is fetched first and then overwritten when cpfcnpj is
                ' non-null, so the cadastro's own number wins.
                cpf_cnpj = BuscaCPFCNPJContribuinte(td("contribuinte"))
                If Not IsDBNull(td("cpfcnpj")) Then
                    cpf_cnpj = td("cpfcnpj")
                End If
                rg_inscrestadual = BuscaRGContribuinte(td("contribuinte"))
                If Not IsDBNull(td("inscr_estadual")) Then
                    rg_inscrestadual = td("inscr_estadual")
                End If
                endereco = BuscaLogradouro(td("logradouro")) & ", N.º " & td("numero").ToString
                bairro = td("bairro").ToString
                complemento = td("complemento").ToString
                cidade = td("cidade")
                estado = td("uf")
                cep = td("cep").ToString
                setor = ""
                quadra = ""
                lote = ""
                razao_social = td("razaosocial").ToString
                If Not IsDBNull(td("endereco_entrega")) Then ' endereco_entrega
                    end_correspondencia = td("endereco_entrega")
                End If
                If Not IsDBNull(td("numero_entrega")) Then ' numero_entrega
                    end_correspondencia = end_correspondencia & ", N.º " & td("numero_entrega")
                End If
                If Not IsDBNull(td("BAIRRO_entrega")) Then ' bairro_entrega
                    end_correspondencia = end_correspondencia & "  Bairro: " & td("bairro_entrega")
                End If
                If Not IsDBNull(td("cidade_entrega")) Then ' idcidade
                    end_correspondencia = end_correspondencia & "  " & BuscaCidade(td("cidade_entrega"))
                End If
                If Not IsDBNull(td("uf_entrega")) Then ' idestado
                    end_correspondencia = end_correspondencia & "-" & BuscaEstado(td("uf_entrega"))
                End If
                If Not IsDBNull(td("cep_entrega")) Then
                    end_correspondencia = end_correspondencia & "   CEP:" & td("cep_entrega")
                End If
            Else
                MsgBox("Cadastro: " & cadastro & " não encontrado!")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Turns a city id into its name, or "" when the id is unknown, because reading Rows(0) of an
    ''' empty table throws and the Catch returns "".
    ''' </summary>
    Public Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim cidade As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim td As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(td("cidnome")) Then
                cidade = td("cidnome").ToString
            End If
            Return (cidade)
        Catch ex As Exception
            Return ("")
        End Try
    End Function
    ''' <summary>
    ''' Turns a state id into its abbreviation, or "" when the id is unknown, by the same
    ''' empty-table path as BuscaCidade.
    ''' </summary>
    Public Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim estado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim td As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(td("estadosigla")) Then
                estado = td("estadosigla").ToString
            End If
            Return (estado)
        Catch ex As Exception
            Return ("")
        End Try
    End Function
    ''' <summary>
    ''' Loads the record for the given exercise and cadastro into the shared fields and records the
    ''' compromissario code. There is no Try, so a lookup failure reaches the caller.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal compromissario As Double)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim td As DataRow = ds.Tables(0).Rows(0)
            ' A compromissario argument of 0 takes documents from the record's contributor. Any
            ' other value is used as the contributor code for documents. Both callers pass their
            ' contributor here.
            If compromissario = 0 Then
                cpf_cnpj = BuscaCPFCNPJContribuinte(td("contribuinte"))
                rg_inscrestadual = BuscaRGContribuinte(td("contribuinte"))
            Else
                cpf_cnpj = BuscaCPFCNPJContribuinte(compromissario)
                rg_inscrestadual = BuscaRGContribuinte(compromissario)
            End If
            endereco = BuscaLogradouro(td("codigo_logradouro").ToString) & ", N.º " & td("numero").ToString
            bairro = td("bairro").ToString
            complemento = td("complemento").ToString
            If Not IsDBNull(td("cidade")) Then
                cidade = td("cidade").ToString
            Else
                cidade = 0
            End If
            If Not IsDBNull(td("uf")) Then
                estado = td("uf").ToString
            Else
                estado = 0
            End If
            cep = td("cep").ToString
            setor = td("codigo_setor").ToString
            quadra = td("quadra").ToString
            lote = td("lote_inscricao").ToString
            razao_social = ""
            ' Stored for GerarCertidoes, which writes it as the header's compromissario. An empty
            ' value becomes NULL there.
            If Not IsDBNull(td("codigocompromissario")) Then
                wcodcompromissario = td("codigocompromissario").ToString
            Else
                wcodcompromissario = ""
            End If
            If Not IsDBNull(td("endereco_entrega")) Then ' endereco_entrega
                end_correspondencia = td("endereco_entrega")
            End If
            If Not IsDBNull(td("numero_entrega")) Then ' numero_entrega
                end_correspondencia = end_correspondencia & ", N.º " & td("numero_entrega")
            End If
            If Not IsDBNull(td("bairro_entrega")) Then ' bairro_entrega
                end_correspondencia = end_correspondencia & "  Bairro: " & td("bairro_entrega")
            End If
            If Not IsDBNull(td("cidade_entrega")) Then ' idcidade
                end_correspondencia = end_correspondencia & "  " & BuscaCidade(td("cidade_entrega"))
            End If
            If Not IsDBNull(td("uf_entrega")) Then ' idestado
                end_correspondencia = end_correspondencia & "-" & BuscaEstado(td("uf_entrega"))
            End If
            If Not IsDBNull(td("cep_entrega")) Then
                end_correspondencia = end_correspondencia & "   CEP:" & td("cep_entrega")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the compromissario code for the exercise and cadastro as text, or "" when the record
    ''' or the code is missing. ConsultaDivida treats "" as "keep the original contributor".
    ''' </summary>
    Public Function BuscaCompromissarioIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim compromissario As String = ""
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select codigocompromissario from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim td As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(td("codigocompromissario")) Then
                compromissario = td("codigocompromissario")
            Else
                compromissario = ""
            End If
        End If
        Return (compromissario)
    End Function
    ''' <summary>
    ''' Answers "S" when the contributor has a non-empty RG, CPF or CNPJ, checked in that order with
    ''' the first hit winning, and "N" when all three are null or empty. An unknown code leaves
    ''' result at "".
    ''' </summary>
    Public Function VerificaRgCpf(ByVal contribuinte As Double)
        Dim result As String = ""
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select rg,cpf,cnpj from tb_contribuinte where codigo = @contribuinte", conn)
        da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim td As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(td("rg")) Then
                If td("rg") <> "" Then
                    result = "S"
                Else
                    result = "N"
                End If
            Else
                result = "N"
            End If
            If result = "N" Then
                If Not IsDBNull(td("cpf")) Then
                    If td("cpf") <> "" Then
                        result = "S"
                    Else
                        result = "N"
                    End If
                Else
                    result = "N"
                End If
            End If
            If result = "N" Then
                If Not IsDBNull(td("cnpj")) Then
                    If td("cnpj") <> "" Then
                        result = "S"
                    Else
                        result = "N"
                    End If
                Else
                    result = "N"
                End If
            End If
        End If
        Return (result)
    End Function
    ''' <summary>
    ''' Returns the contributor's name, or "Erro" when the code is unknown.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim Nome As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim td As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(td("nome")) Then
                Nome = td("nome").ToString
            End If
            Return (Nome)
        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor's document, or "" when the code is unknown.
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim CPF As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim td As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(td("cpf")) Then
                CPF = td("cpf").ToString
            End If
            ' A non-empty CNPJ replaces the CPF, so a contributor holding both reports the CNPJ. A
            ' null CNPJ converts to "" through ToString, so the combined test needs no
            ' short-circuit.
            If Not IsDBNull(td("cnpj")) And td("cnpj").ToString <> "" Then
                CPF = td("cnpj").ToString
            End If
            Return (CPF)
        Catch ex As Exception
            Return ("")
        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor's RG, or "" when it is null or the code is unknown.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim RG As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim td As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(td("rg")) Then
                RG = td("rg").ToString
            End If
            Return (RG)
        Catch ex As Exception
            Return ("")
        End Try
    End Function
    ''' <summary>
    ''' Fills the shared fields from the contributor's own record, using the same CNPJ-over-CPF rule
    ''' as BuscaCPFCNPJContribuinte. Errors are rethrown to the caller.
    ''' </summary>
    Public Sub BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim td As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(td("rg")) Then
                    rg_inscrestadual = td("rg").ToString
                End If
                If Not IsDBNull(td("cpf")) Then
                    cpf_cnpj = td("cpf").ToString
                End If
                If Not IsDBNull(td("cnpj")) And td("cnpj").ToString <> "" Then
                    cpf_cnpj = td("cnpj").ToString
                End If
                ' Here the street text is read directly from the contributor row instead of going
                ' through BuscaLogradouro. A null city or state makes the numeric assignment
                ' throw.
                endereco = td("logradouro").ToString & ", N.º " & td("numero").ToString
                bairro = td("bairro").ToString
                complemento = td("complemento").ToString
                cidade = td("cidade").ToString
                estado = td("uf").ToString
                cep = td("cep").ToString
                setor = ""
                quadra = ""
                lote = ""
                razao_social = ""
            Else
                ' An unknown contributor gets "0" for both documents and empty address fields, so
                ' the header is still written.
                rg_inscrestadual = "0"
                cpf_cnpj = "0"
                cpf_cnpj = "0"
                endereco = ""
                bairro = ""
                complemento = ""
                cidade = 0
                estado = 0
                cep = ""
                setor = ""
                quadra = ""
                lote = ""
                razao_social = ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the name of a live street for the code, or "Erro" when the code is unknown or
    ''' excluded.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim logradouro As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim td As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(td("nome")) Then
                logradouro = td("nome").ToString
            End If
            Return (logradouro)
        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function
    ''' <summary>
    ''' For each certificate header of the execution, creates a process and links the certificate's
    ''' detail parcels to it. Once linked, those parcels drop out of ConsultaDivida's selection.
    ''' </summary>
    Public Function GerarProcessosAutomatico(ByVal id_execucao As Double)
        Dim fexecucao As Double = 0
        Dim numerocertidao As Double = 0
        Dim anocertidao As Double = 0
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_execucao_debitos where id_execucao=@id_execucao order by certidao_exercicio,certidao_numero", conn)
        da.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
        da.Fill(ds)
        For Each Row As DataRow In ds.Tables(0).Rows
            numerocertidao = Row("certidao_numero").ToString
            anocertidao = Row("certidao_exercicio").ToString
            Dim cmdP As New SqlClient.SqlCommand("", conn)
            ' The process year and number are copied from the certificate year and number, and
            ' distribution and generation dates are both taken from the clock at insert time.
            cmdP.CommandText = "INSERT INTO tb_processo(ano_certidao,n_certidao,ano_processo,n_processo,data_distribuicao,observacao,data_geracao,usuario) VALUES (@ano_certidao,@n_certidao,@ano_processo,@n_processo,@data_distribuicao,@observacao,@data_geracao,@usuario)"
            cmdP.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = Row("certidao_exercicio").ToString
            cmdP.Parameters.Add("@n_certidao", SqlDbType.BigInt).Value = Row("certidao_numero").ToString
            cmdP.Parameters.Add("@ano_processo", SqlDbType.Int).Value = Row("certidao_exercicio").ToString
            cmdP.Parameters.Add("@n_processo", SqlDbType.VarChar).Value = Row("certidao_numero").ToString
            cmdP.Parameters.Add("@data_distribuicao", SqlDbType.Date).Value = Date.Now
            cmdP.Parameters.Add("@observacao", SqlDbType.VarChar).Value = "GERAÇÃO AUTOMATICA JUNTO A CDA"
            cmdP.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Date.Now
            cmdP.Parameters.Add("@usuario", SqlDbType.Int, 14).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then conn.Open()
            fexecucao = cmdP.ExecuteNonQuery
            If fexecucao > 0 Then
                ' The new process id becomes najuizamento for its parcels. If the insert affected
                ' no rows it stays 0, and if the identity read fails it is -99.
                fexecucao = fIdentity()
            End If
            conn.Close()

            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' Copies each detail parcel of this certificate with its amounts, situacao '1' and the
            ' detail's data_geracao as data_situacao. This is the link that ConsultaDivida's join
            ' looks for.
            cmd.CommandText = "INSERT INTO tb_processo_parcelas(najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor_parcela,correcao,multa,juros,situacao,data_situacao) select @najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,correcao,multa,juros,'1',data_geracao from tb_execucao_debitos_det where id_execucao = @id_execucao and ano_certidao= @ano_certidao and numero_certidao=@numero_certidao"
            cmd.Parameters.Add("@najuizamento", SqlDbType.BigInt).Value = fexecucao
            cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = anocertidao
            cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numerocertidao
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Next
        Return ("")
    End Function
End Class
