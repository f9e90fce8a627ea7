''' <summary>
''' Holds the data access and grid logic behind FrmAlteraContriFinan. It fills the pickers, loads
''' receivable entries into GridItens with updated values, and moves the checked entries to another
''' taxpayer while writing a log row for each one. It reads and writes the form's controls directly
''' through FrmAlteraContriFinan, so that form instance must be the one on screen. Every query runs
''' on the shared conn.
''' </summary>
Public Class DbAlteraContriFinan
    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta, CalculaJuros and VerificaCancelamentoDesconto, which
    ''' ConsultaDivida uses to bring open entries up to the chosen payment date.
    ''' </summary>
    Protected objGeral As dbGeral
    ''' <summary>
    ''' Source of the configured row colours; ConsultaDivida reads them once per query through
    ''' BuscarCores.
    ''' </summary>
    Protected objCor As dbConfigCores
    Private fonteCancelado As Font

    Public Sub New()
        objGeral = New dbGeral
        objCor = New dbConfigCores
    End Sub

    ''' <summary>
    ''' Binds CmbContribuinte to every taxpayer without dt_exclusao, sorted by name, showing nome
    ''' and returning codigo as SelectedValue. The catch is empty, so on any exception the combo
    ''' keeps whatever it was bound to before.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Dim dscontribuinte As System.Data.DataSet
        Dim uncontribuinte As System.Data.DataTable
        Dim cmdtextocontribuinte As String
        Try

            dscontribuinte = New System.Data.DataSet("TABELA")
            uncontribuinte = New System.Data.DataTable
            cmdtextocontribuinte = "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome"
            ' Fill opens conn itself when it is closed and closes it again afterwards, so no
            ' explicit Open is needed here.
            Dim adcontribuinte As New SqlClient.SqlDataAdapter(cmdtextocontribuinte, conn)
            adcontribuinte.Fill(dscontribuinte)
            FrmAlteraContriFinan.CmbContribuinte.DataSource = dscontribuinte.Tables(0).DefaultView
            FrmAlteraContriFinan.CmbContribuinte.DisplayMember = "nome"
            FrmAlteraContriFinan.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same query and binding as AlimentaContribuinte, but for CmbContribuinteNovo, the taxpayer
    ''' that receives the transfer. Each combo gets its own DataSet and DataView, so choosing a name
    ''' in one does not move the other.
    ''' </summary>
    Public Sub AlimentaContribuinteNovo()
        Dim dscontribuinte As System.Data.DataSet
        Dim uncontribuinte As System.Data.DataTable
        Dim cmdtextocontribuinte As String
        Try

            dscontribuinte = New System.Data.DataSet("TABELA")
            uncontribuinte = New System.Data.DataTable
            cmdtextocontribuinte = "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome"
            Dim adcontribuinte As New SqlClient.SqlDataAdapter(cmdtextocontribuinte, conn)
            adcontribuinte.Fill(dscontribuinte)
            FrmAlteraContriFinan.CmbContribuinteNovo.DataSource = dscontribuinte.Tables(0).DefaultView
            FrmAlteraContriFinan.CmbContribuinteNovo.DisplayMember = "nome"
            FrmAlteraContriFinan.CmbContribuinteNovo.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Binds pnParcelamento to tb_sistemas, showing each row as "codigo - descricao" through the
    ''' computed column coluna12 and returning codigo. As in the loaders above, any exception leaves
    ''' the combo as it was.
    ''' </summary>
    Public Sub AlimentaSistema()


        Try
            Dim cmdsql As String = ""

            ' When wkUsuarioAgua is exactly "Sim" the list is limited to codigo 1 and 6; any other
            ' value of the flag shows every system.
            If wkUsuarioAgua = "Sim" Then
                cmdsql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas " & _
                             "where codigo=1 or codigo=6 order by codigo"
            Else
                cmdsql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas " & _
                             "order by codigo"
            End If

            Dim dssistema As System.Data.DataSet

            dssistema = New System.Data.DataSet("TABELA")

            Dim ussistema As System.Data.DataTable

            ussistema = New System.Data.DataTable
            Dim adsistema As New SqlClient.SqlDataAdapter(cmdsql, conn)
            adsistema.Fill(dssistema)
            FrmAlteraContriFinan.pnParcelamento.DataSource = dssistema.Tables(0).DefaultView
            FrmAlteraContriFinan.pnParcelamento.DisplayMember = "coluna12"
            FrmAlteraContriFinan.pnParcelamento.ValueMember = "codigo"

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Checks or clears the "seleciona" cell of every grid row; GravarTransferencia and
    ''' VerificaSelecao later act only on rows where that cell is True.
    ''' </summary>
    Sub MarcarTodos(ByVal opcao As Boolean)
        For Each row As DataGridViewRow In FrmAlteraContriFinan.GridItens.Rows()
            If opcao = True Then
                row.Cells("seleciona").Value = True
            Else
                row.Cells("seleciona").Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the contribuinte that owns a register, or 0 when no row is found. Sistema 2 is
    ''' looked up in tb_cadastro_iptu for the current WkExercicio and the given cadastro; every
    ''' other sistema goes to tb_cadastro_financeiro by sistema and seqsistema. In both cases the
    ''' first row returned is taken.
    ''' </summary>
    Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim dscontribuinte As New DataSet
        Dim drcontribuinte As DataRow
        Dim dacontribuinte As SqlClient.SqlDataAdapter
        Dim sqlstring As String = ""
        If sistema = 2 Then
            dacontribuinte = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            dacontribuinte.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            dacontribuinte.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            dacontribuinte = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            dacontribuinte.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dacontribuinte.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        dacontribuinte.Fill(dscontribuinte)
        If dscontribuinte.Tables(0).Rows.Count > 0 Then
            drcontribuinte = dscontribuinte.Tables(0).Rows(0)
            ' The value goes through ToString before conversion, so a NULL contribuinte becomes an
            ' empty string and the conversion to Integer throws.
            contribuinte = CType(drcontribuinte("contribuinte").ToString, Integer)
        End If
        Return contribuinte
    End Function

    ''' <summary>
    ''' Checks only that a taxpayer code exists, including excluded ones, because dt_exclusao is not
    ''' tested. Returns "Erro" when count(*) is zero and an empty string otherwise.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Double)
        Dim cmdaux As SqlClient.SqlCommand
        cmdaux = New SqlClient.SqlCommand("", conn)
        Dim wkvalor As Integer
        cmdaux.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmdaux.Parameters.Add("@codigo", SqlDbType.Float).Value = codigo
        cmdaux.Connection = conn


        ' Opens conn only if it is closed, but closes it unconditionally after the scalar, so
        ' callers cannot rely on conn staying open across this call.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        wkvalor = cmdaux.ExecuteScalar()
        conn.Close()
        If wkvalor = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Resets every filter, both taxpayer pickers and the system picker, and empties GridItens, so
    ''' a following GravarTransferencia finds no checked rows.
    ''' </summary>
    Public Sub Limpar()

        FrmAlteraContriFinan.TxtConsulta.Text = ""
        FrmAlteraContriFinan.TxtContribuinte.Text = ""
        FrmAlteraContriFinan.CmbContribuinte.SelectedValue = -1
        FrmAlteraContriFinan.TxtContribuinteNovo.Text = ""
        FrmAlteraContriFinan.CmbContribuinteNovo.SelectedValue = -1
        FrmAlteraContriFinan.pnParcelamento.SelectedValue = -1
        FrmAlteraContriFinan.TxtCadastro.Text = ""
        FrmAlteraContriFinan.TxtCadastroFinal.Text = ""
        FrmAlteraContriFinan.TxtAno.Text = ""
        FrmAlteraContriFinan.TxtMes.Text = ""
        FrmAlteraContriFinan.TxtParcela.Text = ""
        FrmAlteraContriFinan.TxtCodDivida.Text = ""
        FrmAlteraContriFinan.TxtCodSubDivida.Text = ""
        FrmAlteraContriFinan.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Builds the debt query from the filter arguments and rebuilds GridItens from its result. Text
    ''' filters take effect only when non-empty; the Boolean flags add fixed conditions. For open
    ''' entries, the row's updated value is computed against Pagamento with the checked components
    ''' (correction, fine, interest). Each row is then coloured by status.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal cadastrofinal As String, ByVal ano As String, ByVal anofinal As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal Todos As Boolean, ByVal Pago As Boolean, ByVal Receber As Boolean, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal ch_divida As Boolean, ByVal ch_parcelamento As Boolean, ByVal ano_certidao As String, ByVal numero_certidao As String, ByVal nCDA As Boolean)
        ' Nothing and "" compare equal for strings in VB, so this turns a missing system into ""
        ' before the tests below.
        If sistema = Nothing Then
            sistema = ""
        End If
        Dim n As Integer = 0
        Dim dias As Integer = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim outrosacresc As Decimal = 0
        Dim valorcancelado As Decimal = 0
        Dim valororiginal As Decimal = 0
        Dim valorcorrigido As Decimal = 0
        Dim datainscricao As String = ""
        Dim vencimento As Date
        Dim tipobaixa As String = ""
        Dim cor_divida_ativa As System.Drawing.Color = Drawing.Color.Empty
        Dim cor_divida_exercicio As System.Drawing.Color = Drawing.Color.Empty
        Dim cor_parcelamento As System.Drawing.Color = Drawing.Color.Empty
        Dim cor_cda As System.Drawing.Color = Drawing.Color.Empty
        Dim cor_ajuizamento As System.Drawing.Color = Drawing.Color.Empty

        ' Colours are resolved once per query. A key whose valor is blank or a single space keeps
        ' Color.Empty, which leaves the grid's default background for that status.
        Dim tableCor As DataTable = objCor.BuscarCores()

        If tableCor.Rows.Count > 0 Then
            For Each rowCor As DataRow In tableCor.Rows
                Select Case rowCor("chave")
                    Case ("DividaAtiva")
                        ' Color.FromName accepts any string; a name that is not a known colour
                        ' yields a colour whose ARGB components are all zero.
                        If rowCor("valor") <> " " And rowCor("valor") <> "" Then cor_divida_ativa = System.Drawing.Color.FromName(rowCor("valor"))
                    Case ("DividaExercicio")
                        If rowCor("valor") <> " " And rowCor("valor") <> "" Then cor_divida_exercicio = System.Drawing.Color.FromName(rowCor("valor"))
                    Case ("Parcelamento")
                        If rowCor("valor") <> " " And rowCor("valor") <> "" Then cor_parcelamento = System.Drawing.Color.FromName(rowCor("valor"))
                    Case ("CDA")
                        If rowCor("valor") <> " " And rowCor("valor") <> "" Then cor_cda = System.Drawing.Color.FromName(rowCor("valor"))
                    Case ("Ajuizamento")
                        If rowCor("valor") <> " " And rowCor("valor") <> "" Then cor_ajuizamento = System.Drawing.Color.FromName(rowCor("valor"))
                End Select
            Next
        End If

        Dim dsDivida As System.Data.DataSet
        dsDivida = New System.Data.DataSet("TabelaDivida")
        ' Base query: each financial entry is left-joined to tb_processo by certificate year and
        ' number, then to tb_processo_parcelas on the entry's full key plus that process's
        ' najuizamento. As a result, najuizamento is non-null only for entries listed in a process
        ' for their own certificate. The where clause starts with a real condition so every filter
        ' below can be appended with " and".
        Dim sqlVr As String = "Select finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela," & _
                    "finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.valor_pago,finan.data_inscricao_divida,finan.valor_cancelado,finan.pagamento,finan.data_parcelamento,finan.nossonumero,finan.data_cancelamento,finan.numero_certidao,processo.najuizamento,finan.tipo_baixa,finan.data_inclusao_divida," & _
                    "finan.ano_certidao,finan.data_credito,finan.id_banco_baixa,finan.desconto_parcelamento as desconto,finan.valor_desconto," & _
                    "finan.valor_correcao,finan.valor_multa,finan.valor_juros,finan.valor_outros " & _
                    "from tb_cadastro_financeiro as finan " & _
                    "left join tb_processo p " & _
                    "on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao " & _
                    "left outer join tb_processo_parcelas as processo " & _
                    "on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and " & _
                    "finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and " & _
                    "finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and " & _
                    "p.najuizamento = processo.najuizamento) where not finan.sistema is null"


        ' Each placeholder added here needs the matching parameter added after the adapter is
        ' built; a placeholder without its parameter makes the query fail at Fill.
        If contribuinte <> "" Then
            sqlVr = sqlVr & " and finan.contribuinte = @contribuinte"
        End If

        If sistema <> "" Then
            sqlVr = sqlVr & " and finan.sistema = @sistema"
        End If

        ' Register filter: with both ends given it is an inclusive range, e.g. cadastro 100 and
        ' cadastrofinal 150 give seqsistema >= 100 and <= 150. With only one end given, that end
        ' is matched exactly.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                sqlVr = sqlVr & " and finan.seqsistema = @cadastro"
            Else
                sqlVr = sqlVr & " and finan.seqsistema >= @cadastro"
            End If
        End If

        If cadastrofinal <> "" Then
            If cadastro = "" Then
                sqlVr = sqlVr & " and finan.seqsistema = @cadastrofinal"
            Else
                sqlVr = sqlVr & " and finan.seqsistema <= @cadastrofinal"
            End If
        End If

        ' Year filter follows the same pattern: ano and anofinal both given form an inclusive
        ' range, and a single end matches only that year.
        If ano <> "" And anofinal <> "" Then
            If ano <> "" Then
                sqlVr = sqlVr & " and finan.ano >= @ano and finan.ano <=@anofinal"
            End If

        Else
            If ano <> "" Then
                sqlVr = sqlVr & " and finan.ano = @ano"
            End If

            If anofinal <> "" Then
                sqlVr = sqlVr & " and finan.ano = @anofinal"
            End If
        End If

        If mes <> "" Then
            sqlVr = sqlVr & " and finan.mes = @mes"
        End If

        If parcela <> "" Then
            sqlVr = sqlVr & " and finan.parcela = @parcela"
        End If

        If ano_certidao <> "" Then
            sqlVr = sqlVr & " and finan.ano_certidao = @ano_certidao"
        End If

        If numero_certidao <> "" Then
            sqlVr = sqlVr & " and finan.numero_certidao = @numero_certidao"
        End If

        ' nCDA keeps entries without a certificate number, treating NULL and 0 alike.
        If nCDA Then
            sqlVr = sqlVr & " and (finan.numero_certidao is null or finan.numero_certidao=0)"
        End If

        If coddivida <> "" Then
            sqlVr = sqlVr & " and finan.cddivida = @coddivida"
        End If

        If codsubdivida <> "" Then
            sqlVr = sqlVr & " and finan.cdsubdivida = @codsubdivida"
        End If


        ' Pago keeps entries with a payment date, a positive valor_pago and no cancellation date.
        If Pago Then
            sqlVr = sqlVr & " and not finan.pagamento is null and (finan.data_parcelamento is null  or finan.valor_pago>0) and finan.data_cancelamento is null and finan.valor_pago > 0"
        End If

        ' Receber keeps unpaid entries with parcela above zero. The same flag later forces the
        ' value update for every returned row.
        If Receber Then
            sqlVr = sqlVr & " and finan.pagamento is null and finan.parcela > 0"
        End If

        If ch_divida Then
            sqlVr = sqlVr & " and not finan.data_inscricao_divida is null"
        End If

        ' A cddivida above zero is also what the row colouring below treats as parcelamento.
        If ch_parcelamento Then
            sqlVr = sqlVr & " and finan.cddivida > 0"
        End If

        ' Grid rows appear in this order: taxpayer, register, year, debt codes, month,
        ' installment.
        sqlVr = sqlVr & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"

        ' Parameters are typed explicitly and the string filters are converted when the command
        ' executes, so non-numeric text in a numeric filter fails at Fill rather than here.
        Dim adDivida As New SqlClient.SqlDataAdapter(sqlVr, conn)
        If contribuinte <> "" Then
            adDivida.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        End If
        If sistema <> "" Then
            adDivida.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        End If
        If cadastro <> "" Then
            adDivida.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If
        If ano <> "" Then
            adDivida.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        End If
        If anofinal <> "" Then
            adDivida.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
        End If
        If mes <> "" Then
            adDivida.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        End If
        If parcela <> "" Then
            adDivida.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        End If
        If coddivida <> "" Then
            adDivida.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
        End If
        If codsubdivida <> "" Then
            adDivida.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
        End If
        If ano_certidao <> "" Then
            adDivida.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
        End If

        If numero_certidao <> "" Then
            adDivida.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_certidao
        End If

        If cadastrofinal <> "" Then
            adDivida.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
        End If
        ' Allows two minutes for broad queries over the financial table instead of the default 30
        ' seconds.
        adDivida.SelectCommand.CommandTimeout = 120
        adDivida.Fill(dsDivida)

        ' The grid is cleared first so that grid row index n below lines up with each row added in
        ' this loop.
        FrmAlteraContriFinan.GridItens.Rows.Clear()
        For Each Wrow As DataRow In dsDivida.Tables(0).Rows
            ' Entries with a recorded valor_pago of zero and parcela 0 are skipped entirely; they
            ' get no grid row and do not advance n.
            If Not IsDBNull(Wrow("valor_pago")) Then
                If Wrow("valor_pago") = 0 And CType(Wrow("parcela").ToString(), Double) = 0 Then
                    Continue For
                End If
            End If

            Dim objrow As New DataGridViewRow
            ' NULL valor_cancelado and NULL valor both count as zero.
            If Not IsDBNull(Wrow("valor_cancelado")) Then
                valorcancelado = CType(Wrow("valor_cancelado").ToString, Decimal)
            Else
                valorcancelado = New Decimal
            End If
            If Not IsDBNull(Wrow("valor")) Then
                valororiginal = CType(Wrow("valor").ToString, Decimal)
            Else
                valororiginal = New Decimal
            End If
            If Not IsDBNull(Wrow("data_inscricao_divida")) Then
                datainscricao = Wrow("data_inscricao_divida").ToString
            Else
                datainscricao = ""
            End If

            ' tipo_baixa codes map to labels as follows: "0" is manual, "2" is Dam - manual, any
            ' other non-null value is importação, and NULL is blank.
            If Not IsDBNull(Wrow("tipo_baixa")) Then
                If Wrow("tipo_baixa").ToString = "0" Then
                    tipobaixa = "manual"
                Else
                    If Wrow("tipo_baixa").ToString = "2" Then
                        tipobaixa = "Dam - manual"
                    Else
                        tipobaixa = "importação"
                    End If
                End If
            Else
                tipobaixa = ""
            End If

            ' The net value is valor minus valor_cancelado. For example, 100.00 with 20.00
            ' cancelled is shown and updated as 80.00.
            valororiginal = valororiginal - valorcancelado
            valorcorrigido = New Decimal
            correcao = 0
            multa = 0
            juros = 0
            ' The update runs only when the Receber filter is on, or when the entry is unpaid with
            ' parcela above zero. For other rows valorcorrigido stays at zero.
            If Receber Or (IsDBNull(Wrow("pagamento")) And Wrow("parcela") > 0) Then
                ' vencimento is parsed from its string form, so a NULL due date on a row that
                ' reaches this point makes the conversion throw.
                vencimento = CType(Wrow("vencimento").ToString, Date)
                ' Nothing is added when the payment date is on or before the due date; the else
                ' branch zeroes every component and keeps the net value.
                If Pagamento > vencimento Then
                    If chcorrecao Then
                        correcao = objGeral.CalculaCorrecao(vencimento, Pagamento, valororiginal)
                        ' Correction is added first because fine and interest are computed on the
                        ' corrected base. For example, 80.00 plus a correction of 4.00 gives 84.00
                        ' as the base passed to CalculaMulta.
                        valorcorrigido = valororiginal + correcao
                    Else
                        valorcorrigido = valororiginal
                    End If
                    ' Days late are counted in calendar days. When the count is more than two and
                    ' the due date fell on a weekend, the weekend days before the next business
                    ' day are removed. For example, a Saturday due date paid ten days later turns
                    ' dias 10 into 8.
                    dias = DateDiff(DateInterval.Day, vencimento, Pagamento)
                    If dias > 2 Then
                        Dim dia_semana As Integer = Weekday(vencimento)
                        If dia_semana = vbSunday Or dia_semana = vbSaturday Then
                            If dia_semana = vbSunday Then
                                dias = dias - 1
                            End If
                            If dia_semana = vbSaturday Then
                                dias = dias - 2
                            End If
                        End If
                    End If
                    If chmulta Then
                        multa = objGeral.CalculaMulta(vencimento, Pagamento, valorcorrigido, dias, datainscricao, 0, valororiginal)
                    Else
                        multa = 0
                    End If
                    ' The fine is accumulated before interest so that the interest base can
                    ' include it.
                    valorcorrigido = valorcorrigido + multa

                    If chjuros Then
                        ' When WkAcumulaMulta starts with "1", interest is computed on the
                        ' corrected value without the fine; otherwise on the corrected value plus
                        ' the fine. For example, base 84.00 and fine 1.68 give a base of 84.00 or
                        ' 85.68.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            juros = objGeral.CalculaJuros(vencimento, Pagamento, valorcorrigido - multa, dias, datainscricao)
                        Else
                            juros = objGeral.CalculaJuros(vencimento, Pagamento, valorcorrigido, dias, datainscricao)
                        End If
                    Else
                        juros = 0
                    End If
                    valorcorrigido = valorcorrigido + juros
                Else
                    dias = 0
                    correcao = 0
                    multa = 0
                    juros = 0
                    valorcorrigido = valororiginal
                End If
                ' A positive parcelamento discount is added back to both juros and the updated
                ' total when VerificaCancelamentoDesconto returns "S" for this entry's sistema,
                ' seqsistema and debt codes at Pagamento.
                If Not IsDBNull(Wrow("desconto")) Then
                    If Wrow("desconto") > 0 Then
                        If objGeral.VerificaCancelamentoDesconto(Wrow("sistema"), Wrow("seqsistema"), Wrow("cddivida"), Wrow("cdsubdivida"), Pagamento) = "S" Then
                            juros = juros + Wrow("desconto")
                            valorcorrigido = valorcorrigido + Wrow("desconto")
                        End If
                    End If
                End If
            End If

            ' Cells are added by position, so this sequence must match the grid's column order.
            ' GravarTransferencia later reads the cells by column name (seleciona, contribuinte,
            ' sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida), so a reordering here
            ' would feed it the wrong values.
            Dim chkbox As New DataGridViewCheckBoxCell
            chkbox.Value = False
            objrow.Cells.Add(chkbox)

            Dim txtcontribuinte As New DataGridViewTextBoxCell
            txtcontribuinte.Value = Wrow("contribuinte").ToString
            objrow.Cells.Add(txtcontribuinte)

            Dim txtsistema As New DataGridViewTextBoxCell
            txtsistema.Value = Wrow("sistema").ToString
            objrow.Cells.Add(txtsistema)

            Dim txtcadastro As New DataGridViewTextBoxCell
            txtcadastro.Value = Wrow("seqsistema").ToString
            objrow.Cells.Add(txtcadastro)

            Dim txtano As New DataGridViewTextBoxCell
            txtano.Value = Wrow("ano").ToString
            objrow.Cells.Add(txtano)

            Dim txtmes As New DataGridViewTextBoxCell
            txtmes.Value = Wrow("mes").ToString
            objrow.Cells.Add(txtmes)

            Dim txtparcela As New DataGridViewTextBoxCell
            txtparcela.Value = Wrow("parcela").ToString
            objrow.Cells.Add(txtparcela)

            Dim txtcddivida As New DataGridViewTextBoxCell
            txtcddivida.Value = Wrow("cddivida").ToString
            objrow.Cells.Add(txtcddivida)

            Dim txtcdsubdivida As New DataGridViewTextBoxCell
            txtcdsubdivida.Value = Wrow("cdsubdivida").ToString
            objrow.Cells.Add(txtcdsubdivida)

            Dim txtvalor As New DataGridViewTextBoxCell
            ' Shows the net value after cancellations, not the stored valor.
            txtvalor.Value = valororiginal
            objrow.Cells.Add(txtvalor)

            Dim txtvencimento As New DataGridViewTextBoxCell
            txtvencimento.Value = Wrow("vencimento").ToString
            objrow.Cells.Add(txtvencimento)

            Dim txtvrpago As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("valor_pago")) Then
                txtvrpago.Value = Wrow("valor_pago").ToString
            Else
                txtvrpago.Value = "0,00"
            End If
            objrow.Cells.Add(txtvrpago)

            Dim txtdtpagoamento As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("pagamento")) Then
                txtdtpagoamento.Value = Wrow("pagamento").ToString
            Else
                txtdtpagoamento.Value = ""
            End If
            objrow.Cells.Add(txtdtpagoamento)

            Dim txtvalorcorrigido As New DataGridViewTextBoxCell
            txtvalorcorrigido.Value = valorcorrigido
            objrow.Cells.Add(txtvalorcorrigido)

            Dim txtdatainscricao As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("data_inscricao_divida")) Then
                txtdatainscricao.Value = Wrow("data_inscricao_divida").ToString
            Else
                txtdatainscricao.Value = ""
            End If
            objrow.Cells.Add(txtdatainscricao)

            Dim txtdataparcelamento As New DataGridViewTextBoxCell
            ' The parcelamento date is shown only for entries that have no cancellation date.
            If Not IsDBNull(Wrow("data_parcelamento")) And IsDBNull(Wrow("data_cancelamento")) Then
                txtdataparcelamento.Value = Wrow("data_parcelamento").ToString
            Else
                txtdataparcelamento.Value = ""
            End If
            objrow.Cells.Add(txtdataparcelamento)


            Dim txtnossonumero As New DataGridViewTextBoxCell
            txtnossonumero.Value = Wrow("nossonumero").ToString
            objrow.Cells.Add(txtnossonumero)

            Dim txtdt_cancelamento As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("data_cancelamento")) Then
                txtdt_cancelamento.Value = Wrow("data_cancelamento").ToString
            Else
                txtdt_cancelamento.Value = ""
            End If
            objrow.Cells.Add(txtdt_cancelamento)

            Dim txtnumero_certidao As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("numero_certidao")) Then
                txtnumero_certidao.Value = Wrow("numero_certidao").ToString
            Else
                txtnumero_certidao.Value = ""
            End If
            objrow.Cells.Add(txtnumero_certidao)


            Dim txtajuizamento As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("najuizamento")) Then
                txtajuizamento.Value = Wrow("najuizamento").ToString
            Else
                txtajuizamento.Value = ""
            End If
            objrow.Cells.Add(txtajuizamento)

            Dim txttipo_baixa As New DataGridViewTextBoxCell
            txttipo_baixa.Value = tipobaixa
            objrow.Cells.Add(txttipo_baixa)

            Dim txtdt_inclusao_divida As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("data_inclusao_divida")) Then
                txtdt_inclusao_divida.Value = Wrow("data_inclusao_divida").ToString
            Else
                txtdt_inclusao_divida.Value = ""
            End If
            objrow.Cells.Add(txtdt_inclusao_divida)

            Dim txtcertidao As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("numero_certidao")) Then
                ' The certificate is shown as ano/numero. Only numero_certidao is tested, so a
                ' NULL year appears as an empty prefix before the slash.
                txtcertidao.Value = Wrow("ano_Certidao").ToString() & "/" & Wrow("numero_Certidao").ToString()
            Else
                txtcertidao.Value = ""
            End If
            objrow.Cells.Add(txtcertidao)

            'campo data credito id_banco_baixa
            Dim txtdataCredito As New DataGridViewTextBoxCell
            txtdataCredito.Value = Wrow("data_credito").ToString()
            objrow.Cells.Add(txtdataCredito)

            Dim id_banco_baixa As New DataGridViewTextBoxCell
            id_banco_baixa.Value = Wrow("id_banco_baixa").ToString()
            objrow.Cells.Add(id_banco_baixa)


            Dim valor_desconto As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("valor_desconto")) Then
                valor_desconto.Value = Wrow("valor_desconto").ToString
            Else
                valor_desconto.Value = 0
            End If
            objrow.Cells.Add(valor_desconto)

            Dim valor_correcao As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("valor_correcao")) Then
                ' The correction, fine and interest cells show the stored amount plus the one
                ' computed in this pass; a NULL stored amount counts as zero.
                valor_correcao.Value = CType(Wrow("valor_correcao").ToString, Double) + CType(correcao, Double)
            Else
                valor_correcao.Value = New Decimal + correcao
            End If
            objrow.Cells.Add(valor_correcao)

            Dim valor_multa As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("valor_multa")) Then
                valor_multa.Value = CType(Wrow("valor_multa").ToString, Double) + CType(multa, Double)
            Else
                valor_multa.Value = New Decimal + multa
            End If
            objrow.Cells.Add(valor_multa)

            Dim valor_juros As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("valor_juros")) Then
                valor_juros.Value = CType(Wrow("valor_juros").ToString, Double) + CType(juros, Double)
            Else
                valor_juros.Value = New Decimal + juros
            End If
            objrow.Cells.Add(valor_juros)

            Dim valor_outros As New DataGridViewTextBoxCell
            If Not IsDBNull(Wrow("valor_outros")) Then
                ' valor_outros, like valor_desconto, is shown as stored, without any amount
                ' computed in this pass; NULL shows 0.
                valor_outros.Value = Wrow("valor_outros").ToString
            Else
                valor_outros.Value = 0
            End If
            objrow.Cells.Add(valor_outros)

            ' The row lands at index n because the grid was cleared before the loop and only added
            ' rows increment n.
            FrmAlteraContriFinan.GridItens.Rows.Add(objrow)


            ' Lets the form repaint and handle messages between rows during a long load.
            Application.DoEvents()


            ' Colour precedence follows the order of these assignments: ajuizamento overrides CDA,
            ' which overrides parcelamento, which overrides the divida ativa or exercicio base
            ' colour.
            If Not IsDBNull(Wrow("data_inscricao_divida")) Then
                FrmAlteraContriFinan.GridItens.Rows(n).DefaultCellStyle.BackColor = cor_divida_ativa
            Else
                FrmAlteraContriFinan.GridItens.Rows(n).DefaultCellStyle.BackColor = cor_divida_exercicio
            End If

            If Wrow("cddivida") > 0 Then
                FrmAlteraContriFinan.GridItens.Rows(n).DefaultCellStyle.BackColor = cor_parcelamento
            End If

            ' Cancelled entries keep their colour and get a fixed 8-point sans-serif strikeout
            ' font.
            If Not IsDBNull(Wrow("data_cancelamento")) Then
                Dim fgA As Font
                fgA = FrmAlteraContriFinan.GridItens.DefaultCellStyle.Font
                If fonteCancelado Is Nothing Then fonteCancelado = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Strikeout)
                FrmAlteraContriFinan.GridItens.Rows(n).DefaultCellStyle.Font = _
                fonteCancelado
            End If

            If Not IsDBNull(Wrow("numero_certidao")) Then
                FrmAlteraContriFinan.GridItens.Rows(n).DefaultCellStyle.BackColor = cor_cda
            End If

            ' najuizamento comes from the process join, so only entries listed in a process for
            ' their own certificate get the ajuizamento colour.
            If Not IsDBNull(Wrow("najuizamento")) Then
                FrmAlteraContriFinan.GridItens.Rows(n).DefaultCellStyle.BackColor = cor_ajuizamento
            End If

            n = n + 1
        Next

    End Sub

    ''' <summary>
    ''' Returns "S" when at least one row's seleciona cell is True, and an empty string when none is
    ''' or the grid is empty.
    ''' </summary>
    Public Function VerificaSelecao()
        Dim selecionou As String = ""
        For Each row As DataGridViewRow In FrmAlteraContriFinan.GridItens.Rows()
            If row.Cells("seleciona").Value = True Then
                selecionou = "S"
            End If
        Next
        Return selecionou
    End Function


    ''' <summary>
    ''' Moves every checked grid row to novocontribuinte. For each row, AlteraContribuinteFinan
    ''' updates the entry matched by the old taxpayer and the entry's full key, and only if that
    ''' succeeds does GravarFinanceiroAlteracao log it. Each row runs as its own pair of commands,
    ''' so entries handled before a failure stay moved.
    ''' </summary>
    Public Function GravarTransferencia(ByVal novocontribuinte As Integer)
        Try
            Dim retorno As String = ""
            Dim erro As String = ""
            Dim contribuinte_antigo As Integer = 0
            Dim sistema As Integer = 0
            Dim cadastro As Double = 0
            Dim ano As Integer = 0
            Dim mes As Integer = 0
            Dim parcela As Integer = 0
            Dim cddivida As Integer = 0
            Dim cdsubdivida As Integer = 0

            For Each row As DataGridViewRow In FrmAlteraContriFinan.GridItens.Rows()
                If row.Cells("seleciona").Value = True Then
                    ' The cells hold strings written by ConsultaDivida, and these assignments
                    ' convert them to the declared numeric types. A conversion failure lands in
                    ' the catch, which returns "Erro" for the whole call.
                    contribuinte_antigo = row.Cells("contribuinte").Value
                    sistema = row.Cells("sistema").Value
                    cadastro = row.Cells("cadastro").Value
                    ano = row.Cells("ano").Value
                    mes = row.Cells("mes").Value
                    parcela = row.Cells("parcela").Value
                    cddivida = row.Cells("cddivida").Value
                    cdsubdivida = row.Cells("cdsubdivida").Value

                    ' retorno is reassigned for each checked row, and any failure is kept in erro,
                    ' which is returned instead; with no checked rows it stays empty.
                    retorno = AlteraContribuinteFinan(novocontribuinte, contribuinte_antigo, sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)

                    If retorno = "" Then
                        retorno = GravarFinanceiroAlteracao(novocontribuinte, contribuinte_antigo, sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
                    End If
                    If retorno <> "" Then erro = retorno

                End If

            Next

            If erro <> "" Then Return erro
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reassigns one entry to contribuinte_novo. The where clause also requires the current
    ''' contribuinte, so an entry already moved elsewhere matches nothing. The rows-affected count
    ''' is not checked: "" means the command ran and "Erro" means it threw.
    ''' </summary>
    Public Function AlteraContribuinteFinan(ByVal contribuinte_novo As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim cmdaux As SqlClient.SqlCommand
            cmdaux = New SqlClient.SqlCommand("", conn)
            cmdaux.CommandText = "update tb_cadastro_financeiro set contribuinte=@contribuinte_novo where " & _
                "contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and " & _
                "ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmdaux.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmdaux.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdaux.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmdaux.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmdaux.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmdaux.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmdaux.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmdaux.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmdaux.Parameters.Add("@contribuinte_novo", SqlDbType.Int).Value = contribuinte_novo
            ' conn is opened if needed and closed after each statement, so consecutive calls from
            ' GravarTransferencia reopen it every time.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmdaux.ExecuteNonQuery()
            conn.Close()
            cmdaux = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Writes an audit row with the current date and time, WkCodUsuario, and both the previous and
    ''' the new taxpayer for the entry's key. Returns "" on success and "Erro" if the insert throws.
    ''' </summary>
    Public Function GravarFinanceiroAlteracao(ByVal contribuinte_novo As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim cmdaux As SqlClient.SqlCommand
            cmdaux = New SqlClient.SqlCommand("", conn)
            cmdaux.CommandText = "insert into tb_financeiro_altera_contri(data_alteracao,usuario,novo_contribuinte,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida) values " & _
                "(@data_alteracao,@usuario,@novo_contribuinte,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida) "
            cmdaux.Parameters.Add("@data_alteracao", SqlDbType.DateTime).Value = Now
            cmdaux.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmdaux.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmdaux.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdaux.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmdaux.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmdaux.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmdaux.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmdaux.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmdaux.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmdaux.Parameters.Add("@novo_contribuinte", SqlDbType.Int).Value = contribuinte_novo
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmdaux.ExecuteNonQuery()
            conn.Close()
            cmdaux = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
