' Supports a debt-cancellation screen against a SQL Server database. It fills the form's combo
' boxes, reads and writes the form's controls directly, and uses the shared connection `conn`,
' which each command opens when closed and closes afterwards. The normal flow runs in four steps.
' ConsultaDivida builds a per-user snapshot of open debts in tb_consulta_debito through
' GravaExtrato. DeletaDivida groups that snapshot, shows the groups in the grid, keeps only the
' listed groups and deletes the rest. GerarCancelamento or GerarCancelamentoCadastro then turns
' each kept snapshot row into a cancellation record and closes the matching financial rows.
Imports System.Data.SqlClient
Public Class dbCancelamentoParametros
    ''' <summary>
    ''' Supplies the correction, fine and interest calculations used by ConsultaDivida when it
    ''' brings a debt up to the payment date.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Binds the cancellation-reason combo to rows of (codigo, "codigo - descricao"), so the user
    ''' sees both and SelectedValue yields the numeric code. Any error is swallowed, which leaves
    ''' the combo unbound without telling the user.
    ''' </summary>
    Public Sub AlimentaMotivo()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_motivo_cancelamento order by codigo", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            FrmCancelamentoParametros.CmbMotivo_Cancelamento.DataSource = ds.Tables(0).DefaultView
            FrmCancelamentoParametros.CmbMotivo_Cancelamento.DisplayMember = "coluna12"
            FrmCancelamentoParametros.CmbMotivo_Cancelamento.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Finds the taxpayer code that owns a registration. Sistema 2 is looked up in the IPTU
    ''' registry for the current exercise WkExercicio; every other system is looked up in the
    ''' financial table by sistema and seqsistema. Returns 0 when no row matches, and takes the
    ''' first row when several match.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim codigo As Integer = 0
        Dim ds As New DataSet()
        Dim da As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Dim cmdtext As String = ""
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
        If ds.Tables(0).Rows.Count > 0 Then
            dr = ds.Tables(0).Rows(0)
            ' The column value is read as text and converted to Integer on assignment.
            codigo = dr("contribuinte").ToString
        End If
        Return codigo
    End Function

    ''' <summary>
    ''' Sets the "seleciona" checkbox of every grid row to the given value, so True selects all rows
    ''' and False clears them all.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each WkLinha As DataGridViewRow In FrmCancelamentoParametros.GridItens.Rows
            If opcao Then
                WkLinha.Cells("seleciona").Value = True
            Else
                WkLinha.Cells("seleciona").Value = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Resets every filter, the selection combos, the totals and the grid for a fresh search, and
    ''' re-enables Button3. Setting SelectedValue to -1 leaves the combos with no item selected
    ''' because no code is -1.
    ''' </summary>
    Public Sub Limpar()
        FrmCancelamentoParametros.TxtConsulta.Text = ""
        FrmCancelamentoParametros.TxtContribuinte.Text = ""
        FrmCancelamentoParametros.TxtVencimento.Value = Now
        FrmCancelamentoParametros.CmbMotivo_Cancelamento.SelectedValue = -1
        FrmCancelamentoParametros.CmbContribuinte.SelectedValue = -1
        FrmCancelamentoParametros.CmbSistema.SelectedValue = -1
        FrmCancelamentoParametros.TxtCadastro.Text = ""
        FrmCancelamentoParametros.TxtCadastroFinal.Text = ""
        FrmCancelamentoParametros.TxtAno.Text = ""
        FrmCancelamentoParametros.TxtMes.Text = ""
        FrmCancelamentoParametros.TxtParcela.Text = ""
        FrmCancelamentoParametros.TxtCodDivida.Text = ""
        FrmCancelamentoParametros.TxtCodSubDivida.Text = ""
        FrmCancelamentoParametros.TxtRetorno.Text = ""
        ' Uses a comma as the decimal separator, matching the locale the form displays.
        FrmCancelamentoParametros.TxtValor.Text = "0,00"
        FrmCancelamentoParametros.GridItens.Rows.Clear()
        FrmCancelamentoParametros.TxtQtd.Text = "0"
        FrmCancelamentoParametros.Button3.Enabled = True
    End Sub
    ''' <summary>
    ''' Partial reset used between searches. It clears only the period, installment and debt-code
    ''' filters and the grid. Taxpayer, system, registration range, reason and totals are kept, so
    ''' the next search can reuse them.
    ''' </summary>
    Public Sub Limpar1()
        FrmCancelamentoParametros.TxtVencimento.Value = Now
        FrmCancelamentoParametros.TxtAno.Text = ""
        FrmCancelamentoParametros.TxtMes.Text = ""
        FrmCancelamentoParametros.TxtParcela.Text = ""
        FrmCancelamentoParametros.TxtCodDivida.Text = ""
        FrmCancelamentoParametros.TxtCodSubDivida.Text = ""
        FrmCancelamentoParametros.GridItens.Rows.Clear()

    End Sub
    ''' <summary>
    ''' Returns the description of one tax for an exercise, system and tax code, or Nothing when no
    ''' row matches. The numbers are concatenated into the SQL text rather than passed as
    ''' parameters.
    ''' </summary>
    Public Function BuscaTributo(exercicio As Integer, sistema As Integer, Tributo As Integer)
        Dim totalrows As String
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select descricao from tb_tributos where exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & Tributo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        totalrows = cmd.ExecuteScalar()
        conn.Close()
        Return totalrows
    End Function

    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            FrmCancelamentoParametros.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmCancelamentoParametros.CmbContribuinte.DisplayMember = "nome"
            FrmCancelamentoParametros.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            FrmCancelamentoParametros.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmCancelamentoParametros.CmbSistema.DisplayMember = "coluna12"
            FrmCancelamentoParametros.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Checks whether a taxpayer code exists. It returns "Erro" when the count is zero and an empty
    ''' string otherwise, following the same ""/"Erro" convention as the write methods.
    ''' </summary>
    Public Function BuscaContribuinte(codigo As Integer)

        Dim totalrows As Integer
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " + codigo.ToString
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        totalrows = cmd.ExecuteScalar()
        conn.Close()
        If totalrows = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function


    ''' <summary>
    ''' Builds the user's debt snapshot from the filter values on the form. Each non-empty filter
    ''' adds one WHERE clause and one matching parameter. For each qualifying row it computes the
    ''' updated amount and writes the row to tb_consulta_debito through GravaExtrato, tagged with
    ''' codigo_geracao. It stops at the first write error.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, sistema As String, cadastro As String, cadastrofinal As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Todos As Boolean, Pago As Boolean, Receber As Boolean, Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, ch_divida As Boolean, maiores As String, codigo_geracao As Integer)
        ' A system value of Nothing is mapped to "" so that the `<> ""` checks below treat it as
        ' "no filter".
        If sistema = Nothing Then
            sistema = ""
        End If
        Dim dias As Integer = 0
        Dim WkLimite As Integer = 0
        Dim dias_atraso As Integer = 0
        Dim valor_multa, total, valor_juros, valor_cancelado As Decimal
        Dim total_geral As Decimal
        Dim inscricao As String = ""
        Dim inscricao_data As DateTime
        Dim ValorCorrecao As Decimal = 0


        If maiores <> "" Then
            WkLimite = maiores
        End If

        Dim ad As SqlClient.SqlDataAdapter
        Dim ds As New DataSet()
        ' The base query already restricts to rows with a system and no payment date, so only open
        ' debts are read. Paid, cancelled or installment-converted rows are excluded because
        ' GravaCancelamentoFinan stamps pagamento.
        Dim sqltext As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null and pagamento is null"

        ' Every clause added here has a parameter added under the identical condition further
        ' down. Adding a filter in only one place leaves an undeclared parameter or an unused one.
        If contribuinte <> "" Then
            sqltext += " and contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            sqltext += " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            ' cadastro and cadastrofinal form an inclusive range on seqsistema. Either end may be
            ' left empty to leave that side open.
            sqltext += " and seqsistema >= @cadastro"
        End If
        If cadastrofinal <> "" Then
            sqltext += " and seqsistema <= @cadastrofinal"
        End If
        If ano <> "" Then
            sqltext += " and ano = @ano"
        End If
        If mes <> "" Then
            sqltext += " and mes = @mes"
        End If
        If parcela <> "" Then
            sqltext += " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            sqltext += " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            sqltext += " and cdsubdivida = @codsubdivida"
        End If
        If Pago Then 'Baixados
            sqltext += " and not pagamento is null and data_parcelamento is null and data_cancelamento is null"
        End If
        If Receber Then
            ' Receber also turns on the update of amounts to the payment date inside the loop
            ' below.
            sqltext += " and pagamento is null and parcela > 0"
        End If
        If ch_divida Then
            sqltext += " and not data_inscricao_divida is null"
        End If
        ' The sort keeps each taxpayer's and each registration's installments together, so the
        ' snapshot rows are inserted in a stable, grouped order.
        sqltext += " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"
        Try
            ad = New SqlClient.SqlDataAdapter(sqltext, conn)
            If contribuinte <> "" Then
                ' The string filter values are converted by the parameter to the declared SQL type
                ' when the command runs. A non-numeric entry therefore fails inside the Try and
                ' shows "Erro na Consulta!".
                ad.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            If sistema <> "" Then
                ad.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                ad.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If cadastrofinal <> "" Then
                ad.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
            End If
            If ano <> "" Then
                ad.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                ad.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                ad.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                ad.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                ad.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            ad.Fill(ds)
            ' Clears the grid before the snapshot is written. The grid is filled again later by
            ' DeletaDivida.
            FrmCancelamentoParametros.GridItens.Rows.Clear()
            For Each dr1 As DataRow In ds.Tables(0).Rows
                ' Rows with installment 0 and no paid value are skipped. Every other row is
                ' processed, which matches the `parcela > 0` rule the cancellation updates apply
                ' when no installment is given.
                If IsDBNull(dr1("valor_pago")) And dr1("parcela").ToString = 0 Then
                Else
                    If Not IsDBNull(dr1("valor_cancelado")) Then
                        ' Conversion goes through the string form of the column and relies on VB's
                        ' implicit String-to-Decimal conversion under the current culture.
                        valor_cancelado = dr1("valor_cancelado").ToString
                    Else
                        valor_cancelado = 0
                    End If
                    If Not IsDBNull(dr1("valor")) Then
                        total = dr1("valor").ToString
                    Else
                        total = 0
                    End If
                    If Not IsDBNull(dr1("data_inscricao_divida")) Then
                        inscricao = dr1("data_inscricao_divida").ToString
                    Else
                        inscricao = ""
                    End If


                    ' The base amount is the original value minus anything already cancelled. For
                    ' example, valor 150,00 with valor_cancelado 50,00 gives total 100,00.
                    total = total - valor_cancelado

                    If Receber Then
                        ' The due date (vencimento) is the date used to measure lateness. The
                        ' variable name refers to registration, but it holds the due date here.
                        inscricao_data = dr1("vencimento").ToString
                        ' Only debts whose due date is before the payment date are updated. Debts
                        ' not yet due keep total_geral equal to total and have correction, fine
                        ' and interest reset to zero.
                        If Pagamento > inscricao_data Then
                            If chcorrecao Then
                                ValorCorrecao = objGeral.CalculaCorrecao(inscricao_data, Pagamento, total)
                                total_geral = total + ValorCorrecao
                            Else
                                total_geral = total
                            End If
                            ' Counts the calendar days between the due date and the payment date.
                            dias_atraso = DateDiff(DateInterval.Day, inscricao_data, Pagamento)
                            ' Grace for due dates that fall on a weekend: Weekday returns 1 for
                            ' Sunday and 7 for Saturday. A debt due on a Saturday and paid on the
                            ' Monday goes from 2 to 0 days late, and one due on a Sunday and paid
                            ' on the Monday goes from 1 to 0. The check applies only when 2 or
                            ' fewer days have passed.
                            If dias_atraso <= 2 Then
                                Dim w_dia As Integer = Weekday(inscricao_data)
                                If w_dia = 1 Then
                                    dias_atraso -= 1
                                End If
                                If w_dia = 7 Then 'sabado
                                    dias_atraso -= 2
                                End If

                            End If

                            If chmulta Then
                                ' The fine receives the corrected amount (total_geral), the days
                                ' late, the registration date text and the uncorrected total. Its
                                ' result is then added to total_geral.
                                valor_multa = objGeral.CalculaMulta(inscricao_data, Pagamento, total_geral, dias_atraso, inscricao, 0, total)
                            Else
                                valor_multa = 0
                            End If
                            total_geral = total_geral + valor_multa
                            If chjuros Then
                                ' When the first character of WkAcumulaMulta is "1", interest is
                                ' charged on the amount without the fine; otherwise the fine is
                                ' included. With total 100, correction 5 and fine 2, the interest
                                ' base is 105 in the first case and 107 in the second.
                                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                                    Dim vr_acumul As Decimal = total_geral - valor_multa
                                    valor_juros = objGeral.CalculaJuros(inscricao_data, Pagamento, vr_acumul, dias_atraso, inscricao, 0)
                                Else
                                    valor_juros = objGeral.CalculaJuros(inscricao_data, Pagamento, total_geral, dias_atraso, inscricao, 0)
                                End If
                            Else
                                valor_juros = 0
                            End If
                            ' total_geral ends as total + correction + fine + interest and is
                            ' stored as valor_corrigido. DeletaDivida can later filter and sum by
                            ' this column.
                            total_geral = total_geral + valor_juros
                        Else
                            dias_atraso = 0
                            ValorCorrecao = 0
                            valor_multa = 0
                            valor_juros = 0
                            total_geral = total
                        End If
                    Else
                        total_geral = total
                    End If
                    Dim retorno As String = ""

                    ' Rows whose remaining amount is zero, such as fully cancelled ones, are not
                    ' written to the snapshot.
                    If total <> 0 Then
                        ' Writes the row with the date typed in TxtVencimento as its "updated
                        ' until" date. CDate fails here if that text is not a valid date, and the
                        ' Catch then reports a query error.
                        retorno = GravaExtrato(CDate(FrmCancelamentoParametros.TxtVencimento.Text), dr1("contribuinte").ToString, dr1("sistema").ToString, dr1("seqsistema").ToString, dr1("ano").ToString, dr1("mes").ToString, dr1("parcela").ToString, dr1("cddivida").ToString, dr1("cdsubdivida").ToString, total, dr1("vencimento").ToString, ValorCorrecao, valor_multa, valor_juros, total_geral, codigo_geracao)
                    End If

                    ' GravaExtrato returns codigo_geracao on success and "Erro" on failure. Only
                    ' the failure string is checked, and the first failure aborts the remaining
                    ' rows, leaving the rows already written in place.
                    If retorno = "Erro" Then
                        MsgBox("Erro na Geração dos dados, entre em contato com o suporte técnico!")
                        Exit For
                    End If
                    ' Lets the form repaint and handle input during long loops.
                    My.Application.DoEvents()
                End If
