' Data-access routines for installment agreements, all working over the shared SqlConnection conn.
' Two checks answer "S" or "" on whether parameter rows exist for an exercise, and one resolves
' the contribuinte behind a registry entry. One counts distinct debtors matching a set of filters.
' ConsultaDivida loads a contribuinte's unpaid installments, computes correction, fine and
' interest up to a payment date through objGeral, and fills FrmParcelamento.GridItens. The dynamic
' queries append a WHERE clause for each non-empty filter string and later add the parameter under
' the same test, so the two blocks must stay in step.
Partial Public Class dbParcelamento

    ''' <summary>
    ''' Counts undeleted parameter rows (data_exclusao null) for the exercise whose pessoa equals
    ''' the argument or is null, 'T' or empty, so a row with a blank or 'T' pessoa applies to every
    ''' kind of person. Returns "S" when at least one row matches, and "" when none does or when any
    ''' error occurs, so callers cannot tell a failure from an absence.
    ''' </summary>
    Public Function VerificaParametros(exercicio As Integer, pessoa As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_parcelamento_parametros where data_exclusao is null and (pessoa = @pessoa or pessoa is null or pessoa='T' or pessoa = '') and exercicio = @exercicio"
            cmd.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = conn
            ' The shared connection is opened only if closed, but it is closed afterwards in both
            ' the success and error paths, whoever opened it.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim retorno As Integer = cmd.ExecuteScalar
            conn.Close()
            If retorno = 0 Then
                Return ""
            Else
                Return "S"
            End If
        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same "S"/"" contract as VerificaParametros, but reads tb_parametros: "S" only when the
    ''' exercise has a row whose parcelamento_fatura_agua is exactly 'Sim'.
    ''' </summary>
    Public Function VerificaParametrosFaturaAgua(exercicio As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and parcelamento_fatura_agua = 'Sim'"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim retorno As Integer = cmd.ExecuteScalar
            conn.Close()
            If retorno = 0 Then
                Return ""
            Else
                Return "S"
            End If
        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Resolves the contribuinte for a registry entry. For sistema 2 it reads tb_cadastro_iptu,
    ''' keyed by the global WkExercicio rather than an argument, with seqsistema used as the
    ''' cadastro. Any other sistema reads tb_cadastro_financeiro by sistema and seqsistema. Returns
    ''' 0 when no row is found. There is no Try here, so database errors reach the caller.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim da As SqlClient.SqlDataAdapter
        Dim Contrib As String = ""

        If sistema = 2 Then
            da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        da.Fill(ds)
        ' Only the first returned row is used; if several rows match, the rest are ignored.
        If ds.Tables(0).Rows.Count > 0 Then
            dw = ds.Tables(0).Rows(0)
            contribuinte = dw("contribuinte").ToString
        End If
        Return contribuinte


    End Function

    ''' <summary>
    ''' Loads every unpaid installment with parcela &gt; 0 for the contribuinte that matches the
    ''' filters, and computes its updated amount as of Pagamento. It then rebuilds
    ''' FrmParcelamento.GridItens with one checked row per installment and calls SomarValorGrid.
    ''' Empty filter strings are ignored. The ch* flags switch correction, fine and interest on or
    ''' off, and desconto is passed to the fine and interest calculations as the discount. corrente
    ''' True keeps only installments with no data_inscricao_divida; False keeps only inscribed ones.
    ''' </summary>
    Public Sub ConsultaDivida(contribuinte As Integer, sistema As String, cadastro As String, cadastrofinal As String, ano As String, anofinal As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, desconto As Decimal, corrente As Boolean)
        Dim dias As Integer = 0
        Dim corrigido As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim valor As Decimal = 0
        Dim vencimento As Date
        Dim valororiginal As Decimal = 0
        Dim valorcancelado As Decimal = 0
        Dim datainscricao As String = ""
        Dim descontofinal As Decimal = 0
        Dim correnovo As Decimal = 0
        Dim multanovo As Decimal = 0
        Dim jurosnovo As Decimal = 0
        Dim multaperiodo As Decimal = 0
        Dim jurosperiodo As Decimal = 0
        Dim multaparcelada As Decimal = 0
        Dim jurosparcelada As Decimal = 0
        Dim ExercicioMultaJuros As Integer = 0
        ' The fine and interest setup is looked up by the payment year, and zero means none was
        ' found. The user must then confirm, with No as the default button, or the sub returns
        ' before the grid is touched.
        ExercicioMultaJuros = objGeral.CadastroMultaJuros(DateAndTime.Year(Pagamento))
        If ExercicioMultaJuros = 0 Then
            If MsgBox("Cadastro de Multa e Juros não Encontrado para o Exercicio de Vencimento, deseja Continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
        End If
        Dim dwcell1 As DataGridViewCheckBoxCell
        Dim dwcell As DataGridViewCell
        Dim ds As New DataSet
        ' The inner join with tb_cadastro_financeiro_seq drops installments that have no seq rows,
        ' and sums the seq correction, fine, interest and discount per installment. The
        ' tb_processo join keeps only processes without data_extorno. najuizamento comes from
        ' tb_processo_parcelas only when it matches that process; otherwise it is null.
        Dim strsql As String = "Select finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao,processo.najuizamento,sum(seq.correcao_parcelamento) as corre_parcto,sum(seq.multa_parcelamento) as multa_parcto,sum(seq.juros_parcelamento) as juros_parcto,sum(seq.desconto_parcelamento) as desconto from tb_cadastro_financeiro as finan inner join tb_cadastro_financeiro_seq as seq on finan.sistema=seq.sistema and finan.seqsistema=seq.seqsistema and finan.ano=seq.ano and finan.mes = seq.mes and finan.parcela=seq.parcela and finan.cddivida=seq.cddivida and finan.cdsubdivida=seq.cdsubdivida left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where finan.parcela > 0 and finan.pagamento is null  and finan.contribuinte = @contribuinte"
        If corrente = False Then
            strsql = strsql & " and not finan.data_inscricao_divida is null"
        Else
            strsql = strsql & " and  finan.data_inscricao_divida is null"
        End If
        If sistema <> "" Then
            strsql = strsql & " and finan.sistema = @sistema"
        End If
        ' cadastro and cadastrofinal form a range only when both are given; with just one, it is
        ' an exact match. Example: cadastro "10" with cadastrofinal "" gives seqsistema = 10,
        ' while "10" and "20" give 10 through 20.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                strsql = strsql & " and finan.seqsistema = @cadastro"
            Else
                strsql = strsql & " and finan.seqsistema >= @cadastro"
            End If
        End If
        If cadastrofinal <> "" Then
            If cadastro = "" Then
                strsql = strsql & " and finan.seqsistema = @cadastrofinal"
            Else
                strsql = strsql & " and finan.seqsistema <= @cadastrofinal"
            End If
        End If
        ' Unlike cadastro, the year bounds apply independently: with only ano set, every year from
        ' it onward is kept.
        If ano <> "" Then
            strsql = strsql & " and finan.ano >= @ano"
        End If
        If anofinal <> "" Then
            strsql = strsql & " and finan.ano <= @anofinal"
        End If
        If mes <> "" Then
            strsql = strsql & " and finan.mes = @mes"
        End If
        If parcela <> "" Then
            strsql = strsql & " and finan.parcela = @parcela"
        End If
        If coddivida <> "" Then
            strsql = strsql & " and finan.cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            strsql = strsql & " and finan.cdsubdivida = @codsubdivida"
        End If
        ' The GROUP BY lists every non-aggregated column so the seq sums stay one row per
        ' installment. Ordering by sistema, seqsistema and due date sets the row order of the
        ' grid.
        strsql = strsql & " GROUP BY finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.ano_certidao,finan.numero_certidao,processo.najuizamento  order by finan.sistema,finan.seqsistema,finan.vencimento"
        Dim da As SqlClient.SqlDataAdapter
        Try
            da = New SqlClient.SqlDataAdapter(strsql, conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            ' Each parameter is added under the same non-empty test that appended its clause
            ' above, so a clause without its parameter, or the reverse, fails at Fill. The string
            ' values are converted to the numeric types when the command runs. Non-numeric text
            ' therefore raises an error, which the Catch shows in a message box.
            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastrofinal <> "" Then
                da.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            End If
            If ano <> "" Then
                da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If anofinal <> "" Then
                da.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
            End If
            If mes <> "" Then
                da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            da.Fill(ds)
            ' The grid is cleared only after Fill succeeds, so a failed query leaves the previous
            ' rows in place.
            FrmParcelamento.GridItens.Rows.Clear()
            For Each dw As DataRow In ds.Tables(0).Rows
                ' Pumps the message loop once per row so the form stays responsive while long
                ' lists load.
                My.Application.DoEvents()
                ' Reset per row because the WkCodFirma rule below may zero descontofinal for a
                ' single installment.
                descontofinal = desconto
                Dim dwgrid As New DataGridViewRow
                If Not IsDBNull(dw("valor_cancelado")) Then
                    valorcancelado = dw("valor_cancelado").ToString
                Else
                    valorcancelado = 0
                End If
                If Not IsDBNull(dw("data_inscricao_divida")) Then
                    datainscricao = dw("data_inscricao_divida").ToString
                Else
                    datainscricao = ""
                End If
                ' valororiginal becomes the value net of cancellations, and it is the base for
                ' every charge. Example: valor 100 with valor_cancelado 30 gives 70.
                valororiginal = dw("valor").ToString
                valororiginal = valororiginal - valorcancelado
                vencimento = dw("vencimento").ToString
                ' These four values are reset on each pass because the not-overdue branch does not
                ' assign them, and they would otherwise carry over from the previous installment.
                multaparcelada = 0
                jurosparcelada = 0
                multaperiodo = 0
                jurosperiodo = 0
                If Not IsDBNull(dw("corre_parcto")) Then
                    correnovo = dw("corre_parcto").ToString
                Else
                    correnovo = 0
                End If
                If Not IsDBNull(dw("multa_parcto")) Then
                    multanovo = dw("multa_parcto").ToString
                Else
                    multanovo = 0
                End If
                If Not IsDBNull(dw("juros_parcto")) Then
                    jurosnovo = dw("juros_parcto").ToString
                Else
                    jurosnovo = 0
                End If
                ' Charges apply only when Pagamento is strictly after the due date. Otherwise the
                ' row shows the net original value with zero correction, fine and interest.
                If Pagamento > vencimento Then
                    If chcorrecao Then
                        ' The correction is also stored in jurosparcelada. It is added into valor,
                        ' so the fine below is computed on the corrected value.
                        corrigido = objGeral.CalculaCorrecao(vencimento, Pagamento, valororiginal)
                        jurosparcelada = corrigido
                        valor = valororiginal + corrigido
                    Else
                        valor = valororiginal
                    End If
                    ' Weekend grace: when the delay is at most two days and the due date fell on a
                    ' Sunday (Weekday 1) or Saturday (7), those weekend days are not counted.
                    ' Example: due Saturday and paid Monday gives 2 − 2 = 0 days; due Saturday and
                    ' paid Sunday gives 1 − 2, clamped to 0.
                    dias = DateDiff(DateInterval.Day, vencimento, Pagamento)
                    If dias <= 2 Then
                        Dim diaSemana As Integer = Weekday(vencimento)
                        If diaSemana = 1 Then dias = dias - 1
                        If diaSemana = 7 Then dias = dias - 2
                        If dias < 0 Then dias = 0
                    End If
                    If chmulta Then
                        ' The fine is computed twice, once without the discount and once with
                        ' descontofinal. When the discount lowers it, the difference is kept in
                        ' multaparcelada. Example: 20 without the discount and 15 with it gives
                        ' multaparcelada 5.
                        multaperiodo = objGeral.CalculaMulta(vencimento, Pagamento, valor, dias, datainscricao, 0, valororiginal)
                        multa = objGeral.CalculaMulta(vencimento, Pagamento, valor, dias, datainscricao, descontofinal, valororiginal)
                        If multaperiodo > multa Then
                            multaparcelada = multaperiodo - multa
                        End If
                    Else
                        multa = 0
                    End If

                    valor = valor + multa
                    ' For WkCodFirma 62 with a discount, payments up to a fixed cutoff date get no
                    ' discount. Because this runs after the fine is computed, it only affects
                    ' interest.
                    If WkCodFirma = 62 And desconto > 0 Then
                        If Pagamento <= CDate("2015-10-31") Then
                            descontofinal = 0
                        End If
                    End If
                    If chjuros Then
                        ' When the first character of WkAcumulaMulta is "1", interest is computed
                        ' on valor − multa, which excludes the fine. In that case the interest
                        ' reduction from the discount is also added to multaparcelada. Otherwise
                        ' interest is computed on valor including the fine, and the reduction is
                        ' not added to multaparcelada.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            jurosperiodo = objGeral.CalculaJuros(vencimento, Pagamento, valor - multa, dias, datainscricao, 0)
                            juros = objGeral.CalculaJuros(vencimento, Pagamento, valor - multa, dias, datainscricao, descontofinal)
                            If jurosperiodo > juros Then
                                multaparcelada = multaparcelada + (jurosperiodo - juros)
                            End If
                        Else
                            jurosperiodo = objGeral.CalculaJuros(vencimento, Pagamento, valor, dias, datainscricao, 0)
                            juros = objGeral.CalculaJuros(vencimento, Pagamento, valor, dias, datainscricao, descontofinal)
                        End If
                    Else
                        juros = 0
                    End If

                    valor = valor + juros


                Else
                    dias = 0
                    corrigido = 0
                    multa = 0
                    juros = 0
                    valor = valororiginal
                End If
                ' The summed seq discount is added back to interest and to the total only when
                ' objGeral.VerificaCancelamentoDesconto returns "S" for this installment's keys
                ' and payment date. This check runs for overdue and not-overdue installments
                ' alike.
                If Not IsDBNull(dw("desconto")) Then
                    If dw("desconto") > 0 Then
                        If objGeral.VerificaCancelamentoDesconto(dw("sistema"), dw("seqsistema"), dw("cddivida"), dw("cdsubdivida"), Pagamento) = "S" Then
                            juros = juros + dw("desconto")
                            valor = valor + dw("desconto")
                        End If
                    End If
                End If

                ' Cells are positional: each Add fills the next grid column, so inserting,
                ' removing or reordering one shifts every later column that other code reads. The
                ' checkbox starts checked, so every loaded installment is selected by default.
                dwcell1 = New DataGridViewCheckBoxCell
                dwcell1.Value = True
                dwgrid.Cells.Add(dwcell1)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("sistema").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("seqsistema").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("ano").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("mes").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("parcela").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("cddivida").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("cdsubdivida").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = valororiginal
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = corrigido
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = multa
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = juros
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = valor
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("vencimento").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("data_inscricao_divida").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("ano_certidao").ToString
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = dw("numero_certidao").ToString
                dwgrid.Cells.Add(dwcell)
                ' Fixed zero cells sit between the certificate number and multaparcelada, and four
                ' more sit just before najuizamento.
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = 0
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = multaparcelada
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = jurosparcelada
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = multaperiodo
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = jurosperiodo
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = correnovo
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = multanovo
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = jurosnovo
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = 0
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = 0
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = 0
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                dwcell.Value = 0
                dwgrid.Cells.Add(dwcell)
                dwcell = New DataGridViewTextBoxCell
                ' A null najuizamento, meaning no matching unreversed process, is shown as an
                ' empty string.
                If Not IsDBNull(dw("najuizamento")) Then
                    dwcell.Value = dw("najuizamento").ToString
                Else
                    dwcell.Value = ""
                End If
                dwgrid.Cells.Add(dwcell)
                FrmParcelamento.GridItens.Rows.Add(dwgrid)
                dwgrid = Nothing

            Next
            ' Called once after the loop, so it works over the complete grid.
            SomarValorGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Counts distinct contribuinte values with unpaid installments that match the same filters as
    ''' ConsultaDivida, without the contribuinte, corrente or parcela &gt; 0 conditions. The
    ''' cadastro and year bounds follow the same exact-match and range rules. Returns 0 on any
    ''' error.
    ''' </summary>
    Public Function ContarDevedores(contribuinte As Integer, sistema As String, cadastro As String, cadastrofinal As String, ano As String, anofinal As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Pagamento As Date)
        Dim retorno As Integer = 0
        Dim ds As New DataSet
        Dim strsql As String = "Select count(distinct contribuinte) from tb_cadastro_financeiro where pagamento is null "
        If sistema <> "" Then
            strsql = strsql & " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                strsql = strsql & " and seqsistema = @cadastro"
            Else
                strsql = strsql & " and seqsistema >= @cadastro"
            End If
        End If
        If cadastrofinal <> "" Then
            If cadastro = "" Then
                strsql = strsql & " and seqsistema = @cadastrofinal"
            Else
                strsql = strsql & " and seqsistema <= @cadastrofinal"
            End If
        End If
        If ano <> "" Then
            strsql = strsql & " and ano >= @ano"
        End If
        If anofinal <> "" Then
            strsql = strsql & " and ano <= @anofinal"
        End If
        If mes <> "" Then
            strsql = strsql & " and mes = @mes"
        End If
        If parcela <> "" Then
            strsql = strsql & " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            strsql = strsql & " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            strsql = strsql & " and cdsubdivida = @codsubdivida"
        End If
        Dim da As SqlClient.SqlDataAdapter
        Try
            da = New SqlClient.SqlDataAdapter(strsql, conn)
            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastrofinal <> "" Then
                da.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            End If
            If ano <> "" Then
                da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If anofinal <> "" Then
                da.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
            End If
            If mes <> "" Then
                da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            da.Fill(ds)
            ' A count query returns exactly one row, so this loop assigns that single value.
            For Each dw As DataRow In ds.Tables(0).Rows
                retorno = dw(0).ToString

            Next
            Return retorno
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
