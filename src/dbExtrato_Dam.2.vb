' Builds a debt statement for one contribuinte in the FrmExtrato_Dam form and writes it out as
' tb_dam records or as a saved query in tb_consulta_debito. ConsultaDivida reads the unpaid
' tb_cadastro_financeiro entries, adds the amounts computed by dbGeral and fills GridItens.
' SomarValorGrid then totals the rows whose "seleciona" cell is checked into the form's text
' boxes, which GerarDesconto, GerarDescontoUnica, NovoValor and NovoValorDesc read back after
' changing cells. Gravar inserts the header and returns its identity, which GravaDamDet and then
' GravarTributos need, in that order, for the detail and tribute rows. All methods share
' CadSis.conn: commands open it when closed and close it after running, and adapter fills leave
' the opening and closing to Fill.
Imports System.Data.SqlClient
Public Class dbExtrato_Dam
    ''' <summary>
    ''' The single dbGeral helper of this instance; ConsultaDivida uses it for CalculaCorrecao,
    ''' CalculaMulta, CalculaJuros and VerificaCancelamentoDesconto.
    ''' </summary>
    Protected objGeral As New dbGeral()

    Public Function VerificaCertidao()
        Try
            Dim ok As String = ""
            Dim faltante As String = ""
            Dim todos As String = ""
            Dim processo As String = ""

            ' Unchecked rows are ignored entirely, so the answer changes whenever the user ticks
            ' or unticks rows.
            For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
                If row.Cells("seleciona").Value = True Then
                    ' A certidao counts as present only when the cell text is neither "0" nor
                    ' empty. ConsultaDivida fills this cell with ToString, so a database null
                    ' arrives as "" and counts as missing.
                    If row.Cells("certidao_numero").Value <> "0" And row.Cells("certidao_numero").Value <> "" Then
                        If ok = "" Then
                            ok = "S"
                        End If
                        ' contar_processo is called for each certidao row until one of them
                        ' returns "S". After that this guard stops further lookups, so the query
                        ' runs once per row only while no process has been found.
                        If processo = "" Then
                            processo = contar_processo(row.Cells("certidao_ano").Value, row.Cells("certidao_numero").Value)
                        End If
                    Else
                        If faltante = "" Then
                            faltante = "S"
                        End If
                    End If
                End If
            Next
            If ok = "S" And faltante = "S" Then
                todos = "S"
            End If
            If processo = "S" Then
                todos = "P"
            End If
            VerificaCertidao = todos
        Catch ex As Exception
            VerificaCertidao = ""
        End Try
    End Function
    ''' <summary>
    ''' Counts the tb_processo rows for the certidao number and year whose data_extorno is null, so
    ''' reversed processes are left out. It returns "S" for one or more rows, and "" for none or on
    ''' any error, so a failure looks the same as having no process.
    ''' </summary>
    Public Function contar_processo(ano As Integer, certidao As Double)
        Try
            Dim tem As String = ""
            Dim verPercela As New SqlCommand("", CadSis.conn)
            verPercela.CommandText = "Select count(*) from tb_processo where data_extorno is null and n_certidao = @certidao and ano_certidao = @ano"
            verPercela.Parameters.Add("@certidao", SqlDbType.Float).Value = certidao
            verPercela.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            verPercela.Connection = CadSis.conn
            ' The shared connection is opened only when it is closed, but it is closed right after
            ' the count in every case, including when a caller had it open already.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim TemProc As Integer = verPercela.ExecuteScalar
            CadSis.conn.Close()
            If TemProc = 0 Then
                Return ""
            Else
                Return "S"
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Finds the installment discount rule for the current CadSis.WkExercicio, shows its
    ''' percentages in LblDescontos and passes them, with the "corrente" flag, to GerarDesconto. A
    ''' rule matches when it has no data_exclusao, its data_limite is on or after vencimento, and
    ''' qtd_parcela lies between parcela_final and max_parcela. Among the matches, the one with the
    ''' earliest data_limite is used. Example: for 6 installments, a rule with parcela_final 4 and
    ''' max_parcela 12 matches, and one with parcela_final 7 does not.
    ''' </summary>
    Public Sub CalculaParametros(qtd_parcela As Integer, vencimento As Date)
        Dim max_multa As Decimal = 0
        Dim max_juros As Decimal = 0
        Dim max_correcao As Decimal = 0
        Dim wcorrente As String = ""
        Dim ds1 As New DataSet()
        Dim da1 As New SqlDataAdapter("SELECT top 1 * from tb_parcelamento_parametros where data_exclusao is null and exercicio=@exercicio and data_limite >= @vencimento and max_parcela >= @parcela and parcela_final <= @parcela order by data_limite", CadSis.conn)
        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
        da1.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        da1.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = qtd_parcela
        da1.Fill(ds1)
        If ds1.Tables(0).Rows.Count > 0 Then
            Dim row1 As DataRow = ds1.Tables(0).Rows(0)
            ' Each percentage goes to text and back to Decimal by implicit conversion, which
            ' parses with the current culture. A null column leaves that percentage at 0, and
            ' GerarDesconto treats 0 as no discount for that part.
            If Not IsDBNull(row1("desc_correcao")) Then
                max_correcao = row1("desc_correcao").ToString
            End If
            If Not IsDBNull(row1("desc_multa")) Then
                max_multa = row1("desc_multa").ToString
            End If
            If Not IsDBNull(row1("desc_juros")) Then
                max_juros = row1("desc_juros").ToString
            End If
            If Not IsDBNull(row1("corrente")) Then
                wcorrente = row1("corrente").ToString
            End If
            ' The label shows the Decimal values as they convert to text, followed by a literal
            ' percent sign, so 50 is shown as "50%".
            FrmExtrato_Dam.LblDescontos.Text = "Obs.: Desconto Correção: " & max_correcao & "% Desconto Multa: " & max_multa & "% Desconto Juros: " & max_juros & "%"
            GerarDesconto(max_correcao, max_multa, max_juros, wcorrente)

        Else
            ' When no rule matches, only this message appears; the grid discounts and the totals
            ' keep whatever values they had before.
            MsgBox("Numero de Parcela Inválida para este vencimento!")
        End If

    End Sub
    ''' <summary>
    ''' Applies the three percentages to the "correcao", "multa" and "juros" cells of each checked
    ''' row that has a "divida" value, or of every checked row when corrente is "S". The sum goes
    ''' into "desconto" and "corrigido" is recomputed. Example: correcao 100.00, multa 20.00 and
    ''' juros 35.50 at 50, 100 and 30 percent give 50.00 + 20.00 + 10.65 = 80.65. Rows that do not
    ''' qualify keep their earlier desconto and corrigido.
    ''' </summary>
    Public Sub GerarDesconto(DescCorrecao As Decimal, DescMulta As Decimal, DescJuros As Decimal, corrente As String)
        Dim wdesconto_correcao As Decimal = 0
        Dim wdesconto_multa As Decimal = 0
        Dim wdesconto_juros As Decimal = 0
        Dim wresult As Decimal = 0
        Dim xdesconto As Decimal = 0
        For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If row.Cells("divida").Value <> "" Or corrente = "S" Then
                    ' Each part is rounded to two places on its own before the parts are added, so
                    ' the row discount can differ by a cent from rounding the total. A zero
                    ' percentage skips its part; because the percentages are the same for every
                    ' row, a skipped variable stays 0 and cannot hold another row's value.
                    If DescCorrecao > 0 Then
                        wdesconto_correcao = Math.Round(((CDec(row.Cells("correcao").Value) * DescCorrecao) / 100), 2)
                    End If
                    If DescMulta > 0 Then
                        wdesconto_multa = Math.Round(((CDec(row.Cells("multa").Value) * DescMulta) / 100), 2)
                    End If
                    If DescJuros > 0 Then
                        wdesconto_juros = Math.Round(((CDec(row.Cells("juros").Value) * DescJuros) / 100), 2)
                    End If
                    row.Cells("desconto").Value = wdesconto_multa + wdesconto_juros + wdesconto_correcao
                    wresult = wdesconto_multa + wdesconto_juros + wdesconto_correcao
                    xdesconto = xdesconto + wresult
                    ' corrigido is valor plus the three additions minus desconto; honorarios is
                    ' not part of this sum.
                    row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)
                End If
            End If
        Next
        ' TxtDesconto receives only the discounts of the rows processed here. TxtValorCorrigido is
        ' rebuilt from the other totals boxes, so those boxes must already hold the grid sums
        ' written by SomarValorGrid; CDec parses them with the current culture.
        FrmExtrato_Dam.TxtDesconto.Text = xdesconto
        FrmExtrato_Dam.TxtValorCorrigido.Text = CDec(FrmExtrato_Dam.TxtValor.Text) + CDec(FrmExtrato_Dam.TxtCorrecao.Text) + CDec(FrmExtrato_Dam.TxtMulta.Text) + CDec(FrmExtrato_Dam.TxtJuros.Text) - CDec(FrmExtrato_Dam.TxtDesconto.Text)
    End Sub
    ''' <summary>
    ''' Gives the single-payment discount from BuscaDesconto to checked rows with an empty "divida"
    ''' cell, as a percentage of "valor" rounded to two places. Example: valor 250.00 with
    ''' desconto_unica 10 gives 25.00, and corrigido drops by the same amount. Afterwards the totals
    ''' boxes are updated in the same way as in GerarDesconto.
    ''' </summary>
    Public Sub GerarDescontoUnica(vencimento As Date)
        Dim wdesconto As Decimal = 0
        Dim vd As Date
        Dim wano As Integer = 0
        Dim wcod_sist As Integer = 0
        Dim valor_desconto As Decimal = 0
        Dim xdesconto As Decimal = 0
        For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If row.Cells("divida").Value = "" Then
                    vd = row.Cells("vencimento").Value
                    wano = row.Cells("ano").Value
                    ' And binds tighter than Or, so this test reads: (due on or after vencimento
                    ' and year equal to WkExercicio) or TxtProrrogado is "S". Once ConsultaDivida
                    ' has set the prorrogation flag, every such row gets the discount whatever its
                    ' dates. Rows that fail the test keep their cells and add 0 to the total.
                    If vd >= vencimento And wano = CadSis.WkExercicio Or FrmExtrato_Dam.TxtProrrogado.Text = "S" Then
                        wcod_sist = row.Cells("sistema").Value
                        ' The system code read from the row chooses which tb_vencimento entry
                        ' supplies the percentage, so rows of different systems can get different
                        ' rates.
                        valor_desconto = BuscaDesconto(wano, wcod_sist)
                        ' When BuscaDesconto returns 0, wdesconto is still 0 from the reset below.
                        ' The row's desconto is then written as 0 and corrigido becomes the
                        ' undiscounted sum.
                        If valor_desconto > 0 Then
                            wdesconto = ((CDec(row.Cells("valor").Value) / 100) * valor_desconto)
                            wdesconto = Math.Round(wdesconto, 2)
                        End If
                        row.Cells("desconto").Value = wdesconto
                        row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)
                    End If
                    xdesconto = xdesconto + wdesconto
                    ' Reset on every row so that one row's discount cannot be carried into the
                    ' next.
                    wdesconto = 0
                End If
            End If
        Next
        FrmExtrato_Dam.TxtDesconto.Text = xdesconto
        FrmExtrato_Dam.TxtValorCorrigido.Text = CDec(FrmExtrato_Dam.TxtValor.Text) + CDec(FrmExtrato_Dam.TxtCorrecao.Text) + CDec(FrmExtrato_Dam.TxtMulta.Text) + CDec(FrmExtrato_Dam.TxtJuros.Text) - CDec(FrmExtrato_Dam.TxtDesconto.Text)
    End Sub
    ''' <summary>
    ''' Reads desconto_unica from tb_vencimento for the year and system code. A null value returns
    ''' 0. A missing row makes Rows(0) throw, and the Catch also turns that into 0. When several
    ''' rows match, only the first one returned is used.
    ''' </summary>
    Public Function BuscaDesconto(exercicio As Integer, cod_sistema As Integer)
        Dim valor_desconto As Decimal = 0
        Try
            Dim ds1 As New DataSet()
            Dim da1 As New SqlDataAdapter("Select desconto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", CadSis.conn)
            da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da1.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da1.Fill(ds1)
            Dim row1 As DataRow = ds1.Tables(0).Rows(0)
            If Not IsDBNull(row1("desconto_unica")) Then
                valor_desconto = row1("desconto_unica")
            End If
            Return valor_desconto
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns "S" when the year has at least one tb_parcelamento_parametros row without
    ''' data_exclusao. It returns "" when there are none or when the query fails.
    ''' </summary>
    Public Function VerificaParametros(exercicio As Integer)
        Try
            Dim verParam As New SqlCommand("", CadSis.conn)
            verParam.CommandText = "Select count(*) from tb_parcelamento_parametros where data_exclusao is null and exercicio = @exercicio"
            verParam.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            verParam.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim TemParam As Integer = verParam.ExecuteScalar
            CadSis.conn.Close()
            If TemParam = 0 Then
                Return ""
            Else
                Return "S"
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns valor_honorarios_porc for the year from tb_parametros. No row, a null value or any
    ''' error all give 0, and when several rows match only the first is read.
    ''' </summary>
    Public Function BuscaValorHonorarios(exercicio As Integer)
        Dim honorarios As Decimal = 0
        Try
            Dim ds1 As New DataSet()
            Dim da1 As New SqlDataAdapter("Select valor_honorarios_porc from  tb_parametros where exercicio = @exercicio", CadSis.conn)
            da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da1.Fill(ds1)
            Dim row1 As DataRow = ds1.Tables(0).Rows(0)
            If Not IsDBNull(row1("valor_honorarios_porc")) Then
                honorarios = row1("valor_honorarios_porc")
            End If
            Return honorarios
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the number of tb_parametros rows for the year whose param_parc_dam is 'N', so 0
    ''' means no row is marked. On an error it returns "" instead of a number, so a caller can
    ''' receive either an Integer count or an empty String.
    ''' </summary>
    Public Function VerificaParametrosDesc(exercicio As Integer)
        Try
            Dim novoParam As Integer
            Dim verParamiptu As New SqlCommand("", CadSis.conn)
            verParamiptu.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and param_parc_dam = 'N'"
            verParamiptu.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            verParamiptu.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            novoParam = verParamiptu.ExecuteScalar
            CadSis.conn.Close()
            Return novoParam
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the number of tb_parametros rows for the year with honorarios_dam 'Sim', or 0 on
    ''' error. An error therefore reads the same as having no matching row.
    ''' </summary>
    Public Function VerificaHonorariosDam(exercicio As Integer)
        Try
            Dim verHonorDam As New SqlCommand("", CadSis.conn)
            verHonorDam.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and honorarios_dam = 'Sim'"
            verHonorDam.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            verHonorDam.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim TemHonorDam As Integer = verHonorDam.ExecuteScalar
            CadSis.conn.Close()
            Return TemHonorDam
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns every filter, totals box, panel and the grid to their starting state, including
    ''' TxtProrrogado, which GerarDescontoUnica reads. The system combo is preset to code 1 when
    ''' CadSis.wkUsuarioAgua is "Sim", matching the list AlimentaSistema loads for that case;
    ''' otherwise it is cleared with -1. Any exception is swallowed, so a failure part way through
    ''' leaves the remaining fields as they were.
    ''' </summary>
    Public Sub Limpar()
        Try
            FrmExtrato_Dam.TxtVencimento.Value = Now
            FrmExtrato_Dam.TxtContribuinte.Text = ""
            FrmExtrato_Dam.CmbContribuinte.SelectedValue = -1
            If CadSis.wkUsuarioAgua = "Sim" Then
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
            ' The totals are reset as the text "0,00", with a comma as decimal separator. The
            ' methods that read these boxes back use CDec, which parses with the current culture.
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
            FrmExtrato_Dam.TxtProrrogado.Text = ""
            FrmExtrato_Dam.GridItens.Rows.Clear()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clears only the results and the period and divida filters. The contribuinte, system and
    ''' cadastro fields, TxtProrrogado, and the GrAtualiza and FrameAlteraValor panels are left as
    ''' they are. Unlike Limpar it has no Try, so errors reach the caller.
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
    ''' Finds the contribuinte code that owns a registration. System 2 looks in tb_cadastro_iptu for
    ''' the current WkExercicio, systems 3 and 4 look in tb_cadastro_fiscal, and any other code
    ''' looks in tb_cadastro_financeiro by system and seqsistema. It returns 0 when no row is found,
    ''' and uses the first row when several match.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim wcodigo_contribuinte As Integer = 0
        Dim ds1 As New DataSet()
        Dim da1 As SqlDataAdapter
        If sistema = 2 Then
            da1 = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", CadSis.conn)
            da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        ElseIf sistema = 3 Or sistema = 4 Then
            da1 = New SqlDataAdapter("Select contribuinte from tb_cadastro_fiscal where cadastro = @cadastro", CadSis.conn)
            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            da1 = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", CadSis.conn)
            da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        da1.Fill(ds1)
        Dim row1 As DataRow
        If ds1.Tables(0).Rows.Count > 0 Then
            row1 = ds1.Tables(0).Rows(0)
            ' The value goes through ToString into an Integer, so a null contribuinte becomes ""
            ' and the conversion throws. There is no Try here, so that exception reaches the
            ' caller.
            wcodigo_contribuinte = row1("contribuinte").ToString
        End If
        Return wcodigo_contribuinte
    End Function
    ''' <summary>
    ''' Binds the contribuinte combo to all contributors without dt_exclusao, sorted by nome. The
    ''' combo shows nome and gives codigo as SelectedValue, which Limpar resets to -1. Errors are
    ''' swallowed and leave the combo as it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", CadSis.conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExtrato_Dam.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmExtrato_Dam.CmbContribuinte.DisplayMember = "nome"
            FrmExtrato_Dam.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes every tb_consulta_debito row of the user, whatever its codigo_geracao, so it clears
    ''' all batches written by earlier GravaExtrato calls for that user. Errors are not caught.
    ''' </summary>
    Public Sub DeletaDados(id_usuario As Integer)
        Dim deleteCons = New SqlCommand("", CadSis.conn)
        deleteCons.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        deleteCons.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        deleteCons.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        deleteCons.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' Water users are offered only systems 1 and 6. CAST to varchar(max) keeps the whole
    ''' description.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim sql As String = ""
            If CadSis.wkUsuarioAgua = "Sim" Then
                sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If
            ' If loading fails, the error is swallowed and the combo stays unbound. Otherwise the
            ' combo shows the code, " - " and the description, and SelectedValue returns the code.
            Dim da As New SqlDataAdapter(sql, CadSis.conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExtrato_Dam.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmExtrato_Dam.CmbSistema.DisplayMember = "coluna12"
            FrmExtrato_Dam.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Checks that a contribuinte code exists: it returns "Erro" when tb_contribuinte has no such
    ''' code and "" when it does. Query errors are not caught.
    ''' </summary>
    Public Function BuscaContribuinte(codigo As Integer)
        Dim verContr As New SqlCommand("", CadSis.conn)

        verContr.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        verContr.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        verContr.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim Tem As Integer = verContr.ExecuteScalar
        CadSis.conn.Close()

        If Tem = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Loads the unpaid entries of one contribuinte into GridItens and then refreshes the totals.
    ''' Each row gets its amount less valor_cancelado, the correcao, multa and juros from objGeral
    ''' as of Pagamento, honorarios, and a corrigido total. Each non-empty text filter adds a SQL
    ''' clause and its parameter under the same test, so a new filter needs both. Every loaded row
    ''' starts checked.
    ''' </summary>
    Public Sub ConsultaDivida(contribuinte As Integer, sistema As String, cadastro As String, cadastrofinal As String, ano As String, anofinal As String, mes As String, parcela As String,
                              coddivida As String, codsubdivida As String, Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, vencidos As Boolean, unica As Boolean,
                              parcelamento As Boolean, wvalor_honorarios As Decimal)
        Dim count As Integer = 0
        Dim wvalor_desconto As Decimal = 0
        Dim xprorrogado As String = ""
        Dim qtd_dias As Integer = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim honorarios As Decimal = 0
        Dim najuizamento As String = ""
        Dim valor_cancelado As Decimal = 0
        Dim venc As Date
        Dim somado As Decimal = 0
        Dim wvalor_corrigido As Decimal = 0
        Dim originalCorrecao As Decimal = 0
        Dim originalMulta As Decimal = 0
        Dim originalJuros As Decimal = 0

        ' The query below left-joins tb_processo only where data_extorno is null, and
        ' tb_processo_parcelas on the full entry key plus that process's najuizamento. The
        ' najuizamento column is therefore filled only for parcels of an active process on the
        ' entry's certidao, while entries without a process still appear. Only entries whose
        ' pagamento is null are read.
        Dim ds As New DataSet()
        '''correção para processos já extornados.
        Dim strSql As String = "Select finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.data_inscricao_divida,finan.valor_cancelado,finan.numero_certidao,finan.ano_certidao,finan.correcao_parcelamento,finan.multa_parcelamento,finan.juros_parcelamento,finan.desconto_parcelamento as desconto,processo.najuizamento from tb_cadastro_financeiro as finan left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where finan.pagamento is null  and finan.contribuinte = @contribuinte"

        If sistema <> "" Then
            strSql = strSql & " and finan.sistema = @sistema"
        End If
        ' cadastro and cadastrofinal form a range only when both are given; with just one of them
        ' the query matches that single seqsistema. Example: "100" alone gives seqsistema = 100,
        ' while "100" and "200" give 100 to 200 inclusive.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                strSql = strSql & " and finan.seqsistema = @cadastro"
            Else
                strSql = strSql & " and finan.seqsistema >= @cadastro"
            End If
        End If
        If cadastrofinal <> "" Then
            If cadastro = "" Then
                strSql = strSql & " and finan.seqsistema = @cadastrofinal"
            Else
                strSql = strSql & " and finan.seqsistema <= @cadastrofinal"
            End If
        End If
        ' ano is a lower bound and anofinal an upper bound, and each can be used alone.
        If ano <> "" Then
            strSql = strSql & " and finan.ano >= @ano"
        End If
        If anofinal <> "" Then
            strSql = strSql & " and finan.ano <= @anofinal"
        End If
        If mes <> "" Then
            strSql = strSql & " and finan.mes = @mes"
        End If
        If parcela <> "" Then
            strSql = strSql & " and finan.parcela = @parcela"
        End If
        If coddivida <> "" Then
            strSql = strSql & " and finan.cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            strSql = strSql & " and finan.cdsubdivida = @codsubdivida"
        End If
        ' vencidos limits the result to entries due from 1900-01-01 up to Pagamento inclusive;
        ' both dates are bound as parameters further down.
        If vencidos Then
            strSql = strSql & " and finan.vencimento BETWEEN @dataini and @datafin"
        End If
        ' unica and the installment filter exclude each other. With unica, only parcela 0 of the
        ' current WkExercicio is read; without it, only parcela greater than 0.
        If unica Then
            strSql = strSql & " and (finan.parcela = 0 and finan.ano=@exercicio)"
        Else
            strSql = strSql & " and finan.parcela > 0"
        End If
        If parcelamento Then
            strSql = strSql & " and finan.cddivida > 0"
        End If
        ' The prorrogation prompt appears only when ano equals WkExercicio and unica is set.
        ' Answering yes switches off the three additions for this call and sets TxtProrrogado to
        ' "S", which later makes GerarDescontoUnica ignore due dates. The prompt comes before the
        ' Try, so the choice stands even if the query then fails.
        If ano <> "" Then
            If CDbl(ano) = CadSis.WkExercicio And unica = True Then
                If MsgBox("Prorrogando vencimento da parcela única?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    xprorrogado = "S"
                    chcorrecao = False
                    chmulta = False
                    chjuros = False
                    FrmExtrato_Dam.TxtProrrogado.Text = "S"
                End If
            End If
        End If
        ' Rows come sorted by contributor, registration, year, the two divida codes, month and
        ' installment, and they are shown in that order.
        strSql = strSql & " order by finan.contribuinte,finan.seqsistema,finan.ano,finan.cddivida,finan.cdsubdivida,finan.mes,finan.parcela"

        Try
            ' sistema and the cadastro bounds are bound as BigInt and the other filters as Int.
            ' The text values are converted when the command runs, so a non-numeric filter makes
            ' Fill throw and the Catch clears the grid.
            Dim da As New SqlDataAdapter(strSql, CadSis.conn)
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
            If vencidos Then
                ' This fixed early date only opens the range wide enough to take every due date up
                ' to Pagamento.
                da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = "1900-01-01"
                da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = Pagamento
            End If
            If unica Then
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
            End If
            da.Fill(ds)
            ' Clearing happens after Fill. If Fill throws, the Catch clears the grid instead, so
            ' no old rows remain in either case.
            FrmExtrato_Dam.GridItens.Rows.Clear()
            For Each row As DataRow In ds.Tables(0).Rows
                Dim linha As New DataGridViewRow

                ' Each nullable column is reset on every row so that a value cannot leak in from
                ' the previous entry.
                If Not IsDBNull(row("valor_cancelado")) Then
                    valor_cancelado = row("valor_cancelado").ToString
                Else
                    valor_cancelado = 0
                End If
                ' The local najuizamento holds the data_inscricao_divida text, not the
                ' najuizamento column. It is "" when the entry has no inscription date, and that
                ' empty value decides honorarios below; it is also passed to CalculaMulta and
                ' CalculaJuros.
                If Not IsDBNull(row("data_inscricao_divida")) Then
                    najuizamento = row("data_inscricao_divida").ToString
                Else
                    najuizamento = ""
                End If
                If Not IsDBNull(row("correcao_parcelamento")) Then
                    originalCorrecao = row("correcao_parcelamento").ToString
                Else
                    originalCorrecao = 0
                End If
                If Not IsDBNull(row("multa_parcelamento")) Then
                    originalMulta = row("multa_parcelamento").ToString
                Else
                    originalMulta = 0
                End If
                If Not IsDBNull(row("juros_parcelamento")) Then
                    originalJuros = row("juros_parcelamento").ToString
                Else
                    originalJuros = 0
                End If

                ' somado is the amount still owed. Example: valor 100.00 with valor_cancelado
                ' 30.00 gives 70.00. Both values are parsed from text with the current culture.
                somado = row("valor").ToString
                somado = somado - valor_cancelado
                venc = row("vencimento").ToString
                ' Additions are computed only when Pagamento is after the due date and something
                ' is still owed. Otherwise correcao, multa and juros are 0 and corrigido equals
                ' somado, so a fully cancelled or negative amount gets no additions.
                If Pagamento > venc And somado > 0 Then
                    If chcorrecao Then
                        ' wvalor_corrigido is built up in order: somado, then correcao when
                        ' chcorrecao is set, then multa, then juros. Multa and juros are computed
                        ' on the running total reached before them.
                        correcao = objGeral.CalculaCorrecao(venc, Pagamento, somado)
                        wvalor_corrigido = somado + correcao
                    Else
                        wvalor_corrigido = somado
                    End If

                    ' When the payment is at most 2 days late, a due date on a Sunday (Weekday 1)
                    ' loses one day and one on a Saturday (Weekday 7) loses two. Example: due
                    ' Saturday and paid Monday gives 2 days, reduced to 0; due Sunday and paid
                    ' Monday gives 1, reduced to 0. The adjusted count is what CalculaMulta and
                    ' CalculaJuros receive.
                    qtd_dias = DateDiff(DateInterval.Day, venc, Pagamento)
                    If qtd_dias <= 2 Then
                        Dim qtdia As Integer
                        qtdia = Weekday(venc)
                        If qtdia = 1 Then
                            qtd_dias = qtd_dias - 1
                        End If
                        If qtdia = 7 Then
                            qtd_dias = qtd_dias - 2
                        End If
                    End If
                    ' Or and OrElse share one precedence level and run left to right. So multa is
                    ' skipped only when the system filter is 88 and the entry has a non-zero
                    ' multa_parcelamento; with no system filter, or any other system, chmulta
                    ' alone decides. Example: sistema "88" with multa_parcelamento 12.00 gives
                    ' multa 0 even when chmulta is set.
                    If sistema = "" OrElse sistema <> 88 Or originalMulta = 0 Then
                        If chmulta Then
                            multa = objGeral.CalculaMulta(venc, Pagamento, wvalor_corrigido, qtd_dias, najuizamento, 0, somado)
                        Else
                            multa = 0
                        End If
                    Else
                        multa = 0
                    End If
                    wvalor_corrigido = wvalor_corrigido + multa
                    If chjuros Then
                        ' When the first character of CadSis.WkAcumulaMulta is "1", juros is
                        ' computed on the total without the multa just added, using only the date
                        ' part of Pagamento. Otherwise the multa is part of the base.
                        If Mid(CadSis.WkAcumulaMulta, 1, 1) = "1" Then
                            juros = objGeral.CalculaJuros(venc, Pagamento.Date, wvalor_corrigido - multa, qtd_dias, najuizamento, 0)
                        Else
                            juros = objGeral.CalculaJuros(venc, Pagamento, wvalor_corrigido, qtd_dias, najuizamento, 0)
                        End If
                    Else
                        juros = 0
                    End If
                    wvalor_corrigido = wvalor_corrigido + juros
                Else
                    qtd_dias = 0
                    correcao = 0
                    multa = 0
                    juros = 0
                    honorarios = 0
                    wvalor_corrigido = somado
                End If
                ' honorarios is added after everything else, whenever a percentage is given and
                ' the entry has an inscription date, and this includes entries that are not yet
                ' due. Example: corrigido 1000.00 at 10 percent gives 100.00, so corrigido becomes
                ' 1100.00.
                If wvalor_honorarios > 0 And najuizamento <> "" Then
                    honorarios = (wvalor_corrigido * wvalor_honorarios) / 100
                    honorarios = Math.Round(honorarios, 2)
                    wvalor_corrigido = wvalor_corrigido + honorarios
                Else
                    honorarios = 0
                End If
                ' A positive desconto_parcelamento is added back into juros and corrigido only
                ' when objGeral reports its cancellation with "S" for Pagamento and juros is being
                ' computed; otherwise it has no effect here. The grid's desconto cell receives
                ' wvalor_desconto, which stays 0 in this method.
                If Not IsDBNull(row("desconto")) Then
                    If row("desconto") > 0 Then
                        If objGeral.VerificaCancelamentoDesconto(row("sistema"), row("seqsistema"), row("cddivida"), row("cdsubdivida"), Pagamento) = "S" Then
                            If chjuros Then
                                juros += row("desconto")
                                wvalor_corrigido += row("desconto")
                            End If
                        End If
                    End If
                End If
                ' Cells are added by position, so their order must match the column order of
                ' GridItens on the form. The other methods read those columns by name, such as
                ' seleciona, sistema, cadastro, valor, correcao and corrigido.
                Dim xcheck As New DataGridViewCheckBoxCell
                xcheck.Value = True
                linha.Cells.Add(xcheck)

                Dim xcol1 As New DataGridViewTextBoxCell
                xcol1.Value = row("sistema").ToString
                linha.Cells.Add(xcol1)

                Dim xcol2 As New DataGridViewTextBoxCell
                xcol2.Value = row("seqsistema").ToString
                linha.Cells.Add(xcol2)

                Dim xcol2a As New DataGridViewTextBoxCell
                xcol2a.Value = row("ano").ToString
                linha.Cells.Add(xcol2a)

                Dim xcol2b As New DataGridViewTextBoxCell
                xcol2b.Value = row("mes").ToString
                linha.Cells.Add(xcol2b)

                Dim xcol2c As New DataGridViewTextBoxCell
                xcol2c.Value = row("parcela").ToString
                linha.Cells.Add(xcol2c)

                Dim xcol8 As New DataGridViewTextBoxCell
                xcol8.Value = row("cddivida").ToString
                linha.Cells.Add(xcol8)

                Dim xcol9 As New DataGridViewTextBoxCell
                xcol9.Value = row("cdsubdivida").ToString
                linha.Cells.Add(xcol9)

                Dim xcol3 As New DataGridViewTextBoxCell
                xcol3.Value = somado
                linha.Cells.Add(xcol3)

                Dim xcol3a As New DataGridViewTextBoxCell
                xcol3a.Value = correcao
                linha.Cells.Add(xcol3a)

                Dim xcol3b As New DataGridViewTextBoxCell
                xcol3b.Value = multa
                linha.Cells.Add(xcol3b)

                Dim xcol3c As New DataGridViewTextBoxCell
                xcol3c.Value = juros
                linha.Cells.Add(xcol3c)

                Dim xcol4 As New DataGridViewTextBoxCell
                xcol4.Value = wvalor_desconto
                linha.Cells.Add(xcol4)

                Dim xcol4a As New DataGridViewTextBoxCell
                xcol4a.Value = honorarios
                linha.Cells.Add(xcol4a)

                Dim xcol5 As New DataGridViewTextBoxCell
                xcol5.Value = wvalor_corrigido
                linha.Cells.Add(xcol5)

                Dim xcol6 As New DataGridViewTextBoxCell
                xcol6.Value = row("vencimento").ToString
                linha.Cells.Add(xcol6)

                Dim xcol10 As New DataGridViewTextBoxCell
                xcol10.Value = row("data_inscricao_divida").ToString
                linha.Cells.Add(xcol10)

                Dim xcol11 As New DataGridViewTextBoxCell
                xcol11.Value = row("ano_certidao").ToString
                linha.Cells.Add(xcol11)

                Dim xcol12 As New DataGridViewTextBoxCell
                xcol12.Value = row("numero_certidao").ToString
                linha.Cells.Add(xcol12)

                Dim xcol7 As New DataGridViewTextBoxCell
                xcol7.Value = row("najuizamento").ToString
                linha.Cells.Add(xcol7)

                FrmExtrato_Dam.GridItens.Rows.Add(linha)
                ' DoEvents lets the form repaint and handle input while rows are added one at a
                ' time, so user actions can also run before the loop ends.
                My.Application.DoEvents()
                ' Colouring needs the grid index of the row just added, and count tracks it
                ' because the grid was emptied before the loop. Gold marks an entry with a
                ' certidao number; cyan, set afterwards, overrides it for an entry with a linked
                ' process. Rows are not coloured when contribuinte is 0.
                If contribuinte <> 0 Then
                    If Not IsDBNull(row("numero_certidao")) Then
                        FrmExtrato_Dam.GridItens.Rows(count).DefaultCellStyle.BackColor = Color.Gold
                    End If
                    If Not IsDBNull(row("najuizamento")) Then
                        FrmExtrato_Dam.GridItens.Rows(count).DefaultCellStyle.BackColor = Color.Cyan
                    End If
                End If
                count = count + 1
                linha = Nothing
            Next
            ' On an exception the grid is cleared, the totals are rebuilt and the error is shown.
            SomarValorGrid()
        Catch ex As Exception
            FrmExtrato_Dam.GridItens.Rows.Clear()
            SomarValorGrid()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the distinct contributors with unpaid entries that match the same filters as
    ''' ConsultaDivida, across all contributors and from tb_cadastro_financeiro alone, without the
    ''' process joins. Pagamento is used only for the vencidos range, and the three addition flags
    ''' do not change the count. It returns 0 on error.
    ''' </summary>
    Public Function ContarDevedores(contribuinte As Integer, sistema As String, cadastro As String, cadastrofinal As String, ano As String, anofinal As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, vencidos As Boolean, unica As Boolean, parcelamento As Boolean)
        Dim result As Integer = 0
        Dim ds As New DataSet()
        Dim strSql As String = "Select count(distinct contribuinte) from tb_cadastro_financeiro where pagamento is null "

        If sistema <> "" Then
            strSql = strSql & " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                strSql = strSql & " and seqsistema = @cadastro"
            Else
                strSql = strSql & " and seqsistema >= @cadastro"
            End If
        End If
        If cadastrofinal <> "" Then
            If cadastro = "" Then
                strSql = strSql & " and seqsistema = @cadastrofinal"
            Else
                strSql = strSql & " and seqsistema <= @cadastrofinal"
            End If
        End If
        If ano <> "" Then
            strSql = strSql & " and ano >= @ano"
        End If
        If anofinal <> "" Then
            strSql = strSql & " and ano <= @anofinal"
        End If
        If mes <> "" Then
            strSql = strSql & " and mes = @mes"
        End If
        If parcela <> "" Then
            strSql = strSql & " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            strSql = strSql & " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            strSql = strSql & " and cdsubdivida = @codsubdivida"
        End If
        If vencidos Then
            strSql = strSql & " and vencimento BETWEEN @dataini and @datafin"
        End If
        If unica Then
            strSql = strSql & " and (parcela = 0 and ano=@exercicio)"
        Else
            strSql = strSql & " and parcela > 0"
        End If
        If parcelamento Then
            strSql = strSql & " and cddivida > 0"
        End If
        Try
            Dim da As New SqlDataAdapter(strSql, CadSis.conn)
            ' The parameters mirror the clauses above under the same tests, with the same types as
            ' in ConsultaDivida, so a non-numeric filter ends in the Catch and gives 0.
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
            If vencidos Then
                da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = "1900-01-01"
                da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = Pagamento
            End If
            If unica Then
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
            End If
            da.Fill(ds)

            ' The count query returns a single row, so this loop just copies that one value into
            ' result.
            For Each row As DataRow In ds.Tables(0).Rows
                result = row(0).ToString
            Next
            Return result
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Checks or unchecks every row and then recomputes the totals, because all totals follow the
    ''' seleciona cells.
    ''' </summary>
    Public Sub MarcarTodos(opcao As Boolean)
        For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If opcao Then
                row.Cells("seleciona").Value = True
            Else
                row.Cells("seleciona").Value = False
            End If
        Next
        SomarValorGrid()
    End Sub
    Public Function verificasistema()
        Dim acima As String = ""
        For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If row.Cells("sistema").Value = 88 And row.Cells("cddivida").Value = 0 Then

                End If
            End If
        Next
        Return acima
    End Function
    ''' <summary>
    ''' Sums valor, correcao, multa, juros, desconto, honorarios and corrigido over the checked
    ''' rows. The sums are written with two decimals through FormatNumber, which uses the current
    ''' culture's separators and groups thousands. Several methods read these boxes back with CDec,
    ''' so they depend on this having run first. corrigido is summed as stored in the cells, not
    ''' recomputed from the other columns.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim wvalor As Decimal = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wdesconto As Decimal = 0
        Dim whonorarios As Decimal = 0
        Dim wcorrigido As Decimal = 0
        For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                wvalor = wvalor + row.Cells("valor").Value
                wcorrecao = wcorrecao + row.Cells("correcao").Value
                wmulta = wmulta + row.Cells("multa").Value
                wjuros = wjuros + row.Cells("juros").Value
                wdesconto = wdesconto + row.Cells("desconto").Value
                whonorarios = whonorarios + row.Cells("honorarios").Value
                wcorrigido = wcorrigido + row.Cells("corrigido").Value
            End If
        Next
        FrmExtrato_Dam.TxtValor.Text = FormatNumber(wvalor, 2)
        FrmExtrato_Dam.TxtCorrecao.Text = FormatNumber(wcorrecao, 2)
        FrmExtrato_Dam.TxtMulta.Text = FormatNumber(wmulta, 2)
        FrmExtrato_Dam.TxtJuros.Text = FormatNumber(wjuros, 2)
        FrmExtrato_Dam.TxtDesconto.Text = FormatNumber(wdesconto, 2)
        FrmExtrato_Dam.TxtHonorarios.Text = FormatNumber(whonorarios, 2)
        FrmExtrato_Dam.TxtValorCorrigido.Text = FormatNumber(wcorrigido, 2)
    End Sub
    ''' <summary>
    ''' Inserts one tb_dam header with the totals and returns its identity from fIdentity, which
    ''' GravaDamDet and GravarTributos then use as the document id. data_geracao is sent as a Date,
    ''' so only the day of Now is stored, and hora_geracao takes the clock time from TimeString. Any
    ''' exception returns "Erro" instead of a number.
    ''' </summary>
    Public Function Gravar(contribuinte As Integer, vencimento_dam As Date, valor_original As Decimal, valor_correcao As Decimal, valor_multa As Decimal,
                           valor_juros As Decimal, valor_sugerido As Decimal, usuario As Integer, valor_desconto As Decimal,
                           correcao_orig As Decimal, multa_orig As Decimal, juros_orig As Decimal, alterado_valor As String, valor_honorarios As Decimal)
        Dim xconsult As New SqlCommand("", CadSis.conn)
        Dim nr_dam As Integer = 0

        Try
            xconsult.CommandText = "INSERT INTO tb_dam(contribuinte,vencimento_dam,valor_original,valor_correcao,valor_multa,valor_juros,valor_sugerido,data_geracao,hora_geracao,usuario,valor_desconto,correcao_orig ,multa_orig,juros_orig,alterado_valor,valor_honorarios) VALUES (@contribuinte,@vencimento_dam,@valor_original,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@data_geracao,@hora_geracao,@usuario,@valor_desconto,@correcao_orig ,@multa_orig,@juros_orig,@alterado_valor,@valor_honorarios)"
            xconsult.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            xconsult.Parameters.Add("@vencimento_dam", SqlDbType.Date).Value = vencimento_dam
            xconsult.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            xconsult.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
            xconsult.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
            xconsult.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
            xconsult.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            xconsult.Parameters.Add("@data_geracao", SqlDbType.Date).Value = Now
            xconsult.Parameters.Add("@hora_geracao", SqlDbType.Time).Value = TimeString
            xconsult.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            xconsult.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
            xconsult.Parameters.Add("@correcao_orig", SqlDbType.Decimal).Value = correcao_orig
            xconsult.Parameters.Add("@multa_orig", SqlDbType.Decimal).Value = multa_orig
            xconsult.Parameters.Add("@juros_orig", SqlDbType.Decimal).Value = juros_orig
            xconsult.Parameters.Add("@alterado_valor", SqlDbType.VarChar, 1).Value = alterado_valor
            xconsult.Parameters.Add("@valor_honorarios", SqlDbType.Decimal).Value = valor_honorarios
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            ' ExecuteNonQuery returns the number of rows inserted, and the identity is read only
            ' when that number is positive. It has to be read before the connection closes,
            ' because @@IDENTITY belongs to the open session. Example: 1 row inserted gives the id
            ' from fIdentity; 0 rows gives 0.
            nr_dam = xconsult.ExecuteNonQuery
            If nr_dam > 0 Then
                nr_dam = fIdentity()
            End If
            CadSis.conn.Close()
            Return nr_dam
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", CadSis.conn)
            da.Fill(ds)

            Return Integer.Parse(ds.Tables(0).Rows(0)(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Writes one tb_dam_detalhes row for each checked grid row under the header id, copying the
    ''' row's amounts and adding an address text looked up by system code. System 1 reads
    ''' tb_cadlig_agua, 2 reads tb_cadastro_iptu for the current WkExercicio, 3, 4 and 8 read
    ''' tb_cadastro_fiscal, and 5 reads tb_cadastro_estrada; any other system gets "". It returns ""
    ''' when done, or "Erro" at the first failure, and rows already inserted stay in the table.
    ''' </summary>
    Public Function GravaDamDet(id As Integer, contribuinte As Integer)
        Dim wsistema As Integer = 0
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wvalor As Decimal = 0
        Dim wvencimento As Date
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wdesconto As Decimal = 0
        Dim whonorarios As Decimal = 0
        Dim wvalor_sugerido As Decimal = 0
        Dim wendereco As String = ""
        Dim wcompromissario As String = ""
        Try
            'insert items
            For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
                If row.Cells("seleciona").Value = True Then
                    ' Cleared on every row so that an address or compromissario from a previous
                    ' row is not stored with a row whose lookup finds nothing.
                    wendereco = ""
                    wcompromissario = ""
                    ' Assigning the cells to typed locals converts them implicitly with the
                    ' current culture; a value that does not convert jumps to the Catch.
                    wsistema = row.Cells("sistema").Value
                    wcadastro = row.Cells("cadastro").Value
                    wano = row.Cells("ano").Value
                    wmes = row.Cells("mes").Value
                    wparcela = row.Cells("parcela").Value
                    wcddivida = row.Cells("cddivida").Value
                    wcdsubdivida = row.Cells("cdsubdivida").Value
                    wvalor = row.Cells("valor").Value
                    wvencimento = row.Cells("vencimento").Value
                    wcorrecao = row.Cells("correcao").Value
                    wmulta = row.Cells("multa").Value
                    wjuros = row.Cells("juros").Value
                    wdesconto = row.Cells("desconto").Value
                    whonorarios = row.Cells("honorarios").Value
                    wvalor_sugerido = row.Cells("corrigido").Value
                    If wsistema = 1 Then
                        Dim ds1 As New DataSet()
                        Dim row1 As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.complemento from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", CadSis.conn)
                        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            row1 = ds1.Tables(0).Rows(0)
                            wendereco = row1("cod_logradouro").ToString & "-" & row1("nome").ToString & ", N.º " & row1("numero").ToString & "   Bairro: " & row1("bairro").ToString & "   Compl: " & row1("complemento").ToString
                        End If
                        ds1 = Nothing
                        row1 = Nothing
                        da1 = Nothing
                    End If
                    If wsistema = 2 Then
                        Dim ds1 As New DataSet()
                        Dim row1 As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_iptu.compromissario,tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao,tb_cadastro_iptu.lote_escritura,tb_cadastro_iptu.complemento,tb_cadastro_iptu.compromissario from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", CadSis.conn)
                        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            row1 = ds1.Tables(0).Rows(0)
                            ' WkCodFirma 62 changes only the order and labels of the lot fields in
                            ' the text; the same columns are used either way.
                            If CadSis.WkCodFirma = 62 Then
                                wendereco = row1("codigo_logradouro").ToString & "-" & row1("nome").ToString & ", N.º " & row1("numero").ToString & "   Bairro: " & row1("bairro").ToString & "  Quadra: " & row1("quadra").ToString & " Lote Escr.: " & row1("lote_escritura").ToString & "  Inscr.: " & row1("lote_inscricao").ToString & "  Compl.: " & row1("complemento").ToString
                            Else
                                wendereco = row1("codigo_logradouro").ToString & "-" & row1("nome").ToString & ", N.º " & row1("numero").ToString & "   Bairro: " & row1("bairro").ToString & "  Quadra: " & row1("quadra").ToString & "  Lote: " & row1("lote_inscricao").ToString & " Lote Escr.: " & row1("lote_escritura").ToString & "  Compl.: " & row1("complemento").ToString
                            End If
                            ' For system 2, the compromissario is appended to the address and is
                            ' also kept for its own column.
                            If Not IsDBNull(row1("compromissario")) Then
                                wendereco = wendereco & "  Compromissário: " & row1("compromissario")
                                wcompromissario = row1("compromissario")
                            End If

                        End If
                        ds1 = Nothing
                        row1 = Nothing
                        da1 = Nothing
                    End If
                    If wsistema = 3 Or wsistema = 4 Or wsistema = 8 Then
                        Dim ds1 As New DataSet()
                        Dim row1 As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro,tb_cadastro_fiscal.complemento from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", CadSis.conn)
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            row1 = ds1.Tables(0).Rows(0)
                            wendereco = row1("logradouro").ToString & "-" & row1("nome").ToString & ", N.º " & row1("numero").ToString & "   Bairro: " & row1("bairro").ToString & "   Compl: " & row1("complemento").ToString
                        End If
                        ds1 = Nothing
                        row1 = Nothing
                        da1 = Nothing
                    End If

                    If wsistema = 5 Then
                        Dim ds1 As New DataSet()
                        Dim row1 As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", CadSis.conn)
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            row1 = ds1.Tables(0).Rows(0)
                            wendereco = row1("nome_propriedade").ToString & "-" & row1("localizacao").ToString
                        End If
                        ds1 = Nothing
                        row1 = Nothing
                        da1 = Nothing
                    End If
                    Dim cmdItens As New SqlCommand("", CadSis.conn)
                    cmdItens.CommandText = "INSERT INTO tb_dam_detalhes(id,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_correcao,valor_multa,valor_juros,valor_sugerido,endereco_localizacao,valor_desconto,compromissario,valor_honorarios) VALUES (@id,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@endereco_localizacao,@valor_desconto,@compromissario,@valor_honorarios)"
                    cmdItens.Parameters.Add("@id", SqlDbType.Int).Value = id
                    cmdItens.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                    cmdItens.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    cmdItens.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                    cmdItens.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                    cmdItens.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                    cmdItens.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                    cmdItens.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                    cmdItens.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                    cmdItens.Parameters.Add("@valor", SqlDbType.Decimal).Value = wvalor
                    cmdItens.Parameters.Add("@vencimento", SqlDbType.Date).Value = wvencimento
                    cmdItens.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = wjuros
                    cmdItens.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = wmulta
                    cmdItens.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = wcorrecao
                    cmdItens.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = wvalor_sugerido
                    ' The parameter sizes cap the stored text: longer addresses are cut to 255
                    ' characters and compromissario to 50.
                    cmdItens.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = wendereco
                    cmdItens.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = wdesconto
                    cmdItens.Parameters.Add("@valor_honorarios", SqlDbType.Decimal).Value = whonorarios
                    cmdItens.Parameters.Add("@compromissario", SqlDbType.VarChar, 50).Value = wcompromissario
                    ' The connection is opened and closed for each detail row, so each insert runs
                    ' on its own.
                    If CadSis.conn.State = ConnectionState.Closed Then
                        CadSis.conn.Open()
                    End If
                    cmdItens.ExecuteNonQuery()
                    CadSis.conn.Close()
                    cmdItens = Nothing
                End If
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Reads back the tb_dam_detalhes rows of a document. For each detail, it copies the tributo
    ''' codes and descriptions found in tb_cadastro_financeiro_seq joined to tb_tributos for the
    ''' current WkExercicio into tb_dam_tributos. It relies on GravaDamDet having written the
    ''' details first, and a detail with no tribute rows adds nothing. There is no Try, so errors
    ''' reach the caller; otherwise it returns "".
    ''' </summary>
    Public Function GravarTributos(id_dam As Double)

        Dim wsistema As Integer = 0
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wtributo As Integer = 0
        Dim wdescricao As String = ""
        Dim ds As New DataSet()
        ' id_dam arrives as a Double and is bound as BigInt, matching the way the tributes are
        ' stored below under nr_dam.
        Dim da As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida from tb_dam_detalhes where id=@id_dam", CadSis.conn)
        da.SelectCommand.Parameters.Add("@id_dam", SqlDbType.BigInt).Value = id_dam
        da.Fill(ds)
        For Each row As DataRow In ds.Tables(0).Rows
            wsistema = row("sistema").ToString
            wcadastro = row("seqsistema").ToString
            wano = row("ano").ToString
            wmes = row("mes").ToString
            wparcela = row("parcela").ToString
            wcddivida = row("cddivida").ToString
            wcdsubdivida = row("cdsubdivida").ToString
            Dim ds1 As New DataSet()
            Dim da1 As New SqlDataAdapter("Select seq.sistema,seq.tributo,seq.valor,tb_tributoS.descricao from tb_cadastro_financeiro_seq as seq inner join tb_tributos on seq.sistema = tb_tributos.sistema and seq.tributo = tb_tributos.tributo where seq.sistema = @sistema and seq.seqsistema = @seqsistema and seq.ano = @ano and seq.mes = @mes and seq.parcela = @parcela and seq.cddivida = @cddivida and seq.cdsubdivida = @cdsubdivida and tb_tributos.exercicio= @exercicio order by sistema,tributo", CadSis.conn)
            da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
            da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
            da1.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = wano
            da1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
            da1.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
            da1.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
            da1.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
            da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
            da1.Fill(ds1)
            For Each row1 As DataRow In ds1.Tables(0).Rows
                wtributo = row1("tributo")
                ' descricao is assigned straight from the row, so a null description raises an
                ' exception; the parameter keeps at most 60 characters.
                wdescricao = row1("descricao")
                Dim cmdTrib As New SqlCommand("", CadSis.conn)
                cmdTrib.CommandText = "INSERT INTO tb_dam_tributos(nr_dam,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,descricao) values (@id_dam,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@descricao)"
                cmdTrib.Parameters.Add("@id_dam", SqlDbType.BigInt).Value = id_dam
                cmdTrib.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                cmdTrib.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                cmdTrib.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                cmdTrib.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                cmdTrib.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                cmdTrib.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                cmdTrib.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                cmdTrib.Parameters.Add("@tributo", SqlDbType.Int).Value = wtributo
                cmdTrib.Parameters.Add("@descricao", SqlDbType.VarChar, 60).Value = wdescricao
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                cmdTrib.ExecuteNonQuery()
                CadSis.conn.Close()
            Next
            wsistema = 0
            wcadastro = 0
            wano = 0
            wmes = 0
            wparcela = 0
            wcddivida = 0
            wcdsubdivida = 0
            wdescricao = ""
        Next

        Return ""
    End Function
    ''' <summary>
    ''' Saves the checked grid rows into tb_consulta_debito for CadSis.WkCodUsuario, with the same
    ''' address lookup as GravaDamDet and the atualizado date. It returns the code that tags this
    ''' batch, or "Erro" on failure. DeletaDados removes these rows by user.
    ''' </summary>
    Public Function GravaExtrato(contribuinte As Integer, atualizado As Date)
        Dim wsistema As Integer = 0
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wvalor As Decimal = 0
        Dim wvencimento As Date
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wdesconto As Decimal = 0
        Dim whonorarios As Decimal = 0
        Dim wvalor_sugerido As Decimal = 0
        Dim wendereco As String = ""
        Dim cod_gerado As Integer = 0
        Dim wcompromissario As String = ""
        ' Random.Next(999) returns a value from 0 to 998. It is drawn once, before the loop, so
        ' every row of this call shares it.
        Dim codigo As New Random
        cod_gerado = codigo.Next(999)

        Try

            For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
                If row.Cells("seleciona").Value = True Then

                    wendereco = ""
                    wcompromissario = ""
                    wsistema = row.Cells("sistema").Value
                    wcadastro = row.Cells("cadastro").Value
                    wano = row.Cells("ano").Value
                    wmes = row.Cells("mes").Value
                    wparcela = row.Cells("parcela").Value
                    wcddivida = row.Cells("cddivida").Value
                    wcdsubdivida = row.Cells("cdsubdivida").Value
                    wvalor = row.Cells("valor").Value
                    wvencimento = row.Cells("vencimento").Value
                    wcorrecao = row.Cells("correcao").Value
                    wmulta = row.Cells("multa").Value
                    wjuros = row.Cells("juros").Value
                    wdesconto = row.Cells("desconto").Value
                    whonorarios = row.Cells("honorarios").Value
                    wvalor_sugerido = row.Cells("corrigido").Value
                    If wsistema = 1 Then
                        Dim ds1 As New DataSet()
                        Dim row1 As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.complemento from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", CadSis.conn)
                        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            row1 = ds1.Tables(0).Rows(0)
                            wendereco = row1("cod_logradouro").ToString & "-" & row1("nome").ToString & ", N.º " & row1("numero").ToString & "   Bairro: " & row1("bairro").ToString & "   Compl.: " & row1("complemento").ToString
                        End If
                        ds1 = Nothing
                        row1 = Nothing
                        da1 = Nothing
                    End If
                    If wsistema = 2 Then
                        Dim ds1 As New DataSet()
                        Dim row1 As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao,tb_cadastro_iptu.lote_escritura,tb_cadastro_iptu.complemento,tb_cadastro_iptu.compromissario from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", CadSis.conn)
                        da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            row1 = ds1.Tables(0).Rows(0)
                            ' Unlike GravaDamDet, the compromissario is not appended to the
                            ' address here; it goes only into its own column, and a null gives "".
                            wendereco = row1("codigo_logradouro").ToString & "-" & row1("nome").ToString & ", N.º " & row1("numero").ToString & "   Bairro: " & row1("bairro").ToString & "  Quadra: " & row1("quadra").ToString & "  Lote Inscr.: " & row1("lote_inscricao").ToString & "  Lote Escr.: " & row1("lote_escritura").ToString & "  Compl.: " & row1("complemento").ToString
                            If Not IsDBNull(row1("compromissario")) Then
                                wcompromissario = row1("compromissario")
                            Else
                                wcompromissario = ""
                            End If
                        End If
                        ds1 = Nothing
                        row1 = Nothing
                        da1 = Nothing
                    End If
                    If wsistema = 3 Or wsistema = 4 Or wsistema = 8 Then
                        Dim ds1 As New DataSet()
                        Dim row1 As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro,tb_cadastro_fiscal.complemento from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", CadSis.conn)
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            row1 = ds1.Tables(0).Rows(0)
                            wendereco = row1("logradouro").ToString & "-" & row1("nome").ToString & ", N.º " & row1("numero").ToString & "   Bairro: " & row1("bairro").ToString & "   Compl.: " & row1("complemento").ToString
                        End If
                        ds1 = Nothing
                        row1 = Nothing
                        da1 = Nothing
                    End If
                    If wsistema = 5 Then
                        Dim ds1 As New DataSet()
                        Dim row1 As DataRow
                        Dim da1 As New SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", CadSis.conn)
                        da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                        da1.Fill(ds1)
                        If ds1.Tables(0).Rows.Count > 0 Then
                            row1 = ds1.Tables(0).Rows(0)
                            wendereco = row1("nome_propriedade").ToString & "-" & row1("localizacao").ToString
                        End If
                        ds1 = Nothing
                        row1 = Nothing
                        da1 = Nothing
                    End If
                    ' Each row is stored with the user and the batch code, so the rows of one call
                    ' can be found together by codigo_geracao.
                    Dim cmdConsulta As New SqlCommand("", CadSis.conn)
                    cmdConsulta.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,desconto,compromissario,valor_honorarios) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@desconto,@compromissario,@valor_honorarios)"
                    cmdConsulta.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
                    cmdConsulta.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = cod_gerado
                    cmdConsulta.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                    cmdConsulta.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    cmdConsulta.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                    cmdConsulta.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                    cmdConsulta.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                    cmdConsulta.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                    cmdConsulta.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                    cmdConsulta.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                    cmdConsulta.Parameters.Add("@vencimento", SqlDbType.Date).Value = wvencimento
                    cmdConsulta.Parameters.Add("@valor", SqlDbType.Decimal).Value = wvalor
                    cmdConsulta.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecao
                    cmdConsulta.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmulta
                    cmdConsulta.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjuros
                    cmdConsulta.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = wvalor_sugerido
                    cmdConsulta.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = wendereco
                    cmdConsulta.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
                    cmdConsulta.Parameters.Add("@desconto", SqlDbType.Decimal).Value = wdesconto
                    cmdConsulta.Parameters.Add("@compromissario", SqlDbType.VarChar, 50).Value = wcompromissario
                    cmdConsulta.Parameters.Add("@valor_honorarios", SqlDbType.Decimal).Value = whonorarios

                    If CadSis.conn.State = ConnectionState.Closed Then
                        CadSis.conn.Open()
                    End If
                    cmdConsulta.ExecuteNonQuery()
                    CadSis.conn.Close()
                    cmdConsulta = Nothing
                End If
            Next
            Return cod_gerado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Spreads a change of total to novovalor over the checked rows. With correjuromula above 0,
    ''' wdif as a percentage of correjuromula is taken off each row's correcao, multa and juros:
    ''' valoratual 1200.00, novovalor 1000.00 and correjuromula 400.00 give 50.00 percent, which
    ''' halves each. With correjuromula 0, the percentage is of valororiginal and replaces correcao
    ''' by a negative share of valor: 1000.00, 1000.00 and 900.00 give 10.00 percent, so valor
    ''' 300.00 gets correcao -30.00. A valororiginal of 0 in that case raises a division by zero.
    ''' </summary>
    Public Sub NovoValor(valororiginal As Decimal, valoratual As Decimal, novovalor As Decimal, correjuromula As Decimal)
        Dim wdif As Decimal = 0
        Dim woriginal_porc As Decimal = 0
        Dim wcorr_porc As Decimal = 0
        Dim wmul_porc As Decimal = 0
        Dim wjur_porc As Decimal = 0
        Dim wdif_porc As Decimal = 0

        wdif = valoratual - novovalor
        If correjuromula > 0 Then
            woriginal_porc = Math.Round(((wdif * 100) / correjuromula), 2)
        Else
            woriginal_porc = Math.Round(((wdif * 100) / valororiginal), 2)
        End If
        For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If correjuromula = 0 Then
                    ' Only cells with a positive amount are changed, so rows with zero or negative
                    ' amounts keep their values in this first pass.
                    If CDec(row.Cells("valor").Value) > 0 Then
                        row.Cells("correcao").Value = Math.Round(((row.Cells("valor").Value / 100) * woriginal_porc), 2) * -1
                    End If
                Else
                    If CDec(row.Cells("correcao").Value) > 0 Then
                        row.Cells("correcao").Value = row.Cells("correcao").Value - Math.Round(((row.Cells("correcao").Value / 100) * woriginal_porc), 2)
                    End If
                    If CDec(row.Cells("multa").Value) > 0 Then
                        row.Cells("multa").Value = row.Cells("multa").Value - Math.Round(((row.Cells("multa").Value / 100) * woriginal_porc), 2)
                    End If
                    If CDec(row.Cells("juros").Value) > 0 Then
                        row.Cells("juros").Value = row.Cells("juros").Value - Math.Round(((row.Cells("juros").Value / 100) * woriginal_porc), 2)
                    End If
                End If
                ' Here corrigido is valor plus the three additions, without desconto or
                ' honorarios.
                row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value)
            End If
        Next
        'somar valor
        Do
            ' Rounding each row leaves the total a few cents off, so this loop re-totals and
            ' pushes the remainder into the checked rows until TxtValorCorrigido equals novovalor
            ' exactly. A positive remainder is taken from correcao, then multa, then juros of each
            ' row in turn, and each of these stays at 0 or above. With correjuromula 0, any rest
            ' goes into correcao. A negative remainder is added to the correcao of the first row
            ' whose correcao is not negative, or of the first checked row when correjuromula is 0.
            SomarValorGrid()
            wdif = 0
            wdif = CDec(FrmExtrato_Dam.TxtValorCorrigido.Text) - novovalor
            If wdif = 0 Then
                Exit Do
            Else
                For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
                    If row.Cells("seleciona").Value = True Then
                        If wdif <> 0 Then
                            If wdif > 0 Then
                                If wdif <> 0 Then
                                    If CDec(row.Cells("correcao").Value) > 0 Then
                                        If CDec(row.Cells("correcao").Value) >= wdif Then
                                            row.Cells("correcao").Value = CDec(row.Cells("correcao").Value) - wdif
                                            wdif = 0
                                        Else
                                            wdif = wdif - row.Cells("correcao").Value
                                            row.Cells("correcao").Value = 0
                                        End If
                                    End If
                                End If
                                If wdif <> 0 Then
                                    If CDec(row.Cells("multa").Value) > 0 Then
                                        If CDec(row.Cells("multa").Value) >= wdif Then
                                            row.Cells("multa").Value = CDec(row.Cells("multa").Value) - wdif
                                            wdif = 0
                                        Else
                                            wdif = wdif - row.Cells("multa").Value
                                            row.Cells("multa").Value = 0
                                        End If
                                    End If
                                End If
                                If wdif <> 0 Then
                                    If CDec(row.Cells("juros").Value) > 0 Then
                                        If CDec(row.Cells("juros").Value) >= wdif Then
                                            row.Cells("juros").Value = CDec(row.Cells("juros").Value) - wdif
                                            wdif = 0
                                        Else
                                            wdif = wdif - row.Cells("juros").Value
                                            row.Cells("juros").Value = 0
                                        End If
                                    End If
                                End If
                                If wdif <> 0 And correjuromula = 0 Then
                                    row.Cells("correcao").Value = CDec(row.Cells("correcao").Value) - wdif
                                    wdif = 0
                                End If
                            Else
                                wdif = wdif * -1
                                If wdif <> 0 Then
                                    If CDec(row.Cells("correcao").Value) >= 0 Or correjuromula = 0 Then
                                        row.Cells("correcao").Value = CDec(row.Cells("correcao").Value) + wdif
                                        wdif = 0
                                    End If
                                End If
                            End If
                            row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value)
                        End If
                    End If
                Next
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Reaches novovalor through a discount instead. zerar_multas first clears correcao, multa and
    ''' juros; then each checked row gets as desconto the share of valor given by (valororiginal -
    ''' novovalor) as a percentage of valororiginal. Example: valororiginal 1000.00 and novovalor
    ''' 850.00 give 15.00 percent, so valor 400.00 gets desconto 60.00 and corrigido 340.00. A
    ''' valororiginal of 0 raises a division by zero.
    ''' </summary>
    Public Sub NovoValorDesc(valororiginal As Decimal, valoratual As Decimal, novovalor As Decimal, correjuromula As Decimal)
        Dim wdif As Decimal = 0
        Dim woriginal_porc As Decimal = 0
        Dim wcorr_porc As Decimal = 0
        Dim wmul_porc As Decimal = 0
        Dim wjur_porc As Decimal = 0
        Dim wdif_porc As Decimal = 0

        ' This has to run before the percentage step, because corrigido is rebuilt from the
        ' cleared cells.
        zerar_multas()
        wdif = valororiginal - novovalor
        woriginal_porc = Math.Round(((wdif * 100) / valororiginal), 2)
        For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                row.Cells("desconto").Value = Math.Round(((row.Cells("valor").Value / 100) * woriginal_porc), 2)

                row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value - CDec(row.Cells("desconto").Value))
            End If
        Next
        'somar valor
        Do
            ' Re-totals after each pass and compares the result with novovalor; the gap comes from
            ' rounding each row's desconto.
            SomarValorGrid()
            wdif = 0
            wdif = CDec(FrmExtrato_Dam.TxtValorCorrigido.Text) - novovalor
            If wdif = 0 Then
                Exit Do
            Else
                For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
                    If row.Cells("seleciona").Value = True Then
                        If wdif <> 0 Then
                            If wdif > 0 Then
                                If wdif <> 0 Then
                                    If CDec(row.Cells("desconto").Value) > 0 Then
                                        If CDec(row.Cells("desconto").Value) >= wdif Then
                                            row.Cells("desconto").Value = CDec(row.Cells("desconto").Value) + wdif
                                            wdif = 0
                                        Else
                                            wdif = wdif - row.Cells("desconto").Value
                                            row.Cells("desconto").Value = 0
                                        End If
                                    End If
                                End If
                            Else
                                ' A total below novovalor is handled by lowering the desconto of
                                ' the first checked row whose desconto is not negative by the
                                ' whole shortfall.
                                wdif = wdif * -1
                                If wdif <> 0 Then
                                    If CDec(row.Cells("desconto").Value) >= 0 Then
                                        row.Cells("desconto").Value = CDec(row.Cells("desconto").Value) - wdif
                                        wdif = 0
                                    End If
                                End If
                            End If
                            row.Cells("corrigido").Value = CDec(row.Cells("valor").Value) + CDec(row.Cells("correcao").Value) + CDec(row.Cells("multa").Value) + CDec(row.Cells("juros").Value) - CDec(row.Cells("desconto").Value)
                        End If
                    End If
                Next
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Zeros correcao, multa, juros and their *_original cells in the checked rows, and sets the
    ''' matching totals boxes to 0 with two decimals. It leaves corrigido and the other totals
    ''' unchanged, so the caller must rebuild them, as NovoValorDesc does.
    ''' </summary>
    Public Sub zerar_multas()
        Dim wdif As Decimal = 0
        Dim woriginal_porc As Decimal = 0
        Dim wcorr_porc As Decimal = 0
        Dim wmul_porc As Decimal = 0
        Dim wjur_porc As Decimal = 0
        Dim wdif_porc As Decimal = 0
        For Each row As DataGridViewRow In FrmExtrato_Dam.GridItens.Rows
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