13:
            Next
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one snapshot row into tb_consulta_debito for the current user WkCodUsuario. The row
    ''' is marked as not paid (valor_pago 0, pagamento null), not selected (parcelado empty) and "em
    ''' Débito". DeletaDivida and deleta_registro later depend on that empty parcelado value to tell
    ''' kept rows from discarded ones.
    ''' </summary>
    Public Function GravaExtrato(atualizado As Date, contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date,
                     valor_correcao As Decimal, valor_multa As Decimal, valor_juros As Decimal, valor_sugerido As Decimal, codigo_geracao As Integer)

        Dim enderlocal As String = ""
        Dim cmd As SqlCommand
        Try
            enderlocal = ""

            cmd = New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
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
            cmd.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = enderlocal
            cmd.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = 0
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
            cmd.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = ""
            cmd.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = "em Débito"


            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing

            ' The return type is Object, so the caller receives either the generation code or the
            ' string "Erro".
            Return codigo_geracao

        Catch ex As Exception
            Return "Erro"
        End Try


    End Function
    ''' <summary>
    ''' Removes the whole snapshot of the given user, for every generation code, so a new
    ''' ConsultaDivida starts from an empty table for that user.
    ''' </summary>
    Public Sub DeletaDados(id_usuario As Integer, codigo_geracao As Integer)
        Dim cmd As SqlCommand
        cmd = New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = " & id_usuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Counts the checked rows of the grid and shows the count in TxtQtd. No monetary total is
    ''' computed, despite the method's name.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim total As Decimal = 0
        Dim contador As Integer = 0
        Dim contadormarcado As Integer = 0
        For Each WkLinha As DataGridViewRow In FrmCancelamentoParametros.GridItens.Rows
            If WkLinha.Cells("seleciona").Value = True Then
                contadormarcado += 1
            End If
            contador += 1
        Next
        FrmCancelamentoParametros.TxtQtd.Text = contadormarcado
    End Sub

    ''' <summary>
    ''' Groups the user's snapshot, fills the grid with one pre-checked row per group, and keeps
    ''' only those groups. Grouping is by taxpayer (agrupar True) or by taxpayer plus system and
    ''' registration (agrupar False). tipo "valor" sums the original amounts; any other value sums
    ''' the corrected amounts. When devedores is above zero, only groups whose sum is at or below
    ''' that ceiling are listed.
    ''' </summary>
    Public Sub DeletaDivida(tipo As String, devedores As Decimal, codigo_geracao As Integer, agrupar As Boolean)
        Dim sqltext As String
        Dim ad As SqlClient.SqlDataAdapter
        Dim ds As New DataSet()


        Dim cell As DataGridViewCell
        Dim check_cell As DataGridViewCheckBoxCell
        Dim qtd As Double = 0
        If agrupar = True Then
            If devedores > 0 Then
                If tipo = "valor" Then
                    ' The CTE sums across all users' rows and the outer query keeps the current
                    ' user's groups whose total is within the ceiling. For example, with a ceiling
                    ' of 50, a taxpayer owing 30 is listed and one owing 80 is not.
                    sqltext = "WITH UL1 AS (select usuario,contribuinte,sum(valor) as total from tb_consulta_debito group by usuario,contribuinte) SELECT UL1.usuario,UL1.contribuinte, UL1.total FROM UL1 WHERE total <= @valor and usuario=@usuario"
                Else
                    sqltext = "WITH UL1 AS (select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito group by usuario,contribuinte) SELECT UL1.usuario,UL1.contribuinte, UL1.total FROM UL1 WHERE total <= @valor and usuario=@usuario"
                End If
            Else
                ' With no ceiling, every group of the user is listed, smallest total first.
                If tipo = "valor" Then
                    sqltext = "select usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario=@usuario group by usuario,contribuinte order by total"
                Else
                    sqltext = "select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario=@usuario group by usuario,contribuinte order by total"
                End If
            End If
        Else
            If devedores > 0 Then
                If tipo = "valor" Then
                    sqltext = "WITH UL1 AS (select usuario,contribuinte,sistema,seqsistema,sum(valor) as total from tb_consulta_debito group by usuario,contribuinte,sistema,seqsistema) SELECT UL1.usuario,UL1.contribuinte,UL1.sistema,UL1.seqsistema, UL1.total FROM UL1 WHERE total <= @valor and usuario=@usuario"
                Else
                    sqltext = "WITH UL1 AS (select usuario,contribuinte,sistema,seqsistema,sum(valor_corrigido) as total from tb_consulta_debito group by usuario,contribuinte,sistema,seqsistema) SELECT UL1.usuario,UL1.contribuinte,UL1.sistema,UL1.seqsistema, UL1.total FROM UL1 WHERE total <= @valor and usuario=@usuario"
                End If
            Else
                If tipo = "valor" Then
                    sqltext = "select usuario,contribuinte,sistema,seqsistema,sum(valor) as total from tb_consulta_debito where usuario=@usuario group by usuario,contribuinte,sistema,seqsistema order by total"
                Else
                    sqltext = "select usuario,contribuinte,sistema,seqsistema,sum(valor_corrigido) as total from tb_consulta_debito where usuario=@usuario group by usuario,contribuinte,sistema,seqsistema order by total"
                End If
            End If
        End If
        Try
            ad = New SqlClient.SqlDataAdapter(sqltext, conn)

            ' @valor is declared only for the queries that use it, which are the ones chosen when
            ' devedores is above zero.
            If devedores > 0 Then
                ad.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = devedores
            End If
            ad.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            ad.Fill(ds)
            FrmCancelamentoParametros.GridItens.Rows.Clear()
            For Each dr1 As DataRow In ds.Tables(0).Rows
                ' Cells are added positionally, so their order must match the grid's columns:
                ' checkbox, code, name, system, registration, total.
                Dim row As New DataGridViewRow
                check_cell = New DataGridViewCheckBoxCell()
                check_cell.Value = True
                row.Cells.Add(check_cell)
                cell = New DataGridViewTextBoxCell()
                cell.Value = dr1("contribuinte").ToString
                row.Cells.Add(cell)
                cell = New DataGridViewTextBoxCell()
                cell.Value = BuscaNomeContribuinte(dr1("contribuinte"))
                row.Cells.Add(cell)

                If agrupar = False Then
                    cell = New DataGridViewTextBoxCell()
                    cell.Value = dr1("sistema").ToString
                    row.Cells.Add(cell)
                    cell = New DataGridViewTextBoxCell()
                    cell.Value = dr1("seqsistema").ToString
                    row.Cells.Add(cell)
                Else
                    ' In grouped mode there is no single system or registration, so both columns
                    ' show 0.
                    cell = New DataGridViewTextBoxCell()
                    cell.Value = 0
                    row.Cells.Add(cell)
                    cell = New DataGridViewTextBoxCell()
                    cell.Value = 0
                    row.Cells.Add(cell)
                End If

                cell = New DataGridViewTextBoxCell()
                cell.Value = dr1("total").ToString
                row.Cells.Add(cell)

                My.Application.DoEvents()
                FrmCancelamentoParametros.GridItens.Rows.Add(row)
                ' Marks every snapshot row of this group as kept (parcelado 'S'), with the group's
                ' position in the grid (0, 1, 2, ...) stored as its generation code.
                If agrupar = True Then
                    atualiza_registro(dr1("contribuinte").ToString, qtd)
                Else
                    atualiza_registro_cadastro(dr1("contribuinte").ToString, dr1("sistema").ToString, dr1("seqsistema").ToString, qtd)
                End If
                qtd += 1
                row = Nothing
