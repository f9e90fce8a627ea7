''' <summary>
''' Prices monthly water and sewage bills for service connections and turns them into financial
''' records, using direct SQL on the shared CadSis.conn or on short-lived connections built from
''' StringConexao. The usual order is VerificaLeitura and AtualizarLeitura to seed reading rows,
''' CalcularAgua to price each connection and insert tb_calculo_agua rows, AlimentaGrid to list
''' them, then GerarFinanceiro or DeletaFinan, which read that grid by column index. CalcularAgua
''' and its pricing helpers share class fields that the helpers overwrite or add to, so
''' LimparVariaveis runs after every connection. Credits move through tb_controle_debito_credito via
''' BuscaCredito, CreditoGravaLancamento and GravarDebitoCreditoDif.
''' </summary>
Public Class dbCalculo_Agua
    ''' <summary>
    ''' Shared helper called for credit settings (GerarCredito), bank numbers (BuscaNossoNumero) and
    ''' the financial header and detail inserts made by GerarFinanceiro.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Result text of CalcularAgua; it is assigned only at the end of a run or in its catch, so
    ''' until then it still holds the previous run's text.
    ''' </summary>
    Dim Status As String = ""
    Dim WContar As Integer
    ''' <summary>
    ''' Per-connection attributes copied from the current tb_cadlig_agua row. The first character of
    ''' WCategoria selects the price columns in the pricing helpers, and the first character of
    ''' WEsgoto decides whether sewage is charged. LimparVariaveis clears them after each
    ''' connection.
    ''' </summary>
    Dim WEsgoto As String = "", WCategoria As String = "", WCod_Isencao As String = ""
    ''' <summary>
    ''' WConsumo is the billed volume after anomaly estimates and minimum floors; WCadastro also
    ''' goes into CalcularAgua's error status, naming the connection being processed when something
    ''' fails.
    ''' </summary>
    Dim WConsumo As Integer = 0, WCodigo_Anormalidade As Integer = 0, WCadastro As Integer = 0
    ''' <summary>
    ''' Optional due day from the connection row; when set, CalcularAgua puts it in place of the day
    ''' of the run's due date.
    ''' </summary>
    Dim Vencimento_Opc As String
    ''' <summary>
    ''' Running bill components. CalculaMinimo, CalculaCod_Cobranca and the tiered helpers overwrite
    ''' them, while CalculaExcesso and CalculaExcessoGraduando add onto them, so they must start at
    ''' zero for each connection, which LimparVariaveis ensures.
    ''' </summary>
    Dim WCodigo_Cobranca As Integer = 0, WValorAgua As Decimal = 0, WValorEsgoto As Decimal = 0, WValorExpediente As Decimal = 0, WValorServicos As Decimal = 0
    ''' <summary>
    ''' WQtdMinimo is the minimum quantity chosen by CalculaMinimo; WQtdExcesso is the consumption
    ''' above it, the volume the excess helpers price.
    ''' </summary>
    Dim WQtdMinimo, WQtdExcesso As Integer
    ''' <summary>
    ''' Exemption description read by BuscaCodIsencao; CalcularAgua writes a bill only when it is
    ''' empty, Nothing or one of its listed not-exempt texts.
    ''' </summary>
    Dim WIsencao As String
    ''' <summary>
    ''' Loaded once per run by BuscaTipoCalculo from tb_parametros; the value "Tabela Cobrança"
    ''' sends every connection to the tiered cobrança tables instead of minimum-plus-excess pricing.
    ''' </summary>
    Dim WTipoCalculo As String = ""
    ''' <summary>
    ''' Parameter minimum volume; when it is above zero, CalcularAgua raises any smaller consumption
    ''' to it.
    ''' </summary>
    Dim WQtdConsumoMinimo As Integer = 0
    Dim WkGeraCredito As String = "N"
    Dim WKVencimento_ini, WkVencimento_fin As Date
    ''' <summary>
    ''' Set once per run by BuscaIsencaoAgua: "S" means an exemption period covers the billed month,
    ''' and consumption between wIsencaoConsumoIni and wIsencaoConsumoFin, both inclusive, is billed
    ''' at zero with wLeiIsencao as the observation. LimparVariaveis does not reset these, so they
    ''' hold for the whole run.
    ''' </summary>
    Dim wIsencaoConsumo As String = ""
    Dim wIsencaoConsumoIni As Integer = 0
    Dim wIsencaoConsumoFin As Integer = 0
    Dim wLeiIsencao As String = ""


    ''' <summary>
    ''' Inserts an audit row with the edited amounts of a bill, stamping the current user and time.
    ''' Returns the new row's identity from fIdentity, 0 when the insert affected no row, or -99
    ''' when the identity lookup fails.
    ''' </summary>
    Public Function GravarAlteracao(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_servicos As Decimal, ByVal valor_multa_juros As Decimal, ByVal valor_Credito As Decimal, ByVal valor_expediente As Decimal, observacao As String)
        Dim resultado As Double = 0
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "insert into tb_calculo_agua_alter(exercicio,mes,cadastro,valor_agua,valor_esgoto,valor_servicos,valor_multa_juros,valor_Credito,valor_Expediente,observacao,usuario,data_hora) values (@exercicio,@mes,@cadastro,@valor_agua,@valor_esgoto,@valor_servicos,@valor_multa_juros,@valor_Credito,@valor_Expediente,@observacao,@usuario,@data_hora)"
        sqlc.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sqlc.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        sqlc.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
        sqlc.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
        sqlc.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
        sqlc.Parameters.Add("@valor_multa_juros", SqlDbType.Decimal).Value = valor_multa_juros
        sqlc.Parameters.Add("@valor_credito", SqlDbType.Decimal).Value = valor_Credito
        sqlc.Parameters.Add("@valor_Expediente", SqlDbType.Decimal).Value = valor_expediente
        sqlc.Parameters.Add("@observacao", SqlDbType.VarChar, 50).Value = observacao
        sqlc.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        sqlc.Parameters.Add("@data_hora", SqlDbType.DateTime).Value = Now()
        sqlc.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        ' The connection stays open until after fIdentity so that @@IDENTITY is read in the same
        ' session as this insert; closing it in between would leave the lookup without the new
        ' value.
        resultado = sqlc.ExecuteNonQuery
        If resultado > 0 Then
            resultado = fIdentity()
        End If
        CadSis.conn.Close()
        Return resultado
    End Function
    ''' <summary>
    ''' Overwrites the stored amounts of one bill, matched by exercise, month and connection;
    ''' multa/juros and credit go to the multajuros and credito columns. Returns an empty string on
    ''' success, also when no row matched, and "Erro" on any exception.
    ''' </summary>
    Public Function GravarAlteracaoCalculo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_servicos As Decimal, ByVal valor_multa_juros As Decimal, ByVal valor_Credito As Decimal, ByVal valor_expediente As Decimal)
        Try
            Dim Resultado As String = ""
            Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
            sqlc.CommandText = "update tb_calculo_agua set valor_agua=@valor_agua,valor_esgoto=@valor_esgoto,valor_servicos=@valor_servicos,multajuros=@valor_multa_juros,credito=@valor_Credito,valor_expediente=@valor_Expediente where exercicio=@exercicio and mes=@mes and cadastro=@cadastro"
            sqlc.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlc.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqlc.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
            sqlc.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
            sqlc.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
            sqlc.Parameters.Add("@valor_multa_juros", SqlDbType.Decimal).Value = valor_multa_juros
            sqlc.Parameters.Add("@valor_credito", SqlDbType.Decimal).Value = valor_Credito
            sqlc.Parameters.Add("@valor_Expediente", SqlDbType.Decimal).Value = valor_expediente
            sqlc.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlc.ExecuteNonQuery()
            CadSis.conn.Close()
            Return Resultado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da As SqlClient.SqlDataAdapter
            da = New SqlClient.SqlDataAdapter("Select @@IDENTITY", CadSis.conn)
            da.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function
    Public Sub SomarAlteracoes()
        ' Recomputes the form's total from its edit boxes as water + sewage + expediente +
        ' multa/juros + services - credit, e.g. 30 + 15 + 2 + 1 + 0 - 5 = 43. CDec throws on an
        ' empty or non-numeric box, and nothing here catches it.
        FrmCalculo_Agua.TxtValorTotal.Text = CDec(FrmCalculo_Agua.TxtValorAgua.Text) + CDec(FrmCalculo_Agua.TxtValorEsgoto.Text) + CDec(FrmCalculo_Agua.TxtValorExpediente.Text) + CDec(FrmCalculo_Agua.TxtValorMultaJuros.Text) + CDec(FrmCalculo_Agua.TxtValorServico.Text) - CDec(FrmCalculo_Agua.TxtValorCredito.Text)
    End Sub
    'Pegando Tipo Calculo.
    Public Function BuscaTipoCalculo(ByVal exercicio As Integer)
        ' Loads the billing mode and parameter minimum into WTipoCalculo and WQtdConsumoMinimo for
        ' CalcularAgua; the return value itself carries nothing. A NULL column leaves its field as
        ' it was, and a missing parameters row makes Rows(0) throw, which shows the exception and
        ' returns an empty string.
        Dim Resultado As Double = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select calculo_agua,minimo_agua from tb_parametros where exercicio = @exercicio", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
            da.Fill(ds)
            Dim lin As DataRow = ds.Tables(0).Rows(0)
            If IsDBNull(lin.Item("calculo_agua")) = False Then
                WTipoCalculo = lin.Item("calculo_agua")
            End If
            If IsDBNull(lin.Item("minimo_agua")) = False Then
                WQtdConsumoMinimo = lin.Item("minimo_agua")
            End If
            Return Resultado
        Catch ex As Exception
            MsgBox(ex)
            Return ""
        End Try
    End Function
    Public Sub AlimentaLogradouro()
        Try
            ' Binds the street combo to every street without an exclusion date, ordered by name,
            ' showing nome and returning codigo. Any failure is swallowed and the combo keeps its
            ' previous source.
            Dim da As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", CadSis.conn)
            Dim dsLogradouro As New DataSet
            da.Fill(dsLogradouro)
            FrmCalculo_Agua.CmbLogradouro.DataSource = dsLogradouro.Tables(0).DefaultView
            FrmCalculo_Agua.CmbLogradouro.DisplayMember = "descr"
            FrmCalculo_Agua.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the contributor code of a connection, 0 when the column is NULL. A connection
    ''' missing from tb_cadlig_agua makes Rows(0) throw; the exception is shown and an empty string
    ''' is returned instead.
    ''' </summary>
    Function BuscaContribuinteAgua(ByVal cadastro As Double)
        Dim Resultado As Double = 0.0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadlig_agua where cadastro = @cadastro", CadSis.conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            Dim lin As DataRow = ds.Tables(0).Rows(0)
            If IsDBNull(lin.Item("contribuinte")) = False Then
                Resultado = lin.Item("contribuinte")
            End If
            Return Resultado
        Catch ex As Exception
            MsgBox(ex)
            Return ""
        End Try
    End Function
    Function GerarFinanceiro()
        Try
            ' Posts the bills listed in FrmCalculo_Agua.DtGrid to the financial tables. For each
            ' row it spreads the row's credit over the water, sewage, expediente and service
            ' amounts, checks for an existing posting, and otherwise writes one header plus one
            ' detail line per positive component. Returns an empty string at the end, a cancel
            ' message when a single-connection run meets an existing posting, or "Erro" on any
            ' exception, which stops the remaining rows while earlier rows stay written.
            Dim wresultado As String = ""
            Dim wcontribuinte As Double = 0
            Dim wcadastro As Double = 0
            Dim wsequencia, WAno, Wmes, Wparcela, wcodigo_divida, wcodigo_subdivida As Integer
            Dim wagua, wesgoto, wexpediente, wservico, wvalor, wsequencia_credito As Decimal
            Dim wvencimento As Date
            Dim wnumero_banco As Double = 0.0
            Dim wvalor_credito, wvalor_multajuros, wvalor_adicionar, wvalor_diferenca, wvalor_total As Decimal
            ' Cells are read by position and follow AlimentaGrid's SELECT: 0 exercise, 1 month, 2
            ' connection, 3 net total, 4 due date, 5 water, 6 sewage, 7 expediente, 8 services, 9
            ' credit. Reordering that query shifts every value below. The accumulators are reset
            ' per row because the credit allocation adds to them.
            For Each Linha As DataGridViewRow In FrmCalculo_Agua.DtGrid.Rows
                wvalor_adicionar = 0
                wvalor_multajuros = 0
                wsequencia_credito = 0
                wvalor_diferenca = 0
                Wparcela = 1
                wcadastro = Linha.Cells(2).Value
                WAno = Linha.Cells(0).Value
                Wmes = Linha.Cells(1).Value
                wcodigo_divida = 1
                wcodigo_subdivida = 0
                wsequencia = 0
                wvalor = Linha.Cells(3).Value
                wagua = Linha.Cells(5).Value
                wesgoto = Linha.Cells(6).Value
                wexpediente = Linha.Cells(7).Value
                wservico = Linha.Cells(8).Value
                wvencimento = Linha.Cells(4).Value
                wvalor_credito = Linha.Cells(9).Value
                '10/03/2022 #
                wvalor_total = CDec(Linha.Cells(5).Value) + CDec(Linha.Cells(6).Value) + CDec(Linha.Cells(7).Value) + CDec(Linha.Cells(8).Value)
                ' A net total of zero means the credit covered the whole bill, so every component
                ' is cleared and only a zero-valued header is posted. Otherwise the credit is
                ' taken out of the components in proportion, using the gross sum of columns 5 to
                ' 8.
                If wvalor = CDec(0) Then
                    wagua = 0
                    wesgoto = 0
                    wexpediente = 0
                    wservico = 0
                Else
                    ' Credit as a percentage of the gross bill: water 60, sewage 30, expediente
                    ' 10, services 0 and credit 10 give 10 * 100 / 100 = 10%, so water loses 6.00,
                    ' sewage 3.00 and expediente 1.00. A row whose gross sum is zero while its net
                    ' total is not makes this division throw, which ends the whole run with
                    ' "Erro".
                    wvalor_adicionar = (wvalor_credito * 100) / wvalor_total
                    If wagua > CDec(0) Then
                        wvalor_multajuros = Math.Round(((wagua / 100) * wvalor_adicionar), 2)
                        wsequencia_credito = wsequencia_credito + wvalor_multajuros
                        wagua = wagua - wvalor_multajuros
                    End If
                    ' Each later component gives up its share only while the allocated amount is
                    ' still below the credit; in the example above, once 6 + 3 + 1 reaches the
                    ' credit of 10, any later component keeps its full value.
                    If wsequencia_credito < wvalor_credito Then
                        If wesgoto > CDec(0) Then
                            wvalor_multajuros = Math.Round(((wesgoto / 100) * wvalor_adicionar), 2)
                            wsequencia_credito = wsequencia_credito + wvalor_multajuros
                            wesgoto = wesgoto - wvalor_multajuros
                        End If
                    End If
                    If wsequencia_credito < wvalor_credito Then
                        If wexpediente > CDec(0) Then
                            wvalor_multajuros = Math.Round(((wexpediente / 100) * wvalor_adicionar), 2)
                            wsequencia_credito = wsequencia_credito + wvalor_multajuros
                            wexpediente = wexpediente - wvalor_multajuros
                        End If
                    End If
                    If wsequencia_credito < wvalor_credito Then
                        If wservico > CDec(0) Then
                            wvalor_multajuros = Math.Round(((wservico / 100) * wvalor_adicionar), 2)
                            wsequencia_credito = wsequencia_credito + wvalor_multajuros
                            wservico = wservico - wvalor_multajuros
                        End If
                    End If
                    '#23/03/2022
                    If wsequencia_credito <> wvalor_credito Then
                        ' Shares are rounded to cents, so their sum can differ from the credit by
                        ' a few cents. The gap (credit minus allocated) is subtracted from water,
                        ' sewage, services and expediente in that order. A component that cannot
                        ' take all of it drops to zero and passes the rest on.
                        wvalor_diferenca = wvalor_credito - wsequencia_credito
                        ' With water and sewage of 33.35 each, expediente 33.30 and credit 10, the
                        ' rounded shares are 3.34, 3.34 and 3.33 (Math.Round rounds halves to
                        ' even), 10.01 in all, so the gap is -0.01 and water gets that cent back.
                        ' A positive gap of 0.01 would instead come off water.
                        If wvalor_diferenca < wagua Then
                            wagua = wagua - wvalor_diferenca
                            wvalor_diferenca = 0
                        Else
                            wvalor_diferenca = wvalor_diferenca - wagua
                            wagua = 0
                        End If
                        If wvalor_diferenca < wesgoto Then
                            wesgoto = wesgoto - wvalor_diferenca
                            wvalor_diferenca = 0
                        Else
                            wvalor_diferenca = wvalor_diferenca - wesgoto
                            wesgoto = 0
                        End If
                        If wvalor_diferenca < wservico Then
                            wservico = wservico - wvalor_diferenca
                            wvalor_diferenca = 0
                        Else
                            wvalor_diferenca = wvalor_diferenca - wservico
                            wservico = 0
                        End If
                        If wvalor_diferenca < wexpediente Then
                            wexpediente = wexpediente - wvalor_diferenca
                            wvalor_diferenca = 0
                        Else
                            wvalor_diferenca = wvalor_diferenca - wexpediente
                            wexpediente = 0
                        End If
                    End If
                    '#23/03/2022
                End If
                '10/03/2022 #
                If VerificaFinanceiro(Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida) > 0 Then
                    ' The lookup key is sistema 1, the connection as seqsistema, the row's
                    ' exercise and month, parcela 1, cddivida 0 and cdsubdivida 0, following the
                    ' positional order of VerificaFinanceiro's parameters. When a posting exists,
                    ' a run filtered to one connection (TxtCadastro filled) aborts with the cancel
                    ' message, while a batch run silently leaves that row untouched.
                    If FrmCalculo_Agua.TxtCadastro.Text <> "" Then
                        Return ("Operação Cancelada, Consta dados no financeiro!")
                    End If
                Else
                    ' Reached only when no posting exists: a new bank number is drawn for every
                    ' posted row, and DeletaFinanceiro is run for the same key before the header
                    ' is written.
                    wcontribuinte = BuscaContribuinteAgua(wcadastro)
                    wnumero_banco = objGeral.BuscaNossoNumero
                    DeletaFinanceiro(Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida)
                    wresultado = objGeral.GravarFinanceiro(wcontribuinte, Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida, wvalor, wvencimento, wnumero_banco)
                    ' Detail lines are written only when GravarFinanceiro returns an empty string,
                    ' one per positive component with item codes 1 water, 2 sewage, 3 services and
                    ' 99 expediente, each carrying the row's due date.
                    If wresultado = "" Then
                        If wagua > CDec(0) Then
                            wresultado = objGeral.GravarFinanceiroSeq(Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida, 1, wagua, wvencimento)
                        End If
                        If wesgoto > CDec(0) Then
                            wresultado = objGeral.GravarFinanceiroSeq(Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida, 2, wesgoto, wvencimento)
                        End If
                        If wservico > CDec(0) Then
                            wresultado = objGeral.GravarFinanceiroSeq(Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida, 3, wservico, wvencimento)
                        End If
                        If wexpediente > CDec(0) Then
                            wresultado = objGeral.GravarFinanceiroSeq(Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida, 99, wexpediente, wvencimento)
                        End If
                    Else
                        ' A failed header only shows a message; the loop goes on with the next row
                        ' and the method still returns an empty string at the end.
                        MsgBox("Problemas na Gravação do Financeiro Cadastro: " & wcadastro)
                    End If
                End If
