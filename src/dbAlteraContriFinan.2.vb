' Supports a form that moves financial entries in tb_cadastro_financeiro from one contribuinte
' code to another and logs each move. The Alimenta methods fill the form's combo boxes.
' ConsultaDivida builds a filtered query, computes correction, penalty and interest for open items
' through dbGeral, and fills GridItens with colored rows. The user ticks rows with MarcarTodos or
' by hand, and VerificaSelecao reports whether any row is ticked. GravarTransferencia then updates
' each ticked row and writes an audit record. Every method works on the form's default instance
' FrmAlteraContriFinan and the connection conn, opening conn when it is closed and closing it
' after commands.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Public Class DbAlteraContriFinan
    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta, CalculaJuros and VerificaCancelamentoDesconto, which
    ''' ConsultaDivida uses to price overdue items against the chosen payment date.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Provides the chave/valor table that ConsultaDivida reads to pick a background color for each
    ''' kind of row.
    ''' </summary>
    Protected objCor As New dbConfigCores
    ''' <summary>
    ''' Binds CmbContribuinte to contribuinte rows that have no dt_exclusao, ordered by nome. The
    ''' combo displays nome and returns codigo as SelectedValue. The Catch block discards any
    ''' exception, so a failed query leaves the combo as it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim selec As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dsselec As New DataSet
            selec.Fill(dsselec)
            FrmAlteraContriFinan.CmbContribuinte.DataSource = dsselec.Tables(0).DefaultView
            FrmAlteraContriFinan.CmbContribuinte.DisplayMember = "nome"
            FrmAlteraContriFinan.CmbContribuinte.ValueMember = "codigo"
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same query as AlimentaContribuinte but binds the result to CmbContribuinteNovo.
    ''' This gives the form a second, independent list for choosing the other contribuinte.
    ''' </summary>
    Public Sub AlimentaContribuinteNovo()
        Try
            Dim selec As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dsselec As New DataSet
            selec.Fill(dsselec)
            FrmAlteraContriFinan.CmbContribuinteNovo.DataSource = dsselec.Tables(0).DefaultView
            FrmAlteraContriFinan.CmbContribuinteNovo.DisplayMember = "nome"
            FrmAlteraContriFinan.CmbContribuinteNovo.ValueMember = "codigo"
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills pnParcelamento with systems from tb_sistemas. When WkUsuarioAgua is "Sim", only codigo
    ''' 1 and 6 are listed. Otherwise every system is listed, ordered by codigo.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim sql As String = ""
            If WkUsuarioAgua = "Sim" Then
                ' The display column joins codigo and descricao. A system with codigo 6 is
                ' therefore shown as "6 - " followed by its descricao, while codigo stays the
                ' SelectedValue.
                sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If
            Dim selec As New SqlDataAdapter(sql, conn)
            Dim dsselec As New DataSet
            selec.Fill(dsselec)

            FrmAlteraContriFinan.pnParcelamento.DataSource = dsselec.Tables(0).DefaultView
            FrmAlteraContriFinan.pnParcelamento.DisplayMember = "coluna12"
            FrmAlteraContriFinan.pnParcelamento.ValueMember = "codigo"
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets the "seleciona" checkbox cell of every grid row to opcao. This lets the form tick or
    ''' clear all rows at once before a transfer.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each row As DataGridViewRow In FrmAlteraContriFinan.GridItens.Rows
            If opcao = True Then
                row.Cells("seleciona").Value = True
            Else
                row.Cells("seleciona").Value = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the contribuinte that owns a cadastro. For sistema 2 it reads tb_cadastro_iptu,
    ''' keyed by the current WkExercicio and the cadastro. For any other sistema it reads
    ''' tb_cadastro_financeiro by sistema and seqsistema. Only the first matching row is used, and
    ''' the result is 0 when nothing matches.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim dsTabela As New DataSet
        Dim rowTabela As DataRow
        Dim adTabela As SqlDataAdapter
        Dim sql As String = ""

        If sistema = 2 Then
            adTabela = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            adTabela.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            adTabela.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            adTabela = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            adTabela.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adTabela.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        adTabela.Fill(dsTabela)
        If dsTabela.Tables(0).Rows.Count > 0 Then
            rowTabela = dsTabela.Tables(0).Rows(0)
            contribuinte = rowTabela.Item("contribuinte").ToString
        End If
        Return contribuinte
    End Function
    ''' <summary>
    ''' Counts tb_contribuinte rows with this codigo. It returns "Erro" when the count is 0 and an
    ''' empty string otherwise, so callers test for "" to accept the code.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim sSQL = New SqlCommand("", conn)
        sSQL.CommandText = ("Select count(*) from tb_contribuinte where codigo = @codigo")
        sSQL.Parameters.Add("@codigo", SqlDbType.Float).Value = codigo
        sSQL.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim valor As Integer = sSQL.ExecuteScalar
        conn.Close()
        If valor = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Resets every filter field and both contribuinte combos. Clearing GridItens also drops any
    ''' ticks, so VerificaSelecao returns "" until ConsultaDivida is run again.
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
    ''' Loads GridItens from tb_cadastro_financeiro. Each string filter that is empty is left out of
    ''' the query. Pagamento is the reference date for charges on open items, and chcorrecao,
    ''' chmulta and chjuros turn each charge on. Pago, Receber, ch_divida, ch_parcelamento and nCDA
    ''' add fixed conditions. Text that is not numeric in a numeric filter makes Fill throw, and the
    ''' exception reaches the caller.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal cadastrofinal As String, ByVal ano As String,
                              ByVal anofinal As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String,
                              ByVal Todos As Boolean, ByVal Pago As Boolean, ByVal Receber As Boolean, ByVal Pagamento As Date, ByVal chcorrecao As Boolean,
                              ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal ch_divida As Boolean, ByVal ch_parcelamento As Boolean, ByVal ano_certidao As String, ByVal numero_certidao As String, ByVal nCDA As Boolean)
        ' Turns a Nothing sistema into an empty string, so the later sistema <> "" tests treat it
        ' as "no filter".
        If sistema = Nothing Then
            sistema = ""
        End If

        Dim Contador As Integer = 0
        Dim dias As Integer = 0
        Dim vcorrecao As Decimal = 0.0
        Dim vmulta As Decimal = 0.0
        Dim vjuros As Decimal = 0.0
        Dim total As Decimal = 0.0
        Dim valor As Decimal = 0.0
        Dim valor_cancelado As Decimal = 0.0
        Dim DataSemJuros As String = ""
        Dim vencimento As Date
        Dim tipo_baixa As String = ""
        Dim checkboxcolumn As DataGridViewCheckBoxCell
        Dim c1, c2, c3, c4, c5, c6, c7, c8, c9, c10, c11, c12, c13, c14, c15 As DataGridViewCell
        Dim c16, c17, c18, c19, c20, c21, c22, c23 As DataGridViewCell
        Dim c24, c25, c26, c27, c28, c29 As DataGridViewCell

        ' Each color starts as Color.Empty. A grid row style left at Empty takes its color from
        ' the grid defaults, so a key that is missing or blank in the color table leaves that kind
        ' of row uncolored.
        Dim dtCor As DataTable = objCor.BuscarCores

        Dim WkCorLinhaDividaAtiva As Color = Color.Empty
        Dim WkCorLinhaDividaExercicio As Color = Color.Empty
        Dim WkCorLinhaParcelamento As Color = Color.Empty
        Dim WkCorLinhaCertidao As Color = Color.Empty
        Dim WkCorLinhaProcesso As Color = Color.Empty
        ' The table maps keys to color names: DividaAtiva, DividaExercicio, Parcelamento, CDA and
        ' Ajuizamento. A value that is empty or a single space is skipped.
        If dtCor.Rows.Count > 0 Then
            For Each dRow As DataRow In dtCor.Rows
                Select Case dRow("chave")
                    Case "DividaAtiva"
                        If dRow("valor") <> " " And dRow("valor") <> "" Then
                            WkCorLinhaDividaAtiva = Color.FromName(dRow("valor"))
                        End If
                    Case "DividaExercicio"
                        If dRow("valor") <> " " And dRow("valor") <> "" Then
                            WkCorLinhaDividaExercicio = Color.FromName(dRow("valor"))
                        End If
                    Case "Parcelamento"
                        If dRow("valor") <> " " And dRow("valor") <> "" Then
                            WkCorLinhaParcelamento = Color.FromName(dRow("valor"))
                        End If
                    Case "CDA"
                        If dRow("valor") <> " " And dRow("valor") <> "" Then
                            WkCorLinhaCertidao = Color.FromName(dRow("valor"))
                        End If
                    Case "Ajuizamento"
                        If dRow("valor") <> " " And dRow("valor") <> "" Then
                            WkCorLinhaProcesso = Color.FromName(dRow("valor"))
                        End If
                End Select
            Next
        End If

        Dim dsEX As New DataSet
        ' The base query left-joins tb_processo on the certidao year and number. It then joins
        ' tb_processo_parcelas on the full item key plus that processo's najuizamento, so
        ' najuizamento is filled only for items in a processo tied to their own certidao. The
        ' fixed WHERE clause lets each filter below simply append " and ...".
        Dim sql As String = "Select finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.valor_pago," &
           "finan.data_inscricao_divida,finan.valor_cancelado,finan.pagamento,finan.data_parcelamento,finan.nossonumero,finan.data_cancelamento,finan.numero_certidao," &
           "processo.najuizamento,finan.tipo_baixa,finan.data_inclusao_divida,finan.ano_certidao,finan.data_credito,finan.id_banco_baixa,finan.desconto_parcelamento as desconto,finan.valor_desconto,finan.valor_correcao,finan.valor_multa,finan.valor_juros,finan.valor_outros" &
           " from tb_cadastro_financeiro as finan left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao" &
           " left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano" &
           " and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida" &
           " and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where not finan.sistema is null"
        If contribuinte <> "" Then
            sql &= " and finan.contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            sql &= " and finan.sistema = @sistema"
        End If
        ' The cadastro bounds work together. When both are given they form a range, for example
        ' 100 and 200 give seqsistema >= 100 and <= 200. When only one is given it is an exact
        ' match, so cadastro 100 alone gives seqsistema = 100.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                sql &= " and finan.seqsistema = @cadastro"
            Else
                sql &= " and finan.seqsistema >= @cadastro"
            End If
        End If
        If cadastrofinal <> "" Then
            If cadastro = "" Then
                sql &= " and finan.seqsistema = @cadastrofinal"
            Else
                sql &= " and finan.seqsistema <= @cadastrofinal"
            End If
        End If
        ' The year works the same way. With both years the query keeps a range between them. With
        ' only one of them filled, the query matches that single year exactly.
        If ano <> "" And anofinal <> "" Then
            If ano <> "" Then
                sql &= " and finan.ano >= @ano and finan.ano <=@anofinal"
            End If
        Else
            If ano <> "" Then
                sql &= " and finan.ano = @ano"
            End If
            If anofinal <> "" Then
                sql &= " and finan.ano = @anofinal"
            End If
        End If
        If mes <> "" Then
            sql &= " and finan.mes = @mes"
        End If
        If parcela <> "" Then
            sql &= " and finan.parcela = @parcela"
        End If
        If ano_certidao <> "" Then
            sql &= " and finan.ano_certidao = @ano_certidao"
        End If
        If numero_certidao <> "" Then
            sql &= " and finan.numero_certidao = @numero_certidao"
        End If
        ' nCDA keeps only items that have no certidao, meaning a null numero_certidao or one equal
        ' to 0.
        If nCDA = True Then
            sql &= " and (finan.numero_certidao is null or finan.numero_certidao=0)"
        End If

        If coddivida <> "" Then
            sql &= " and finan.cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            sql &= " and finan.cdsubdivida = @codsubdivida"
        End If
        ' Pago keeps items that are paid with valor_pago > 0 and not cancelled. It also requires
        ' that the item was not parcelled, unless something was paid on it.
        If Pago = True Then
            sql &= " and not finan.pagamento is null and (finan.data_parcelamento is null  or finan.valor_pago>0) and finan.data_cancelamento is null and finan.valor_pago > 0"
        End If
        ' Receber keeps unpaid items with parcela > 0. These are the same rows the charge
        ' calculation below treats as open.
        If Receber = True Then
            sql &= " and finan.pagamento is null and finan.parcela > 0"
        End If
        If ch_divida = True Then
            sql &= " and not finan.data_inscricao_divida is null"
        End If
        ' ch_parcelamento keeps items with cddivida > 0. The same test later gives a row the
        ' Parcelamento color.
        If ch_parcelamento = True Then
            sql &= " and finan.cddivida > 0"
        End If
        sql &= " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"

        ' Parameters are added under the same conditions that appended their placeholders, so the
        ' SQL text and the parameter list always match. The string values are converted to the
        ' declared SqlDbType when Fill runs.
        Dim sel As New SqlDataAdapter(sql, conn)
        If contribuinte <> "" Then
            sel.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        End If
        If sistema <> "" Then
            sel.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        End If
        If cadastro <> "" Then
            sel.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If
        If ano <> "" Then
            sel.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        End If
        If anofinal <> "" Then
            sel.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
        End If
        If mes <> "" Then
            sel.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        End If
        If parcela <> "" Then
            sel.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        End If
        If coddivida <> "" Then
            sel.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
        End If
        If codsubdivida <> "" Then
            sel.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
        End If
        If ano_certidao <> "" Then
            sel.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
        End If
        If numero_certidao <> "" Then
            sel.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_certidao
        End If
        If cadastrofinal <> "" Then
            sel.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
        End If

        ' Allows up to 120 seconds for the query, since a filter that is empty or wide can scan
        ' much of the table.
        sel.SelectCommand.CommandTimeout = 120
        sel.Fill(dsEX)

        ' The grid is emptied before filling. Contador counts rows added in this call, so it
        ' equals each new row's index only because the grid starts empty.
        FrmAlteraContriFinan.GridItens.Rows.Clear()

        For Each dRow As DataRow In dsEX.Tables(0).Rows
            ' Skips rows whose valor_pago is 0, not null, while parcela is 0. A null valor_pago
            ' never triggers the skip.
            If Not IsDBNull(dRow.Item("valor_pago")) AndAlso (dRow.Item("valor_pago") = 0 And dRow.Item("parcela").ToString = 0) Then
                Continue For
            End If

            Dim row As New DataGridViewRow

            ' The net value is valor minus valor_cancelado, with null treated as 0. For example,
            ' valor 100 and valor_cancelado 30 give 70. That net value is shown in the value
            ' column and used as the base for every charge.
            If Not IsDBNull(dRow.Item("valor_cancelado")) Then
                valor_cancelado = dRow.Item("valor_cancelado").ToString
            Else
                valor_cancelado = 0
            End If
            If Not IsDBNull(dRow.Item("valor")) Then
                valor = dRow.Item("valor").ToString
            Else
                valor = 0
            End If
            If Not IsDBNull(dRow.Item("data_inscricao_divida")) Then
                DataSemJuros = dRow.Item("data_inscricao_divida").ToString
            Else
                DataSemJuros = ""
            End If
            ' Maps tipo_baixa codes to labels: 0 is "manual", 2 is "Dam - manual", and any other
            ' code is "importação". A null code shows an empty label.
            If Not IsDBNull(dRow.Item("tipo_baixa")) Then
                If dRow.Item("tipo_baixa").ToString = "0" Then
                    tipo_baixa = "manual"
                Else
                    If dRow.Item("tipo_baixa").ToString = "2" Then
                        tipo_baixa = "Dam - manual"
                    Else
                        tipo_baixa = "importação"
                    End If
                End If
            Else
                tipo_baixa = ""
            End If
            valor -= valor_cancelado
            ' The charge variables are declared outside the loop, so they are reset for every row.
            ' Without the reset, one row's charges would carry into the next row's total and
            ' charge columns.
            total = 0
            vcorrecao = 0
            vmulta = 0
            vjuros = 0
            ' Charges are computed when the Receber filter is on, or when the item is unpaid and
            ' parcela > 0. Rows outside this branch, such as paid ones, show a total of 0 and add
            ' nothing to the stored charges.
            If Receber = True Or (IsDBNull(dRow.Item("pagamento")) And dRow.Item("parcela") > 0) Then
                vencimento = dRow.Item("vencimento").ToString
                ' Only an item that is past due gets charges. Correction comes first, then multa
                ' is computed on valor plus correction, then juros.
                If Pagamento > vencimento Then
                    If chcorrecao = True Then
                        vcorrecao = objGeral.CalculaCorrecao(vencimento, Pagamento, valor)
                        total = valor + vcorrecao
                    Else
                        total = valor
                    End If

                    ' dias is the number of days late. When it is 2 or less and vencimento falls
                    ' on Sunday (Weekday 1) it drops by 1, and on Saturday (Weekday 7) it drops by
                    ' 2. So a Saturday due date paid on Monday goes from 2 days to 0, and a Sunday
                    ' due date paid on Monday goes from 1 to 0.
                    dias = DateDiff(DateInterval.Day, vencimento, Pagamento)
                    If dias <= 2 Then
                        Select Case Weekday(vencimento)
                            Case 1, 7
                                If Weekday(vencimento) = 1 Then
                                    dias -= 1
                                End If
                                If Weekday(vencimento) = 7 Then
                                    dias -= 2
                                End If
                        End Select
                    End If
                    If chmulta = True Then
                        vmulta = objGeral.CalculaMulta(vencimento, Pagamento, total, dias, DataSemJuros, 0, valor)
                    Else
                        vmulta = 0
                    End If
                    total += vmulta
                    If chjuros = True Then
                        ' When the first character of WkAcumulaMulta is "1", juros is computed
                        ' without multa in the base. For example, with valor 100, correction 5 and
                        ' multa 2, the base is 105 with "1" and 107 otherwise.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            vjuros = objGeral.CalculaJuros(vencimento, Pagamento, total - vmulta, dias, DataSemJuros, 0)
                        Else
                            vjuros = objGeral.CalculaJuros(vencimento, Pagamento, total, dias, DataSemJuros, 0)
                        End If
                    Else
                        vjuros = 0
                    End If
                    total += vjuros
                Else
                    dias = 0
                    vcorrecao = 0
                    vmulta = 0
                    vjuros = 0
                    total = valor
                End If
                ' When an item has a desconto above 0 and VerificaCancelamentoDesconto returns "S"
                ' for the payment date, the desconto is added back to both juros and total. For
                ' example, a total of 120 with desconto 10 becomes 130.
                If Not IsDBNull(dRow.Item("desconto")) Then
                    If dRow.Item("desconto") > 0 Then
                        If (objGeral.VerificaCancelamentoDesconto(dRow.Item("sistema"), dRow.Item("seqsistema"), dRow.Item("cddivida"), dRow.Item("cdsubdivida"), Pagamento)) = "S" Then
                            vjuros = vjuros + dRow.Item("desconto")
                            total = total + dRow.Item("desconto")
                        End If
                    End If
                End If
            End If
            ' Cells are added by position, so their order must follow the grid's column order. The
            ' checkbox comes first, then contribuinte, sistema, seqsistema and so on.
            ' GravarTransferencia reads "seleciona", "contribuinte", "sistema", "cadastro", "ano",
            ' "mes", "parcela", "cddivida" and "cdsubdivida" by column name, and those names only
            ' line up with the right values because of this order.
            checkboxcolumn = New DataGridViewCheckBoxCell
            checkboxcolumn.Value = False
            row.Cells.Add(checkboxcolumn)

            c1 = New DataGridViewTextBoxCell
            c1.Value = dRow.Item("contribuinte").ToString
            row.Cells.Add(c1)
            ' c28 is added second even though its number is higher. The order of the Add calls is
            ' what places each value, not the variable's number.
            c28 = New DataGridViewTextBoxCell
            c28.Value = dRow.Item("sistema").ToString
            row.Cells.Add(c28)
            c2 = New DataGridViewTextBoxCell
            c2.Value = dRow.Item("seqsistema").ToString
            row.Cells.Add(c2)
            c3 = New DataGridViewTextBoxCell
            c3.Value = dRow.Item("ano").ToString
            row.Cells.Add(c3)
            c4 = New DataGridViewTextBoxCell
            c4.Value = dRow.Item("mes").ToString
            row.Cells.Add(c4)
            c5 = New DataGridViewTextBoxCell
            c5.Value = dRow.Item("parcela").ToString
            row.Cells.Add(c5)
            c6 = New DataGridViewTextBoxCell
            c6.Value = dRow.Item("cddivida").ToString
            row.Cells.Add(c6)
            c7 = New DataGridViewTextBoxCell
            c7.Value = dRow.Item("cdsubdivida").ToString
            row.Cells.Add(c7)
            c8 = New DataGridViewTextBoxCell
            ' This cell holds the net value after cancellation. c12 further down holds the
            ' computed total with charges.
            c8.Value = valor
            row.Cells.Add(c8)
            c9 = New DataGridViewTextBoxCell
            c9.Value = dRow.Item("vencimento").ToString
            row.Cells.Add(c9)
            c10 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("valor_pago")) Then
                c10.Value = dRow.Item("valor_pago").ToString
            Else
                ' A null valor_pago is shown as the literal text "0,00".
                c10.Value = "0,00"
            End If
            row.Cells.Add(c10)
            c11 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("pagamento")) Then
                c11.Value = dRow.Item("pagamento").ToString
            Else
                c11.Value = ""
            End If
            row.Cells.Add(c11)
            c12 = New DataGridViewTextBoxCell
            c12.Value = total
            row.Cells.Add(c12)
            c13 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("data_inscricao_divida")) Then
                c13.Value = dRow.Item("data_inscricao_divida").ToString
            Else
                c13.Value = ""
            End If
            row.Cells.Add(c13)
            c14 = New DataGridViewTextBoxCell
            ' The parcelling date is shown only while the item is not cancelled.
            If Not IsDBNull(dRow.Item("data_parcelamento")) And IsDBNull(dRow.Item("data_cancelamento")) Then
                c14.Value = dRow.Item("data_parcelamento").ToString
            Else
                c14.Value = ""
            End If
            row.Cells.Add(c14)
            c29 = New DataGridViewTextBoxCell
            c29.Value = dRow.Item("nossonumero").ToString
            row.Cells.Add(c29)
            c15 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("data_cancelamento")) Then
                c15.Value = dRow.Item("data_cancelamento").ToString
            Else
                c15.Value = ""
            End If
            row.Cells.Add(c15)
            c16 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("numero_certidao")) Then
                c16.Value = dRow.Item("numero_certidao").ToString
            Else
                c16.Value = ""
            End If
            row.Cells.Add(c16)
            c17 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("najuizamento")) Then
                c17.Value = dRow.Item("najuizamento").ToString
            Else
                c17.Value = ""
            End If
            row.Cells.Add(c17)
            c18 = New DataGridViewTextBoxCell
            c18.Value = tipo_baixa
            row.Cells.Add(c18)
            c19 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("data_inclusao_divida")) Then
                c19.Value = dRow.Item("data_inclusao_divida").ToString
            Else
                c19.Value = ""
            End If
            row.Cells.Add(c19)
            c20 = New DataGridViewTextBoxCell
            ' Shows ano_certidao and numero_certidao joined by "/", for any row whose
            ' numero_certidao is not null, including 0.
            If Not IsDBNull(dRow.Item("numero_certidao")) Then
                c20.Value = dRow.Item("ano_Certidao").ToString & "/" & dRow.Item("numero_Certidao").ToString
            Else
                c20.Value = ""
            End If
            row.Cells.Add(c20)
            c21 = New DataGridViewTextBoxCell
            c21.Value = dRow.Item("data_credito").ToString
            row.Cells.Add(c21)
            c22 = New DataGridViewTextBoxCell
            c22.Value = dRow.Item("id_banco_baixa").ToString
            row.Cells.Add(c22)
            c23 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("valor_desconto")) Then
                c23.Value = dRow.Item("valor_desconto").ToString
            Else
                c23.Value = 0
            End If
            row.Cells.Add(c23)
            c24 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("valor_correcao")) Then
                ' When a String is added to a Decimal with +, Visual Basic converts the text to a
                ' number and adds the two. Each charge column therefore shows the stored amount
                ' plus the amount computed for this query, for example 3 stored plus 2 computed
                ' shows 5.
                c24.Value = dRow.Item("valor_correcao").ToString + vcorrecao
            Else
                c24.Value = 0 + vcorrecao
            End If
            row.Cells.Add(c24)
            c25 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("valor_multa")) Then
                c25.Value = dRow.Item("valor_multa").ToString + vmulta
            Else
                c25.Value = 0 + vmulta
            End If
            row.Cells.Add(c25)
            c26 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("valor_juros")) Then
                c26.Value = dRow.Item("valor_juros").ToString + vjuros
            Else
                c26.Value = 0 + vjuros
            End If
            row.Cells.Add(c26)
            c27 = New DataGridViewTextBoxCell
            If Not IsDBNull(dRow.Item("valor_outros")) Then
                c27.Value = dRow.Item("valor_outros").ToString
            Else
                c27.Value = 0
            End If
            row.Cells.Add(c27)
            ' DoEvents keeps the form painting during long loads. It also processes user input
            ' while the loop is still running.
            FrmAlteraContriFinan.GridItens.Rows.Add(row)
            My.Application.DoEvents()
            ' Later assignments override earlier ones, which sets the color precedence. Divida
            ' ativa or exercicio is the base, then parcelamento, then certidao, then processo. For
            ' example, a row with cddivida 3 and a numero_certidao ends up with the certidao
            ' color.
            If Not IsDBNull(dRow.Item("data_inscricao_divida")) Then
                FrmAlteraContriFinan.GridItens.Rows(Contador).DefaultCellStyle.BackColor = WkCorLinhaDividaAtiva
            Else
                FrmAlteraContriFinan.GridItens.Rows(Contador).DefaultCellStyle.BackColor = WkCorLinhaDividaExercicio
            End If
            If dRow.Item("cddivida") > 0 Then
                FrmAlteraContriFinan.GridItens.Rows(Contador).DefaultCellStyle.BackColor = WkCorLinhaParcelamento
            End If
            If Not IsDBNull(dRow.Item("data_cancelamento")) Then
                Dim fonte As Font = FrmAlteraContriFinan.GridItens.DefaultCellStyle.Font
                ' A cancelled row gets the grid's default font name and size with only the
                ' Strikeout style, in addition to its background color.
                Dim novaFontstrikeout As Font = New Font(fonte.Name, fonte.Size, FontStyle.Strikeout)
                FrmAlteraContriFinan.GridItens.Rows(Contador).DefaultCellStyle.Font = novaFontstrikeout
            End If
            If Not IsDBNull(dRow.Item("numero_certidao")) Then
                FrmAlteraContriFinan.GridItens.Rows(Contador).DefaultCellStyle.BackColor = WkCorLinhaCertidao
            End If
            If Not IsDBNull(dRow.Item("najuizamento")) Then
                FrmAlteraContriFinan.GridItens.Rows(Contador).DefaultCellStyle.BackColor = WkCorLinhaProcesso
            End If
            Contador += 1

            row = Nothing

        Next
    End Sub

    ''' <summary>
    ''' Returns "S" when at least one row's "seleciona" cell is True, and an empty string otherwise.
    ''' </summary>
    Public Function VerificaSelecao()
        Dim valor As String = ""
        For Each row As DataGridViewRow In FrmAlteraContriFinan.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                valor = "S"
            End If
        Next
        Return valor
    End Function

    ''' <summary>
    ''' For each ticked row, reads the key cells and moves the item to novocontribuinte. The audit
    ''' record is written only when the update returns "". Rows go on being processed after a
    ''' failure, and erro keeps the message of the last failing row. Each row is written by its own
    ''' commands, so rows handled before a failure stay changed. Any exception, such as a cell that
    ''' will not convert, returns "Erro".
    ''' </summary>
    Public Function GravarTransferencia(ByVal novocontribuinte As Integer)
        Try
            Dim erro As String = ""
            Dim contribuinte As Integer = 0
            Dim sistema As Integer = 0
            Dim cadastro As Double = 0
            Dim ano As Integer = 0
            Dim mes As Integer = 0
            Dim parcela As Integer = 0
            Dim cddivida As Integer = 0
            Dim cdsubdivida As Integer = 0
            For Each row As DataGridViewRow In FrmAlteraContriFinan.GridItens.Rows
                If row.Cells("seleciona").Value = True Then
                    ' The cells hold text put there by ConsultaDivida, and each assignment
                    ' converts that text to the numeric type of the variable.
                    contribuinte = row.Cells("contribuinte").Value
                    sistema = row.Cells("sistema").Value
                    cadastro = row.Cells("cadastro").Value
                    ano = row.Cells("ano").Value
                    mes = row.Cells("mes").Value
                    parcela = row.Cells("parcela").Value
                    cddivida = row.Cells("cddivida").Value
                    cdsubdivida = row.Cells("cdsubdivida").Value
                    Dim erroLinha As String = AlteraContribuinteFinan(novocontribuinte, contribuinte, sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
                    If erroLinha = "" Then
                        erroLinha = GravarFinanceiroAlteracao(novocontribuinte, contribuinte, sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
                    End If
                    If erroLinha <> "" Then
                        erro = erroLinha
                    End If
                End If
            Next
            Return erro
        Catch ex As System.Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Updates the one entry that matches the full key and the current contribuinte. It returns ""
    ''' even when no row matched, because the affected-row count is not checked, and "Erro" when an
    ''' exception occurs.
    ''' </summary>
    Public Function AlteraContribuinteFinan(ByVal contribuinte_novo As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try

            Dim sSQL = New SqlCommand("", conn)
            sSQL.CommandText = ("update tb_cadastro_financeiro set contribuinte=@contribuinte_novo where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida")
            sSQL.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sSQL.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sSQL.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sSQL.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sSQL.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sSQL.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sSQL.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sSQL.Parameters.Add("@contribuinte_novo", SqlDbType.Int).Value = contribuinte_novo

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sSQL.ExecuteNonQuery()
            conn.Close()
            sSQL = Nothing
            Return ""
        Catch ex As System.Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts an audit row with the current time, WkCodUsuario, the old and new contribuinte, and
    ''' the full item key. It returns "" on success and "Erro" on any exception.
    ''' </summary>
    Public Function GravarFinanceiroAlteracao(ByVal contribuinte_novo As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try

            Dim sSQL = New SqlCommand("", conn)
            sSQL.CommandText = ("insert into tb_financeiro_altera_contri(data_alteracao,usuario,novo_contribuinte,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida) values (@data_alteracao,@usuario,@novo_contribuinte,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida) ")
            sSQL.Parameters.Add("@data_alteracao", SqlDbType.DateTime).Value = Now
            sSQL.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            sSQL.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sSQL.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sSQL.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sSQL.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sSQL.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sSQL.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sSQL.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sSQL.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sSQL.Parameters.Add("@novo_contribuinte", SqlDbType.Int).Value = contribuinte_novo

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sSQL.ExecuteNonQuery()
            conn.Close()
            sSQL = Nothing
            Return ""
        Catch ex As System.Exception
            Return "Erro"
        End Try
    End Function
End Class