13:
            Next
            ' After the loop, deletes every row of the user that was not marked. The snapshot then
            ' contains only the groups shown in the grid. If the query or any update throws, this
            ' step is skipped and unmarked rows remain.
            deleta_registro(codigo_geracao)
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub
    ''' <summary>
    ''' Marks all of a taxpayer's snapshot rows for the current user as kept and sets their
    ''' generation code to the given number. The values are concatenated into the SQL text.
    ''' </summary>
    Public Sub atualiza_registro(contribuinte As Double, codigo_geracao As Integer)
        Dim cmd As SqlCommand
        cmd = New SqlCommand("", conn)
        cmd.CommandText = "update tb_consulta_debito set parcelado = 'S',codigo_geracao=" & codigo_geracao & " where  contribuinte = " & contribuinte & " and usuario = " & WkCodUsuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Parameterised counterpart of atualiza_registro for one registration (taxpayer, system and
    ''' seqsistema) within the current user's snapshot.
    ''' </summary>
    Private Sub atualiza_registro_cadastro(contribuinte As Double, sistema As Integer, seqsistema As Double, codigo_geracao As Integer)
        Dim cmd As SqlCommand
        cmd = New SqlCommand("", conn)
        cmd.CommandText = "update tb_consulta_debito set parcelado = 'S',codigo_geracao=@codigo_geracao where contribuinte = @contribuinte and sistema = @sistema and seqsistema = @seqsistema and usuario = @usuario"
        cmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Deletes the current user's snapshot rows not marked 'S'. The SQL does not use the
    ''' codigo_geracao argument. Rows whose parcelado is NULL are not matched by `&lt;&gt; 'S'` and
    ''' are therefore not deleted.
    ''' </summary>
    Public Sub deleta_registro(codigo_geracao As Integer)
        Dim cmd As SqlCommand
        cmd = New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito where parcelado <> 'S' and usuario = " & WkCodUsuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Returns the taxpayer's name, or an empty string when the code is unknown, the name is null,
    ''' or the query fails. The grid therefore shows a blank name instead of raising an error.
    ''' </summary>
    Public Function BuscaNomeContribuinte(codigo As Integer)
        Try
            Dim Nome As String = ""
            Dim ad As SqlClient.SqlDataAdapter
            Dim ds As New DataSet()
            Dim dr1 As DataRow
            ad = New SqlClient.SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            ad.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            ad.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                dr1 = ds.Tables(0).Rows(0)
                If Not IsDBNull(dr1("nome")) Then
                    Nome = dr1("nome").ToString
                End If
            End If
            Return Nome
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Inserts one audit record into tb_cancelamento_divida describing a cancellation: who did it
    ''' and when, the reason, and the debt's key with the amount cancelled. Empty strings for
    ''' registration, month, installment and debt codes are stored as NULL. Returns "" on success
    ''' and "Erro" on any exception.
    ''' </summary>
    Public Function Gravar(data As Date, hora As String, usuario As String, data_cancelamento As Date, codigo_motivo As Integer, sistema As Integer, cadastro As String, ano As Integer, mes As String, parcela As String, coddivida As String, codsubdivida As String, valor_cancelado As Decimal)
        Dim cmd As SqlCommand
        cmd = New SqlCommand("", conn)
        Try
            cmd.CommandText = "INSERT INTO tb_cancelamento_divida(data,hora,usuario,data_cancelamento,codigo_motivo,sistema,cadastro,ano,mes,parcela,coddivida,codsubdivida,valor_cancelado) VALUES (@data,@hora,@usuario,@data_cancelamento,@codigo_motivo,@sistema,@cadastro,@ano,@mes,@parcela,@coddivida,@codsubdivida,@valor_cancelado)"

            cmd.Parameters.Add("@data", SqlDbType.Date).Value = data
            cmd.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = hora
            cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
            cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            cmd.Parameters.Add("@codigo_motivo", SqlDbType.Int).Value = codigo_motivo
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro = "" Then
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            If mes = "" Then
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela = "" Then
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida = "" Then
                cmd.Parameters.Add("@coddivida", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida = "" Then
                cmd.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            cmd.Parameters.Add("@valor_cancelado", SqlDbType.Decimal).Value = valor_cancelado

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Cancels matching open rows of tb_cadastro_financeiro. It sets pagamento and
    ''' data_cancelamento to the cancellation date, adds the amount to valor_cancelado and records
    ''' the reason code. Only rows with no payment date are touched, so running it twice does not
    ''' add the amount twice to the same row.
    ''' </summary>
    Public Function GravaCancelamentoFinan(sistema As Integer, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, valor_cancelado As Decimal, data_cancelamento As String, codigo_isencao_cancelamento As String)
        Dim cmd1 As SqlCommand
        cmd1 = New SqlCommand("", conn)
        Dim commandtext As String = ""
        Try
            ' isnull treats a missing earlier cancelled amount as 0, so adding 50 to a NULL column
            ' gives 50 rather than NULL.
            commandtext = "update tb_cadastro_financeiro set pagamento = @data_cancelamento,valor_cancelado = isnull(valor_cancelado,0) + @valor_cancelado,data_cancelamento=@data_cancelamento,codigo_isencao_cancelamento=@codigo_isencao_cancelamento where pagamento is null and sistema = @sistema"
            ' Each empty key argument drops its condition, which widens the update. With only
            ' sistema and an empty cadastro, every open row of that system with an installment
            ' above zero is cancelled.
            If cadastro <> "" Then
                commandtext += " and seqsistema = @cadastro"
            End If
            If ano <> "" Then
                commandtext += " and ano = @ano"
            End If
            If mes <> "" Then
                commandtext += " and mes = @mes"
            End If

            If parcela <> "" Then
                commandtext += " and parcela = @parcela"
            Else
                ' Without an explicit installment, installment 0 is excluded, mirroring the rows
                ' ConsultaDivida skips.
                commandtext += " and parcela > 0"
            End If
            If coddivida <> "" Then
                commandtext += " and cddivida = @coddivida"
            End If
            If codsubdivida <> "" Then
                commandtext += " and cdsubdivida = @codsubdivida"
            End If
            cmd1.CommandText = commandtext

            cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro <> "" Then
                cmd1.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                cmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                cmd1.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                cmd1.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            cmd1.Parameters.Add("@valor_cancelado", SqlDbType.Decimal).Value = valor_cancelado
            ' An empty date string stores NULL in both pagamento and data_cancelamento. A
            ' non-empty string is converted to a date by the parameter when the command executes.
            If data_cancelamento = "" Then
                cmd1.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd1.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If
            If codigo_isencao_cancelamento = "" Then
                cmd1.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd1.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = codigo_isencao_cancelamento
            End If


            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd1.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Applies the same cancellation stamp to tb_cadastro_financeiro_seq, using the same key
    ''' filters and the same `parcela &gt; 0` default as GravaCancelamentoFinan. It does not change
    ''' any cancelled amount. Returns "" on success and "Erro" on failure.
    ''' </summary>
    Public Function GravaCancelamentoFinanSeq(sistema As Integer, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, data_cancelamento As String, codigo_isencao_cancelamento As String)
        Try
            Dim cmd1 As SqlCommand
            cmd1 = New SqlCommand("", conn)

            Dim commandtext As String = ""

            commandtext = "update tb_cadastro_financeiro_seq set pagamento = @data_cancelamento,data_cancelamento=@data_cancelamento" & ",codigo_isencao_cancelamento=@codigo_isencao_cancelamento where pagamento is null and sistema = @sistema"
            If cadastro <> "" Then
                commandtext += " and seqsistema = @cadastro"
            End If
            If ano <> "" Then
                commandtext += " and ano = @ano"
            End If
            If mes <> "" Then
                commandtext += " and mes = @mes"
            End If
            If parcela <> "" Then
                commandtext += " and parcela = @parcela"
            Else
                commandtext += " and parcela > 0"
            End If
            If coddivida <> "" Then
                commandtext += " and cddivida = @coddivida"
            End If
            If codsubdivida <> "" Then
                commandtext += " and cdsubdivida = @codsubdivida"
            End If
            cmd1.CommandText = commandtext

            cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro <> "" Then
                cmd1.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                cmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                cmd1.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                cmd1.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            If data_cancelamento = "" Then
                cmd1.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd1.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If
            If codigo_isencao_cancelamento = "" Then
                cmd1.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd1.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = codigo_isencao_cancelamento
            End If


            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd1.ExecuteNonQuery()
            conn.Close()
            cmd1 = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Cancels every snapshot row of one taxpayer for the current user. For each row with a
    ''' positive value it writes the audit record and, when that insert succeeds, stamps the
    ''' matching rows in both financial tables. The taxpayer and user codes are concatenated into
    ''' the SQL text.
    ''' </summary>
    Public Sub GerarCancelamento(contribuinte As Double, data_cancelamento As DateTime, motivo As Integer)
        Dim sqltext As String
        Dim ad As SqlClient.SqlDataAdapter
        Dim ds As New DataSet()
        Dim retorno As String = ""
        sqltext = ""
        Try
            sqltext = "Select * from tb_consulta_debito where contribuinte = " & contribuinte & " and usuario = " & WkCodUsuario & ""
            sqltext += " order by contribuinte,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
            ad = New SqlClient.SqlDataAdapter(sqltext, conn)
            ad.Fill(ds)
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim row As New DataGridViewRow

                ' Zero or negative snapshot amounts are skipped, so nothing is recorded for them.
                If CDbl(dr("valor").ToString) > 0 Then
                    ' The cancelled amount is the snapshot's original valor, not the corrected
                    ' value. The reason code is passed as the motive and also as the
                    ' exemption/cancellation code of the financial updates.
                    retorno = Gravar(Now, TimeOfDay, WkCodUsuario, data_cancelamento, motivo, dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dr("valor"))
                    If retorno = "" Then
                        ' Only the audit insert's result gates the two updates. The results of the
                        ' two financial updates are not read, so a failed update does not stop the
                        ' loop.
                        GravaCancelamentoFinan(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dr("valor"), data_cancelamento, motivo)
                    End If
                    If retorno = "" Then
                        GravaCancelamentoFinanSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), data_cancelamento, motivo)
                    End If
                End If
                My.Application.DoEvents()

            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same cancellation sequence as GerarCancelamento, but limited to one registration (system and
    ''' seqsistema) of the taxpayer. It matches the per-registration grid rows that DeletaDivida
    ''' produces when agrupar is False.
    ''' </summary>
    Public Sub GerarCancelamentoCadastro(contribuinte As Double, sistema As Integer, seqsistema As Double, data_cancelamento As DateTime, motivo As Integer)
        Dim sqltext As String
        Dim ad As SqlClient.SqlDataAdapter
        Dim ds As New DataSet()
        Dim retorno As String = ""
        sqltext = ""
        Try
            sqltext = "Select * from tb_consulta_debito where contribuinte = " & contribuinte & " and sistema=" & sistema & " and seqsistema = " & seqsistema & " and usuario = " & WkCodUsuario & ""
            sqltext += " order by contribuinte,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"

            ad = New SqlClient.SqlDataAdapter(sqltext, conn)
            ad.Fill(ds)
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim row As New DataGridViewRow

                ' As in GerarCancelamento, only positive amounts are cancelled, and each row's
                ' audit insert must succeed before both financial tables are stamped.
                If CDbl(dr("valor").ToString) > 0 Then
                    retorno = Gravar(Now, TimeOfDay, WkCodUsuario, data_cancelamento, motivo, dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dr("valor"))
                    If retorno = "" Then
                        GravaCancelamentoFinan(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dr("valor"), data_cancelamento, motivo)
                    End If
                    If retorno = "" Then
                        GravaCancelamentoFinanSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), data_cancelamento, motivo)
                    End If
                End If
                My.Application.DoEvents()

            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