1:              My.Application.DoEvents()
            Next
            Return ("")
        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function
    ''' <summary>
    ''' Counts tb_cadastro_financeiro rows matching the full seven-part key; GerarFinanceiro treats
    ''' any count above zero as an existing posting. Values are concatenated into the SQL text, so
    ''' seqsistema appears in the Double's string form.
    ''' </summary>
    Function VerificaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & _
        " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida
        sqlc.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim resultado As Integer = sqlc.ExecuteScalar()
        CadSis.conn.Close()
        Return (resultado)
    End Function
    ''' <summary>
    ''' Counts non-excluded bills of one exercise and month in the chosen scope: one connection when
    ''' cadastro is given, one razao plus rota when both are given, otherwise the whole month.
    ''' Giving only one of razao or rota falls through to the whole month.
    ''' </summary>
    Function VerificaCalculoAgua(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As String, ByVal razao As String, ByVal rota As String)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        If cadastro = "" Then
            If razao <> "" And rota <> "" Then
                sqlc.CommandText = "Select count(*) from tb_calculo_agua inner join tb_cadlig_agua on tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro where tb_calculo_agua.exercicio = " & exercicio & " and tb_calculo_agua.mes = " & mes & " and tb_calculo_agua.data_exclusao is null and tb_cadlig_agua.razao = @razao and tb_cadlig_agua.rota = @rota"
                sqlc.Parameters.Add("@razao", SqlDbType.BigInt).Value = razao
                sqlc.Parameters.Add("@rota", SqlDbType.BigInt).Value = rota
            Else
                sqlc.CommandText = "Select count(*) from tb_calculo_agua where exercicio = " & exercicio & " and mes = " & mes & " and data_exclusao is null"
            End If
        Else
            sqlc.CommandText = "Select count(*) from tb_calculo_agua where exercicio = " & exercicio & " and mes = " & mes & " and cadastro = @cadastro and data_exclusao is null"
            sqlc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If
        sqlc.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim resultado As Integer = sqlc.ExecuteScalar()
        CadSis.conn.Close()
        Return (resultado)
    End Function
    ''' <summary>
    ''' Withdraws the financial postings of every bill listed in FrmCalculo_Agua.DtGrid and, where
    ''' that bill had used credit, gives the credit back as a new entry. Returns an empty string, or
    ''' "Erro" on the first exception, leaving rows already handled changed.
    ''' </summary>
    Function DeletaFinan()
        Try
            Dim wresultado As String = ""
            Dim wcadastro As Double = 0
            Dim wcontribuinte As Double = 0
            Dim wsequencia, WAno, Wmes, Wparcela, wcodigo_divida, wcodigo_subdivida As Integer
            Dim wagua, wesgoto, wexpediente As Decimal
            Dim wvencimento As Date
            Dim wnumero_banco As Double = 0.0
            Dim wvalor_multajuros As Decimal

            Dim xano, xmes As Integer
            For Each Linha As DataGridViewRow In FrmCalculo_Agua.DtGrid.Rows
                Wparcela = 1
                wcadastro = Linha.Cells(2).Value
                WAno = Linha.Cells(0).Value
                Wmes = Linha.Cells(1).Value
                wcodigo_divida = 1
                wcodigo_subdivida = 0
                wsequencia = 0
                wagua = CDec(Linha.Cells(3).Value)
                wesgoto = CDec(Linha.Cells(5).Value)
                wexpediente = CDec(Linha.Cells(7).Value)
                wvencimento = CDate(Linha.Cells(4).Value)
                ' Column 9 of AlimentaGrid's query is isnull(credito,0), so this holds the credit
                ' the bill consumed, the amount given back below.
                wvalor_multajuros = CDec(Linha.Cells(9).Value)
                ' Only unpaid, non-inscribed postings are deleted, so a paid one survives and is
                ' then found by VerificaPagamento, which blocks the credit refund.
                DeletaFinanceiro(Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida)
                xano = WAno
                xmes = Wmes
                ' The credit is re-posted one month earlier than the bill (January becomes
                ' December of the previous exercise) because BuscaCredito only sums credits dated
                ' strictly before the month being calculated, so a recalculation of the same month
                ' can find it again.
                If wvalor_multajuros > CDec(0) AndAlso VerificaPagamento(Wparcela, wcadastro, WAno, Wmes, wcodigo_divida, wsequencia, wcodigo_subdivida) = 0 Then
                    If Wmes = 1 Then
                        WAno = WAno - 1
                        Wmes = 12
                    Else
                        Wmes = Wmes - 1
                    End If
                    wcontribuinte = BuscaContribuinteAgua(wcadastro)
                    ' The new entry is a "C" row for sistema 1 with parcela 1 and the bill's due
                    ' date in all three date fields; valor_original and valor_diferenca are both
                    ' the credit and valor_pago is 0. Its return value is ignored.
                    GravarDebitoCreditoDif(0, 0, "C", wcontribuinte, 1, wcadastro, WAno, Wmes, 1, 0, 0, 0, wvencimento, wvencimento, wvencimento, wvalor_multajuros, 0, wvalor_multajuros, "Crédito por exclusão de conta ref.: " & xano & "\" & xmes & " lançada com crédito!")
                End If
                My.Application.DoEvents()
            Next
            Return ("")

        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function
    ''' <summary>
    ''' Fills the contributor combo with connections and their owners' names, sorted by name and
    ''' returning the connection number. The outer join leaves dt_exclusao NULL when no owner
    ''' matches, so such connections still appear with an empty name, while owners with an exclusion
    ''' date drop out. Errors are swallowed.
    ''' </summary>
    Sub AlimentaCadastroAgua()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select cadlig.cadastro as cad,contri.nome as nom from tb_cadlig_agua as cadlig left join tb_contribuinte as contri on cadlig.contribuinte = contri.codigo where contri.dt_exclusao is null order by contri.nome", CadSis.conn)
            Dim dsLogradouro As New DataSet
            da.Fill(dsLogradouro)
            FrmCalculo_Agua.CmbContribuinte.DataSource = dsLogradouro.Tables(0).DefaultView
            FrmCalculo_Agua.CmbContribuinte.DisplayMember = "nom"
            FrmCalculo_Agua.CmbContribuinte.ValueMember = "cad"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears the form's scope filters (exercise, month, connection, street, razao, rota) and sets
    ''' both combos' SelectedValue to -1.
    ''' </summary>
    Sub Limpar()
        FrmCalculo_Agua.TxtExercicio.Text = ""
        FrmCalculo_Agua.TxtMes.Text = ""
        FrmCalculo_Agua.TxtCadastro.Text = ""
        FrmCalculo_Agua.CmbContribuinte.SelectedValue = -1
        FrmCalculo_Agua.TxtCod_Logradouro.Text = ""
        FrmCalculo_Agua.CmbLogradouro.SelectedValue = -1
        FrmCalculo_Agua.TxtRazao.Text = ""
        FrmCalculo_Agua.TxtRota.Text = ""
    End Sub
    ''' <summary>
    ''' Creates empty reading rows (leitura NULL, consumo 0, the server's current date, current
    ''' user) for each connection in scope that has no reading yet for the exercise and month. The
    ''' NOT IN subquery keeps repeated runs from adding a row twice. AtualizarLeitura must then run
    ''' on the same day by the same user, since it finds these rows by inclusion date and user.
    ''' </summary>
    Sub VerificaLeitura(ByVal Exercicio As Integer, ByVal Mes As Integer, ByVal Cadastro As String, ByVal razao As String, ByVal rota As String, ByVal logradouro As String)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        If Cadastro = "" And razao = "" And rota = "" And logradouro = "" Then
            sqlc.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,data_inclusao,usuario) " & _
          "Select '" & Exercicio & "','" & Mes & "',cadlig.cadastro,NULL,'0',GETDATE()," & CadSis.WkCodUsuario & " from tb_cadlig_agua as cadlig where cadlig.cadastro not in " & _
          "(SELECT leitura.cadastro FROM tb_cadleitura_agua as leitura WHERE leitura.exercicio = " & Exercicio & " and leitura.mes = " & Mes & ")"
        Else
            ' Scope precedence, shared with DeletaBaseAgua and CalcularAgua: no filter at all
            ' means every connection; a connection without razao and rota means that connection,
            ' even if a street is also given; otherwise razao plus rota, unless a street is given,
            ' in which case the street alone.
            If Cadastro <> "" And razao = "" And rota = "" Then
                sqlc.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,data_inclusao,usuario) " & _
              "Select '" & Exercicio & "','" & Mes & "',cadlig.cadastro,NULL,'0',GETDATE()," & CadSis.WkCodUsuario & " from tb_cadlig_agua as cadlig where cadlig.cadastro = @cadastro and cadlig.cadastro not in " & _
              "(SELECT leitura.cadastro FROM tb_cadleitura_agua as leitura WHERE leitura.exercicio = " & Exercicio & " and leitura.mes = " & Mes & ")"
                sqlc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            Else
                If logradouro = "" Then
                    sqlc.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,data_inclusao,usuario) " & _
                  "Select '" & Exercicio & "','" & Mes & "',cadlig.cadastro,NULL,'0',GETDATE()," & CadSis.WkCodUsuario & " from tb_cadlig_agua as cadlig where cadlig.razao = @razao and rota = @rota and cadlig.cadastro not in " & _
                  "(SELECT leitura.cadastro FROM tb_cadleitura_agua as leitura WHERE leitura.exercicio = " & Exercicio & " and leitura.mes = " & Mes & ")"
                    sqlc.Parameters.Add("@razao", SqlDbType.BigInt).Value = razao
                    sqlc.Parameters.Add("@rota", SqlDbType.BigInt).Value = rota
                Else
                    sqlc.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,data_inclusao,usuario) " & _
                  "Select '" & Exercicio & "','" & Mes & "',cadlig.cadastro,NULL,'0',GETDATE()," & CadSis.WkCodUsuario & " from tb_cadlig_agua as cadlig where cadlig.cod_logradouro = @logradouro and cadlig.cadastro not in " & _
                  "(SELECT leitura.cadastro FROM tb_cadleitura_agua as leitura WHERE leitura.exercicio = " & Exercicio & " and leitura.mes = " & Mes & ")"
                    sqlc.Parameters.Add("@logradouro", SqlDbType.BigInt).Value = logradouro
                End If
            End If
        End If
        sqlc.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        sqlc.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Fills the placeholder rows created by VerificaLeitura with each connection's last positive
    ''' reading before the month, so the new month starts from the previous meter value. Rows are
    ''' handled one at a time, with DoEvents keeping the form responsive.
    ''' </summary>
    Sub AtualizarLeitura(ByVal Exercicio As Integer, ByVal Mes As Integer)
        Dim ds As New DataSet
        Dim cmd As String
        Dim cadastro As Double = 0
        Dim leitura As Integer = 0
        Dim wid As Double = 0

        ' Picks only rows still without a reading and a reading date that were inserted today by
        ' the current user; the dateadd/datediff pair strips the time from data_inclusao so it
        ' compares with today's date. Rows from another day or user are left untouched.
        cmd = "SELECT * FROM tb_cadleitura_agua " & _
         "where exercicio=@exercicio and mes=@mes and dataleitura is null and leitura is null and dateadd(dd,datediff(dd,0,data_inclusao),0)=@data_inclusao and usuario=@usuario " & _
         "order by cadastro"
        Dim da As New SqlClient.SqlDataAdapter(cmd, CadSis.conn)

        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = Exercicio
        da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = Mes
        da.SelectCommand.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = Now()
        da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        da.SelectCommand.CommandTimeout = 120


        da.Fill(ds)
        For Each linha As DataRow In ds.Tables(0).Rows
            cadastro = linha.Item("cadastro")
            ' BuscaLeituraAnterior returns 0 when the connection has no earlier positive reading,
            ' so a new connection starts from 0.
            leitura = BuscaLeituraAnterior(cadastro, Mes, Exercicio)
            wid = linha.Item("id")
            AtualizaLeitura(wid, leitura)
            My.Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Writes a reading by row id, concatenating both values into the SQL text.
    ''' </summary>
    Sub AtualizaLeitura(ByVal wid As Double, ByVal leitura As Integer)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "update tb_cadleitura_agua set leitura = " & leitura & " where id = " & wid
        sqlc.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        sqlc.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Soft-deletes the bills in scope by stamping data_exclusao and the user instead of removing
    ''' rows; VerificaCalculoAgua and AlimentaGrid skip stamped rows, so a recalculation can insert
    ''' fresh bills for the same month while the old ones stay in the table.
    ''' </summary>
    Sub DeletaBaseAgua(ByVal Exercicio As Integer, ByVal Mes As Integer, ByVal Cadastro As String, ByVal razao As String, ByVal rota As String, ByVal logradouro As String)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        If Cadastro = "" And razao = "" And rota = "" And logradouro = "" Then
            sqlc.CommandText = "update tb_calculo_agua set data_exclusao = GETDATE(),usuario_exclusao=" & CadSis.WkCodUsuario & " where exercicio = " & Exercicio & _
             " and mes = " & Mes & " and data_exclusao is null"
        Else
            If Cadastro <> "" And razao = "" And rota = "" Then
                sqlc.CommandText = "update tb_calculo_agua set data_exclusao = GETDATE(),usuario_exclusao=" & CadSis.WkCodUsuario & " where exercicio = " & Exercicio & _
             " and mes = " & Mes & " and cadastro = @cadastro and data_exclusao is null"
                sqlc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            Else
                If logradouro = "" Then
                    sqlc.CommandText = "update tb_calculo_agua set data_exclusao = GETDATE(),usuario_exclusao=" & CadSis.WkCodUsuario & " from tb_calculo_agua inner join tb_cadlig_agua on tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro WHERE tb_calculo_agua.exercicio = " & Exercicio & " AND tb_calculo_agua.MES = " & Mes & " AND tb_cadlig_agua.razao = @razao and tb_cadlig_agua.rota = @rota and data_exclusao is null"
                    sqlc.Parameters.Add("@razao", SqlDbType.BigInt).Value = razao
                    sqlc.Parameters.Add("@rota", SqlDbType.BigInt).Value = rota
                Else
                    sqlc.CommandText = "update tb_calculo_agua set data_exclusao = GETDATE(),usuario_exclusao=" & CadSis.WkCodUsuario & " from tb_calculo_agua inner join tb_cadlig_agua on tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro WHERE tb_calculo_agua.exercicio = " & Exercicio & " AND tb_calculo_agua.MES = " & Mes & " AND tb_cadlig_agua.cod_logradouro = @logradouro and data_exclusao is null"
                    sqlc.Parameters.Add("@logradouro", SqlDbType.BigInt).Value = logradouro
                End If
            End If
        End If
        sqlc.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        sqlc.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Removes the unpaid, non-inscribed posting under the given key: first its detail rows in
    ''' tb_cadastro_financeiro_seq, joined to the header on all seven key columns, then the header
    ''' itself. The order matters because the detail delete finds its rows through the header;
    ''' deleting the header first would leave the details behind. Paid or debt-inscribed postings
    ''' are kept by both statements.
    ''' </summary>
    Sub DeletaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim sqlcf As New SqlClient.SqlCommand("", CadSis.conn)
        Dim sqlcf1 As New SqlClient.SqlCommand("", CadSis.conn)
        sqlcf.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON (finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  WHERE finan.sistema = @sistema AND finan.seqsistema=@seqsistema and finan.ano=@ano and finan.mes=@mes and finan.parcela=@parcela and finan.cddivida=@cddivida and finan.cdsubdivida=@cdsubdivida and finan.pagamento is null and finan.data_inscricao_divida is null"
        sqlcf.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sqlcf.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        sqlcf.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        sqlcf.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlcf.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        sqlcf.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        sqlcf.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        If Not IsNothing(CadSis.WkEncerrado) Then
            sqlcf.Parameters.Add("@encerrado", SqlDbType.Date).Value = CadSis.WkEncerrado
        Else
            sqlcf.Parameters.Add("@encerrado", SqlDbType.Date).Value = CDate("01/01/1980")
        End If
        sqlcf.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        sqlcf.ExecuteNonQuery()
        CadSis.conn.Close()
        sqlcf.Dispose()
        sqlcf1.CommandText = "DELETE from tb_cadastro_financeiro where  tb_cadastro_financeiro.sistema = @sistema AND tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano and tb_cadastro_financeiro.mes=@mes and tb_cadastro_financeiro.parcela=@parcela and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.pagamento is null and tb_cadastro_financeiro.data_inscricao_divida is null"
        sqlcf1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sqlcf1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        sqlcf1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        sqlcf1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlcf1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        sqlcf1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        sqlcf1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        If Not IsNothing(CadSis.WkEncerrado) Then
            sqlcf1.Parameters.Add("@encerrado", SqlDbType.Date).Value = CadSis.WkEncerrado
        Else
            sqlcf1.Parameters.Add("@encerrado", SqlDbType.Date).Value = CDate("01/01/1980")
        End If
        sqlcf1.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        sqlcf1.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Prices each connection in scope for one exercise and month and inserts a tb_calculo_agua row
    ''' for it. Per connection it skips by status, resolves the due date, gets the consumption
    ''' (estimated for anomalies, then floored), prices it by CadSis.WkCodFirma-specific rules,
    ''' applies sewage and exemption adjustments, adds services, applies pending credit, saves and
    ''' resets the shared fields. Returns a success text, or an error text naming the connection; an
    ''' exception stops the loop with earlier bills already saved.
    ''' </summary>
    Function CalcularAgua(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As String, ByVal razao As String, ByVal rota As String, ByVal wVencimento As Date, ByVal logradouro As String)
        Dim wtemporario As New ArrayList
        ' Element 0 of this list is compared with "S" to enable credits, and elements 1 and 2 are
        ' passed as the original due-date window to BuscaCredito and CreditoGravaLancamento.
        wtemporario = objGeral.GerarCredito(1)
        Dim wVencimento1 As Date
        Dim sqlc As New SqlClient.SqlCommand

        Dim Status_Q As String = ""
        Dim dt As New ArrayList
        Dim select_cadastro As String = ""
        Dim parametros As New List(Of SqlClient.SqlParameter)
        Dim wvalor_credito As Decimal = 0
        Dim wvalor_creditado As Decimal = 0
        Dim wvalor_credito_menos_creditado As Decimal = 0
        Dim wvalor_multa_juros As Decimal = 0
        Dim wobservacao As String = ""
        Dim widentificador As Integer = 0
        ' Amounts zeroed by a consumption-band exemption, saved alongside the bill. The service
        ' exemption is assigned only here, so it is always saved as 0.
        Dim wvalor_isento_agua, wvalor_isento_esgoto, wvalor_isento_servico, wvalor_isento_expediente As Decimal
        '20221208
        wvalor_isento_agua = 0
        wvalor_isento_esgoto = 0
        wvalor_isento_expediente = 0
        wvalor_isento_servico = 0
        '20221208

        '#26/01/2021
        BuscaTipoCalculo(CadSis.WkExercicio)
        ' BuscaTipoCalculo and BuscaIsencaoAgua load the billing mode, parameter minimum and
        ' consumption exemption into fields once, before any connection is read.
        BuscaIsencaoAgua(exercicio, mes)
        '#26/01/2021
        Try
            ' Same scope precedence as VerificaLeitura; filter values go in as BigInt parameters.
            If cadastro = "" And razao = "" And rota = "" And logradouro = "" Then
                select_cadastro = "select * from tb_cadlig_agua order by cadastro"
            Else
                If cadastro <> "" And razao = "" And rota = "" Then
                    select_cadastro = "select * from tb_cadlig_agua where cadastro = @cadastro"
                    parametros.Add(New SqlClient.SqlParameter("@cadastro", SqlDbType.BigInt) With {.Value = cadastro})
                Else
                    If logradouro = "" Then
                        select_cadastro = "select * from tb_cadlig_agua where razao = @razao and rota = @rota order by razao,rota"
                        parametros.Add(New SqlClient.SqlParameter("@razao", SqlDbType.BigInt) With {.Value = razao})
                        parametros.Add(New SqlClient.SqlParameter("@rota", SqlDbType.BigInt) With {.Value = rota})
                    Else
                        select_cadastro = "select * from tb_cadlig_agua where cod_logradouro = @logradouro order by cadastro"
                        parametros.Add(New SqlClient.SqlParameter("@logradouro", SqlDbType.BigInt) With {.Value = logradouro})
                    End If
                End If
            End If
            Dim Linha As DataRow
            Dim Ds_cadastro As New DataSet
            Dim Da_cadastro As New SqlClient.SqlDataAdapter(select_cadastro, conn)
            Da_cadastro.SelectCommand.Parameters.AddRange(parametros.ToArray())
            Da_cadastro.SelectCommand.CommandTimeout = 120
            Da_cadastro.Fill(Ds_cadastro)
            ' Each iteration must end at Continuar so LimparVariaveis clears the fields the
            ' pricing helpers accumulate into; the credit variables are reset here for the same
            ' reason.
            For Each Linha In Ds_cadastro.Tables(0).Rows
                WCadastro = Linha.Item("cadastro")
                wvalor_credito = 0
                wvalor_creditado = 0
                wvalor_credito_menos_creditado = 0
                wvalor_multa_juros = 0
                ' A status whose first character is 1 or 3 skips the connection entirely; status 2
                ' is kept in Status_Q and later removes the water charge.
                If IsDBNull(Linha.Item("situacao")) = False Then
                    Status_Q = Linha.Item("situacao")
                    If Mid(Linha.Item("situacao"), 1, 1) = "1" Or Mid(Linha.Item("situacao"), 1, 1) = "3" Then
                        GoTo Continuar
                    End If
                Else
                    Status_Q = ""
                End If
                If IsDBNull(Linha.Item("esgoto")) = False Then
                    WEsgoto = Linha.Item("esgoto")
                Else
                    WEsgoto = "N"
                End If
                ' Categoria has no NULL check: a NULL value makes this assignment throw and ends
                ' the whole run with the error status for this connection.
                WCategoria = Linha.Item("categoria")
                If IsDBNull(Linha.Item("codigo_isencao")) = False Then
                    WCod_Isencao = Linha.Item("codigo_isencao")
                End If
                If IsDBNull(Linha.Item("vencimento_opc")) = False Then
                    Vencimento_Opc = Linha.Item("vencimento_opc")
                End If
                If IsDBNull(Linha.Item("codigo_cobranca")) = False Then
                    WCodigo_Cobranca = Linha.Item("codigo_cobranca")
                Else
                    WCodigo_Cobranca = 0
                End If
                ' The connection's preferred day replaces the day of the run's due date.
                ' Mid(...,3,8) keeps the date string from its third character, which in a
                ' dd/MM/yyyy culture is "/MM/yyyy": day 5 becomes "05/MM/yyyy" of the same month,
                ' while day 31 in a 30-day month fails IsDate and the run's date stays.
                wVencimento1 = wVencimento
                If Vencimento_Opc <> "" And Vencimento_Opc <> "0" Then
                    If Len(Vencimento_Opc) = 1 Then
                        Vencimento_Opc = "0" & Vencimento_Opc
                    End If
                    Vencimento_Opc = Vencimento_Opc & Mid(wVencimento1, 3, 8)
                    If IsDate(Vencimento_Opc) = True Then
                        wVencimento1 = CDate(Vencimento_Opc)
                    End If
                End If
                Dim wdt As String = wVencimento1.Date
                ' The number of economias goes to the tiered calculators, which split consumption
                ' per unit when it exceeds 1; NULL counts as 0.
                If IsDBNull(Linha.Item("economias")) = False Then
                    widentificador = Linha.Item("economias")
                Else
                    widentificador = 0
                End If
                ' Consumption comes from the month's reading row; an anomaly code replaces it with
                ' VerificaAnormalidade's estimate, but only when the estimate is positive, so -1
                ' or 0 keep the measured value.
                WConsumo = BuscaConsumo(exercicio, mes, WCadastro)
                WCodigo_Anormalidade = BuscaAnormalidade(exercicio, mes, WCadastro)
                If WCodigo_Anormalidade > 0 Then
                    Dim wConsumoCalculado As Integer = 0
                    wConsumoCalculado = VerificaAnormalidade(WCodigo_Anormalidade, exercicio, mes, WCadastro)
                    If wConsumoCalculado > 0 Then
                        WConsumo = wConsumoCalculado
                    End If
                End If
                ' Categories starting with 2 (paired with INDUSTRIAL in CalculaMinimo) are billed
                ' for at least 20 units, except when CadSis.WkCodFirma is 22, 16, 60, 113, 114 or
                ' 145.
                If CadSis.WkCodFirma <> 22 Then
                    If CadSis.WkCodFirma <> 16 And CadSis.WkCodFirma <> 60 And CadSis.WkCodFirma <> 113 And CadSis.WkCodFirma <> 114 And CadSis.WkCodFirma <> 145 Then
                        If Mid(WCategoria, 1, 1) = "2" And WConsumo < 20 Then
                            WConsumo = 20
                        End If
                    End If
                End If
                'Caso o consumo cadastrado na tb_agua_cadastro for menor que a qtd mínima setada em parametros
                If WQtdConsumoMinimo > 0 Then
                    ' Applied after the category floor, so the larger floor wins: with a parameter
                    ' minimum of 10, a consumption of 6 is billed as 10, while a category-2
                    ' reading of 5 already raised to 20 stays 20.
                    If WConsumo < WQtdConsumoMinimo Then
                        WConsumo = WQtdConsumoMinimo
                    End If
                End If
                ' When CadSis.WkCodFirma is 114, CalculaFaixaValores gives water and sewage from
                ' fixed-plus-per-m³ bands; expediente is not set on this path.
                If CadSis.WkCodFirma = 114 Then
                    dt = CalculaFaixaValores(exercicio, WCategoria, WConsumo, WEsgoto)
                    WValorAgua = dt(0)
                    WValorEsgoto = dt(1)
                Else
                    ' And binds tighter than Or, so this holds for any connection when the mode is
                    ' "Tabela Cobrança", or when the firm is 16 and the connection has a cobrança
                    ' code. The connection's earlier detail rows for the month are deleted first
                    ' so a recalculation does not duplicate them.
                    If WTipoCalculo = "Tabela Cobrança" Or WCodigo_Cobranca > 0 And CadSis.WkCodFirma = 16 Then
                        DeletaCobrancaDet(exercicio, mes, WCadastro)
                        ' For firm 16 the cobrança code replaces WCategoria, so the tiered table
                        ' is looked up by that code rather than the category; the next connection
                        ' reads its category afresh from its own row.
                        If CadSis.WkCodFirma = 16 Then
                            WCategoria = WCodigo_Cobranca
                            dt = CalculaFaixaValoresCobrancaSyvolin(exercicio, mes, WCadastro, WCategoria, WConsumo, WEsgoto, widentificador)
                        Else
                            If CadSis.WkCodFirma = 145 Then
                                dt = CalculaFaixaValoresCobrancaFixa(exercicio, mes, WCadastro, WCategoria, WConsumo, WEsgoto, widentificador)
                            Else
                                dt = CalculaFaixaValoresCobranca(exercicio, mes, WCadastro, WCategoria, WConsumo, WEsgoto, widentificador)
                            End If
                        End If

                        ' The tiered helpers return water and sewage; only
                        ' CalculaFaixaValoresCobrancaFixa also returns expediente as a third
                        ' element, otherwise WValorExpediente keeps its current value.
                        WValorAgua = dt(0)
                        WValorEsgoto = dt(1)
                        If dt.Count > 2 Then
                            WValorExpediente = dt(2)
                        End If
                    Else
                        ' Minimum-plus-excess pricing: CalculaMinimo sets the base amounts and
                        ' quantity, then only the consumption above that quantity is priced by an
                        ' excess helper and added onto the base. For firm 2222 the whole
                        ' consumption goes to CalculaExcesso, and a minimum of 0 means no excess
                        ' is charged.
                        If CadSis.WkCodFirma <> 72 Then
                            WQtdMinimo = CalculaMinimo(exercicio, WConsumo, WCadastro)
                            If CadSis.WkCodFirma = 2222 Then
                                CalculaExcesso(exercicio, WConsumo)
                            Else
                                If WQtdMinimo <> 0 Then
                                    If WConsumo > WQtdMinimo Then
                                        WQtdExcesso = WConsumo - WQtdMinimo
                                        ' Firms 113, 13 and 22 price the excess band by band; the
                                        ' others price all of it at the single band it falls in.
                                        ' Example: minimum 10 and consumption 18 give an excess of
                                        ' 8.
                                        If CadSis.WkCodFirma = 113 Or CadSis.WkCodFirma = 13 Or CadSis.WkCodFirma = 22 Then
                                            CalculaExcessoGraduando(exercicio, WQtdExcesso)
                                        Else
                                            CalculaExcesso(exercicio, WQtdExcesso)
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' When CadSis.WkCodFirma is 72, the price comes straight from the
                            ' connection's cobrança code per cubic metre.
                            CalculaCod_Cobranca(exercicio, WConsumo, WCodigo_Cobranca)
                        End If
                        If CadSis.WkCodFirma <> 72 Then
                            '#25/02/2022
                            If CadSis.WkCodFirma <> 16 Then
                                If CadSis.WkCodFirma <> 22 Then
                                    If CadSis.WkCodFirma <> 13 Then
                                        If CadSis.WkCodFirma <> 113 Then
                                            ' Outside firms 72, 16, 22, 13 and 113, categories
                                            ' starting with 1 or 2 pay double water, sewage and
                                            ' expediente, each rounded to cents: 12.35 becomes
                                            ' 24.70.
                                            If Mid(WCategoria, 1, 1) = "1" Or Mid(WCategoria, 1, 1) = "2" Then
                                                WValorAgua = Math.Round((WValorAgua * 2), 2)
                                                WValorEsgoto = Math.Round((WValorEsgoto * 2), 2)
                                                WValorExpediente = Math.Round((WValorExpediente * 2), 2)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            '#25/02/2022
                        End If
                    End If
                End If
789:            If CadSis.WkCodFirma <> 113 Then
                    ' Except for firm 113, a sewage flag starting with 2 or N removes the sewage
                    ' charge, whatever the pricing path computed.
                    If Mid(WEsgoto, 1, 1) = "2" Or Mid(WEsgoto, 1, 1) = "N" Then
                        WValorEsgoto = 0
                    End If
                End If
                ' For firm 113 the cobrança code decides instead: 1 drops sewage, 3 drops water,
                ' and 4 skips the connection with no bill saved.
                If CadSis.WkCodFirma = 113 Then
                    If WCodigo_Cobranca = 1 Then
                        WValorEsgoto = 0
                    End If
                    If WCodigo_Cobranca = 3 Then
                        WValorAgua = 0
                    End If
                    If WCodigo_Cobranca = 4 Then
                        GoTo Continuar
                    End If
                End If
                ' Firm 22 sets sewage to 80% of water before both are scaled by the UFM below:
                ' 10.00 of water with a UFM of 3.5 gives sewage 8.00, then water 35.00 and sewage
                ' 28.00. A UFM of 0 only warns and then zeroes both.
                If CadSis.WkCodFirma = 22 Then
                    If Mid(WEsgoto, 1, 1) = "1" Or Mid(WEsgoto, 1, 1) = "S" Then
                        WValorEsgoto = Math.Round(((WValorAgua * 80) / 100), 2)
                    End If
                End If
                If CadSis.WkCodFirma = 22 Then
                    If CadSis.WKUfm = 0 Then
                        MsgBox("Favor Cadastrar UFM do Muncípio!")
                    End If
                    WValorAgua = Math.Round((WValorAgua * CadSis.WKUfm), 2)
                    WValorEsgoto = Math.Round((WValorEsgoto * CadSis.WKUfm), 2)
                End If
                If CadSis.WkCodFirma = 16 Then
                    If Mid(WEsgoto, 1, 1) = "1" Or Mid(WEsgoto, 1, 1) = "S" Then
                    End If
                End If
                ' Firm 113 charges sewage at half the water amount, but only when sewage was
                ' already positive and the flag is 1 or S: water 40.00 gives sewage 20.00.
                If CadSis.WkCodFirma = 113 Then
                    If WValorEsgoto > 0 Then
                        If Mid(WEsgoto, 1, 1) = "1" Or Mid(WEsgoto, 1, 1) = "S" Then
                            If WValorAgua > 0 Then
                                WValorEsgoto = Math.Round(((WValorAgua * 50) / 100), 2)
                            End If
                        End If
                    End If
                End If
                ' Firm 60 cuts sewage by 20% for status-2 connections without an anomaly: 50.00
                ' becomes 50.00 - 10.00 = 40.00.
                If CadSis.WkCodFirma = 60 And WValorEsgoto > 0 And Mid(Status_Q, 1, 1) = "2" And WCodigo_Anormalidade = 0 Then
                    If Mid(WEsgoto, 1, 1) = "1" Or Mid(WEsgoto, 1, 1) = "S" Then
                        WValorEsgoto = WValorEsgoto - Math.Round(((WValorEsgoto * 20) / 100), 2)
                    End If
                End If
                ' The exemption text fetched here only decides, further down, whether a bill is
                ' saved at all.
                If WCod_Isencao <> "" Then
                    WIsencao = BuscaCodIsencao(WCod_Isencao)
                End If
                ' Status starting with 2 removes the water charge but keeps sewage, expediente and
                ' services.
                If Mid(Status_Q, 1, 1) = "2" Then
                    If WValorAgua > 0 Then
                        WValorAgua = 0
                    End If
                End If
                ' Services are the installments due this month from tb_agua_os_parcelas; the
                ' consumption exemption below does not clear them, and they count toward the
                ' credit limit.
                WValorServicos = BuscaValorServico(exercicio, mes, WCadastro)
                'Verificando isenção por consumo
                If wIsencaoConsumo = "S" Then
                    ' Both limits are inclusive: with a band of 0 to 10, consumption 10 is exempt
                    ' and 11 is not. The zeroed amounts move to the isento variables and the law
                    ' text becomes the observation; outside the band those are cleared again so a
                    ' previous connection's values are not saved.
                    If WConsumo >= wIsencaoConsumoIni And WConsumo <= wIsencaoConsumoFin Then
                        wvalor_isento_agua = WValorAgua
                        wvalor_isento_esgoto = WValorEsgoto
                        wvalor_isento_expediente = WValorExpediente
                        WValorAgua = 0
                        WValorEsgoto = 0
                        WValorExpediente = 0
                        wobservacao = wLeiIsencao
                    Else
                        wobservacao = ""
                        wvalor_isento_agua = 0
                        wvalor_isento_esgoto = 0
                        wvalor_isento_expediente = 0
                    End If
                End If
                If WIsencao = "3 - Não Isentar" Or WIsencao = "" Or WIsencao = "Nao Isento" Or WIsencao = "Não Isento" Or WIsencao = "Não isento" Or WIsencao = Nothing Or WIsencao = "NORMAL" Then
                    ' A bill is saved only when something is chargeable or a consumption exemption
                    ' is active, so a zero bill during an exemption period is still recorded with
                    ' its exempted amounts.
                    If WValorAgua > 0 Or WValorEsgoto > 0 Or WValorExpediente > 0 Or WValorServicos > 0 Or wIsencaoConsumo = "S" Then
                        If wtemporario(0) = "S" Then
                            wvalor_credito = BuscaCredito(WCadastro, exercicio, mes, wtemporario(1), wtemporario(2))
                        End If
                        wvalor_creditado = WValorAgua + WValorEsgoto + WValorExpediente + WValorServicos
                        ' Credit cannot exceed the bill: with pending credit 70 and a bill of 50,
                        ' 50 is applied and the remaining 20 is re-posted below as a new credit.
                        If wvalor_credito > wvalor_creditado Then
                            wvalor_credito_menos_creditado = wvalor_credito - wvalor_creditado
                            wvalor_credito = wvalor_credito - wvalor_credito_menos_creditado
                        Else
                            wvalor_credito_menos_creditado = 0
                        End If
                        ' multa/juros is saved as 0 here, and the bill carries the due date from
                        ' the preferred-day rule.
                        Gravar(exercicio, mes, WCadastro, WValorAgua, WValorEsgoto, WValorExpediente, WValorServicos, wVencimento1, WConsumo, WCodigo_Cobranca, wvalor_credito, wvalor_multa_juros, wobservacao, wvalor_isento_agua, wvalor_isento_esgoto, wvalor_isento_expediente, wvalor_isento_servico)
                        ' Marks every pending credit that BuscaCredito summed as used in this
                        ' bill, including any part that exceeded it. This runs before the leftover
                        ' is inserted; if the insert came first, the new row could match the same
                        ' filter and be consumed at once.
                        If wtemporario(0) = "S" Then
                            CreditoGravaLancamento(WCadastro, exercicio, mes, wVencimento1, wtemporario(1), wtemporario(2))
                        End If
                        ' The leftover is dated one month before the bill (January goes to
                        ' December of the previous exercise) so that BuscaCredito, which only
                        ' reads months before the one billed, finds it both on a recalculation of
                        ' this month and later.
                        If wvalor_credito_menos_creditado > CDec(0) Then
                            Dim xano, xmes As Integer
                            If mes = 1 Then
                                xano = exercicio - 1
                                xmes = 12
                            Else
                                xano = exercicio
                                xmes = mes - 1
                            End If
                            GravarDebitoCreditoDif(0, 0, "C", Linha.Item("contribuinte"), 1, WCadastro, xano, xmes, 1, 0, 0, 0, wVencimento1, wVencimento1, wVencimento1, wvalor_credito_menos_creditado, 0, wvalor_credito_menos_creditado, "Saldo de crédito gerado automático - Conta Ref.: " & exercicio & "\" & mes)
                        End If
                    End If
                End If
' Every path, including skipped connections, reaches this label, so the shared fields are cleared
' before the next connection.
Continuar:
145:            LimparVariaveis()
                My.Application.DoEvents()
            Next
            ' Status is set only after every connection is done; an exception lands in the catch,
            ' which names the connection being processed and leaves earlier bills saved.
            conn.Close()
            Status = "Concluído com Sucesso!"
        Catch ex As Exception
            conn.Close()
            Status = "erro no cadastro: " & WCadastro & " - " & ex.Message
        End Try
        Return Status
    End Function

    ''' <summary>
    ''' Returns the referencia registered in tb_ufm for the exercise and month, 0 when it is NULL or
    ''' the lookup fails, and warns and returns 0 when no row exists.
    ''' CalculaFaixaValoresCobrancaFixa treats 0 as no scaling.
    ''' </summary>
    Function BuscaUFMCompetencia(ByVal exercicio As Integer, ByVal mes As Integer)
        Try
            Dim resultado As Decimal = 0.0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_ufm where exercicio = @exercicio and mes=@mes", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then
                MsgBox("ATENÇÃO!!! Favor Cadastrar UFM para essa Competência!")
                Return 0
            End If
            Dim lin As DataRow = ds.Tables(0).Rows(0)
            If IsDBNull(lin.Item("referencia")) = False Then
                resultado = lin.Item("referencia")
            Else
                resultado = 0
            End If
            Return resultado
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Sums the non-excluded service-order installments due in the given year and month for a
    ''' connection. SUM returns one row even when nothing matches, holding NULL, which ends up as 0.
    ''' </summary>
    Function BuscaValorServico(ByVal ano As Integer, ByVal mes As Integer, ByVal ligacao As Double)
        Dim Resultado As Decimal = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor) from tb_agua_os_parcelas where ano_vencimento = @ano and mes_vencimento=@mes and cadastro_ligacao=@cadastro and dtexclusao is null", CadSis.conn)
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = ligacao
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim lin As DataRow = ds.Tables(0).Rows(0)
                If IsDBNull(lin.Item(0)) = False Then
                    Resultado = lin.Item(0)
                End If
            End If
            Return Resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Looks for an active exemption period covering the first day of the month and stores its law
    ''' text and consumption band in fields for CalcularAgua. wdata is built as ano-mes-01 without
    ''' padding (month 3 gives "-3-") and becomes a Date through the parameter. Only the first
    ''' matching row is used, and NULL columns keep the field's earlier value.
    ''' </summary>
    Sub BuscaIsencaoAgua(ByVal ano As Integer, ByVal mes As Integer)
        Dim Resultado As String = ""
        Dim wdata As String
        Try
            wdata = ano & "-" & mes & "-" & "01"
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("SELECT * from tb_agua_isencao where data_exclusao is null and @wdata BETWEEN periodo_ini and periodo_fin", CadSis.conn)
            da.SelectCommand.Parameters.Add("@wdata", SqlDbType.Date).Value = wdata
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim lin As DataRow = ds.Tables(0).Rows(0)
                If IsDBNull(lin.Item("lei_decreto")) = False Then
                    wLeiIsencao = lin.Item("lei_decreto")
                End If
                If IsDBNull(lin.Item("consumo_ini")) = False Then
                    wIsencaoConsumoIni = lin.Item("consumo_ini")
                End If
                If IsDBNull(lin.Item("consumo_fin")) = False Then
                    wIsencaoConsumoFin = lin.Item("consumo_fin")
                End If
                wIsencaoConsumo = "S"
            Else
                wIsencaoConsumo = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the observacao of an exemption type for a code and system, empty when NULL; a
    ''' missing row throws at Rows(0) and 0 is returned.
    ''' </summary>
    Function BuscaIsencao(ByVal codigo_isencao As Integer, ByVal cod_sistema As Integer)
        Dim Resultado As String = ""
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@cod_sistema", CadSis.conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo_isencao
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds)
            Dim lin As DataRow = ds.Tables(0).Rows(0)
            If IsDBNull(lin.Item("observacao")) = False Then
                Resultado = lin.Item("observacao")
            End If
            Return Resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Clears the per-connection fields after each connection in CalcularAgua. Fields loaded once
    ''' per run (billing mode, parameter minimum, consumption exemption) are left alone.
    ''' </summary>
    Sub LimparVariaveis()
        WEsgoto = ""
        WCategoria = ""
        WCod_Isencao = ""
        WConsumo = 0
        WCodigo_Anormalidade = 0
        WCadastro = 0
        Vencimento_Opc = ""
        WValorAgua = 0
        WValorEsgoto = 0
        WValorExpediente = 0
        WValorServicos = 0
        WQtdMinimo = 0
        WQtdExcesso = 0
        WIsencao = ""
        WCodigo_Cobranca = 0

    End Sub

    ''' <summary>
    ''' Inserts one calculated bill with the current time and user. It opens its own connection from
    ''' StringConexao and closes it in Finally, so a failed insert still closes it, while the
    ''' exception goes on to CalcularAgua.
    ''' </summary>
    Sub Gravar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_expediente As Decimal, ByVal valor_servicos As Decimal, ByVal vencimento As Date, ByVal consumo As Integer, ByVal codigo_cobranca As Integer, ByVal credito As Decimal, ByVal multajuros As Decimal, ByVal observacao As String, ByVal valor_agua_isento As Decimal, ByVal valor_esgoto_isento As Decimal, ByVal valor_expediente_isento As Decimal, ByVal valor_servicos_isento As Decimal)
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim sqlc As New SqlClient.SqlCommand("", con)

        sqlc.CommandText = "INSERT INTO tb_calculo_agua(exercicio,mes,cadastro,valor_agua,valor_esgoto,valor_expediente,valor_servicos,vencimento,data,usuario,consumo,codigo_cobranca,credito,multajuros,observacao,valor_agua_isento,valor_esgoto_isento,valor_expediente_isento,valor_servicos_isento) VALUES (@exercicio,@mes,@cadastro,@valor_agua,@valor_esgoto,@valor_expediente,@valor_servicos,@vencimento,@data,@usuario,@consumo,@codigo_cobranca,@credito,@multajuros,@observacao,@valor_agua_isento,@valor_esgoto_isento,@valor_expediente_isento,@valor_servicos_isento)"
        sqlc.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sqlc.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        sqlc.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
        sqlc.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
        sqlc.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente
        sqlc.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
        sqlc.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        sqlc.Parameters.Add("@data", SqlDbType.DateTime).Value = Now()
        sqlc.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        sqlc.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
        sqlc.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = codigo_cobranca
        sqlc.Parameters.Add("@credito", SqlDbType.Decimal).Value = credito
        sqlc.Parameters.Add("@multajuros", SqlDbType.Decimal).Value = multajuros
        sqlc.Parameters.Add("@observacao", SqlDbType.VarChar, 255).Value = observacao
        sqlc.Parameters.Add("@valor_agua_isento", SqlDbType.Decimal).Value = valor_agua_isento
        sqlc.Parameters.Add("@valor_esgoto_isento", SqlDbType.Decimal).Value = valor_esgoto_isento
        sqlc.Parameters.Add("@valor_expediente_isento", SqlDbType.Decimal).Value = valor_expediente_isento
        sqlc.Parameters.Add("@valor_servicos_isento", SqlDbType.Decimal).Value = valor_servicos_isento

        con.Open()
        Try
            sqlc.ExecuteNonQuery()
        Finally
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Prices consumption by a cobrança code's per-cubic-metre rates, setting water, sewage and
    ''' expediente directly in the shared fields. A missing code row makes Rows(0) throw into
    ''' CalcularAgua's catch. Returns WQtdMinimo unchanged.
    ''' </summary>
    Function CalculaCod_Cobranca(ByVal exercicio As Integer, ByVal consumo As Integer, ByVal codigo_cobranca As Integer)
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select  * from tb_cobranca_agua where exercicio = " & exercicio & " and codigo = " & codigo_cobranca & "", con)
        da.Fill(ds)

        Dim Linha As DataRow
        Linha = ds.Tables(0).Rows(0)

        ' Codes 40 and 41 charge nothing up to 15 m³ and the whole consumption above it: 20 m³ at
        ' 2.00 gives 40.00, 15 m³ gives 0. Other codes always charge the whole consumption.
        If codigo_cobranca = 40 Or codigo_cobranca = 41 Then
            If consumo > 15 Then
                WValorAgua = consumo * Linha.Item("valor_agua")
                WValorEsgoto = consumo * Linha.Item("valor_esgoto")
            Else
                WValorAgua = 0
                WValorEsgoto = 0
            End If
        Else
            WValorAgua = consumo * Linha.Item("valor_agua")
            WValorEsgoto = consumo * Linha.Item("valor_esgoto")
        End If
        ' Expediente is a fixed amount from the code row, charged even when codes 40 and 41 zero
        ' the consumption charge.
        WValorExpediente = Linha.Item("valor_expediente")
        con.Close()

        Return WQtdMinimo

    End Function
    ''' <summary>
    ''' Prices with a fixed base from the category's 'Valor Fixo' row and, above its limite_fin, a
    ''' per-m³ rate from the first 'M³' row whose limite_fin reaches the consumption, applied to the
    ''' volume above the base limit. Writes WValorAgua and WValorEsgoto and returns them as a
    ''' two-item list. Only the first character of the category is used, as an integer parameter.
    ''' </summary>
    Function CalculaFaixaValores(ByVal exercicio As Integer, ByVal categoria As String, ByVal consumo As Integer, ByVal esgoto As String)
        Dim dt As New ArrayList
        categoria = Mid(categoria, 1, 1)
        Dim wlimite_fin, wlimite_consumo As Decimal
        Dim wvalor_agua, wvalor_esgoto As Decimal
        wlimite_fin = 0
        wvalor_agua = 0
        wvalor_esgoto = 0
        Dim wvalor_agua2, wvalor_esgoto2 As Decimal

        wvalor_agua2 = 0
        wvalor_esgoto2 = 0
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_agua_faixa_valores where exercicio = " & exercicio & " and categoria = @categoria and tipo_cobranca = 'Valor Fixo' ", con)
        da.SelectCommand.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim Linha As DataRow
            Linha = ds.Tables(0).Rows(0)
            wlimite_fin = Linha.Item("limite_fin")
            wvalor_agua = Linha.Item("valor")
            wvalor_agua = Math.Round(wvalor_agua, 2)
            wvalor_esgoto = Linha.Item("valor_esgoto")
            wvalor_esgoto = Math.Round(wvalor_esgoto, 2)
        Else
            MsgBox("Erro no cadastramento minimo da faixa de valores!")
        End If
        con.Close()
        ' Example: base limit 10 at 25.00, consumption 18 and an 'M³' rate of 3.00 give 25.00 + 8
        ' * 3.00 = 49.00. A missing row only warns, leaving that part at 0.
        If consumo > wlimite_fin Then
            wlimite_consumo = consumo - wlimite_fin
            Dim ds1 As New DataSet
            Dim da1 As New SqlClient.SqlDataAdapter("Select top 1 *  from tb_agua_faixa_valores where exercicio = " & exercicio & " and categoria = @categoria and tipo_cobranca = 'M³' and limite_fin >=@limite order by limite_fin", con)
            da1.SelectCommand.Parameters.Add("@limite", SqlDbType.Decimal).Value = consumo
            da1.SelectCommand.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
            da1.Fill(ds1)
            If ds1.Tables(0).Rows.Count > 0 Then
                Dim Linha1 As DataRow
                Linha1 = ds1.Tables(0).Rows(0)
                wvalor_agua2 = Linha1.Item("valor")
                wvalor_agua2 = (wlimite_consumo * Math.Round(wvalor_agua2, 2))
                wvalor_esgoto2 = Linha1.Item("valor_esgoto")
                wvalor_esgoto2 = (wlimite_consumo * Math.Round(wvalor_esgoto2, 2))
            Else
                MsgBox("Erro no cadastramento da faixa de valores!")
            End If
        End If
        WValorAgua = wvalor_agua + wvalor_agua2
        ' A sewage flag starting with 2 leaves WValorEsgoto untouched; otherwise firm 114 charges
        ' 20% of water (49.00 gives 9.80) and other firms add the base and excess sewage rates.
        If Mid(esgoto, 1, 1) <> "2" Then
            If CadSis.WkCodFirma = 114 Then
                WValorEsgoto = Math.Round(((WValorAgua * 20) / 100), 2)
            Else
                WValorEsgoto = wvalor_esgoto + wvalor_esgoto2
            End If
        End If
        dt.Add(WValorAgua)
        dt.Add(WValorEsgoto)
        Return dt

    End Function

    ''' <summary>
    ''' Graduated pricing over tb_cobranca_agua bands for a code: each band up to the consumption is
    ''' charged for the volume falling in it, and every band used is logged to
    ''' tb_calculo_agua_detalhe. Returns water and sewage as a two-item list; expediente is not
    ''' returned.
    ''' </summary>
    Function CalculaFaixaValoresCobranca(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal categoria As String, ByVal consumo As Decimal, ByVal esgoto As String, ByVal economias As Integer)
        Dim dt As New ArrayList
        categoria = Mid(categoria, 1, 1)
        Dim wvalor_agua, wvalor_esgoto As Decimal
        wvalor_agua = 0
        wvalor_esgoto = 0
        Dim wvalor_agua2 As Decimal
        Dim wvalor_esgoto2 As Decimal
        Dim wvalor_agua3, wvalor_esgoto3 As Decimal
        Dim wconsumo_utilizado As Decimal
        Dim valor_agua_a As Decimal = 0
        Dim valor_esgoto_a As Decimal = 0
        Dim consumo1 As Decimal
        consumo1 = consumo
        Dim consumo_primeira_faixa As Integer = 0
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim wmulta_proporcional As String = ""
        'Verificando Consumo pela primeira faixa estando com + de 1 economias na cobranca FIxa
        If economias > 1 Then
            ' With more than one economia and consumption above the first band, the volume is
            ' split per unit, priced, and multiplied back: 50 m³ over 2 economias is priced as 25
            ' and the result doubled. Split volumes can be fractional, e.g. 25 over 2 is 12.5.
            consumo_primeira_faixa = PrimeiraFaixa(exercicio, categoria)
            If consumo > consumo_primeira_faixa And economias > 1 Then
                consumo = consumo / economias
                consumo1 = consumo
                wmulta_proporcional = "S"
            End If
        End If
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cobranca_agua where exercicio = " & exercicio & " and codigo = @codigo and consumo_minimo <=@limite order by consumo_maximo", con)
        da.SelectCommand.Parameters.Add("@limite", SqlDbType.Decimal).Value = consumo
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = categoria
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            For Each Linha As DataRow In ds.Tables(0).Rows
                wvalor_agua3 = Linha.Item("valor_agua")
                wvalor_esgoto3 = Linha.Item("valor_esgoto")
                ' Bands below the top are charged for their full width, max - min + 1. With bands
                ' 0-10 at 2.00, 11-20 at 3.00 and 21-30 at 4.00, 25 m³ uses 11, 10 and the
                ' remaining 4 units: 22.00 + 30.00 + 16.00 = 68.00.
                If consumo > Linha.Item("consumo_maximo") Then
                    wconsumo_utilizado = (Linha.Item("consumo_maximo") - Linha.Item("consumo_minimo")) + 1
                    consumo1 = consumo1 - wconsumo_utilizado
                Else
                    wconsumo_utilizado = consumo1
                End If
                ' Rates are rounded to cents before multiplying, and the band amounts are summed
                ' without further rounding until the economias multiplication.
                wvalor_agua2 = wvalor_agua2 + (wconsumo_utilizado * Math.Round(wvalor_agua3, 2))
                wvalor_esgoto2 = wvalor_esgoto2 + (wconsumo_utilizado * Math.Round(wvalor_esgoto3, 2))
                ' faixa de valores
                GravarCobrancaDet(exercicio, mes, categoria, cadastro, Linha.Item("consumo_minimo"), Linha.Item("consumo_maximo"), Linha.Item("valor_agua"), Linha.Item("valor_esgoto"), Linha.Item("valor_expediente"), wconsumo_utilizado, wconsumo_utilizado * Math.Round(Linha.Item("valor_agua"), 2), wconsumo_utilizado * Math.Round(Linha.Item("valor_esgoto"), 2), wconsumo_utilizado * Math.Round(Linha.Item("valor_expediente"), 2))
            Next
        Else
            MsgBox("Erro no cadastramento da faixa de valores! Categoria: " & categoria & " Cadastro:" & cadastro)
        End If
        ' The detail rows hold per-unit figures; only the returned totals are multiplied by
        ' economias and rounded.
        If wmulta_proporcional = "" Then
            dt.Add(wvalor_agua2)
            dt.Add(wvalor_esgoto2)
        Else
            wvalor_agua2 = Math.Round(wvalor_agua2 * economias, 2)
            wvalor_esgoto2 = Math.Round(wvalor_esgoto2 * economias, 2)
            dt.Add(wvalor_agua2)
            dt.Add(wvalor_esgoto2)
        End If
        Return dt


    End Function
    'Método usado para cobrança fixa
    Function CalculaFaixaValoresCobrancaFixa(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal categoria As String, ByVal consumo As Decimal, ByVal esgoto As String, ByVal economias As Integer)
        ' Single-band pricing used when CadSis.WkCodFirma is 145: the band containing the
        ' consumption gives a per-m³ water rate, scaled by the month's UFM referencia as a
        ' percentage; sewage is half of water and expediente is the band's fixed value. Returns
        ' water, sewage and expediente.
        Dim dt As New ArrayList
        categoria = Mid(categoria, 1, 1)
        Dim wvalor_agua, wvalor_esgoto, wvalor_expediente As Decimal
        Dim w_vlr_agua, w_vlr_esgoto, w_vlr_multa As Decimal
        Dim wreferencia As Decimal
        wvalor_agua = 0
        wvalor_esgoto = 0
        Dim valor_agua_a As Decimal = 0
        Dim valor_esgoto_a As Decimal = 0
        Dim consumo1 As Decimal
        consumo1 = consumo
        Dim consumo_primeira_faixa As Integer = 0
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim wmulta_proporcional As String = ""
        Dim valor_adicionar As Decimal
        wvalor_expediente = 0
        'BUSCAR VALOR DO RESDUE DA COMPETENCIA
        wreferencia = BuscaUFMCompetencia(exercicio, mes)
        '#18/02/2022
        ' MINIMO DE CONSUMO
        If CadSis.WkCodFirma = 145 Then
            ' Firm 145 bills at least 10 m³, applied before the band is looked up.
            If consumo < 10 Then
                consumo = 10
            End If
        End If
        ' Only the band whose range contains the consumption is read; a consumption falling in a
        ' gap between bands finds none, only warns, and returns zeros.
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cobranca_agua where exercicio = " & exercicio & " and codigo = @codigo and consumo_minimo <= @limite and consumo_maximo >= @limite", con)
        da.SelectCommand.Parameters.Add("@limite", SqlDbType.Decimal).Value = consumo
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = categoria
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            For Each Linha As DataRow In ds.Tables(0).Rows
                w_vlr_agua = Linha.Item("valor_agua")
                w_vlr_esgoto = Linha.Item("valor_esgoto")
                w_vlr_multa = Linha.Item("valor_expediente")
                ' Example: 12 m³ at 1.50 gives 18.00; with referencia 120 that becomes 21.60, and
                ' sewage 10.80. A referencia of 0 leaves 18.00 unscaled.
                wvalor_agua = consumo * Math.Round(w_vlr_agua, 2)
                If wreferencia <> 0 Then
                    wvalor_agua = Math.Round(((wvalor_agua * wreferencia) / 100), 2)
                End If
                wvalor_esgoto = Math.Round(((wvalor_agua * 50) / 100), 2)
                wvalor_expediente = w_vlr_multa
                valor_adicionar = consumo

                GravarCobrancaDet(exercicio, mes, categoria, cadastro, Linha.Item("consumo_minimo"), Linha.Item("consumo_maximo"), Linha.Item("valor_agua"), Linha.Item("valor_esgoto"), Linha.Item("valor_expediente"), valor_adicionar, valor_adicionar * Math.Round(Linha.Item("valor_agua"), 2), valor_adicionar * Math.Round(Linha.Item("valor_esgoto"), 2), valor_adicionar * Math.Round(Linha.Item("valor_expediente"), 2))
            Next
        Else
            MsgBox("Erro no cadastramento da faixa de valores! Categoria: " & categoria & " Cadastro:" & cadastro)
        End If
        ' wmulta_proporcional is only ever assigned an empty string here, so all three values are
        ' returned.
        If wmulta_proporcional = "" Then
            dt.Add(wvalor_agua)
            dt.Add(wvalor_esgoto)
            dt.Add(wvalor_expediente)
        Else
            wvalor_agua = Math.Round(wvalor_agua * economias, 2)
            wvalor_esgoto = Math.Round(wvalor_esgoto * economias, 2)
            dt.Add(wvalor_agua)
            dt.Add(wvalor_esgoto)
        End If
        Return dt
    End Function
    ''' <summary>
    ''' Same band walk and economias split as CalculaFaixaValoresCobranca, except that the first
    ''' band that contributes is charged its rates once as a flat amount rather than per unit. With
    ''' bands 0-10 at 2.00, 11-20 at 3.00 and 21-30 at 4.00, 25 m³ gives 2.00 + 30.00 + 16.00 =
    ''' 48.00.
    ''' </summary>
    Function CalculaFaixaValoresCobrancaSyvolin(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal categoria As String, ByVal consumo As Decimal, ByVal esgoto As String, ByVal economias As Integer)
        Dim dt As New ArrayList
        categoria = Mid(categoria, 1, 1)
        Dim wvalor_agua, wvalor_esgoto As Decimal
        wvalor_agua = 0
        wvalor_esgoto = 0
        Dim wvalor_agua2, wvalor_agua3 As Decimal
        Dim wvalor_esgoto2 As Decimal
        Dim valor_esgoto_a As Decimal = 0
        Dim wconsumo_utilizado As Decimal
        Dim valor_agua_a As Decimal = 0
        Dim consumo1 As Decimal
        consumo1 = consumo
        Dim consumo_primeira_faixa As Integer = 0
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim wmulta_proporcional As String = ""
        'Verificando Consumo pela primeira faixa estando com + de 1 economias na cobranca FIxa
        If economias > 1 Then
            consumo_primeira_faixa = PrimeiraFaixa(exercicio, categoria)
            If consumo > consumo_primeira_faixa And economias > 1 Then
                consumo = consumo / economias
                consumo1 = consumo
                wmulta_proporcional = "S"
            End If
        End If
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cobranca_agua where exercicio = " & exercicio & " and codigo = @codigo and consumo_minimo <=@limite order by consumo_maximo", con)
        da.SelectCommand.Parameters.Add("@limite", SqlDbType.Decimal).Value = consumo
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = categoria
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            For Each Linha As DataRow In ds.Tables(0).Rows
                wvalor_agua3 = Linha.Item("valor_agua")
                valor_esgoto_a = Linha.Item("valor_esgoto")
                If consumo > Linha.Item("consumo_maximo") Then
                    wconsumo_utilizado = (Linha.Item("consumo_maximo") - Linha.Item("consumo_minimo")) + 1
                    consumo1 = consumo1 - wconsumo_utilizado
                Else
                    wconsumo_utilizado = consumo1
                End If
                ' The flat band is detected by both running totals still being zero, so a band
                ' priced at zero leaves the next band to be charged flat. The detail row still
                ' logs usage times rate for the flat band.
                If wvalor_agua2 = 0 And wvalor_esgoto2 = 0 Then
                    wvalor_agua2 = Math.Round(wvalor_agua3, 2)
                    wvalor_esgoto2 = Math.Round(valor_esgoto_a, 2)
                Else
                    wvalor_agua2 = wvalor_agua2 + (wconsumo_utilizado * Math.Round(wvalor_agua3, 2))
                    wvalor_esgoto2 = wvalor_esgoto2 + (wconsumo_utilizado * Math.Round(valor_esgoto_a, 2))
                End If
                GravarCobrancaDet(exercicio, mes, categoria, cadastro, Linha.Item("consumo_minimo"), Linha.Item("consumo_maximo"), Linha.Item("valor_agua"), Linha.Item("valor_esgoto"), Linha.Item("valor_expediente"), wconsumo_utilizado, wconsumo_utilizado * Math.Round(Linha.Item("valor_agua"), 2), wconsumo_utilizado * Math.Round(Linha.Item("valor_esgoto"), 2), wconsumo_utilizado * Math.Round(Linha.Item("valor_expediente"), 2))

            Next
        Else
            MsgBox("Erro no cadastramento da faixa de valores! Categoria: " & categoria & " Cadastro:" & cadastro)
        End If
        If wmulta_proporcional = "" Then
            dt.Add(wvalor_agua2)
            dt.Add(wvalor_esgoto2)
        Else
            wvalor_agua2 = Math.Round(wvalor_agua2 * economias, 2)
            wvalor_esgoto2 = Math.Round(wvalor_esgoto2 * economias, 2)
            dt.Add(wvalor_agua2)
            dt.Add(wvalor_esgoto2)
        End If
        Return dt
    End Function
    ''' <summary>
    ''' Returns consumo_maximo of the lowest band for a code, the threshold above which consumption
    ''' is split by economias; 0 on any error or when no band exists.
    ''' </summary>
    Function PrimeiraFaixa(ByVal Exercicio As Integer, ByVal categoria As Integer)
        Try
            Dim con As New SqlClient.SqlConnection(StringConexao)
            Dim consumo As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cobranca_agua where exercicio = " & Exercicio & " and codigo = " & categoria & "order by consumo_maximo", con)
            da.Fill(ds)

            Dim Linha As DataRow
            Linha = ds.Tables(0).Rows(0)

            consumo = Linha.Item("consumo_maximo")
            con.Close()
            Return consumo
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Logs one band of a tiered calculation. The INSERT has no column list, so the parameter order
    ''' must match the table's column order. utilizado is an Integer parameter, so a fractional
    ''' per-unit volume is rounded when passed in.
    ''' </summary>
    Sub GravarCobrancaDet(ByVal exercicio As Integer, ByVal mes As Integer, ByVal categoria As Integer, ByVal cadastro As Double, ByVal faixa_ini As Integer, ByVal faixa_fin As Integer, ByVal agua As Decimal, ByVal esgoto As Decimal, ByVal expediente As Decimal, ByVal utilizado As Integer, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_expediente As Decimal)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "INSERT INTO tb_calculo_agua_detalhe VALUES (@exercicio, @mes, @categoria, @cadastro, @faixa_ini, @faixa_fin, @agua , @esgoto, @expediente, @utilizado, @valor_agua, @valor_esgoto, @valor_expediente)"
        sqlc.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sqlc.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlc.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
        sqlc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        sqlc.Parameters.Add("@faixa_ini", SqlDbType.Int).Value = faixa_ini
        sqlc.Parameters.Add("@faixa_fin", SqlDbType.Int).Value = faixa_fin
        sqlc.Parameters.Add("@agua", SqlDbType.Decimal).Value = agua
        sqlc.Parameters.Add("@esgoto", SqlDbType.Decimal).Value = esgoto
        sqlc.Parameters.Add("@expediente", SqlDbType.Decimal).Value = expediente
        sqlc.Parameters.Add("@utilizado", SqlDbType.Int).Value = utilizado
        sqlc.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
        sqlc.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
        sqlc.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente

        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        sqlc.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Removes the detail rows of one connection and month; CalcularAgua calls it before the tiered
    ''' helpers log new bands.
    ''' </summary>
    Sub DeletaCobrancaDet(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "delete from tb_calculo_agua_detalhe WHERE exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        sqlc.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' Returns the consumo_minimo of a cobrança code as a whole number via Convert.ToInt32, which
    ''' rounds halves to even (12.5 gives 12). A missing code throws at Rows(0).
    ''' </summary>
    Function cobranca_consumo_arbitrado(ByVal exercicio As Integer, ByVal codigo_cobranca As Integer)
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim consumo As Decimal = 0
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select  * from tb_cobranca_agua where exercicio = " & exercicio & " and codigo = " & codigo_cobranca & "", con)
        da.Fill(ds)

        Dim Linha As DataRow
        Linha = ds.Tables(0).Rows(0)

        consumo = Linha.Item("consumo_minimo")
        consumo = CDec(Convert.ToInt32(consumo))
        con.Close()
        Return consumo
    End Function
    ''' <summary>
    ''' Chooses a row of tb_cadminimo_agua, sets the base water, sewage and expediente from it in
    ''' the shared fields by category, and returns its quantidade as WQtdMinimo. No row only warns
    ''' and returns the previous WQtdMinimo, which is 0 after LimparVariaveis.
    ''' </summary>
    Function CalculaMinimo(ByVal exercicio As Integer, ByVal consumo As Integer, ByVal wcadastro As Double)
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim statement As String = ""
        ' Row choice: firm 22222 takes the smallest quantity at or above the consumption; firms
        ' 113, 16 and 22 take the largest quantity regardless of consumption; all others take the
        ' largest quantity not above the consumption. For the last rule, quantities 10, 20 and 30
        ' with consumption 25 pick 20.
        If CadSis.WkCodFirma = 22222 Then
            statement = "Select top 1 * from tb_cadminimo_agua where exercicio = " & exercicio & " and quantidade >= " & consumo & " order by quantidade"
        Else

            If CadSis.WkCodFirma = 113 Or CadSis.WkCodFirma = 16 Or CadSis.WkCodFirma = 22 Then
                statement = "Select top 1 * from tb_cadminimo_agua where exercicio = " & exercicio & " order by quantidade desc"
            Else
                statement = "Select top 1 * from tb_cadminimo_agua where exercicio = " & exercicio & " and quantidade <= " & consumo & " order by quantidade desc"
            End If
        End If
        Dim da As New SqlClient.SqlDataAdapter(statement, con)
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim Linha As DataRow
            Linha = ds.Tables(0).Rows(0)
            ' Category is matched by first character or by full name; a category outside 0, 1, 2
            ' and 6 leaves water and sewage at their current values. Category 6 uses the
            ' commercial columns.
            If Mid(WCategoria, 1, 1) = "0" Or WCategoria = "RESIDENCIAL" Then
                If IsDBNull(Linha.Item("valor_agua_resid")) = False Then
                    WValorAgua = Linha.Item("valor_agua_resid").ToString
                Else
                    WValorAgua = 0
                End If
                If IsDBNull(Linha.Item("valor_esgoto_resid")) = False Then
                    WValorEsgoto = Linha.Item("valor_esgoto_resid").ToString
                Else
                    WValorEsgoto = 0
                End If
            End If
            If Mid(WCategoria, 1, 1) = "1" Or WCategoria = "COMERCIAL" Then
                If IsDBNull(Linha.Item("valor_agua_comercial")) = False Then
                    WValorAgua = Linha.Item("valor_agua_comercial").ToString
                Else
                    WValorAgua = 0
                End If
                If IsDBNull(Linha.Item("valor_esgoto_comercial")) = False Then
                    WValorEsgoto = Linha.Item("valor_esgoto_comercial").ToString
                Else
                    WValorEsgoto = 0
                End If
            End If
            If Mid(WCategoria, 1, 1) = "2" Or WCategoria = "INDUSTRIAL" Then
                If IsDBNull(Linha.Item("valor_agua_industrial")) = False Then
                    WValorAgua = Linha.Item("valor_agua_industrial").ToString
                Else
                    WValorAgua = 0
                End If
                If IsDBNull(Linha.Item("valor_esgoto_industrial")) = False Then
                    WValorEsgoto = Linha.Item("valor_esgoto_industrial").ToString
                Else
                    WValorEsgoto = 0
                End If
            End If
            If Mid(WCategoria, 1, 1) = "6" Or WCategoria = "PÚBLICA" Then
                If IsDBNull(Linha.Item("valor_agua_comercial")) = False Then
                    WValorAgua = Linha.Item("valor_agua_comercial").ToString
                Else
                    WValorAgua = 0
                End If
                If IsDBNull(Linha.Item("valor_esgoto_comercial")) = False Then
                    WValorEsgoto = Linha.Item("valor_esgoto_comercial").ToString
                Else
                    WValorEsgoto = 0
                End If
            End If
            If IsDBNull(Linha.Item("valor_expediente")) = False Then
                WValorExpediente = Linha.Item("valor_expediente")
            Else
                WValorExpediente = 0
            End If
            WQtdMinimo = Linha.Item("quantidade")
            ' Firm 22 stores unit rates in this table, so they are multiplied by the quantity:
            ' 1.25 with quantity 10 gives 12.50.
            If CadSis.WkCodFirma = 22 Then
                WValorAgua = Math.Round((WValorAgua * WQtdMinimo), 2)
            End If
            If CadSis.WkCodFirma = 22 Then
                WValorEsgoto = Math.Round((WValorEsgoto * WQtdMinimo), 2)
            End If
        Else
            MsgBox("Problemas no consumo do cadastro: " & wcadastro)
        End If
        con.Close()

        Return WQtdMinimo
    End Function

    ''' <summary>
    ''' Adds the price of an excess volume onto the base amounts, using the single
    ''' tb_cadexcesso_agua band whose range contains it; no matching band leaves the amounts
    ''' unchanged.
    ''' </summary>
    Sub CalculaExcesso(ByVal exercicio As Integer, ByVal excesso As Integer)
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cadexcesso_agua where exercicio = " & exercicio & " and qtd_minima <= " & excesso & " and qtd_maxima >= " & excesso & " order by qtd_minima", con)
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim Linha As DataRow
            Linha = ds.Tables(0).Rows(0)
            ' Firm 22 charges water only and counts units from the band start: an excess of 8 in
            ' band 1-20 is 8 units, while above 50 the units are excess - 50, so 60 gives 10.
            If CadSis.WkCodFirma = 22 Then
                If excesso > 50 Then
                    excesso = excesso - 50
                Else
                    excesso = (excesso - Linha.Item("qtd_minima")) + 1
                End If
                If Mid(WCategoria, 1, 1) = "0" Or WCategoria = "RESIDENCIAL" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_resid").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                End If
                If Mid(WCategoria, 1, 1) = "1" Or WCategoria = "COMERCIAL" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_comercial").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))

                End If
                If Mid(WCategoria, 1, 1) = "2" Or WCategoria = "INDUSTRIAL" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_industrial").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))

                End If
            Else
                ' Other firms charge the whole excess at the band's rates for water and sewage: 12
                ' units at 0.80 add 9.60 to water.
                If Mid(WCategoria, 1, 1) = "0" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_resid").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                    WValorEsgoto = CDec(Math.Round((CDbl(Linha.Item("valor_esgoto_resid").ToString) * excesso) + Convert.ToDouble(WValorEsgoto), 2))
                End If
                If Mid(WCategoria, 1, 1) = "1" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_comercial").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                    WValorEsgoto = CDec(Math.Round((CDbl(Linha.Item("valor_esgoto_comercial").ToString) * excesso) + Convert.ToDouble(WValorEsgoto), 2))
                End If
                If Mid(WCategoria, 1, 1) = "2" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_industrial").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                    WValorEsgoto = CDec(Math.Round((CDbl(Linha.Item("valor_esgoto_industrial").ToString) * excesso) + Convert.ToDouble(WValorEsgoto), 2))
                End If
                If Mid(WCategoria, 1, 1) = "6" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_comercial").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                    WValorEsgoto = CDec(Math.Round((CDbl(Linha.Item("valor_esgoto_comercial").ToString) * excesso) + Convert.ToDouble(WValorEsgoto), 2))
                End If
            End If
            If CadSis.WkCodFirma = 16 Then
            End If
        End If
        con.Close()
    End Sub

    ''' <summary>
    ''' Prices the excess band by band over all tb_cadexcesso_agua rows in ascending qtd_minima,
    ''' adding each band's charge onto the shared water and sewage.
    ''' </summary>
    Sub CalculaExcessoGraduando(ByVal exercicio As Integer, ByVal excesso As Integer)
        Dim consumo_acumulado As Integer = excesso
        Dim consumo_excesso As Integer = excesso
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadexcesso_agua where exercicio = " & exercicio & " order by qtd_minima", con)
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            For Each Linha As DataRow In ds.Tables(0).Rows
                If consumo_acumulado = 0 Then
                    Exit For
                End If
                ' Firms 13 and 22 treat bands as ranges: with bands 1-10, 11-20 and 21-999, an
                ' excess of 25 uses 10, 10 and 5 units. consumo_acumulado keeps the full excess
                ' for the comparisons until the last band is reached.
                If CadSis.WkCodFirma = 13 Or CadSis.WkCodFirma = 22 Then
                    If consumo_acumulado > Linha.Item("qtd_maxima") Then
                        excesso = (Linha.Item("qtd_maxima") - Linha.Item("qtd_minima")) + 1
                        consumo_excesso = consumo_excesso - excesso
                    Else
                        excesso = consumo_excesso
                        consumo_acumulado = 0
                    End If
                Else
                    ' Other firms treat qtd_maxima as the size of each band: with sizes 10, 10 and
                    ' 999, an excess of 25 uses 10, then 10, then 5.
                    If consumo_acumulado > Linha.Item("qtd_maxima") Then
                        excesso = Linha.Item("qtd_maxima")
                        consumo_acumulado = consumo_acumulado - Linha.Item("qtd_maxima")
                    Else
                        excesso = consumo_acumulado
                        consumo_acumulado = 0
                    End If
                End If
                If Mid(WCategoria, 1, 1) = "0" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_resid").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                    WValorEsgoto = CDec(Math.Round((CDbl(Linha.Item("valor_esgoto_resid").ToString) * excesso) + Convert.ToDouble(WValorEsgoto), 2))
                End If
                If Mid(WCategoria, 1, 1) = "1" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_comercial").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                    WValorEsgoto = CDec(Math.Round((CDbl(Linha.Item("valor_esgoto_comercial").ToString) * excesso) + Convert.ToDouble(WValorEsgoto), 2))
                End If
                If Mid(WCategoria, 1, 1) = "2" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_industrial").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                    WValorEsgoto = CDec(Math.Round((CDbl(Linha.Item("valor_esgoto_industrial").ToString) * excesso) + Convert.ToDouble(WValorEsgoto), 2))
                End If
                If Mid(WCategoria, 1, 1) = "6" Then
                    WValorAgua = CDec(Math.Round((CDbl(Linha.Item("valor_agua_comercial").ToString) * excesso) + Convert.ToDouble(WValorAgua), 2))
                    WValorEsgoto = CDec(Math.Round((CDbl(Linha.Item("valor_esgoto_comercial").ToString) * excesso) + Convert.ToDouble(WValorEsgoto), 2))
                End If
            Next
        End If
        con.Close()
    End Sub

    ''' <summary>
    ''' Returns the month's consumption for a connection, 0 when no reading row exists.
    ''' </summary>
    Function BuscaConsumo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Integer)
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "Select consumo from tb_cadleitura_agua where exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro
        sqlc.Connection = con
        con.Open()
        Dim resultado As Integer = sqlc.ExecuteScalar()
        con.Close()

        Return resultado
    End Function

    ''' <summary>
    ''' Returns the observacao of the exemption code for system 1, or Nothing when the code does not
    ''' exist, which CalcularAgua accepts as not exempt.
    ''' </summary>
    Function BuscaCodIsencao(ByVal codigo_isencao As Integer)
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "Select observacao from tb_tipoisencao where codigo = " & codigo_isencao & " and codigo_sistema = 1"
        sqlc.Connection = con
        con.Open()
        Dim resultado As String = sqlc.ExecuteScalar()
        con.Close()
        Return resultado
    End Function
    ''' <summary>
    ''' Returns the anomaly code of the month's reading; NULL gives 0, and a missing row returns
    ''' Nothing, which CalcularAgua's Integer field stores as 0. The query runs twice, once for the
    ''' NULL test and once for the value.
    ''' </summary>
    Function BuscaAnormalidade(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Integer)
        Dim con As New SqlClient.SqlConnection(StringConexao)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "Select codigo_anormalidade from tb_cadleitura_agua where exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro
        sqlc.Connection = con
        con.Open()
        Dim resultado As String
        If IsDBNull(sqlc.ExecuteScalar()) Then
            resultado = 0
        Else
            resultado = sqlc.ExecuteScalar()
        End If
        con.Close()
        Return resultado
    End Function
    ''' <summary>
    ''' Lists the non-excluded bills of an exercise and month, optionally filtered by connection,
    ''' street, razao and rota, into the given grid. GerarFinanceiro and DeletaFinan read the grid
    ''' by this SELECT's column order, and Total is computed as water + sewage + expediente +
    ''' services + multa/juros - credit.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As String, ByVal logradouro As String, ByVal razao As String, ByVal rota As String)
        Try
            Dim ds As New DataSet
            Dim sqlstr As String = "SELECT tb_calculo_agua.exercicio as Exercício," & _
                 "tb_calculo_agua.mes as Mês,tb_calculo_agua.cadastro as Cadastro," & _
                  "tb_calculo_agua.valor_agua + tb_calculo_agua.valor_esgoto + tb_calculo_agua.valor_expediente + tb_calculo_agua.valor_servicos + isnull(tb_calculo_agua.multajuros,0) - isnull(tb_calculo_agua.credito,0) as Total," & _
                  "tb_calculo_agua.vencimento,tb_calculo_agua.valor_agua as Água," & _
                  "tb_calculo_agua.valor_esgoto as Esgoto,tb_calculo_agua.valor_expediente as Expediente," & _
                  "tb_calculo_agua.valor_servicos as Serviços,isnull(tb_calculo_agua.credito,0),isnull(tb_calculo_agua.multajuros,0),tb_cadlig_agua.cod_logradouro as codrua,tb_calculo_agua.consumo FROM tb_calculo_agua inner join tb_Cadlig_agua on tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro where exercicio = @exercicio and mes = @mes and data_exclusao is null "
            If cadastro <> "" Then
                sqlstr += " and tb_calculo_agua.cadastro=@cadastro "
            End If
            If logradouro <> "" Then
                sqlstr += " and cod_logradouro=@codrua "
            End If
            If razao <> "" Then
                sqlstr += " and tb_Cadlig_agua.razao=@razao "
            End If
            If rota <> "" Then
                sqlstr += " and tb_Cadlig_agua.rota=@rota "
            End If
            sqlstr += "ORDER BY exercicio,mes,cadastro"
            Dim sqlc As New SqlClient.SqlCommand(sqlstr, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()

                sqlc.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                sqlc.Parameters.Add("mes", SqlDbType.Int).Value = mes
                If cadastro <> "" Then sqlc.Parameters.Add("cadastro", SqlDbType.BigInt).Value = cadastro
                If logradouro <> "" Then sqlc.Parameters.Add("codrua", SqlDbType.BigInt).Value = logradouro
                If razao <> "" Then sqlc.Parameters.Add("razao", SqlDbType.BigInt).Value = razao
                If rota <> "" Then sqlc.Parameters.Add("rota", SqlDbType.BigInt).Value = rota
                Dim da As New SqlClient.SqlDataAdapter(sqlc)

                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                CadSis.conn.Close()
                sqlc.Dispose()
            End Try
            ' Column widths and headers are set by position; any error here, such as a DataSet
            ' without a table, is swallowed by the outer catch.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 30
            grid.Columns(2).Width = 80
            grid.Columns(3).Width = 100
            grid.Columns(4).Width = 80
            grid.Columns(5).Width = 80
            grid.Columns(6).Width = 80
            grid.Columns(7).Width = 80
            grid.Columns(8).Width = 80
            grid.Columns(9).Width = 80
            grid.Columns(10).Width = 80
            grid.Columns(11).Width = 100
            grid.Columns(12).Width = 80

            grid.Columns(0).HeaderText = "Exercício"
            grid.Columns(1).HeaderText = "Mês"
            grid.Columns(2).HeaderText = "Cadastro"
            grid.Columns(3).HeaderText = "Valor Total"
            grid.Columns(4).HeaderText = "Vencimento"
            grid.Columns(5).HeaderText = "Vlr. Água"
            grid.Columns(6).HeaderText = "Vlr. Esgoto"
            grid.Columns(7).HeaderText = "Vlr. Exped."
            grid.Columns(8).HeaderText = "Vlr. Serviços"
            grid.Columns(9).HeaderText = "Vlr. Crédito"
            grid.Columns(10).HeaderText = "Multa\Juros"
            grid.Columns(11).HeaderText = "Cod. Logr."
            grid.Columns(12).HeaderText = "Consumo"
            grid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Catch ex As Exception
        End Try
    End Sub

    Function BuscaCredito(ByVal ligacao As Double, ByVal exercicio As Integer, ByVal mes As Integer, ByVal vencimento_inicial As Date, ByVal vencimento_final As Date)
        ' Sums pending credits of a connection: sistema 1, type "C", not yet used (ano_lancado
        ' NULL), dated in a month strictly before the billed one, with an original due date inside
        ' the given window. Returns 0 when none match or on error. CreditoGravaLancamento keeps
        ' this exact filter so it consumes what was summed.
        Dim Resultado As Decimal = 0
        Try
            Dim ds As New DataSet
            '02/02/2022()
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor_diferenca) from tb_controle_debito_credito where sistema=1 and credito_debito='C' and seqsistema=@cadastro and (ano<@exercicio or (ano=@exercicio and mes<@mes))  and ano_lancado is null and vencimento_original between @vencimento_inicial and @vencimento_final", CadSis.conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = ligacao
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@vencimento_inicial", SqlDbType.Date).Value = vencimento_inicial
            da.SelectCommand.Parameters.Add("@vencimento_final", SqlDbType.Date).Value = vencimento_final
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim lin As DataRow = ds.Tables(0).Rows(0)
                If IsDBNull(lin.Item(0)) = False Then
                    Resultado = lin.Item(0)
                End If
            End If
            Return Resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Marks the credits BuscaCredito summed as used by this bill: under the same WHERE clause it
    ''' stamps the bill's exercise and month, parcela 1, cddivida 0, cdsubdivida 0 and the bill's
    ''' due date. Returns an empty string or "Erro".
    ''' </summary>
    Function CreditoGravaLancamento(ByVal ligacao As Double, ByVal exercicio As Integer, ByVal mes As Integer, ByVal vencimento As Date, ByVal vencimento_inicial As Date, ByVal vencimento_final As Date)
        Try
            Dim sqlu As New SqlClient.SqlCommand("", CadSis.conn)
            sqlu.CommandText = "update tb_controle_debito_credito set ano_lancado=@exercicio,mes_lancado=@mes,parcela_lancado=1,cddivida_lancado=0,cdsubdivida_lancado=0,vencimento=@vencimento where sistema=1 and credito_debito='C' and seqsistema=@cadastro and (ano<@exercicio or (ano=@exercicio and mes<@mes)) and ano_lancado is null and vencimento_original between @vencimento_inicial and @vencimento_final"
            sqlu.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = ligacao
            sqlu.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlu.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlu.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            'Periodo para retornar o credito
            sqlu.Parameters.Add("@vencimento_inicial", SqlDbType.Date).Value = vencimento_inicial
            sqlu.Parameters.Add("@vencimento_final", SqlDbType.Date).Value = vencimento_final
            sqlu.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlu.ExecuteNonQuery()
            CadSis.conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Counts postings under the key that are paid or inscribed as debt; DeletaFinan and
    ''' ExtornaCreditoConta act only when the count is zero.
    ''' </summary>
    Function VerificaPagamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
        sqlc.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & _
        " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida & " and (not pagamento is null or not data_inscricao_divida is null)"
        sqlc.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim resultado As Integer = sqlc.ExecuteScalar()
        CadSis.conn.Close()
        Return (resultado)
    End Function
    ''' <summary>
    ''' Releases used credits so they become pending again, but only when the bill's posting is
    ''' neither paid nor inscribed. The update clears the lancado fields of every credit of the
    ''' connection dated before the month, whichever bill they were used in.
    ''' </summary>
    Sub ExtornaCreditoConta(ByVal Exercicio As Integer, ByVal Mes As Integer, ByVal Cadastro As String, ByVal vencimento As Date)
        If VerificaPagamento(1, Cadastro, Exercicio, Mes, 1, 0, 0) = 0 Then
            Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
            sqlc.CommandText = "update tb_controle_debito_credito set ano_lancado=null,mes_lancado=null,parcela_lancado=null,cddivida_lancado=null,cdsubdivida_lancado=null,vencimento=null where sistema=1 and credito_debito='C' and seqsistema=@cadastro and (ano<@exercicio or (ano=@exercicio and mes<@mes)) "
            sqlc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            sqlc.Parameters.Add("@exercicio", SqlDbType.Int).Value = Exercicio
            sqlc.Parameters.Add("@mes", SqlDbType.Int).Value = Mes
            sqlc.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlc.ExecuteNonQuery()
            CadSis.conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Inserts one credit or debit entry with the current time and user, returning an empty string
    ''' or "Erro". nossonumero is sent as text.
    ''' </summary>
    Function GravarDebitoCreditoDif(ByVal wid_header As Double, ByVal seq_arquivo As Integer, ByVal credito_debito As String, ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal nossonumero As Double, ByVal vencimento_original As Date, ByVal pagamento As Date, ByVal credito As Date, ByVal valor_original As Decimal, ByVal valor_pago As Decimal, ByVal valor_diferenca As Decimal, ByVal observacao As String)
        Try
            Dim sqlc As New SqlClient.SqlCommand("", CadSis.conn)
            sqlc.CommandText = "INSERT INTO tb_controle_debito_credito (id_header_importa,seq_arquivo,credito_debito,data_operacao,usuario,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,nossonumero,vencimento_original,pagamento,credito,valor_original,valor_pago,valor_diferenca,observacao) VALUES (@arquivo,@seq_arquivo,@credito_debito,@data_operacao,@usuario,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@nossonumero,@vencimento_original,@pagamento,@credito,@valor_original,@valor_pago,@valor_diferenca,@observacao)"
            sqlc.Parameters.Add("@arquivo", SqlDbType.BigInt).Value = wid_header
            sqlc.Parameters.Add("@seq_arquivo", SqlDbType.Int).Value = seq_arquivo
            sqlc.Parameters.Add("@credito_debito", SqlDbType.VarChar, 1).Value = credito_debito
            sqlc.Parameters.Add("@data_operacao", SqlDbType.DateTime).Value = Now
            sqlc.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            sqlc.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            sqlc.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlc.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlc.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sqlc.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlc.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sqlc.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqlc.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqlc.Parameters.Add("@nossonumero", SqlDbType.VarChar, 50).Value = nossonumero
            sqlc.Parameters.Add("@vencimento_original", SqlDbType.Date).Value = vencimento_original
            sqlc.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            sqlc.Parameters.Add("@credito", SqlDbType.Date).Value = credito
            sqlc.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            sqlc.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            sqlc.Parameters.Add("@valor_diferenca", SqlDbType.Decimal).Value = valor_diferenca
            sqlc.Parameters.Add("@observacao", SqlDbType.VarChar, 150).Value = observacao
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlc.ExecuteNonQuery()
            CadSis.conn.Close()
            Return ("")
        Catch ex As Exception
            Return ("Erro")
        End Try
    End Function
    ''' <summary>
    ''' Estimates consumption for a reading with an anomaly code from the code's three values:
    ''' m3_inicial as the starting volume, m3_proximo as the step added per earlier consecutive
    ''' anomalous reading, and m3_maximo as the cap. Returns -1 when all three are NULL and 0 on
    ''' error, both of which CalcularAgua ignores.
    ''' </summary>
    Function VerificaAnormalidade(ByVal anormalidade As Integer, ByVal ano As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim excesso As Integer = 0
        Dim minimo As Integer = 0
        Dim maximo As Integer = 0
        Dim conta_leituras As Integer = 0

        Dim consumo As Integer = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_anormalidade_agua where codigo=@anormalidade", CadSis.conn)
            da.SelectCommand.Parameters.Add("@anormalidade", SqlDbType.Int).Value = anormalidade
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim lin As DataRow = ds.Tables(0).Rows(0)
                If IsDBNull(lin.Item("m3_inicial")) = False Then
                    excesso = lin.Item("m3_inicial")
                Else
                    excesso = -1
                End If
                If IsDBNull(lin.Item("m3_proximo")) = False Then
                    minimo = lin.Item("m3_proximo")
                Else
                    minimo = -1
                End If
                If IsDBNull(lin.Item("m3_maximo")) = False Then
                    maximo = lin.Item("m3_maximo")
                Else
                    maximo = -1
                End If
            End If
            ' Example: start 10, step 5 and cap 30 look back at most (30 - 10) / 5 = 4 readings,
            ' and two consecutive earlier anomalies give 10 + 2 * 5 = 20. A non-whole count such
            ' as 3.75 is rounded to 4 when passed. Without a positive step the start volume alone
            ' is used, and a missing code row gives 0.
            If minimo > 0 Then
                conta_leituras = BuscarLeiturasAnteriores((maximo - excesso) / minimo, cadastro, mes, ano)
                consumo = excesso + (conta_leituras * minimo)
                If consumo > maximo Then
                    consumo = maximo
                End If
            Else
                consumo = excesso
            End If
            If excesso = -1 And minimo = -1 And maximo = -1 Then
                consumo = -1
            End If

            Return consumo
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts how many readings right before the month carry an anomaly code, newest first across
    ''' exercises, looking back at most quantidade readings and stopping at the first normal one. A
    ''' quantidade of 0 selects nothing and returns 0.
    ''' </summary>
    Function BuscarLeiturasAnteriores(ByVal quantidade As Integer, ByVal cadastro As Double, ByVal mes As Integer, ByVal exercicio As Integer)
        Dim ds As New DataSet
        Dim cmd As String
        Dim conta_leituras As Integer = 0
        Try
            cmd = "SELECT TOP " & quantidade & " * FROM tb_cadleitura_agua WHERE cadastro=@cadastro AND (tb_cadleitura_agua.exercicio = @exercicio and mes<@mes or tb_cadleitura_agua.exercicio < @exercicio) ORDER BY exercicio DESC,mes desc"
            Dim da As New SqlClient.SqlDataAdapter(cmd, CadSis.conn)

            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            For Each linha As DataRow In ds.Tables(0).Rows
                'Conta as leituras anteriores seguidas com codigo de anormalidade
                If Not IsDBNull(linha.Item("codigo_anormalidade")) AndAlso linha.Item("codigo_anormalidade") > 0 Then
                    conta_leituras = conta_leituras + 1
                Else
                    Exit For
                End If
            Next
            Return conta_leituras
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the most recent positive reading before the month, newest first across exercises, or
    ''' 0 when there is none or the query fails.
    ''' </summary>
    Function BuscaLeituraAnterior(ByVal cadastro As Double, ByVal mes As Integer, ByVal exercicio As Integer)
        Dim ds As New DataSet
        Dim cmd As String
        Dim leitura_anterior As Integer = 0
        Try
            cmd = "SELECT TOP 1 leitura FROM tb_cadleitura_agua WHERE leitura > 0 and cadastro=@cadastro AND (tb_cadleitura_agua.exercicio = @exercicio and mes<@mes or tb_cadleitura_agua.exercicio < @exercicio) ORDER BY exercicio DESC,mes desc"
            Dim da As New SqlClient.SqlDataAdapter(cmd, CadSis.conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            For Each linha As DataRow In ds.Tables(0).Rows
                leitura_anterior = linha.Item("leitura")
            Next
            Return leitura_anterior
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
