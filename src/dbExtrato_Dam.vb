Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Common

Public Class dbExtrato_Dam
    ''' <summary>
    ''' One dbGeral instance per dbExtrato_Dam object. Only ConsultaDivida uses it: it computes the
    ''' correction, fine and interest of each late item, and it asks whether a stored installment
    ''' discount is to be turned back into interest.
    ''' </summary>
    Protected objGeral As dbGeral = New dbGeral

    ''' <summary>
    ''' Classifies the checked grid rows by certidao. It returns "S" when the selection mixes rows
    ''' that have a certidao number with rows that have none. It returns "P" when a selected
    ''' certidao has an open process in tb_processo, and "P" wins over "S". It returns "" otherwise,
    ''' and also on any error. Example: two checked rows, one with certidao 15 and one with an empty
    ''' certidao, and no process found, give "S". A selection with only certidao rows, or only plain
    ''' rows, gives "".
    ''' </summary>
    Public Function VerificaCertidao()
        Try
            Dim cert As String = ""
            Dim cert1 As String = ""
            Dim cert2 As String = ""
            Dim vproceso As String = ""

            For Each lin As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
                If lin.Cells("seleciona").Value = True Then
                    ' Cells hold the strings ConsultaDivida wrote, where a DBNull certidao number
                    ' became "". So both "" and "0" mean the row has no certidao.
                    If lin.Cells("certidao_numero").Value <> "0" And lin.Cells("certidao_numero").Value <> "" Then
                        If cert = "" Then
                            cert = "S"
                        End If

                        ' A lookup that returns "" leaves vproceso empty, so the next certidao row
                        ' is queried too. Once one certidao has an open process, vproceso becomes
                        ' "S" and no further rows are queried.
                        If vproceso = "" Then
                            vproceso = contar_processo(lin.Cells("certidao_ano").Value, lin.Cells("certidao_numero").Value)
                        End If

                    Else
                        If cert1 = "" Then
                            cert1 = "S"
                        End If
                    End If
                End If
            Next

            If cert = "S" And cert1 = "S" Then
                cert2 = "S"
            End If

            If vproceso = "S" Then
                cert2 = "P"
            End If

            Return (cert2)
        Catch ex As Exception
            Return ("")
        End Try
    End Function

    ''' <summary>
    ''' Counts tb_processo rows for this certidao year and number whose data_extorno is null. It
    ''' returns "S" when at least one exists. It returns "" when none exists and also when the query
    ''' fails, so a caller cannot tell an error from a certidao without a process.
    ''' </summary>
    Public Function contar_processo(ano As Integer, certidao As Double)
        Try
            Dim ret As String = ""
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_processo where data_extorno is null and n_certidao = @certidao and ano_certidao = @ano"
            cmd.Parameters.Add("@certidao", SqlDbType.Float).Value = certidao
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano

            cmd.Connection = conn
            ' conn is shared by every method of this class. It is opened only if closed and is
            ' closed right after the scalar, so the next method finds it closed again.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' COUNT always yields one integer row, so existe is a number whenever the query runs.
            Dim existe As Integer = cmd.ExecuteScalar()
            conn.Close()

            If existe = 0 Then
                Return "" ' disponível
            Else
                Return "S" ' não disponível
            End If
        Catch ex As Exception
            Return ("")
        End Try
    End Function

    ''' <summary>
    ''' Picks the installment parameters for WkExercicio that are not deleted, whose data_limite is
    ''' not before vencimento, and whose window holds qtd_parcela (parcela_final &lt;= qtd_parcela
    ''' &lt;= max_parcela). Ordering by data_limite makes TOP 1 the nearest deadline. Example:
    ''' qtd_parcela 10 matches a row with parcela_final 6 and max_parcela 12, but not one with
    ''' parcela_final 12. The percentages found are shown in LblDescontos and handed to
    ''' GerarDesconto.
    ''' </summary>
    Public Sub CalculaParametros(qtd_parcela As Integer, vencimento As Date)
        Dim descMulta As Decimal = 0
        Dim descJuros As Decimal = 0
        Dim descCorrecao As Decimal = 0
        Dim corrente As String = ""

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("SELECT top 1 * from tb_parcelamento_parametros where data_exclusao is null and exercicio=@exercicio and data_limite >= @vencimento and max_parcela >= @parcela and parcela_final <= @parcela order by data_limite", conn)
        ' The year comes from WkExercicio, not from the items in the grid, so one parameter set
        ' applies to every selected row.
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela

        da.Fill(ds)

        If ds.Tables(0).Rows.Count > 0 Then
            Dim linha As DataRow
            linha = ds.Tables(0).Rows(0)

            ' A null percentage stays 0, and GerarDesconto skips any component whose percentage is
            ' 0.
            If Not IsDBNull(linha.Item("desc_correcao")) Then
                descCorrecao = CDec(linha.Item("desc_correcao").ToString())
            End If
            If Not IsDBNull(linha.Item("desc_multa")) Then
                descMulta = CDec(linha.Item("desc_multa").ToString())
            End If
            If Not IsDBNull(linha.Item("desc_juros")) Then
                descJuros = CDec(linha.Item("desc_juros").ToString())
            End If
            ' corrente = "S" makes GerarDesconto also discount checked rows whose divida cell is
            ' empty.
            If Not IsDBNull(linha.Item("corrente")) Then
                corrente = linha.Item("corrente").ToString()
            End If

            FrmExtrato_Dam.LblDescontos.Text = "Obs.: Desconto Correção: " & descCorrecao & "% Desconto Multa: " & descMulta & "% Desconto Juros: " & descJuros & "%"
            GerarDesconto(descCorrecao, descMulta, descJuros, corrente)
        Else
            ' With no matching parameter row only this message is shown; the grid, the totals and
            ' LblDescontos keep their current values.
            MsgBox("Numero de Parcela Inválida para este vencimento!")
        End If
    End Sub

    'altera diferente das demais para continuar gerando desconto mesmo quando a parcela estiver vencida
    Public Sub GerarDesconto(ByVal DescCorrecao As Decimal, ByVal DescMulta As Decimal, ByVal DescJuros As Decimal, corrente As String)
        ' Applies percentage discounts to the correction, fine and interest of each checked row. A
        ' row qualifies when it has a divida value, or always when corrente is "S". Percentages
        ' are fixed for the whole loop, so each component is recomputed for every row or stays 0,
        ' and nothing leaks between rows. Example: correcao 200.00 at 50% gives 100.00, multa
        ' 40.00 at 100% gives 40.00 and juros at 0% gives 0, so desconto is 140.00. With valor
        ' 1000.00 and juros 30.00, corrigido is 1000+200+40+30-140 = 1130.00.
        Dim ValorOriginal As Decimal = 0
        Dim ValorMulta As Decimal = 0
        Dim ValorJuros As Decimal = 0
        Dim ValorDesconto As Decimal = 0
        Dim ValorDesconto_soma As Decimal = 0

        For Each lin As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If lin.Cells("seleciona").Value = True Then
                If lin.Cells("divida").Value <> "" Or corrente = "S" Then

                    If DescCorrecao > 0 Then
                        ' Each component is rounded to cents per row, so the grand discount is a
                        ' sum of rounded amounts, not a rounding of the total.
                        ValorOriginal = Math.Round(((CDec(lin.Cells("correcao").Value) * DescCorrecao) / 100), 2)
                    End If
                    If DescMulta > 0 Then
                        ValorMulta = Math.Round(((CDec(lin.Cells("multa").Value) * DescMulta) / 100), 2)
                    End If
                    If DescJuros > 0 Then
                        ValorJuros = Math.Round(((CDec(lin.Cells("juros").Value) * DescJuros) / 100), 2)
                    End If

                    lin.Cells("desconto").Value = ValorMulta + ValorJuros + ValorOriginal

                    ValorDesconto = ValorMulta + ValorJuros + ValorOriginal
                    ValorDesconto_soma = ValorDesconto_soma + ValorDesconto

                    ' corrigido is rebuilt from its parts without the honorarios cell, so fees
                    ' that ConsultaDivida had folded into corrigido are no longer part of this
                    ' row's corrigido.
                    lin.Cells("corrigido").Value = CDec(lin.Cells("valor").Value) + CDec(lin.Cells("correcao").Value) + CDec(lin.Cells("multa").Value) + CDec(lin.Cells("juros").Value) - CDec(lin.Cells("desconto").Value)
                End If
            End If
        Next

        ' TxtDesconto receives only the discounts of rows handled in this pass. A checked row
        ' outside the condition keeps its desconto cell, but that amount is not counted here.
        FrmExtrato_Dam.TxtDesconto.Text = ValorDesconto_soma

        ' The total is built from the header text boxes that SomarValorGrid last filled, so those
        ' boxes must already reflect the current selection. CDec parses the formatted text with
        ' the current culture.
        FrmExtrato_Dam.TxtValorCorrigido.Text = CDec(FrmExtrato_Dam.TxtValor.Text) + CDec(FrmExtrato_Dam.TxtCorrecao.Text) + CDec(FrmExtrato_Dam.TxtMulta.Text) + CDec(FrmExtrato_Dam.TxtJuros.Text) - CDec(FrmExtrato_Dam.TxtDesconto.Text)
    End Sub

    ''' <summary>
    ''' Applies the single-payment discount to checked rows with an empty divida cell. A row
    ''' qualifies when its due date is on or after vencimento and its year is WkExercicio, or,
    ''' regardless of both, when TxtProrrogado is "S" (set by ConsultaDivida's extension prompt).
    ''' Example: valor 850.00 with a 10% desconto_unica gives desconto 85.00 and, with no charges,
    ''' corrigido 850 + 0 + 0 + 0 - 85 = 765.00.
    ''' </summary>
    Public Sub GerarDescontoUnica(ByVal vencimento As Date)
        Dim ValorDesconto As Decimal = 0
        Dim vnc As Date
        Dim ex As Integer = 0
        Dim sist As Integer = 0
        Dim ValorDesconto_soma As Decimal = 0
        Dim desc_unica As Decimal = 0

        For Each lin As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If lin.Cells("seleciona").Value = True Then
                If lin.Cells("divida").Value = "" Then
                    vnc = lin.Cells("vencimento").Value
                    ex = lin.Cells("ano").Value

                    If (vnc >= vencimento And ex = WkExercicio) Or FrmExtrato_Dam.TxtProrrogado.Text = "S" Then
                        sist = lin.Cells("sistema").Value
                        ' BuscaDesconto queries the database once per qualifying row, by that
                        ' row's year and system. When it returns 0, the desconto cell is set to 0.
                        desc_unica = CDec(BuscaDesconto(ex, sist))
                        If desc_unica > 0 Then
                            ' Divides before multiplying, then rounds to cents: 850.00 / 100 * 10
                            ' = 85.00.
                            ValorDesconto = Math.Round((CDec(lin.Cells("valor").Value) / 100) * desc_unica, 2)
                        End If
                        lin.Cells("desconto").Value = ValorDesconto

                        lin.Cells("corrigido").Value = CDec(lin.Cells("valor").Value) + CDec(lin.Cells("correcao").Value) + CDec(lin.Cells("multa").Value) + CDec(lin.Cells("juros").Value) - CDec(lin.Cells("desconto").Value)
                    End If
                    ' Every checked empty-divida row is added to the sum. Only rows that met the
                    ' date condition have a non-zero ValorDesconto, and the reset below keeps a
                    ' skipped row from adding the previous row's discount.
                    ValorDesconto_soma = ValorDesconto_soma + ValorDesconto
                    ValorDesconto = 0
                End If

            End If
        Next

        FrmExtrato_Dam.TxtDesconto.Text = ValorDesconto_soma
        ' Same header-based total as in GerarDesconto, so it depends on the text boxes matching
        ' the current selection.
        FrmExtrato_Dam.TxtValorCorrigido.Text = CDec(FrmExtrato_Dam.TxtValor.Text) + CDec(FrmExtrato_Dam.TxtCorrecao.Text) + CDec(FrmExtrato_Dam.TxtMulta.Text) + CDec(FrmExtrato_Dam.TxtJuros.Text) - CDec(FrmExtrato_Dam.TxtDesconto.Text)
    End Sub

    ''' <summary>
    ''' Reads desconto_unica from the first tb_vencimento row for the year and system. Rows(0) on an
    ''' empty result throws, and the Catch turns that into 0, just as a null column stays 0. A
    ''' result of 0 therefore means either no discount or no row.
    ''' </summary>
    Public Function BuscaDesconto(ByVal exercicio As Integer, cod_sistema As Integer)
        Dim desconto As Decimal = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select desconto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds)

            Dim linha As DataRow
            linha = ds.Tables(0).Rows(0)
            If Not IsDBNull(linha.Item("desconto_unica")) Then
                desconto = CDec(linha.Item("desconto_unica"))
            End If

            Return desconto

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns "S" when the year has at least one installment-parameter row that is not deleted. It
    ''' returns "" when there is none and also when the query fails.
    ''' </summary>
    Public Function VerificaParametros(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_parcelamento_parametros where data_exclusao is null and exercicio = @exercicio"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim existe As Integer = cmd.ExecuteScalar()
            conn.Close()

            If existe = 0 Then
                Return ""
            Else
                Return "S"
            End If
        Catch ex As Exception
            Return ("")
        End Try
    End Function

    ''' <summary>
    ''' Returns valor_honorarios_porc for the year from tb_parametros. It returns 0 when the column
    ''' is null, when the year has no row (Rows(0) throws) or when the query fails.
    ''' </summary>
    Public Function BuscaValorHonorarios(ByVal exercicio As Integer)
        Dim Percentual_Honorarios As Decimal = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select valor_honorarios_porc from  tb_parametros where exercicio = @exercicio", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)

            Dim linha As DataRow
            linha = ds.Tables(0).Rows(0)

            If Not IsDBNull(linha.Item("valor_honorarios_porc")) Then
                Percentual_Honorarios = CDec(linha.Item("valor_honorarios_porc"))
            End If

            Return Percentual_Honorarios

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns how many tb_parametros rows for the year have param_parc_dam 'N', so callers test
    ''' the result against zero. On failure it returns "" instead of a number.
    ''' </summary>
    Public Function VerificaParametrosDesc(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and param_parc_dam = 'N'"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim existe As Integer = cmd.ExecuteScalar()
            conn.Close()

            Return existe

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns how many tb_parametros rows for the year have honorarios_dam 'Sim'. Both "no such
    ''' row" and a failed query give 0.
    ''' </summary>
    Public Function VerificaHonorariosDam(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and honorarios_dam = 'Sim'"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim existe As Integer = cmd.ExecuteScalar()
            conn.Close()

            Return existe

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Resets every filter, total, the adjust-value frames and the grid before a new query. Users
    ''' with wkUsuarioAgua "Sim" get system 1 preselected, which matches AlimentaSistema listing
    ''' only systems 1 and 6 for them. Exceptions are swallowed, so a failure part way leaves the
    ''' later fields untouched.
    ''' </summary>
    Public Sub Limpar()
        Try
            FrmExtrato_Dam.TxtVencimento.Value = Now
            FrmExtrato_Dam.TxtContribuinte.Text = ""
            FrmExtrato_Dam.CmbContribuinte.SelectedValue = -1
            If wkUsuarioAgua = "Sim" Then
                FrmExtrato_Dam.CmbSistema.SelectedValue = 1
            Else
                FrmExtrato_Dam.CmbSistema.SelectedValue = -1
            End If

            FrmExtrato_Dam.TxtCadastro.Text = ""
            FrmExtrato_Dam.TxtCadastroFinal.Text = ""
            FrmExtrato_Dam.TxtAno.Text = ""
            FrmExtrato_Dam.TxtAnoFinal.Text = ""
            FrmExtrato_Dam.TxtMes.Text = ""
            FrmExtrato_Dam.TxtParcela.Text = ""
            FrmExtrato_Dam.TxtCodDivida.Text = ""
            FrmExtrato_Dam.TxtCodSubDivida.Text = ""

            ' Totals are reset to zero text rather than left empty, so later CDec reads of these
            ' boxes, as in GerarDesconto, find a number.
            FrmExtrato_Dam.TxtValor.Text = "0,00"
            FrmExtrato_Dam.TxtCorrecao.Text = "0,00"
            FrmExtrato_Dam.TxtMulta.Text = "0,00"
            FrmExtrato_Dam.TxtJuros.Text = "0,00"
            FrmExtrato_Dam.TxtDesconto.Text = "0,00"
            FrmExtrato_Dam.TxtValorCorrigido.Text = "0,00"
            FrmExtrato_Dam.LblDescontos.Text = "Obs.:"
            FrmExtrato_Dam.GrAtualiza.Visible = False
            FrmExtrato_Dam.FrameAlteraValor.Visible = False
            FrmExtrato_Dam.TxtVlrAtual.Text = "0,00"
            FrmExtrato_Dam.TxtNovoValor.Text = "0,00"
            ' Clearing the extension flag keeps a previous "yes" from making GerarDescontoUnica
            ' discount rows regardless of their due date.
            FrmExtrato_Dam.TxtProrrogado.Text = ""
            FrmExtrato_Dam.GridItens.Rows.Clear()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lighter reset. It keeps the taxpayer, system, cadastro range and TxtProrrogado, and clears
    ''' only period and debt filters, totals and the grid. It has no Try, so errors reach the
    ''' caller.
    ''' </summary>
    Public Sub Limpar1()
        FrmExtrato_Dam.TxtVencimento.Value = Now
        FrmExtrato_Dam.TxtAno.Text = ""
        FrmExtrato_Dam.TxtAnoFinal.Text = ""
        FrmExtrato_Dam.TxtMes.Text = ""
        FrmExtrato_Dam.TxtParcela.Text = ""
        FrmExtrato_Dam.TxtCodDivida.Text = ""
        FrmExtrato_Dam.TxtCodSubDivida.Text = ""

        FrmExtrato_Dam.TxtValor.Text = "0,00"
        FrmExtrato_Dam.TxtCorrecao.Text = "0,00"
        FrmExtrato_Dam.TxtMulta.Text = "0,00"
        FrmExtrato_Dam.TxtJuros.Text = "0,00"
        FrmExtrato_Dam.TxtDesconto.Text = "0,00"
        FrmExtrato_Dam.TxtValorCorrigido.Text = "0,00"
        FrmExtrato_Dam.LblDescontos.Text = "Obs.:"
        FrmExtrato_Dam.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Finds the taxpayer code that owns a registration. System 2 looks in tb_cadastro_iptu for
    ''' WkExercicio. Systems 3 and 4 look in tb_cadastro_fiscal by cadastro alone. Any other system
    ''' looks in tb_cadastro_financeiro by system and sequence. It returns 0 when no row matches,
    ''' and the first row wins when several do.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim cod As Integer = 0
        Dim ds As New DataSet
        Dim linha As DataRow
        Dim da As SqlDataAdapter
        Dim parcelamento As String = ""
        If sistema = 2 Then
            da = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            If sistema = 3 Or sistema = 4 Then
                da = New SqlDataAdapter("Select contribuinte from tb_cadastro_fiscal where cadastro = @cadastro", conn)
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            Else
                da = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            End If
        End If
        da.Fill(ds)

        If ds.Tables(0).Rows.Count > 0 Then
            linha = ds.Tables(0).Rows(0)
            ' The string is converted implicitly to Integer. A null contribuinte gives "", and
            ' that conversion throws; with no Try here, the exception reaches the caller.
            cod = linha.Item("contribuinte").ToString()

        End If
        Return cod
    End Function

    ''' <summary>
    ''' Binds the taxpayer combo to every taxpayer without dt_exclusao, sorted by name. The combo
    ''' shows nome and yields codigo as SelectedValue. A failure leaves the combo unbound without
    ''' any message.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExtrato_Dam.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmExtrato_Dam.CmbContribuinte.DisplayMember = "nome"
            FrmExtrato_Dam.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes every tb_consulta_debito row of the user, whatever codigo_geracao GravaExtrato gave
    ''' each batch. There is no Try, so errors reach the caller.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub AlimentaSistema()
        Try
            Dim sql As String = ""
            'Mudando para Codigo do Sistema e Descricao
            If wkUsuarioAgua = "Sim" Then
                ' Water users see only systems 1 and 6. The display column joins code and
                ' description while SelectedValue stays the numeric codigo. A CAST to varchar(max)
                ' keeps the whole description.
                sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If

            Dim da As New SqlDataAdapter(sql, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExtrato_Dam.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmExtrato_Dam.CmbSistema.DisplayMember = "coluna12"
            FrmExtrato_Dam.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no taxpayer has this code and "" when one does. Rows with dt_exclusao
    ''' still count as existing. There is no Try, so database errors propagate.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)

        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim existe As Integer = cmd.ExecuteScalar()
        conn.Close()

        If existe = 0 Then
            Return ("Erro")

        End If

        Return ("")

    End Function

    ''' <summary>
    ''' Loads the unpaid items of one taxpayer into GridItens and computes their charges up to
    ''' Pagamento. An empty string drops its filter, and the SQL text and its parameters are added
    ''' under identical conditions, so every placeholder gets a value. Each item becomes one checked
    ''' grid row, and SomarValorGrid then fills the totals. On any exception the grid is cleared,
    ''' the totals are reset and a message is shown.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As Integer, ByVal sistema As String, ByVal cadastro As String, ByVal cadastrofinal As String, ByVal ano As String, ByVal anofinal As String, ByVal mes As String, ByVal parcela As String _
         , ByVal coddivida As String, ByVal codsubdivida As String, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal vencidos As Boolean, ByVal unica As Boolean, ByVal parcelamento As Boolean, ByVal wvalor_honorarios As Decimal)

        Dim row As Integer = 0
        Dim cert As String = ""
        Dim qtd_dias As Integer = 0
        Dim wcorrecao As Decimal = 0
        Dim vcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim vvalor As Decimal = 0
        Dim vvencimento As Date
        Dim Honorarios As Decimal = 0

        ' descontoApurado is never assigned, so every row starts with desconto 0. Discounts are
        ' filled later by GerarDesconto, GerarDescontoUnica or NovoValorDesc.
        Dim descontoApurado As Decimal = 0
        Dim valor_cancelado As Decimal = 0
        Dim data_inscricao As String = ""
        Dim Correcao_Desconto_Parcelamento As Decimal = 0
        Dim Multa_Desconto_Parcelamento As Decimal = 0
        Dim Juros_Desconto_Parcelamento As Decimal = 0
        Dim Honorarios_Parcelamento As Decimal = 0
        Dim cell_seleciona As DataGridViewCheckBoxCell
        Dim cell_sistema As DataGridViewCell
        Dim cell_seqsistema As DataGridViewCell
        Dim cell_ano As DataGridViewCell
        Dim cell_mes As DataGridViewCell
        Dim cell_parcela As DataGridViewCell
        Dim cell_cddivida As DataGridViewCell
        Dim cell_cdsubdivida As DataGridViewCell
        Dim cell_valor As DataGridViewCell
        Dim cell_vencimento As DataGridViewCell
        Dim cell_correcao As DataGridViewCell
        Dim cell_multa As DataGridViewCell
        Dim cell_juros As DataGridViewCell
        Dim cell_desconto As DataGridViewCell
        Dim cell_honorarios As DataGridViewCell
        Dim cell_corrigido As DataGridViewCell
        Dim cell_data_inscricao_divida As DataGridViewCell
        Dim cell_ano_certidao As DataGridViewCell
        Dim cell_numero_certidao As DataGridViewCell
        Dim cell_najui As DataGridViewCell
        Dim ds As New DataSet

        Dim instrucao As String
        ' The first left join keeps only processes without data_extorno for the item's certidao.
        ' The second matches the process installment on all seven item keys and on that process's
        ' najuizamento, so najuizamento is null when the item has no active process. Only items
        ' without a pagamento are listed.
        instrucao = "Select finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida" _
                & ",finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.numero_certidao,finan.ano_certidao" _
                & ",finan.correcao_parcelamento,finan.multa_parcelamento,finan.juros_parcelamento,finan.desconto_parcelamento as desconto,processo.najuizamento" _
                & ",finan.honorario_parcelamento " _
                    & "from tb_cadastro_financeiro as finan " _
                    & "left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null " _
                    & "left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and " _
                        & "finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida " _
                        & "and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) " _
                    & "where finan.pagamento is null  and finan.contribuinte = @contribuinte"

        If sistema <> "" Then
            instrucao = instrucao & " and finan.sistema = @sistema"
        End If

        ' cadastro and cadastrofinal form a range when both are given; either one alone means an
        ' exact seqsistema. Example: 100 and 150 give 100 <= seqsistema <= 150, while only 150
        ' gives seqsistema = 150.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                instrucao = instrucao & " and finan.seqsistema = @cadastro"
            Else
                instrucao = instrucao & " and finan.seqsistema >= @cadastro"
            End If
        End If

        If cadastrofinal <> "" Then
            If cadastro = "" Then
                instrucao = instrucao & " and finan.seqsistema = @cadastrofinal"
            Else
                instrucao = instrucao & " and finan.seqsistema <= @cadastrofinal"
            End If
        End If

        ' ano and anofinal bound the year independently, so ano alone lists that year and every
        ' later one.
        If ano <> "" Then
            instrucao = instrucao & " and finan.ano >= @ano"
        End If

        If anofinal <> "" Then
            instrucao = instrucao & " and finan.ano <= @anofinal"
        End If

        If mes <> "" Then
            instrucao = instrucao & " and finan.mes = @mes"
        End If

        If parcela <> "" Then
            instrucao = instrucao & " and finan.parcela = @parcela"
        End If

        If coddivida <> "" Then
            instrucao = instrucao & " and finan.cddivida = @coddivida"
        End If

        If codsubdivida <> "" Then
            instrucao = instrucao & " and finan.cdsubdivida = @codsubdivida"
        End If

        ' Keeps only items due between 1900-01-01 and Pagamento, both inclusive, that is, items
        ' already due by the payment date.
        If vencidos = True Then
            instrucao = instrucao & " and finan.vencimento BETWEEN @dataini and @datafin"
        End If

        ' Single-payment mode lists only parcela 0 of WkExercicio. Otherwise parcela 0 is always
        ' excluded, so the two modes never return the same item.
        If unica = True Then
            instrucao = instrucao & " and (finan.parcela = 0 and finan.ano=@exercicio)"
        Else
            instrucao = instrucao & " and finan.parcela > 0"
        End If

        If parcelamento = True Then
            instrucao = instrucao & " and finan.cddivida > 0"
        End If

        ' When single payments of the current year are requested, the user can declare a due-date
        ' extension. Answering yes turns off correction, fine and interest for this run only. It
        ' also sets TxtProrrogado to "S", which later makes GerarDescontoUnica discount every open
        ' single-payment row regardless of its due date.
        If ano <> "" Then
            If CDbl(ano) = WkExercicio And unica = True Then
                If MsgBox("Prorrogando vencimento da parcela única?", vbYesNo) = vbYes Then
                    cert = "S"
                    chcorrecao = False
                    chmulta = False
                    chjuros = False
                    FrmExtrato_Dam.TxtProrrogado.Text = "S"
                End If
            End If
        End If

        instrucao = instrucao & " order by finan.contribuinte,finan.seqsistema,finan.ano,finan.cddivida,finan.cdsubdivida,finan.mes,finan.parcela"
        Try
            ' Filter texts are bound as strings and converted by SqlClient to the declared types,
            ' so non-numeric text makes Fill throw. The Catch then clears the grid, so no previous
            ' rows remain.
            Dim da As New SqlDataAdapter(instrucao, conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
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

            If vencidos = True Then
                da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = "1900-01-01"
                da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = Pagamento
            End If

            If unica = True Then
                ' @exercicio is bound only in single-payment mode, the only case whose SQL
                ' references it.
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If

            da.Fill(ds)

            'Limpa grid antes de fazer nova consulta!
            FrmExtrato_Dam.GridItens.Rows.Clear()

            For Each linha As DataRow In ds.Tables(0).Rows
                Dim nrgrid As New DataGridViewRow

                ' Every nullable column is turned into 0 or "" for each item, so the arithmetic
                ' below always runs and no item inherits the previous item's installment amounts.
                If Not IsDBNull(linha.Item("valor_cancelado")) Then
                    valor_cancelado = CDec(linha.Item("valor_cancelado").ToString())
                Else
                    valor_cancelado = 0
                End If

                If Not IsDBNull(linha.Item("data_inscricao_divida")) Then
                    data_inscricao = linha.Item("data_inscricao_divida").ToString()
                Else
                    data_inscricao = ""
                End If

                If Not IsDBNull(linha.Item("correcao_parcelamento")) Then
                    Correcao_Desconto_Parcelamento = CDec(linha.Item("correcao_parcelamento").ToString())
                Else
                    Correcao_Desconto_Parcelamento = 0
                End If

                If Not IsDBNull(linha.Item("multa_parcelamento")) Then
                    Multa_Desconto_Parcelamento = CDec(linha.Item("multa_parcelamento").ToString())
                Else
                    Multa_Desconto_Parcelamento = 0
                End If

                If Not IsDBNull(linha.Item("juros_parcelamento")) Then
                    Juros_Desconto_Parcelamento = CDec(linha.Item("juros_parcelamento").ToString())
                Else
                    Juros_Desconto_Parcelamento = 0
                End If

                If Not IsDBNull(linha.Item("honorario_parcelamento")) Then
                    Honorarios_Parcelamento = CDec(linha.Item("honorario_parcelamento").ToString())
                Else
                    Honorarios_Parcelamento = 0
                End If

                ' The billable base is the stored valor minus valor_cancelado. An item cancelled
                ' in full has vvalor 0 and gets no charges.
                vvalor = linha.Item("valor").ToString()
                'Retira Valor Cancelado
                vvalor = vvalor - valor_cancelado

                vvencimento = linha.Item("vencimento").ToString()
                ' Charges apply only when Pagamento is after the due date and something is still
                ' owed. Otherwise every charge is zeroed and corrigido equals the net value.
                ' vcorrecao is the running total: value, then plus correction, fine, interest and
                ' fees.
                If Pagamento > vvencimento And vvalor > 0 Then
                    If chcorrecao Then
                        ' The result is used as the correction amount. It is stored alone in the
                        ' correcao cell and added to vvalor to form the base for the fine.
                        wcorrecao = objGeral.CalculaCorrecao(vvencimento, Pagamento, vvalor)
                        vcorrecao = vvalor + wcorrecao
                    Else
                        vcorrecao = vvalor
                    End If

                    ' qtd_dias counts calendar days late. A weekend due date gets grace when
                    ' payment comes within two days: due Saturday and paid Monday gives 2 - 2 = 0,
                    ' due Sunday and paid Monday gives 1 - 1 = 0, and due Saturday paid Sunday
                    ' gives 1 - 2 = -1. The adjusted count goes to the fine and interest routines.
                    qtd_dias = DateDiff(DateInterval.Day, vvencimento, Pagamento)
                    If qtd_dias <= 2 Then
                        'VERIFICA O DIA DA SEMANA, SÁBADO E DOMINGO
                        Select Case Weekday(vvencimento)
                            Case Is = vbSunday
                                qtd_dias = qtd_dias - 1
                            Case Is = vbSaturday
                                qtd_dias = qtd_dias - 2
                        End Select
                    End If

                    ' The fine is skipped when the sistema argument is 88 and the item already
                    ' carries a multa_parcelamento amount. The test reads the filter argument
                    ' passed in, not the row's own system.
                    If Not (sistema = 88) Or Multa_Desconto_Parcelamento = 0 Then
                        If chmulta Then
                            'adicionado data de calculo como parametro (Pagamento) para o caso de haver descontos e eles terem sido aplicados sobre as multas. (feito dessa forma por causa dos novos desconto
                            wmulta = objGeral.CalculaMulta(vvencimento, Pagamento, vcorrecao, qtd_dias, data_inscricao, 0, vvalor)
                        Else
                            wmulta = 0
                        End If

                    Else
                        wmulta = 0
                    End If

                    ' The fine joins the running total before interest is computed, so by default
                    ' interest is charged on value, correction and fine together.
                    vcorrecao = vcorrecao + wmulta

                    If chjuros Then
                        ' When WkAcumulaMulta starts with "1", interest gets the base without the
                        ' fine (vcorrecao - wmulta) and only the date part of Pagamento. Otherwise
                        ' it gets the full running total and Pagamento as given.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            wjuros = objGeral.CalculaJuros(vvencimento, Pagamento.Date, vcorrecao - wmulta, qtd_dias, data_inscricao, 0)
                        Else
                            wjuros = objGeral.CalculaJuros(vvencimento, Pagamento, vcorrecao, qtd_dias, data_inscricao, 0)
                        End If
                    Else
                        wjuros = 0
                    End If

                    vcorrecao = vcorrecao + wjuros
                Else
                    qtd_dias = 0
                    wcorrecao = 0
                    wmulta = 0
                    wjuros = 0
                    Honorarios = 0
                    vcorrecao = vvalor
                End If

                ' Fees need all of the following: a late item with a balance, no stored
                ' honorario_parcelamento, a positive percentage and a data_inscricao_divida. They
                ' are computed on the total that already includes correction, fine and interest.
                ' Example: a running total of 1200.00 at 10% gives 120.00 and corrigido 1320.00.
                If Pagamento > vvencimento And vvalor > 0 And Honorarios_Parcelamento = 0 Then
                    If wvalor_honorarios > 0 And Not data_inscricao = "" Then
                        Honorarios = Math.Round((vcorrecao * wvalor_honorarios) / 100, 2)
                        vcorrecao = vcorrecao + Honorarios
                    Else
                        Honorarios = 0
                    End If
                Else
                    Honorarios = 0
                End If

                ' A stored installment discount is added back into interest and into the total
                ' only when three things hold: it is positive, VerificaCancelamentoDesconto
                ' answers "S" for the item's keys and Pagamento, and interest is enabled for this
                ' run. With chjuros off the discount is left out entirely.
                If Not IsDBNull(linha.Item("desconto")) Then
                    If linha.Item("desconto") > 0 Then
                        If objGeral.VerificaCancelamentoDesconto(linha.Item("sistema"), linha.Item("seqsistema"), linha.Item("cddivida"), linha.Item("cdsubdivida"), Pagamento) = "S" Then
                            If chjuros Then 'se o Extrato estiver com Juros gera o Desconto em Juros
                                wjuros += linha.Item("desconto")
                                vcorrecao += linha.Item("desconto")
                            End If
                        End If
                    End If
                End If

                ' Cells are added by position, so their order must follow the grid's column order
                ' that the named lookups elsewhere (seleciona, valor, corrigido and the rest)
                ' depend on. seleciona starts checked, so every loaded item counts in the totals.
                cell_seleciona = New DataGridViewCheckBoxCell
                cell_seleciona.Value = True
                nrgrid.Cells.Add(cell_seleciona)
                cell_sistema = New DataGridViewTextBoxCell
                cell_sistema.Value = linha.Item("sistema").ToString()
                nrgrid.Cells.Add(cell_sistema)
                cell_seqsistema = New DataGridViewTextBoxCell
                cell_seqsistema.Value = linha.Item("seqsistema").ToString()
                nrgrid.Cells.Add(cell_seqsistema)
                cell_ano = New DataGridViewTextBoxCell
                cell_ano.Value = linha.Item("ano").ToString()
                nrgrid.Cells.Add(cell_ano)
                cell_mes = New DataGridViewTextBoxCell
                cell_mes.Value = linha.Item("mes").ToString()
                nrgrid.Cells.Add(cell_mes)
                cell_parcela = New DataGridViewTextBoxCell
                cell_parcela.Value = linha.Item("parcela").ToString()
                nrgrid.Cells.Add(cell_parcela)
                cell_cddivida = New DataGridViewTextBoxCell
                cell_cddivida.Value = linha.Item("cddivida").ToString()
                nrgrid.Cells.Add(cell_cddivida)
                cell_cdsubdivida = New DataGridViewTextBoxCell
                cell_cdsubdivida.Value = linha.Item("cdsubdivida").ToString()
                nrgrid.Cells.Add(cell_cdsubdivida)
                cell_valor = New DataGridViewTextBoxCell
                ' The valor cell gets the net value after cancellation, not the stored valor.
                cell_valor.Value = vvalor
                nrgrid.Cells.Add(cell_valor)
                cell_correcao = New DataGridViewTextBoxCell
                cell_correcao.Value = wcorrecao
                nrgrid.Cells.Add(cell_correcao)
                cell_multa = New DataGridViewTextBoxCell
                cell_multa.Value = wmulta
                nrgrid.Cells.Add(cell_multa)
                cell_juros = New DataGridViewTextBoxCell
                cell_juros.Value = wjuros
                nrgrid.Cells.Add(cell_juros)
                cell_desconto = New DataGridViewTextBoxCell
                cell_desconto.Value = descontoApurado
                nrgrid.Cells.Add(cell_desconto)
                cell_honorarios = New DataGridViewTextBoxCell
                cell_honorarios.Value = Honorarios
                nrgrid.Cells.Add(cell_honorarios)
                cell_corrigido = New DataGridViewTextBoxCell
                cell_corrigido.Value = vcorrecao
                nrgrid.Cells.Add(cell_corrigido)
                cell_vencimento = New DataGridViewTextBoxCell
                cell_vencimento.Value = linha.Item("vencimento").ToString()
                nrgrid.Cells.Add(cell_vencimento)
                cell_data_inscricao_divida = New DataGridViewTextBoxCell
                cell_data_inscricao_divida.Value = linha.Item("data_inscricao_divida").ToString()
                nrgrid.Cells.Add(cell_data_inscricao_divida)
                cell_ano_certidao = New DataGridViewTextBoxCell
                cell_ano_certidao.Value = linha.Item("ano_certidao").ToString()
                nrgrid.Cells.Add(cell_ano_certidao)
                cell_numero_certidao = New DataGridViewTextBoxCell
                cell_numero_certidao.Value = linha.Item("numero_certidao").ToString()
                nrgrid.Cells.Add(cell_numero_certidao)
                cell_najui = New DataGridViewTextBoxCell
                cell_najui.Value = linha.Item("najuizamento").ToString()
                nrgrid.Cells.Add(cell_najui)
                FrmExtrato_Dam.GridItens.Rows.Add(nrgrid)
                ' DoEvents lets the form repaint between rows, so long lists show progress. It
                ' also lets other UI events run while this loop is still filling the grid.
                My.Application.DoEvents()

                ' Rows with a certidao turn gold and rows in a lawsuit turn cyan, with cyan
                ' winning when both apply. row matches the grid index because the grid was cleared
                ' before the loop and each item adds exactly one row. Colouring is skipped when
                ' contribuinte is 0.
                If contribuinte <> 0 Then
                    If Not IsDBNull(linha.Item("numero_certidao")) Then
                        FrmExtrato_Dam.GridItens.Rows(row).DefaultCellStyle.BackColor = Color.Gold
                    End If
                    If Not IsDBNull(linha.Item("najuizamento")) Then
                        FrmExtrato_Dam.GridItens.Rows(row).DefaultCellStyle.BackColor = Color.Cyan
                    End If
                End If
                row = row + 1
                nrgrid = Nothing
            Next

            ' Totals are computed once, after every row is in the grid.
            SomarValorGrid()

        Catch ex As Exception
            FrmExtrato_Dam.GridItens.Rows.Clear()
            SomarValorGrid()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counts distinct taxpayers with unpaid items that match the same filters as ConsultaDivida,
    ''' but across all taxpayers rather than one. The correction, fine and interest flags are
    ''' accepted but play no part in the count. It returns 0 on any failure.
    ''' </summary>
    Public Function ContarDevedores(ByVal contribuinte As Integer, ByVal sistema As String, ByVal cadastro As String, ByVal cadastrofinal As String, ByVal ano As String, ByVal anofinal As String, ByVal mes As String, ByVal parcela As String _
         , ByVal coddivida As String, ByVal codsubdivida As String, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal vencidos As Boolean, ByVal unica As Boolean,
         ByVal parcelamento As Boolean)

        Dim total_devedores As Integer = 0
        Dim ds As New DataSet

        Dim instrucao As String
        instrucao = "Select count(distinct contribuinte) from tb_cadastro_financeiro where pagamento is null "
        If sistema <> "" Then
            instrucao = instrucao & " and sistema = @sistema"
        End If

        If cadastro <> "" Then
            If cadastrofinal = "" Then
                instrucao = instrucao & " and seqsistema = @cadastro"
            Else
                instrucao = instrucao & " and seqsistema >= @cadastro"
            End If
        End If

        If cadastrofinal <> "" Then
            If cadastro = "" Then
                instrucao = instrucao & " and seqsistema = @cadastrofinal"
            Else
                instrucao = instrucao & " and seqsistema <= @cadastrofinal"
            End If
        End If

        If ano <> "" Then
            instrucao = instrucao & " and ano >= @ano"
        End If

        If anofinal <> "" Then
            instrucao = instrucao & " and ano <= @anofinal"
        End If

        If mes <> "" Then
            instrucao = instrucao & " and mes = @mes"
        End If

        If parcela <> "" Then
            instrucao = instrucao & " and parcela = @parcela"
        End If

        If coddivida <> "" Then
            instrucao = instrucao & " and cddivida = @coddivida"
        End If

        If codsubdivida <> "" Then
            instrucao = instrucao & " and cdsubdivida = @codsubdivida"
        End If

        If vencidos = True Then
            instrucao = instrucao & " and vencimento BETWEEN @dataini and @datafin"
        End If

        If unica = True Then
            instrucao = instrucao & " and (parcela = 0 and ano=@exercicio)"
        Else
            instrucao = instrucao & " and parcela > 0"
        End If

        If parcelamento = True Then
            instrucao = instrucao & " and cddivida > 0"
        End If

        Try
            Dim da As New SqlDataAdapter(instrucao, conn)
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

            If vencidos = True Then
                da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = "1900-01-01"
                da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = Pagamento
            End If

            If unica = True Then
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If

            da.Fill(ds)
            For Each linha As DataRow In ds.Tables(0).Rows
                ' COUNT returns exactly one row, so this loop runs once and stores that count.
                total_devedores = linha(0).ToString()
            Next
            Return total_devedores

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Checks or unchecks every row, then refreshes the totals, which include only checked rows.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)

        For Each lin As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If opcao = True Then
                lin.Cells("seleciona").Value = True

            Else
                lin.Cells("seleciona").Value = False
            End If
        Next
        SomarValorGrid()
    End Sub

    Public Function verificasistema()
        Dim tem_isento As String = ""
        For Each lin As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If lin.Cells("seleciona").Value = True Then
                If lin.Cells("sistema").Value = 88 And lin.Cells("cddivida").Value = 0 Then
                End If
            End If
        Next
        Return tem_isento
    End Function

    ''' <summary>
    ''' Sums each amount column over the checked rows into the header boxes, formatted to two
    ''' decimals. Cells are added with implicit conversion, so they must hold numbers or numeric
    ''' strings. Other methods treat these boxes as the current totals: GerarDesconto and
    ''' GerarDescontoUnica build TxtValorCorrigido from them, and the NovoValor loops compare
    ''' TxtValorCorrigido with their target.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim Vor As Decimal = 0
        Dim Vcor As Decimal = 0
        Dim Vmul As Decimal = 0
        Dim Vjur As Decimal = 0
        Dim Vdes As Decimal = 0
        Dim Vhon As Decimal = 0
        Dim Vatu As Decimal = 0

        For Each lin As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If lin.Cells("seleciona").Value = True Then
                Vor = Vor + lin.Cells("valor").Value
                Vcor = Vcor + lin.Cells("correcao").Value
                Vmul = Vmul + lin.Cells("multa").Value
                Vjur = Vjur + lin.Cells("juros").Value
                Vdes = Vdes + lin.Cells("desconto").Value
                Vhon = Vhon + lin.Cells("honorarios").Value
                Vatu = Vatu + lin.Cells("corrigido").Value
            End If
        Next
        FrmExtrato_Dam.TxtValor.Text = FormatNumber(Vor, 2)
        FrmExtrato_Dam.TxtCorrecao.Text = FormatNumber(Vcor, 2)
        FrmExtrato_Dam.TxtMulta.Text = FormatNumber(Vmul, 2)
        FrmExtrato_Dam.TxtJuros.Text = FormatNumber(Vjur, 2)
        FrmExtrato_Dam.TxtDesconto.Text = FormatNumber(Vdes, 2)
        FrmExtrato_Dam.TxtHonorarios.Text = FormatNumber(Vhon, 2)
        FrmExtrato_Dam.TxtValorCorrigido.Text = FormatNumber(Vatu, 2)
    End Sub

    ''' <summary>
    ''' Inserts the DAM header in tb_dam with the totals, the user and the current date and time,
    ''' then returns the new row's id from fIdentity. It returns 0 when nothing was inserted, -99
    ''' when the id could not be read and the text "Erro" on an exception. The caller must therefore
    ''' check the result before using it as the id that GravaDamDet and GravarTributos key their
    ''' rows by.
    ''' </summary>
    Public Function Gravar(ByVal contribuinte As Integer, ByVal vencimento_dam As Date, ByVal valor_original As Decimal, ByVal valor_correcao As Decimal, ByVal valor_multa As Decimal, ByVal valor_juros As Decimal _
        , ByVal valor_sugerido As Decimal, ByVal usuario As Integer, ByVal valor_desconto As Decimal, ByVal correcao_orig As Decimal, ByVal multa_orig As Decimal, ByVal juros_orig As Decimal, ByVal alterado_valor As String, ByVal valor_honorarios As Decimal)

        Dim commce As New SqlCommand("", conn)
        Dim lqt As Integer = 0
        Try
            commce.CommandText = "INSERT INTO tb_dam(contribuinte,vencimento_dam,valor_original,valor_correcao,valor_multa,valor_juros,valor_sugerido,data_geracao,hora_geracao,usuario,valor_desconto,correcao_orig ,multa_orig,juros_orig,alterado_valor,valor_honorarios) VALUES (@contribuinte,@vencimento_dam,@valor_original,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@data_geracao,@hora_geracao,@usuario,@valor_desconto,@correcao_orig ,@multa_orig,@juros_orig,@alterado_valor,@valor_honorarios)"

            commce.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            commce.Parameters.Add("@vencimento_dam", SqlDbType.Date).Value = vencimento_dam
            commce.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            commce.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
            commce.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
            commce.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
            commce.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            ' SqlDbType.Date keeps only the date part of Now; the time goes separately into
            ' hora_geracao.
            commce.Parameters.Add("@data_geracao", SqlDbType.Date).Value = Now
            ' TimeString is text, and SqlClient converts it to the time type declared here.
            commce.Parameters.Add("@hora_geracao", SqlDbType.Time).Value = TimeString
            commce.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            commce.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
            commce.Parameters.Add("@correcao_orig", SqlDbType.Decimal).Value = correcao_orig
            commce.Parameters.Add("@multa_orig", SqlDbType.Decimal).Value = multa_orig
            commce.Parameters.Add("@juros_orig", SqlDbType.Decimal).Value = juros_orig
            commce.Parameters.Add("@alterado_valor", SqlDbType.VarChar, 1).Value = alterado_valor
            commce.Parameters.Add("@valor_honorarios", SqlDbType.Decimal).Value = valor_honorarios

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            lqt = commce.ExecuteNonQuery

            ' fIdentity runs while conn is still open from the insert. @@IDENTITY is scoped to the
            ' session, so closing the connection between the two would lose the id.
            If lqt > 0 Then
                lqt = fIdentity()
            End If

            conn.Close()

            Return (lqt)
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    Public Function fIdentity() As Integer
        Dim ds0 As New DataSet
        Try
            Dim da0 As New SqlDataAdapter("Select @@IDENTITY", conn)
            da0.Fill(ds0)
            Return Integer.Parse(ds0.Tables(0).Rows(0)(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Writes one tb_dam_detalhes row per checked grid row under the DAM id, with the row's keys
    ''' and amounts plus a location text. The location comes from the registration table of the
    ''' row's system: 1 from tb_cadlig_agua, 2 from tb_cadastro_iptu for WkExercicio, 3, 4 and 8
    ''' from tb_cadastro_fiscal, 5 from tb_cadastro_estrada; other systems store an empty location.
    ''' Returns "" when all rows are written and "Erro" on an exception.
    ''' </summary>
    Public Function GravaDamDet(ByVal id As Integer, ByVal contribuinte As Integer)

        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim valor As Decimal = 0
        Dim vencimento As Date
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim desconto As Decimal = 0
        Dim honorarios As Decimal = 0
        Dim corrigido As Decimal = 0
        Dim endereco_localizacao As String = ""
        Dim compromissario As String = ""

        Try
            For Each lin As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
                If lin.Cells("seleciona").Value = True Then
                    ' Location and compromissario are cleared per row, so a registration without a
                    ' match does not inherit the previous row's text.
                    endereco_localizacao = ""
                    compromissario = ""

                    sistema = lin.Cells("sistema").Value
                    seqsistema = lin.Cells("cadastro").Value
                    ano = lin.Cells("ano").Value
                    mes = lin.Cells("mes").Value
                    parcela = lin.Cells("parcela").Value
                    cddivida = lin.Cells("cddivida").Value
                    cdsubdivida = lin.Cells("cdsubdivida").Value
                    valor = lin.Cells("valor").Value
                    vencimento = lin.Cells("vencimento").Value
                    correcao = lin.Cells("correcao").Value
                    multa = lin.Cells("multa").Value
                    juros = lin.Cells("juros").Value
                    desconto = lin.Cells("desconto").Value
                    honorarios = lin.Cells("honorarios").Value
                    corrigido = lin.Cells("corrigido").Value
                    If sistema = 1 Then
                        Dim ds1 As New DataSet
                        Dim linha As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.complemento from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", conn)
                        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            linha = ds1.Tables(0).Rows(0)
                            endereco_localizacao = linha.Item("cod_logradouro").ToString() & "-" & linha.Item("nome").ToString() & ", N.º " & linha.Item("numero").ToString() & "   Bairro: " & linha.Item("bairro").ToString() & "   Compl: " & _
                            linha.Item("complemento").ToString()

                        End If
                        ds1 = Nothing
                        linha = Nothing
                        da1 = Nothing
                    End If
                    If sistema = 2 Then
                        Dim ds1 As New DataSet
                        Dim linha As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_iptu.compromissario,tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao,tb_cadastro_iptu.lote_escritura,tb_cadastro_iptu.complemento,tb_cadastro_iptu.compromissario from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            linha = ds1.Tables(0).Rows(0)
                            ' WkCodFirma 62 gets a different order and different labels for the
                            ' IPTU location; every other value uses the second layout.
                            If WkCodFirma = 62 Then
                                endereco_localizacao = linha.Item("codigo_logradouro").ToString() & "-" & linha.Item("nome").ToString() & ", N.º " & linha.Item("numero").ToString() & "   Bairro: " & linha.Item("bairro").ToString() & "  Quadra: " & linha.Item("quadra").ToString() & " Lote Escr.: " &
                                linha.Item("lote_escritura").ToString() & "  Inscr.: " & linha.Item("lote_inscricao").ToString() & "  Compl.: " & linha.Item("complemento").ToString()
                            Else
                                endereco_localizacao = linha.Item("codigo_logradouro").ToString() & "-" & linha.Item("nome").ToString() & ", N.º " & linha.Item("numero").ToString() & "   Bairro: " & linha.Item("bairro").ToString() & "  Quadra: " & linha.Item("quadra").ToString() & "  Lote: " & linha.Item("lote_inscricao").ToString() & " Lote Escr.: " &
                                linha.Item("lote_escritura").ToString() & "  Compl.: " & linha.Item("complemento").ToString()

                            End If

                            ' Only IPTU items carry a compromissario. It is appended to the
                            ' location text and also stored in its own column.
                            If Not IsDBNull(linha.Item("compromissario")) Then
                                endereco_localizacao = endereco_localizacao & "  Compromissário: " & linha.Item("compromissario")
                                compromissario = linha.Item("compromissario")
                            End If

                        End If
                        ds1 = Nothing
                        linha = Nothing
                        da1 = Nothing
                    End If
                    ' System 8 also reads tb_cadastro_fiscal here, while BuscaContribuinteCadastro
                    ' sends only systems 3 and 4 to that table.
                    If sistema = 3 Or sistema = 4 Or sistema = 8 Then
                        Dim ds1 As New DataSet
                        Dim linha As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro,tb_cadastro_fiscal.complemento from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            linha = ds1.Tables(0).Rows(0)
                            endereco_localizacao = linha.Item("logradouro").ToString() & "-" & linha.Item("nome").ToString() & ", N.º " & linha.Item("numero").ToString() & "   Bairro: " & linha.Item("bairro").ToString() & "   Compl: " & _
                            linha.Item("complemento").ToString()

                        End If
                        ds1 = Nothing
                        linha = Nothing
                        da1 = Nothing
                    End If
                    ' For system 5 the location is the property name followed by its localizacao
                    ' text, with no street lookup.
                    If sistema = 5 Then
                        Dim ds1 As New DataSet
                        Dim linha As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            linha = ds1.Tables(0).Rows(0)
                            endereco_localizacao = linha.Item("nome_propriedade").ToString() & "-" & linha.Item("localizacao").ToString()

                        End If
                        ds1 = Nothing
                        linha = Nothing
                        da1 = Nothing
                    End If

                    ' Each insert opens conn if needed and closes it afterwards, with no
                    ' transaction. An exception part way leaves the rows already inserted in
                    ' place.
                    Dim cmdlig As New SqlCommand("", conn)
                    cmdlig.CommandText = "INSERT INTO tb_dam_detalhes(id,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_correcao,valor_multa,valor_juros,valor_sugerido,endereco_localizacao,valor_desconto,compromissario,valor_honorarios) VALUES (@id,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@endereco_localizacao,@valor_desconto,@compromissario,@valor_honorarios)"
                    cmdlig.Parameters.Add("@id", SqlDbType.Int).Value = id
                    cmdlig.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                    cmdlig.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    cmdlig.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                    cmdlig.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    cmdlig.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    cmdlig.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    cmdlig.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                    cmdlig.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                    cmdlig.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                    cmdlig.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                    cmdlig.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = juros
                    cmdlig.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = multa
                    cmdlig.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = correcao
                    ' valor_sugerido is the row's corrigido, so any adjustment made by NovoValor
                    ' or NovoValorDesc before saving is what gets stored.
                    cmdlig.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = corrigido
                    cmdlig.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_localizacao
                    cmdlig.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = desconto
                    cmdlig.Parameters.Add("@valor_honorarios", SqlDbType.Decimal).Value = honorarios
                    cmdlig.Parameters.Add("@compromissario", SqlDbType.VarChar, 50).Value = compromissario

                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    cmdlig.ExecuteNonQuery()

                    conn.Close()
                    cmdlig = Nothing
                End If

            Next

            Return ("")
        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function

    ''' <summary>
    ''' Must run after GravaDamDet for the same id, because it reads that DAM's items back from
    ''' tb_dam_detalhes. For each item it copies every tribute line from tb_cadastro_financeiro_seq
    ''' into tb_dam_tributos, taking the description from tb_tributos. There is no Try, so a failure
    ''' propagates with the earlier tributes already inserted. It always returns "".
    ''' </summary>
    Public Function GravarTributos(ByVal id_dam As Double)
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim tributo As Integer = 0

        Dim descricao As String = ""

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida from tb_dam_detalhes where id=@id_dam", conn)
        da.SelectCommand.Parameters.Add("@id_dam", SqlDbType.BigInt).Value = id_dam
        da.Fill(ds)

        For Each linha As DataRow In ds.Tables(0).Rows
            ' Values come back as strings and are converted implicitly to the local numeric types.
            sistema = linha.Item("sistema").ToString()
            seqsistema = linha.Item("seqsistema").ToString()
            ano = linha.Item("ano").ToString()
            mes = linha.Item("mes").ToString()
            parcela = linha.Item("parcela").ToString()
            cddivida = linha.Item("cddivida").ToString()
            cdsubdivida = linha.Item("cdsubdivida").ToString()

            Dim ds2 As New DataSet
            ' The inner join requires a tb_tributos entry for WkExercicio. An item from an earlier
            ' year gets its tribute lines only if those tributes are also defined for the current
            ' year.
            Dim da2 As New SqlDataAdapter("Select seq.sistema,seq.tributo,seq.valor,tb_tributoS.descricao from tb_cadastro_financeiro_seq as seq " &
                                              "inner join tb_tributos on seq.sistema = tb_tributos.sistema and seq.tributo = tb_tributos.tributo " &
                                              "where seq.sistema = @sistema and seq.seqsistema = @seqsistema and seq.ano = @ano and seq.mes = @mes and seq.parcela = @parcela " &
                                              "and seq.cddivida = @cddivida and seq.cdsubdivida = @cdsubdivida and tb_tributos.exercicio= @exercicio " &
                                              "order by sistema,tributo", conn)

            da2.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da2.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da2.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da2.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da2.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da2.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da2.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da2.Fill(ds2)
            For Each linha2 As DataRow In ds2.Tables(0).Rows
                ' No null checks here: a null descricao fails the conversion to String and ends
                ' the whole method with an exception.
                tributo = linha2.Item("tributo")
                descricao = linha2.Item("descricao")

                Dim commd As New SqlCommand("", conn)
                commd.CommandText = "INSERT INTO tb_dam_tributos(nr_dam,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,descricao) values (@id_dam,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@descricao)"
                commd.Parameters.Add("@id_dam", SqlDbType.BigInt).Value = id_dam
                commd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                commd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                commd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                commd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                commd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                commd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                commd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                commd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                commd.Parameters.Add("@descricao", SqlDbType.VarChar, 60).Value = descricao
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                commd.ExecuteNonQuery()
                conn.Close()

            Next

            sistema = 0
            seqsistema = 0
            ano = 0
            mes = 0
            parcela = 0
            cddivida = 0
            cdsubdivida = 0
            descricao = ""
        Next

        Return ("")

    End Function

    ''' <summary>
    ''' Saves the checked rows as a debt statement in tb_consulta_debito for the logged user
    ''' WkCodUsuario. Each row records the date the values were updated to, and the batch is tagged
    ''' with a random codigo_geracao. It returns that code, or "Erro" on an exception, with rows
    ''' written before the failure kept. The address logic follows GravaDamDet; here compromissario
    ''' is stored in its own column but not appended to the location.
    ''' </summary>
    Public Function GravaExtrato(ByVal contribuinte As Integer, ByVal atualizado As Date)
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim valor As Decimal = 0
        Dim vencimento As Date
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim desconto As Decimal = 0
        Dim honorarios As Decimal = 0
        Dim corrigido As Decimal = 0
        Dim endereco_localizacao As String = ""
        Dim codigo_geracao As Integer = 0
        Dim compromissario As String = ""

        Dim rnd As New Random()
        ' Random.Next(999) yields a value from 0 to 998, and it is written without checking
        ' existing rows.
        codigo_geracao = rnd.Next(999)

        Try
            For Each lin As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
                If lin.Cells("seleciona").Value = True Then
                    endereco_localizacao = ""
                    compromissario = ""

                    sistema = lin.Cells("sistema").Value
                    seqsistema = lin.Cells("cadastro").Value
                    ano = lin.Cells("ano").Value
                    mes = lin.Cells("mes").Value
                    parcela = lin.Cells("parcela").Value
                    cddivida = lin.Cells("cddivida").Value
                    cdsubdivida = lin.Cells("cdsubdivida").Value
                    valor = lin.Cells("valor").Value
                    vencimento = lin.Cells("vencimento").Value
                    correcao = lin.Cells("correcao").Value
                    multa = lin.Cells("multa").Value
                    juros = lin.Cells("juros").Value
                    desconto = lin.Cells("desconto").Value
                    honorarios = lin.Cells("honorarios").Value
                    corrigido = lin.Cells("corrigido").Value
                    If sistema = 1 Then
                        Dim ds1 As New DataSet
                        Dim linha As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.complemento from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", conn)
                        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            linha = ds1.Tables(0).Rows(0)
                            endereco_localizacao = linha.Item("cod_logradouro").ToString() & "-" & linha.Item("nome").ToString() & ", N.º " & linha.Item("numero").ToString() & "   Bairro: " & linha.Item("bairro").ToString() & "   Compl.: " & linha.Item("complemento").ToString()
                        End If
                        ds1 = Nothing
                        linha = Nothing
                        da1 = Nothing
                    End If
                    If sistema = 2 Then
                        Dim ds1 As New DataSet
                        Dim linha As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao,tb_cadastro_iptu.lote_escritura,tb_cadastro_iptu.complemento,tb_cadastro_iptu.compromissario from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            linha = ds1.Tables(0).Rows(0)
                            endereco_localizacao = linha.Item("codigo_logradouro").ToString() & "-" & linha.Item("nome").ToString() & ", N.º " & linha.Item("numero").ToString() & "   Bairro: " & linha.Item("bairro").ToString() &
                            "  Quadra: " & linha.Item("quadra").ToString() & "  Lote Inscr.: " & linha.Item("lote_inscricao").ToString() & "  Lote Escr.: " & linha.Item("lote_escritura").ToString() & "  Compl.: " & linha.Item("complemento").ToString()
                            ' A null compromissario becomes "", so the VarChar parameter always
                            ' receives a string.
                            If Not IsDBNull(linha.Item("compromissario")) Then
                                compromissario = linha.Item("compromissario")
                            Else
                                compromissario = ""
                            End If
                        End If
                        ds1 = Nothing
                        linha = Nothing
                        da1 = Nothing
                    End If
                    If sistema = 3 Or sistema = 4 Or sistema = 8 Then
                        Dim ds1 As New DataSet
                        Dim linha As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro,tb_cadastro_fiscal.complemento from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            linha = ds1.Tables(0).Rows(0)
                            endereco_localizacao = linha.Item("logradouro").ToString() & "-" & linha.Item("nome").ToString() & ", N.º " & linha.Item("numero").ToString() & "   Bairro: " & linha.Item("bairro").ToString() & "   Compl.: " & linha.Item("complemento").ToString()
                        End If
                        ds1 = Nothing
                        linha = Nothing
                        da1 = Nothing
                    End If
                    If sistema = 5 Then
                        Dim ds1 As New DataSet
                        Dim linha As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)

                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            linha = ds1.Tables(0).Rows(0)
                            endereco_localizacao = linha.Item("nome_propriedade").ToString() & "-" & linha.Item("localizacao").ToString()

                        End If
                        ds1 = Nothing
                        linha = Nothing
                        da1 = Nothing
                    End If

                    Dim cmdlig As New SqlCommand("", conn)
                    cmdlig.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros" & _
                        ",valor_corrigido,endereco_localizacao,atualizado_ate,desconto,compromissario,valor_honorarios) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@desconto,@compromissario,@valor_honorarios)"
                    ' The rows are keyed by WkCodUsuario, the same key DeletaDados clears by.
                    cmdlig.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    cmdlig.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                    cmdlig.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                    cmdlig.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    cmdlig.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                    cmdlig.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    cmdlig.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    cmdlig.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    cmdlig.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                    cmdlig.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                    cmdlig.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                    cmdlig.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                    cmdlig.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                    cmdlig.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                    cmdlig.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                    cmdlig.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = corrigido
                    cmdlig.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_localizacao
                    cmdlig.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
                    cmdlig.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
                    cmdlig.Parameters.Add("@compromissario", SqlDbType.VarChar, 50).Value = compromissario
                    cmdlig.Parameters.Add("@valor_honorarios", SqlDbType.Decimal).Value = honorarios

                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    cmdlig.ExecuteNonQuery()

                    conn.Close()
                    cmdlig = Nothing
                End If

            Next

            Return (codigo_geracao)
        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function

    ''' <summary>
    ''' Rescales the charges of the checked rows so their corrected total becomes novovalor. The
    ''' difference valoratual - novovalor becomes a percentage of correjuromula (the charges total)
    ''' when that is positive, and otherwise of valororiginal. Example: valoratual 1500.00,
    ''' novovalor 1400.00 and correjuromula 500.00 give VlrDif 100.00 and percDif 20.00, so every
    ''' positive correction, fine and interest is cut by 20%. A loop then absorbs the rounding cents
    ''' until TxtValorCorrigido equals novovalor.
    ''' </summary>
    Public Sub NovoValor(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)

        Dim VlrDifParcial As Decimal = 0
        Dim VlrDif As Decimal = 0
        Dim percDif As Decimal = 0
        Dim descontoProporcional As Decimal = 0
        Dim vlrTratado As Decimal = 0
        Dim proporcionalDescPagar As Decimal = 0

        VlrDif = valoratual - novovalor

        If correjuromula > 0 Then
            ' percDif is rounded to two decimals before use, so the cut is only approximate. When
            ' correjuromula is 0 and valororiginal is also 0, the division throws a
            ' DivideByZeroException that is not caught.
            percDif = Math.Round((VlrDif * 100) / correjuromula, 2)
        Else
            percDif = Math.Round((VlrDif * 100) / valororiginal, 2)
        End If

        Dim row As DataGridViewRow
        For Each row In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then

                ' With no charges, the whole difference goes into correcao as a negative share of
                ' the value, replacing any existing correcao. Example: valoratual 1000.00 lowered
                ' to 900.00 on valororiginal 1000.00 gives percDif 10.00, so a row with valor
                ' 400.00 gets correcao -40.00.
                If correjuromula = 0 Then
                    If CDec(row.Cells("valor").Value) > 0 Then
                        row.Cells("correcao").Value = Math.Round((row.Cells("valor").Value / 100 * percDif), 2) * -1
                    End If
                Else
                    ' Only positive components are scaled, and each cut is rounded to cents per
                    ' row; those leftover cents are why the loop below is needed.
                    If CDec(row.Cells("correcao").Value) > 0 Then
                        row.Cells("correcao").Value = row.Cells("correcao").Value - Math.Round((row.Cells("correcao").Value / 100 * percDif), 2)
                    End If
                    If CDec(row.Cells("multa").Value) > 0 Then
                        row.Cells("multa").Value = row.Cells("multa").Value - Math.Round((row.Cells("multa").Value / 100 * percDif), 2)
                    End If
                    If CDec(row.Cells("juros").Value) > 0 Then
                        row.Cells("juros").Value = row.Cells("juros").Value - Math.Round((row.Cells("juros").Value / 100 * percDif), 2)
                    End If
                End If

                ' Here corrigido is value plus charges only; neither desconto nor honorarios
                ' enters it.
                row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value)
            End If
        Next


        Dim VlrDifProp As Decimal = 0
        'Percorre Todo Grid Para Acertar a Diferença entre o Valor Original e o Valor Sugerido
        Do
            ' Each pass re-sums the grid, and the loop ends only when TxtValorCorrigido equals
            ' novovalor exactly.
            SomarValorGrid()

            VlrDifProp = 0

            VlrDifProp = CDec(FrmExtrato_Dam.TxtValorCorrigido.Text) - novovalor

            If VlrDifProp = 0 Then
                Exit Do
            End If

            Dim row2 As DataGridViewRow
            For Each row2 In FrmExtrato_Dam.GridItens.Rows
                If row2.Cells("seleciona").Value = True Then
                    'Avalia Diferença e Utiliza Soma (Positivo) ou Subtração (Negativo) para Ajustar o Valor sem Diferença
                    If VlrDifProp <> 0 Then

                        ' A positive remainder (total too high) is taken from correcao, then
                        ' multa, then juros, row after row, and no cell goes below zero. Example:
                        ' a remainder of 0.03 on a row with correcao 0.01 and multa 5.00 leaves
                        ' correcao 0 and multa 4.98.
                        If correjuromula = 0 Then
                            ' With no charges, a remainder of either sign is absorbed by the
                            ' correcao of the first checked row, which may be negative.
                            row2.Cells("correcao").Value = CDec(row2.Cells("correcao").Value) - VlrDifProp
                            VlrDifProp = 0
                        ElseIf VlrDifProp > 0 Then
                            If VlrDifProp <> 0 Then
                                If CDec(row2.Cells("correcao").Value) > 0 Then
                                    If CDec(row2.Cells("correcao").Value) >= VlrDifProp Then
                                        row2.Cells("correcao").Value = CDec(row2.Cells("correcao").Value) - VlrDifProp
                                        VlrDifProp = 0
                                    Else
                                        VlrDifProp = VlrDifProp - row2.Cells("correcao").Value
                                        row2.Cells("correcao").Value = 0
                                    End If
                                End If
                            End If

                            If VlrDifProp <> 0 Then
                                If CDec(row2.Cells("multa").Value) > 0 Then
                                    If CDec(row2.Cells("multa").Value) >= VlrDifProp Then
                                        row2.Cells("multa").Value = CDec(row2.Cells("multa").Value) - VlrDifProp
                                        VlrDifProp = 0
                                    Else
                                        VlrDifProp = VlrDifProp - row2.Cells("multa").Value
                                        row2.Cells("multa").Value = 0
                                    End If
                                End If
                            End If

                            If VlrDifProp <> 0 Then
                                If CDec(row2.Cells("juros").Value) > 0 Then
                                    If CDec(row2.Cells("juros").Value) >= VlrDifProp Then
                                        row2.Cells("juros").Value = CDec(row2.Cells("juros").Value) - VlrDifProp
                                        VlrDifProp = 0
                                    Else
                                        VlrDifProp = VlrDifProp - row2.Cells("juros").Value
                                        row2.Cells("juros").Value = 0
                                    End If
                                End If
                            End If
                        Else
                            ' A negative remainder (total too low) is added in full to the
                            ' correcao of the first checked row whose correcao is not negative.
                            VlrDifProp = VlrDifProp * -1
                            If VlrDifProp <> 0 Then
                                If CDec(row2.Cells("correcao").Value) >= 0 Then
                                    row2.Cells("correcao").Value = CDec(row2.Cells("correcao").Value) + VlrDifProp
                                    VlrDifProp = 0
                                End If
                            End If
                        End If

                        row2.Cells("corrigido").Value = CDec(row2.Cells("valor").Value) + CDec(row2.Cells("correcao").Value) + CDec(row2.Cells("multa").Value) + CDec(row2.Cells("juros").Value)
                    End If
                End If
            Next
        Loop
    End Sub

    ''' <summary>
    ''' Reaches novovalor through a discount instead of through charges. Charges are zeroed first,
    ''' then each checked row gets desconto = valor × percDif / 100, where percDif is (valororiginal
    ''' - novovalor) as a percentage of valororiginal. Example: valororiginal 1000.00 and novovalor
    ''' 850.00 give 15.00%, so a row with valor 400.00 gets desconto 60.00 and corrigido 340.00. A
    ''' valororiginal of 0 throws DivideByZeroException.
    ''' </summary>
    Public Sub NovoValorDesc(ByVal valororiginal As Decimal, ByVal valoratual As Decimal, ByVal novovalor As Decimal, ByVal correjuromula As Decimal)

        Dim VlrDifParcial As Decimal = 0
        Dim VlrDif As Decimal = 0
        Dim percDif As Decimal = 0
        Dim descontoProporcional As Decimal = 0
        Dim vlrTratado As Decimal = 0
        Dim proporcionalDescPagar As Decimal = 0

        ' zerar_multas must run first, so that corrigido and the totals read below rest on value
        ' minus discount alone.
        zerar_multas()

        VlrDif = valororiginal - novovalor

        percDif = Math.Round((VlrDif * 100) / valororiginal, 2)

        Dim row As DataGridViewRow
        For Each row In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                ' The discount uses only the value, since charges are already zero; rounding per
                ' row leaves cents for the loop below.
                row.Cells("desconto").Value = Math.Round((row.Cells("valor").Value / 100 * percDif), 2)
                row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value - CDec(row.Cells("desconto").Value))
            End If
        Next


        Dim VlrDifProp As Decimal = 0
        'Percorre Todo Grid Para Acertar a Diferença entre o Valor Original e o Valor Sugerido
        Do
            SomarValorGrid()

            VlrDifProp = 0

            ' A positive remainder means the total is still above novovalor; a negative one means
            ' it is below.
            VlrDifProp = CDec(FrmExtrato_Dam.TxtValorCorrigido.Text) - novovalor

            If VlrDifProp = 0 Then
                Exit Do
            End If

            Dim row2 As DataGridViewRow
            For Each row2 In FrmExtrato_Dam.GridItens.Rows
                If row2.Cells("seleciona").Value = True Then
                    'Avalia Diferença e Utiliza Soma (Positivo) ou Subtração (Negativo) para Ajustar o Valor sem Diferença
                    If VlrDifProp <> 0 Then


                        ' For a positive remainder, the first checked row whose desconto covers it
                        ' raises its desconto by the remainder. For a negative remainder, the
                        ' first checked row with a non-negative desconto lowers it by the
                        ' remainder.
                        If VlrDifProp > 0 Then
                            If VlrDifProp <> 0 Then
                                If CDec(row2.Cells("desconto").Value) > 0 Then
                                    If CDec(row2.Cells("desconto").Value) >= VlrDifProp Then
                                        row2.Cells("desconto").Value = CDec(row2.Cells("desconto").Value) + VlrDifProp
                                        VlrDifProp = 0
                                    Else
                                        VlrDifProp = VlrDifProp - row2.Cells("desconto").Value
                                        row2.Cells("desconto").Value = 0
                                    End If
                                End If
                            End If

                        Else
                            VlrDifProp = VlrDifProp * -1
                            If VlrDifProp <> 0 Then
                                If CDec(row2.Cells("desconto").Value) >= 0 Then
                                    row2.Cells("desconto").Value = CDec(row2.Cells("desconto").Value) - VlrDifProp
                                    VlrDifProp = 0
                                End If
                            End If
                        End If

                        ' Unlike in NovoValor, corrigido here subtracts desconto.
                        row2.Cells("corrigido").Value = CDec(row2.Cells("valor").Value) + CDec(row2.Cells("correcao").Value) + CDec(row2.Cells("multa").Value) + CDec(row2.Cells("juros").Value) - CDec(row2.Cells("desconto").Value)
                    End If
                End If

            Next

        Loop
    End Sub

    ''' <summary>
    ''' Sets correction, fine and interest, and their _original columns, to 0 on checked rows, and
    ''' zeroes the matching header boxes. desconto, honorarios and corrigido are left as they are,
    ''' so callers recompute corrigido afterwards, as NovoValorDesc does.
    ''' </summary>
    Public Sub zerar_multas()

        Dim ValorTotal As Decimal = 0
        Dim proporcional As Decimal = 0
        Dim percDifValor As Decimal = 0
        Dim descontoProporcional As Decimal = 0
        Dim vlrTratado As Decimal = 0
        Dim proporcionalDescPagar As Decimal = 0

        Dim row As DataGridViewRow
        For Each row In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then

                row.Cells("correcao").Value = 0
                row.Cells("multa").Value = 0
                row.Cells("juros").Value = 0
                row.Cells("correcao_original").Value = 0
                row.Cells("multa_original").Value = 0
                row.Cells("juros_original").Value = 0
            End If
        Next

        FrmExtrato_Dam.TxtCorrecao.Text = FormatNumber(0, 2)
        FrmExtrato_Dam.TxtMulta.Text = FormatNumber(0, 2)
        FrmExtrato_Dam.TxtJuros.Text = FormatNumber(0, 2)

        FrmExtrato_Dam.TxtCorrecao_Original.Text = FormatNumber(0, 2)
        FrmExtrato_Dam.TxtMulta_Original.Text = FormatNumber(0, 2)
        FrmExtrato_Dam.TxtJuros_Original.Text = FormatNumber(0, 2)

    End Sub


End Class
