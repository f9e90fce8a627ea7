' Prices each selected tb_cadlig_agua connection, lists the results in
' FrmCalculo_Agua_Simulacao.DtGrid, and from those grid rows writes or removes
' tb_cadastro_financeiro receivables and tb_controle_debito_credito movements. CalcularAgua loads
' tb_parametros and the active tb_agua_isencao range into fields. Then, for each connection, it
' fills the W* working fields, calls a tariff helper that writes straight into WValorAgua and
' WValorEsgoto, appends a row through AdicionaItem and clears the fields with LimparVariaveis.
' GerarFinanceiro and DeletaFinan read grid cells by position. Many methods share the module-level
' conn, opening it when closed and closing it after each command.
Imports System.Data.SqlClient
Imports System.Math
Public Class dbCalculo_Agua_Simulacao
    ''' <summary>
    ''' Supplies GerarCredito (the credit switch and date bounds used by CalcularAgua),
    ''' BuscaNossoNumero, and the GravarFinanceiro and GravarFinanceiroSeq writers that
    ''' GerarFinanceiro calls for each grid row.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Result text of the last CalcularAgua run: the success message, or the failing WCadastro
    ''' followed by the exception message.
    ''' </summary>
    Private Status As String = ""
    Private WContar As Integer
    ''' <summary>
    ''' Per-connection working fields. CalcularAgua sets them from the current tb_cadlig_agua row
    ''' and the tariff helpers read WCategoria and overwrite or add to the value fields.
    ''' LimparVariaveis resets them at the end of every iteration, skipped connections included, so
    ''' no value carries into the next connection.
    ''' </summary>
    Private WEsgoto As String = ""
    Private WCategoria As String = ""
    Private WCod_Isencao As String = ""
    ''' <summary>
    ''' Billed quantity for the current connection: it starts from CalcularAgua's quantidade
    ''' argument and is then raised by the category floor and the tb_parametros floor applied there.
    ''' </summary>
    Private WConsumo As Integer = 0
    Private WCodigo_Anormalidade As Integer = 0
    ''' <summary>
    ''' Integer copy of the connection key. CalcularAgua assigns it before any other step of the
    ''' loop so that the error Status can name the connection that failed.
    ''' </summary>
    Private WCadastro As Integer = 0
    ''' <summary>
    ''' Due-day override taken from vencimento_opc. Empty or "0" keeps the due date passed to
    ''' CalcularAgua; any other value is rebuilt there into a full date string and used only when it
    ''' forms a valid date.
    ''' </summary>
    Private Vencimento_Opc As String
    ''' <summary>
    ''' codigo_cobranca of the connection, 0 when null. It selects tariff rules for WkCodFirma 16,
    ''' 72 and 113 and is the code CalculaCod_Cobranca looks up.
    ''' </summary>
    Private WCodigo_Cobranca As Integer = 0
    ''' <summary>
    ''' Amounts built for the current connection. CalculaMinimo sets the base, the excess helpers
    ''' add to it with rounding after each step, and CalcularAgua then scales, zeroes or moves them
    ''' before summing them into the grid row.
    ''' </summary>
    Private WValorAgua, WValorEsgoto, WValorExpediente, WValorServicos As Decimal
    ''' <summary>
    ''' WQtdMinimo is the quantidade of the tb_cadminimo_agua row chosen by CalculaMinimo.
    ''' WQtdExcesso is WConsumo minus that, computed only when WConsumo is the larger.
    ''' </summary>
    Private WQtdMinimo, WQtdExcesso As Integer
    ''' <summary>
    ''' observacao text of the connection's tb_tipoisencao code. CalcularAgua adds a grid row only
    ''' when this text is empty or one of a fixed set of labels.
    ''' </summary>
    Private WIsencao As String
    ''' <summary>
    ''' Set by BuscaTipoCalculo from tb_parametros. The value "Tabela Cobrança" routes every
    ''' connection to the tb_cobranca_agua band pricing.
    ''' </summary>
    Private WTipoCalculo As String = ""
    ''' <summary>
    ''' minimo_agua from tb_parametros. When positive, WConsumo is raised to at least this value:
    ''' with 10 here, a quantidade of 7 is billed as 10.
    ''' </summary>
    Private WQtdConsumoMinimo As Integer = 0
    Private WkGeraCredito As String = "N"
    Private WKVencimento_ini, WkVencimento_fin As Date
    ''' <summary>
    ''' Set by BuscaIsencaoAgua to "S" when an active tb_agua_isencao period covers the first day of
    ''' the month. WConsumo values from wIsencaoConsumoIni to wIsencaoConsumoFin inclusive are then
    ''' exempted. The bounds are consulted only while the flag is "S", so bounds left from an
    ''' earlier call are ignored once the flag is cleared.
    ''' </summary>
    Dim wIsencaoConsumo As String = ""
    Dim wIsencaoConsumoIni As Integer = 0
    Dim wIsencaoConsumoFin As Integer = 0
    Dim wLeiIsencao As String = ""
    Public Function GravarAlteracao(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal valor_agua As Decimal, _
                               ByVal valor_esgoto As Decimal, ByVal valor_servicos As Decimal, ByVal valor_multa_juros As Decimal, _
                               ByVal valor_Credito As Decimal, ByVal valor_expediente As Decimal, observacao As String)
        Dim retorno As Double = 0
        Dim comm As SqlCommand = New SqlCommand("", conn)
        comm.CommandText = "insert into tb_calculo_agua_alter(exercicio,mes,cadastro," & _
                            "valor_agua,valor_esgoto,valor_servicos,valor_multa_juros," & _
                            "valor_Credito,valor_Expediente,observacao,usuario,data_hora) values " & _
                            "(@exercicio,@mes,@cadastro," & _
                            "@valor_agua,@valor_esgoto,@valor_servicos,@valor_multa_juros," & _
                            "@valor_Credito,@valor_Expediente,@observacao,@usuario,@data_hora)"
        comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        comm.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
        comm.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
        comm.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
        comm.Parameters.Add("@valor_multa_juros", SqlDbType.Decimal).Value = valor_multa_juros
        comm.Parameters.Add("@valor_credito", SqlDbType.Decimal).Value = valor_Credito
        comm.Parameters.Add("@valor_Expediente", SqlDbType.Decimal).Value = valor_expediente
        ' The parameter size is 50, so SqlClient sends at most 50 characters of observacao.
        comm.Parameters.Add("@observacao", SqlDbType.VarChar, 50).Value = observacao
        comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comm.Parameters.Add("@data_hora", SqlDbType.DateTime).Value = Now()
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        retorno = comm.ExecuteNonQuery
        If retorno > 0 Then
            retorno = fIdentity()
        End If
        conn.Close()
        Return retorno
    End Function
    ''' <summary>
    ''' Overwrites the stored amounts of the tb_calculo_agua rows keyed by exercicio, mes and
    ''' cadastro. valor_multa_juros goes to column multajuros and valor_Credito to column credito.
    ''' Returns "" when the statement ran, even if it matched no row, and "Erro" on any exception.
    ''' </summary>
    Public Function GravarAlteracaoCalculo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal valor_agua As Decimal, _
                              ByVal valor_esgoto As Decimal, ByVal valor_servicos As Decimal, ByVal valor_multa_juros As Decimal, _
                              ByVal valor_Credito As Decimal, ByVal valor_expediente As Decimal)
        Try
            Dim insert As String = ""
            Dim comm As New SqlCommand("", conn)
            comm.CommandText = "update tb_calculo_agua set valor_agua=@valor_agua,valor_esgoto=@valor_esgoto," & _
                                "valor_servicos=@valor_servicos,multajuros=@valor_multa_juros,credito=@valor_Credito," & _
                                "valor_expediente=@valor_Expediente where exercicio=@exercicio and mes=@mes and cadastro=@cadastro"
            comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            comm.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
            comm.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
            comm.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
            comm.Parameters.Add("@valor_multa_juros", SqlDbType.Decimal).Value = valor_multa_juros
            comm.Parameters.Add("@valor_credito", SqlDbType.Decimal).Value = valor_Credito
            comm.Parameters.Add("@valor_Expediente", SqlDbType.Decimal).Value = valor_expediente
            comm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return insert
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            fIdentity = Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            fIdentity = -99
        End Try
    End Function
    ''' <summary>
    ''' Loads calculo_agua into WTipoCalculo and minimo_agua into WQtdConsumoMinimo from the
    ''' tb_parametros row bound to WkExercicio; a null column leaves its field as it was.
    ''' CalcularAgua calls this before pricing because both fields steer the tariff path and the
    ''' consumption floor. The returned 0 carries no information. A missing row makes Rows(0) throw,
    ''' and the exception is shown in a message box.
    ''' </summary>
    Public Function BuscaTipoCalculo(exercicio As Integer)
        Dim WTotal As Double = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select calculo_agua,minimo_agua from tb_parametros where " _
                                                   & "exercicio = @exercicio", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.Fill(ds)
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("calculo_agua")) Then
                    WTipoCalculo = .Item("calculo_agua")
                End If
                If Not IsDBNull(.Item("minimo_agua")) Then
                    WQtdConsumoMinimo = .Item("minimo_agua")
                End If
            End With
            Return WTotal
        Catch ex As Exception
            MsgBox(ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Binds CmbLogradouro to the streets that are not deleted, ordered by name, showing nome
    ''' (aliased descr) and using codigo as the value. Any exception is swallowed and the combo
    ''' keeps its previous source.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where " & _
                                                   "dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmCalculo_Agua_Simulacao
                .CmbLogradouro.DataSource = ds.Tables(0).DefaultView
                .CmbLogradouro.DisplayMember = "descr"
                .CmbLogradouro.ValueMember = "codigo"
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the contribuinte code stored for the connection, or 0 when the column is null. A
    ''' missing row makes Rows(0) throw; the exception is shown in a message box and an empty string
    ''' is returned in place of a number.
    ''' </summary>
    Public Function BuscaContribuinteAgua(cadastro As Double)
        Dim WTotal As Double = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadlig_agua where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("contribuinte")) Then
                    WTotal = .Item("contribuinte")
                End If
            End With
            Return WTotal
        Catch ex As Exception
            MsgBox(ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Turns each DtGrid row into a receivable. Cells are read by position: 0 year, 1 month, 2
    ''' connection, 3 original amount, 4 due date, 5 to 8 four discount amounts, and 9 WNovoValor.
    ''' Each discount is reduced by its proportional share of WNovoValor. The header is written
    ''' through objGeral.GravarFinanceiro, plus one GravarFinanceiroSeq row for each discount that
    ''' remains positive. Returns "" when every row has been processed, or "Erro" on an exception.
    ''' </summary>
    Public Function GerarFinanceiro()
        Try
            Dim retorno As String = ""
            Dim WContribuinte As Double = 0
            Dim Wsistema As Integer = 0
            Dim sequsistema As Double = 0
            Dim wano As Integer = 0
            Dim wmes As Integer = 0
            Dim wparcela As Integer = 0
            Dim wCodDivida As Integer = 0
            Dim wCodSubDivida As Integer = 0
            Dim wOriginal As Decimal = 0
            Dim WDesCred As Decimal = 0
            Dim wDescIsencao As Decimal = 0
            Dim wDescAntecipado As Decimal = 0
            Dim wDescPontualidade As Decimal = 0
            Dim wVencimento As Date
            Dim NossoNumero As Double = 0
            Dim WNovoValor As Decimal = 0
            Dim WValor As Decimal = 0
            Dim WDescValor As Decimal = 0
            Dim WDescAplicado As Decimal = 0
            Dim WDiferenca As Decimal = 0
            Dim WTotalDesc As Decimal = 0
            For Each row As DataGridViewRow In FrmCalculo_Agua_Simulacao.DtGrid.Rows
                WValor = 0
                WDescValor = 0
                WDescAplicado = 0
                WDiferenca = 0
                ' Every receivable is keyed with sistema 1, parcela 1 and cddivida and cdsubdivida
                ' 0, so the grid row supplies only the connection, year and month of the
                ' seven-part key.
                Wsistema = 1
                sequsistema = row.Cells(2).Value
                wano = row.Cells(0).Value
                wmes = row.Cells(1).Value
                wparcela = 1
                wCodDivida = 0
                wCodSubDivida = 0
                wOriginal = row.Cells(3).Value
                WDesCred = row.Cells(5).Value
                wDescIsencao = row.Cells(6).Value
                wDescPontualidade = row.Cells(7).Value
                wDescAntecipado = row.Cells(8).Value
                wVencimento = row.Cells(4).Value
                WNovoValor = row.Cells(9).Value
                ' WTotalDesc is summed straight from cells 5 to 8, so it keeps the full discount
                ' amounts while the local copies are reduced below.
                WTotalDesc = CDec(row.Cells(5).Value) + CDec(row.Cells(6).Value) + CDec(row.Cells(7).Value) + CDec(row.Cells(8).Value)
                ' Acerta valores caso valor total seja 0 (zero)
                If wOriginal = 0 Then
                    ' With a zero original amount no discount rows are written: all four amounts
                    ' are cleared, and because the apportioning branch is skipped they are still
                    ' zero at the GravarFinanceiroSeq checks.
                    WDesCred = 0
                    wDescIsencao = 0
                    wDescPontualidade = 0
                    wDescAntecipado = 0
                Else
                    '    Inicia desconto correto dos valores
                    WValor = WNovoValor * 100 / WTotalDesc
                    ' The credit share is taken first, with no WDescAplicado test. Each later
                    ' share is taken only while WDescAplicado is still below WNovoValor, so once
                    ' that amount is reached the remaining discounts keep their full values.
                    If WDesCred > 0 Then
                        WDescValor = Round((WDesCred / 100) * WValor, 2)
                        WDescAplicado += WDescValor
                        WDesCred -= WDescValor
                    End If
                    If WDescAplicado < WNovoValor And wDescIsencao > 0 Then
                        WDescValor = Round((wDescIsencao / 100) * WValor, 2)
                        WDescAplicado += WDescValor
                        wDescIsencao -= WDescValor
                    End If
                    If WDescAplicado < WNovoValor And wDescPontualidade > 0 Then
                        WDescValor = Round((wDescPontualidade / 100) * WValor, 2)
                        WDescAplicado += WDescValor
                        wDescPontualidade -= WDescValor
                    End If
                    If WDescAplicado < WNovoValor And wDescAntecipado > 0 Then
                        WDescValor = Round((wDescAntecipado / 100) * WValor, 2)
                        WDescAplicado += WDescValor
                        wDescAntecipado -= WDescValor
                    End If
                    ' Rounding each share to cents can leave the total taken off WNovoValor. The
                    ' gap (WNovoValor minus taken) is then moved through the remainders in the
                    ' order credit, exemption, advance, punctuality. That differs from the
                    ' apportioning order above, where punctuality comes before advance. A negative
                    ' gap is smaller than any non-negative remainder, so when the credit remainder
                    ' is not negative, all of it lands on the credit and raises it.
                    If WDescAplicado <> WNovoValor Then
                        WDiferenca = WNovoValor - WDescAplicado
                        If WDiferenca < WDesCred Then
                            WDesCred -= WDiferenca
                            WDiferenca = 0
                        Else
                            WDiferenca -= WDesCred
                            WDesCred = 0
                        End If
                        If WDiferenca < wDescIsencao Then
                            wDescIsencao -= WDiferenca
                            WDiferenca = 0
                        Else
                            WDiferenca -= wDescIsencao
                            wDescIsencao = 0
                        End If
                        If WDiferenca < wDescAntecipado Then
                            wDescAntecipado -= WDiferenca
                            WDiferenca = 0
                        Else
                            WDiferenca -= wDescAntecipado
                            wDescAntecipado = 0
                        End If
                        If WDiferenca < wDescPontualidade Then
                            wDescPontualidade -= WDiferenca
                            WDiferenca = 0
                        Else
                            WDiferenca -= wDescPontualidade
                            wDescPontualidade = 0
                        End If
                    End If
                    '    Termina desconto correto dos valores
                End If
                ' An existing key blocks the write whatever its payment state. When TxtCadastro
                ' has text, the Return leaves the loop at once and the rows processed earlier stay
                ' written. When it is empty, the row is passed over and the loop goes on.
                If VerificaFinanceiro(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida) > 0 Then
                    If FrmCalculo_Agua_Simulacao.TxtCadastro.Text <> "" Then
                        Return "Operação Cancelada, Consta dados no financeiro!"
                    End If
                Else
                    WContribuinte = BuscaContribuinteAgua(sequsistema)
                    ' A fresh BuscaNossoNumero value is drawn for each receivable written.
                    ' DeletaFinanceiro then clears any unpaid, not-inscribed receivable under the
                    ' same key before GravarFinanceiro inserts the header.
                    NossoNumero = objGeral.BuscaNossoNumero()
                    DeletaFinanceiro(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida)
                    retorno = objGeral.GravarFinanceiro(WContribuinte, Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida, wOriginal, wVencimento, NossoNumero)
                    ' Discount rows are written only when the header insert returned "", and only
                    ' for positive remainders. The four discounts use sequence codes 1, 2, 3 and
                    ' 99 respectively.
                    If retorno = "" Then
                        If WDesCred > 0 Then
                            retorno = objGeral.GravarFinanceiroSeq(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida, 1, WDesCred, wVencimento)
                        End If
                        If wDescIsencao > 0 Then
                            retorno = objGeral.GravarFinanceiroSeq(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida, 2, wDescIsencao, wVencimento)
                        End If
                        If wDescAntecipado > 0 Then
                            retorno = objGeral.GravarFinanceiroSeq(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida, 3, wDescAntecipado, wVencimento)
                        End If
                        If wDescPontualidade > 0 Then
                            retorno = objGeral.GravarFinanceiroSeq(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida, 99, wDescPontualidade, wVencimento)
                        End If
                    Else
                        ' A failed header insert is reported in a message box naming the
                        ' connection, and the loop continues with the next grid row.
                        MsgBox("Problemas na Gravação do Financeiro Cadastro: " & sequsistema)
                    End If
                End If
1:              My.Application.DoEvents()
            Next
            ' Rows are written one at a time without a transaction, so when the Catch returns
            ' "Erro" the rows processed before the failure remain in the database.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts tb_cadastro_financeiro rows that match the full seven-part key, whatever their
    ''' pagamento or data_inscricao_divida. Callers treat a positive count as "the receivable
    ''' exists".
    ''' </summary>
    Public Function VerificaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, _
                                     ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim comm As New SqlCommand("", conn)
        comm.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & " and " & _
                                "ano = " & ano & " and mes = " & mes & " and " & _
                                "parcela = " & parcela & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim valor As Integer = comm.ExecuteScalar
        conn.Close()
        Return valor
    End Function
    ''' <summary>
    ''' Counts tb_calculo_agua rows for exercicio and mes that are not deleted. A non-empty cadastro
    ''' takes precedence. Otherwise razao and rota narrow the count through tb_cadlig_agua only when
    ''' both are filled; if either is missing, the whole month is counted.
    ''' </summary>
    Public Function VerificaCalculoAgua(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As String, ByVal razao As String, rota As String)
        Dim comm As New SqlCommand("", conn)
        If cadastro = "" Then
            If razao <> "" And rota <> "" Then
                comm.CommandText = "Select count(*) from tb_calculo_agua inner join tb_cadlig_agua on " & _
                                   "tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro where tb_calculo_agua.exercicio = " & exercicio & " and tb_calculo_agua.mes = " & mes & " " & _
                                   "and tb_calculo_agua.data_exclusao is null " & _
                                   "and tb_cadlig_agua.razao = @razao and tb_cadlig_agua.rota = @rota"
                comm.Parameters.Add("@razao", SqlDbType.BigInt).Value = razao
                comm.Parameters.Add("@rota", SqlDbType.BigInt).Value = rota
            Else
                comm.CommandText = "Select count(*) from tb_calculo_agua where exercicio = " & exercicio & " and mes = " & mes & " " & _
                                   "and data_exclusao is null"
            End If
        Else
            comm.CommandText = "Select count(*) from tb_calculo_agua where exercicio = " & exercicio & " and mes = " & mes & " " & _
                               "and cadastro = @cadastro and data_exclusao is null"
            comm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim valor As Integer = comm.ExecuteScalar
        conn.Close()
        Return valor
    End Function
    ''' <summary>
    ''' Removes the unpaid receivable of each grid row. When the row carried a credit (cell 9) and its
    ''' receivable was removed, that credit is given back as a new credit movement. Returns "" when done, or "Erro" at the first
    ''' row that throws.
    ''' </summary>
    Public Function DeletaFinan()
        Try
            Dim retorno As String = ""
            Dim WContribuinte As Double = 0
            Dim Wsistema As Integer = 0
            Dim sequsistema As Double = 0
            Dim wano As Integer = 0
            Dim wmes As Integer = 0
            Dim wparcela As Integer = 0
            Dim wCodDivida As Integer = 0
            Dim wCodSubDivida As Integer = 0
            Dim wOriginal As Decimal = 0
            Dim wDescIsencao As Decimal = 0
            Dim wDescAntecipado As Decimal = 0
            Dim wVencimento As Date
            Dim NossoNumero As Double = 0
            Dim WDesCred As Decimal = 0
            Dim WAno_Anterior, WMes_Anterior As Integer
            For Each row As DataGridViewRow In FrmCalculo_Agua_Simulacao.DtGrid.Rows
                ' The key is rebuilt exactly as GerarFinanceiro writes it: sistema 1, parcela 1,
                ' cddivida and cdsubdivida 0, with the connection, year and month taken from cells
                ' 2, 0 and 1.
                Wsistema = 1
                sequsistema = row.Cells(2).Value
                wano = row.Cells(0).Value
                wmes = row.Cells(1).Value
                wparcela = 1
                wCodDivida = 0
                wCodSubDivida = 0
                wOriginal = row.Cells(3).Value
                wDescIsencao = row.Cells(5).Value
                wDescAntecipado = row.Cells(7).Value
                wVencimento = row.Cells(4).Value
                WDesCred = row.Cells(9).Value
                ' WExcluido must be computed before DeletaFinanceiro runs, because afterwards the
                ' receivable is gone and the existence test would fail. It is true only when the
                ' key existed and none of its rows was paid or inscribed in debt. In that case
                ' DeletaFinanceiro removes every row under the key.
                Dim WExcluido As Boolean = VerificaFinanceiro(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida) > 0 AndAlso VerificaPagamento(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida) = 0
                DeletaFinanceiro(Wsistema, sequsistema, wano, wmes, wparcela, wCodDivida, wCodSubDivida)
                ' The original year and month are kept for the observation text before wano and
                ' wmes are moved back one month.
                WAno_Anterior = wano
                WMes_Anterior = wmes
                If WDesCred > 0 And WExcluido Then
                    ' The credit is recorded one month before the deleted receivable, and January
                    ' rolls back to December of the previous year: mes 1 of year N becomes mes 12
                    ' of year N-1. BuscaCredito only sums credits dated before the month being
                    ' billed, so a later calculation of the original month can pick this credit
                    ' up.
                    If wmes = 1 Then
                        wano -= 1
                        wmes = 12
                    Else
                        wmes -= 1
                    End If
                    WContribuinte = BuscaContribuinteAgua(sequsistema)
                    ' The movement is a "C" with header and seq_arquivo 0, sistema 1, parcela 1
                    ' and nossonumero 0. The row's due date is used for vencimento_original,
                    ' pagamento and credito. The credit amount goes into valor_original and
                    ' valor_diferenca, with valor_pago 0; valor_diferenca is the column
                    ' BuscaCredito sums.
                    GravarDebitoCreditoDif(0, 0, "C", WContribuinte, 1, sequsistema, wano, wmes, 1, 0, 0, 0, wVencimento, _
                                           wVencimento, wVencimento, WDesCred, 0, WDesCred, _
                                           "Crédito por exclusão de conta ref.: " & WAno_Anterior & "\" & WMes_Anterior & " lançada com crédito!")
                End If
                ' DoEvents lets the form repaint and respond during a long grid loop. It also lets
                ' other form events run between rows.
                My.Application.DoEvents()
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Binds CmbContribuinte to connections, showing the contributor name and using the cadastro as
    ''' the value. Filtering contri.dt_exclusao after the LEFT JOIN still keeps connections with no
    ''' matching contributor, because their joined dt_exclusao is null; those show an empty name.
    ''' Exceptions are swallowed.
    ''' </summary>
    Public Sub AlimentaCadastroAgua()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select cadlig.cadastro as cad,contri.nome as nom from tb_cadlig_agua as cadlig left join " & _
                                                   "tb_contribuinte as contri on cadlig.contribuinte = contri.codigo where contri.dt_exclusao is null order by contri.nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmCalculo_Agua_Simulacao
                .CmbContribuinte.DataSource = ds.Tables(0).DefaultView
                .CmbContribuinte.DisplayMember = "nom"
                .CmbContribuinte.ValueMember = "cad"
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clears the selection fields of the form. The combo boxes are reset by assigning -1 as
    ''' SelectedValue, and their data sources stay bound.
    ''' </summary>
    Public Sub Limpar()
        With FrmCalculo_Agua_Simulacao
            .TxtExercicio.Text = ""
            .TxtMes.Text = ""
            .TxtCadastro.Text = ""
            .CmbContribuinte.SelectedValue = -1
            .TxtCod_Logradouro.Text = ""
            .CmbLogradouro.SelectedValue = -1
            .TxtRazao.Text = ""
            .TxtRota.Text = ""
        End With
    End Sub
    ''' <summary>
    ''' Creates placeholder tb_Cadleitura_agua rows (leitura NULL, consumo 0, today, WkCodUsuario)
    ''' for connections with no reading yet for Exercicio and Mes, so a second run adds nothing for
    ''' connections already covered. When all four filters are empty, every connection is selected.
    ''' A cadastro with empty razao and rota selects that connection. Otherwise an empty logradouro
    ''' selects by razao and rota, and a filled one selects by street. A cadastro given together
    ''' with razao or rota therefore falls to those later branches.
    ''' </summary>
    Public Sub VerificaLeitura(ByVal Exercicio As Integer, ByVal Mes As Integer, ByVal Cadastro As String, ByVal razao As String, rota As String, logradouro As String)
        Dim COMANDO As New SqlCommand("", conn)
        If Cadastro = "" And razao = "" And rota = "" And logradouro = "" Then
            COMANDO.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,data_inclusao,usuario) " & _
                   "Select '" & Exercicio & "','" & Mes & "',cadlig.cadastro,NULL,'0',GETDATE()," & WkCodUsuario & " from tb_cadlig_agua " & _
                   "as cadlig where cadlig.cadastro not in (SELECT leitura.cadastro FROM tb_cadleitura_agua as leitura WHERE leitura.exercicio = " & Exercicio & " and leitura.mes = " & Mes & ")"
        Else
            If Cadastro <> "" And razao = "" And rota = "" Then
                COMANDO.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,data_inclusao,usuario) " & _
                   "Select '" & Exercicio & "','" & Mes & "',cadlig.cadastro,NULL,'0',GETDATE()," & WkCodUsuario & " from tb_cadlig_agua " & _
                   "as cadlig where cadlig.cadastro = @cadastro and cadlig.cadastro not in " & _
                   "(SELECT leitura.cadastro FROM tb_cadleitura_agua as leitura WHERE leitura.exercicio = " & Exercicio & " and leitura.mes = " & Mes & ")"
                COMANDO.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            Else
                If logradouro = "" Then
                    COMANDO.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,data_inclusao,usuario) " & _
                   "Select '" & Exercicio & "','" & Mes & "',cadlig.cadastro,NULL,'0',GETDATE()," & WkCodUsuario & " from tb_cadlig_agua " & _
                   "as cadlig where cadlig.razao = @razao and rota = @rota and cadlig.cadastro not in (SELECT leitura.cadastro FROM tb_cadleitura_agua as leitura WHERE " & _
                   "leitura.exercicio = " & Exercicio & " and leitura.mes = " & Mes & ")"
                    COMANDO.Parameters.Add("@razao", SqlDbType.BigInt).Value = razao
                    COMANDO.Parameters.Add("@rota", SqlDbType.BigInt).Value = rota
                Else
                    COMANDO.CommandText = "insert into tb_Cadleitura_agua(exercicio,mes,cadastro,leitura,consumo,data_inclusao,usuario) " & _
                    "Select '" & Exercicio & "','" & Mes & "',cadlig.cadastro,NULL,'0',GETDATE()," & WkCodUsuario & " from tb_cadlig_agua " & _
                    "as cadlig where cadlig.cod_logradouro = @logradouro and cadlig.cadastro not in (SELECT leitura.cadastro FROM tb_cadleitura_agua as leitura WHERE " & _
                    "leitura.exercicio = " & Exercicio & " and leitura.mes = " & Mes & ")"
                    COMANDO.Parameters.Add("@logradouro", SqlDbType.BigInt).Value = logradouro
                End If
            End If
        End If
        COMANDO.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDO.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Fills leitura on the placeholder rows VerificaLeitura inserted today for this user. These
    ''' are rows of Exercicio and Mes without leitura and dataleitura, whose data_inclusao falls on
    ''' today's date and whose usuario is WkCodUsuario. Each gets the latest positive earlier
    ''' reading from BuscaLeituraAnterior, or 0 when there is none. Run on a later day or by another
    ''' user, it finds no rows.
    ''' </summary>
    Public Sub AtualizarLeitura(ByVal Exercicio As Integer, ByVal Mes As Integer)
        Dim ds As New DataSet
        Dim strSql As String
        Dim WCadastro As Double = 0
        Dim wLeituraAnt As Integer = 0
        Dim wid As Double = 0
        ' dateadd(dd, datediff(dd, 0, x), 0) strips the time from data_inclusao so it can be
        ' compared with the Date-typed @data_inclusao built from Now().
        strSql = "SELECT * FROM tb_cadleitura_agua where exercicio=@exercicio and mes=@mes and dataleitura is null and leitura is null " & _
                "and dateadd(dd,datediff(dd,0,data_inclusao),0)=@data_inclusao and usuario=@usuario order by cadastro"
        Dim adapter As New SqlClient.SqlDataAdapter(strSql, conn)
        adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = Exercicio
        adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = Mes
        adapter.SelectCommand.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = Now()
        adapter.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        adapter.SelectCommand.CommandTimeout = 120
        adapter.Fill(ds)
        For Each row As DataRow In ds.Tables(0).Rows
            WCadastro = row.Item("cadastro")
            wLeituraAnt = BuscaLeituraAnterior(WCadastro, Mes, Exercicio)
            wid = row.Item("id")
            AtualizaLeitura(wid, wLeituraAnt)
            My.Application.DoEvents()
        Next row
    End Sub
    ''' <summary>
    ''' Sets leitura on one tb_cadleitura_agua row chosen by id, opening the shared conn when it is
    ''' closed and closing it afterwards.
    ''' </summary>
    Public Sub AtualizaLeitura(ByVal wid As Double, ByVal leitura As Integer)
        Dim comm As New SqlCommand("", conn)
        comm.CommandText = "update tb_cadleitura_agua set leitura = " & leitura & " where id = " & wid
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Soft-deletes calculations by stamping data_exclusao and usuario_exclusao, using the same
    ''' filter precedence as VerificaLeitura. The data_exclusao is null condition keeps the first
    ''' exclusion's date and user on rows already deleted. VerificaCalculoAgua stops counting the
    ''' stamped rows.
    ''' </summary>
    Public Sub DeletaBaseAgua(ByVal Exercicio As Integer, ByVal Mes As Integer, ByVal Cadastro As String, ByVal razao As String, rota As String, logradouro As String)
        Dim COMANDO As New SqlCommand("", conn)
        If Cadastro = "" And razao = "" And rota = "" And logradouro = "" Then
            COMANDO.CommandText = "update tb_calculo_agua set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " " & _
                                  "where exercicio = " & Exercicio & " " & _
                                  "and mes = " & Mes & " and data_exclusao is null"
        Else
            If Cadastro <> "" And razao = "" And rota = "" Then
                COMANDO.CommandText = "update tb_calculo_agua set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " " & _
                                  "where exercicio = " & Exercicio & " and mes = " & Mes & " and cadastro = @cadastro and data_exclusao is null"
                COMANDO.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            Else
                If logradouro = "" Then
                    COMANDO.CommandText = "update tb_calculo_agua set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " from tb_calculo_agua " & _
                            "inner join tb_cadlig_agua on tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro WHERE tb_calculo_agua.exercicio = " & Exercicio & _
                            " AND tb_calculo_agua.MES = " & Mes & _
                            " AND tb_cadlig_agua.razao = @razao and tb_cadlig_agua.rota = @rota and data_exclusao is null"
                    COMANDO.Parameters.Add("@razao", SqlDbType.BigInt).Value = razao
                    COMANDO.Parameters.Add("@rota", SqlDbType.BigInt).Value = rota
                Else
                    COMANDO.CommandText = "update tb_calculo_agua set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " from tb_calculo_agua " & _
                            "inner join tb_cadlig_agua on tb_calculo_agua.cadastro = tb_cadlig_agua.cadastro WHERE tb_calculo_agua.exercicio = " & Exercicio & _
                            " AND tb_calculo_agua.MES = " & Mes & _
                            " AND tb_cadlig_agua.cod_logradouro = @logradouro and data_exclusao is null"
                    COMANDO.Parameters.Add("@logradouro", SqlDbType.BigInt).Value = logradouro
                End If
            End If
        End If
        COMANDO.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDO.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Removes an unpaid, not-inscribed receivable under the seven-part key in two statements:
    ''' first its tb_cadastro_financeiro_seq rows, found by joining to the header under the same
    ''' conditions, then the header itself. The order matters because the first statement reaches
    ''' the detail rows through the header; deleting the header first would leave that join with
    ''' nothing to match. A paid or inscribed receivable and its detail rows are left untouched, and
    ''' an absent key deletes nothing.
    ''' </summary>
    Public Sub DeletaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, _
                                        ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim COMANDO1 As New SqlCommand("", conn)
        Dim COMANDO As New SqlCommand("", conn)
        COMANDO1.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan " & _
                                        "ON (finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and " & _
                                            "finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  " & _
                                        "WHERE finan.sistema = @sistema AND finan.seqsistema=@seqsistema and finan.ano=@ano and finan.mes=@mes " & _
                                        "and finan.parcela=@parcela and finan.cddivida=@cddivida and finan.cdsubdivida=@cdsubdivida and finan.pagamento is null and finan.data_inscricao_divida is null"
        COMANDO1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        COMANDO1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        COMANDO1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        COMANDO1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        COMANDO1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        COMANDO1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        COMANDO1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        If Not IsNothing(WkEncerrado) Then
            COMANDO1.Parameters.Add("@encerrado", SqlDbType.Date).Value = WkEncerrado
        Else
            COMANDO1.Parameters.Add("@encerrado", SqlDbType.Date).Value = CDate("01/01/1980")
        End If
        COMANDO1.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDO1.ExecuteNonQuery()
        conn.Close()
        COMANDO1.Dispose()
        COMANDO.CommandText = "DELETE from tb_cadastro_financeiro where  tb_cadastro_financeiro.sistema = @sistema AND tb_cadastro_financeiro.seqsistema=@seqsistema " & _
                                        "and tb_cadastro_financeiro.ano=@ano and tb_cadastro_financeiro.mes=@mes and tb_cadastro_financeiro.parcela=@parcela " & _
                                        "and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida " & _
                                        "and tb_cadastro_financeiro.pagamento is null and tb_cadastro_financeiro.data_inscricao_divida is null"
        COMANDO.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        COMANDO.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        COMANDO.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        COMANDO.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        COMANDO.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        COMANDO.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        COMANDO.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        If Not IsNothing(WkEncerrado) Then
            COMANDO.Parameters.Add("@encerrado", SqlDbType.Date).Value = WkEncerrado
        Else
            COMANDO.Parameters.Add("@encerrado", SqlDbType.Date).Value = CDate("01/01/1980")
        End If
        COMANDO.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDO.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Prices every selected connection for exercicio and mes, billing each one the same
    ''' quantidade, and appends one DtGrid row for each connection that is billed. Nothing is
    ''' written to tb_calculo_agua here, though the band helpers rewrite tb_calculo_agua_detalhe.
    ''' Filters follow the same precedence as VerificaLeitura. Returns Status. On an exception,
    ''' Status names the failing WCadastro, and the remaining connections are not processed.
    ''' </summary>
    Public Function CalcularAgua(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As String, ByVal razao As String, rota As String, wVencimento As Date, logradouro As String, quantidade As Integer)
        Dim ArrayCredito As New ArrayList
        ' GerarCredito(1) returns a list read by position: item 0 set to "S" turns on the credit
        ' lookup, and items 1 and 2 are the vencimento_original bounds passed to BuscaCredito.
        ArrayCredito = objGeral.GerarCredito(1)
        Dim wVencimentoConta As Date
        Dim COMANDO As New SqlCommand()
        Dim situacao As String = ""
        Dim arrCategoria As New ArrayList
        Dim comando_sql As String = ""
        Dim WCredito As Decimal = 0
        Dim WMultaJuros As Decimal = 0
        Dim Wtotal As Decimal = 0
        Dim WDifReais As Decimal = 0
        Dim wLeiDescIsencao As String = ""
        Dim Economias As Integer = 0
        Dim WIsencaoAguaTot, WIsencaoEsgotoTot, WIsencaoServicosTot As Decimal
        ' Buscar Tipo de Cálculo Agua
        BuscaTipoCalculo(WkExercicio)
        ' Buscar ISENÇÃO DE ÁGUA
        BuscaIsencaoAgua(exercicio, mes)
        ' BuscaTipoCalculo and BuscaIsencaoAgua run once per call, so WTipoCalculo,
        ' WQtdConsumoMinimo and the exemption range apply alike to every connection in the run.
        Try
            If cadastro = "" And razao = "" And rota = "" And logradouro = "" Then
                comando_sql = "select * from tb_cadlig_agua order by cadastro"
            Else
                If cadastro <> "" And razao = "" And rota = "" Then
                    comando_sql = "select * from tb_cadlig_agua where cadastro = @cadastro"
                Else
                    If logradouro = "" Then
                        comando_sql = "select * from tb_cadlig_agua where razao = @razao and rota = @rota order by razao,rota"
                    Else
                        comando_sql = "select * from tb_cadlig_agua where cod_logradouro = @logradouro order by cadastro"
                    End If
                End If
            End If
            Dim ds As New DataSet
            Dim adapter As New SqlClient.SqlDataAdapter(comando_sql, conn)
            ' Parameters are added only for the placeholders the chosen text contains, so the
            ' unfiltered query carries none. The filter strings are sent as BigInt, and a
            ' non-numeric value makes Fill throw.
            If comando_sql.Contains("@cadastro") Then adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If comando_sql.Contains("@razao") Then adapter.SelectCommand.Parameters.Add("@razao", SqlDbType.BigInt).Value = razao
            If comando_sql.Contains("@rota") Then adapter.SelectCommand.Parameters.Add("@rota", SqlDbType.BigInt).Value = rota
            If comando_sql.Contains("@logradouro") Then adapter.SelectCommand.Parameters.Add("@logradouro", SqlDbType.BigInt).Value = logradouro
            ' The unfiltered query reads the whole connection table, so the timeout is raised to
            ' 120 seconds.
            adapter.SelectCommand.CommandTimeout = 120
            adapter.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                WCadastro = row.Item("cadastro")
                ' These totals are zeroed here for each connection because LimparVariaveis does
                ' not reset them.
                WCredito = 0
                WMultaJuros = 0
                Wtotal = 0
                WDifReais = 0
                If Not IsDBNull(row.Item("situacao")) Then
                    situacao = row.Item("situacao")
                    ' A situacao starting with "1" or "3" skips the connection entirely: no
                    ' pricing and no grid row, only the reset at the end of the loop.
                    If Mid(row.Item("situacao"), 1, 1) = "1" Or Mid(row.Item("situacao"), 1, 1) = "3" Then
                        GoTo 145
                    End If
                Else
                    situacao = ""
                End If
                ' A null esgoto is treated as "N", which later sets WValorEsgoto to 0 for every
                ' WkCodFirma except 113.
                If Not IsDBNull(row.Item("esgoto")) Then
                    WEsgoto = row.Item("esgoto")
                Else
                    WEsgoto = "N"
                End If
                WCategoria = row.Item("categoria")
                ' Only non-null codes are copied. Otherwise WCod_Isencao keeps the "" left by
                ' LimparVariaveis, and no tb_tipoisencao lookup is made.
                If Not IsDBNull(row.Item("codigo_isencao")) Then
                    WCod_Isencao = row.Item("codigo_isencao")
                End If
                If Not IsDBNull(row.Item("vencimento_opc")) Then
                    Vencimento_Opc = row.Item("vencimento_opc")
                End If
                If Not IsDBNull(row.Item("codigo_cobranca")) Then
                    WCodigo_Cobranca = row.Item("codigo_cobranca")
                Else
                    WCodigo_Cobranca = 0
                End If
                wVencimentoConta = wVencimento
                ' The override rebuilds the due date as text: the day is padded to two digits and
                ' joined to characters 3 to 10 of the date's string form. With a dd/MM/yyyy
                ' format, day "5" and a due date of 10/03/yyyy give "05/03/yyyy". A day that does
                ' not exist in that month fails IsDate, and the passed due date is kept.
                If Vencimento_Opc <> "" And Vencimento_Opc <> "0" Then
                    If Len(Vencimento_Opc) = 1 Then
                        Vencimento_Opc = "0" & Vencimento_Opc
                    End If
                    Vencimento_Opc = Vencimento_Opc & Mid(wVencimentoConta, 3, 8)
                    If IsDate(Vencimento_Opc) Then
                        wVencimentoConta = Vencimento_Opc
                    End If
                End If
                Dim WVencto As String = wVencimentoConta.Date()
                If Not IsDBNull(row.Item("economias")) Then
                    Economias = row.Item("economias")
                Else
                    Economias = 0
                End If
                ' Every connection starts from the same quantidade; this method consults no meter
                ' reading.
                WConsumo = quantidade
                WCodigo_Anormalidade = 0
                If WCodigo_Anormalidade > 0 Then
                    Dim WConsumoAnom As Integer = VerificaAnormalidade(WCodigo_Anormalidade, exercicio, mes, WCadastro)
                    If WConsumoAnom > 0 Then
                        WConsumo = WConsumoAnom
                    End If
                End If
                ' Except under WkCodFirma 22, 16, 60, 113, 114 and 145, a category whose first
                ' character is "2" is billed for at least 20: WConsumo 12 becomes 20, while 25
                ' stays 25.
                If WkCodFirma <> 22 Then
                    If WkCodFirma <> 16 And WkCodFirma <> 60 And WkCodFirma <> 113 And WkCodFirma <> 114 And WkCodFirma <> 145 Then
                        If Mid(WCategoria, 1, 1) = "2" And WConsumo < 20 Then
                            WConsumo = 20
                        End If
                    End If
                End If
                ' The tb_parametros floor is applied after the category floor, so the larger of
                ' the two wins. With minimo_agua 30, the category value of 20 becomes 30.
                If WQtdConsumoMinimo > 0 Then
                    If WConsumo < WQtdConsumoMinimo Then
                        WConsumo = WQtdConsumoMinimo
                    End If
                End If
                ' WkCodFirma 114 uses CalculaFaixaValores. Otherwise the band path runs when
                ' WTipoCalculo is "Tabela Cobrança", or when WCodigo_Cobranca is positive and
                ' WkCodFirma is 16. VB evaluates And before Or, so the WkCodFirma 16 condition
                ' does not restrict the WTipoCalculo test. All other cases go through
                ' CalculaMinimo plus an excess helper, or through CalculaCod_Cobranca for
                ' WkCodFirma 72.
                If WkCodFirma = 114 Then
                    arrCategoria = CalculaFaixaValores(exercicio, WCategoria, WConsumo, WEsgoto)
                    WValorAgua = arrCategoria(0)
                    WValorEsgoto = arrCategoria(1)
                Else
                    If WTipoCalculo = "Tabela Cobrança" Or WCodigo_Cobranca > 0 And WkCodFirma = 16 Then
                        ' deleta planilha de cobrança parcelada
                        DeletaCobrancaDet(exercicio, mes, WCadastro)
                        If WkCodFirma = 16 Then
                            ' For WkCodFirma 16 the charging code replaces the category, and the
                            ' helper keeps only its first character, so a code of 12 is looked up
                            ' as code 1.
                            WCategoria = WCodigo_Cobranca
                            arrCategoria = CalculaFaixaValoresCobrancaSyvolin(exercicio, mes, WCadastro, WCategoria, WConsumo, WEsgoto, Economias)
                        Else
                            If WkCodFirma = 145 Then
                                arrCategoria = CalculaFaixaValoresCobrancaFixa(exercicio, mes, WCadastro, WCategoria, WConsumo, WEsgoto, Economias)
                            Else
                                arrCategoria = CalculaFaixaValoresCobranca(exercicio, mes, WCadastro, WCategoria, WConsumo, WEsgoto, Economias)
                            End If
                        End If
                        WValorAgua = arrCategoria(0)
                        WValorEsgoto = arrCategoria(1)
                        ' Only CalculaFaixaValoresCobrancaFixa returns a third item. For the other
                        ' helpers WValorExpediente keeps the 0 left by LimparVariaveis.
                        If arrCategoria.Count > 2 Then
                            WValorExpediente = arrCategoria(2)
                        End If
                    Else
                        If WkCodFirma <> 72 Then
                            ' CalculaMinimo sets the base WValorAgua, WValorEsgoto and
                            ' WValorExpediente from tb_cadminimo_agua and returns the chosen
                            ' quantity; the excess helpers then add to those bases.
                            WQtdMinimo = CalculaMinimo(exercicio, WConsumo, WCadastro)
                            ' WkCodFirma 2222 passes the whole WConsumo to CalculaExcesso. The
                            ' other firms price only the part above the minimum, and a zero
                            ' minimum skips excess pricing. Example: minimum 10 with WConsumo 25
                            ' gives WQtdExcesso 15, while WConsumo 8 adds nothing.
                            If WkCodFirma = 2222 Then
                                CalculaExcesso(exercicio, WConsumo)
                            Else
                                If WQtdMinimo <> 0 Then
                                    If WConsumo > WQtdMinimo Then
                                        WQtdExcesso = WConsumo - WQtdMinimo
                                        ' WkCodFirma 113, 13 and 22 spread the excess across
                                        ' consecutive bands. The others charge the whole excess at
                                        ' the single band that contains it.
                                        If WkCodFirma = 113 Or WkCodFirma = 13 Or WkCodFirma = 22 Then
                                            CalculaExcessoGraduando(exercicio, WQtdExcesso)
                                        Else
                                            CalculaExcesso(exercicio, WQtdExcesso)
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            CalculaCod_Cobranca(exercicio, WConsumo, WCodigo_Cobranca)
                        End If
                        ' Under firms outside this list, categories starting with "1" or "2" have
                        ' all three amounts doubled and rounded to cents: 12.345 becomes 24.69.
                        If WkCodFirma <> 72 And WkCodFirma <> 16 And WkCodFirma <> 22 And WkCodFirma <> 13 And WkCodFirma <> 113 Then
                            If Mid(WCategoria, 1, 1) = "1" Or Mid(WCategoria, 1, 1) = "2" Then
                                WValorAgua = Round(WValorAgua * 2, 2)
                                WValorEsgoto = Round(WValorEsgoto * 2, 2)
                                WValorExpediente = Round(WValorExpediente * 2, 2)
                            End If
                        End If
                    End If
                End If
789:            If WkCodFirma <> 113 Then
                    ' Except under WkCodFirma 113, an esgoto flag starting with "2" or "N" cancels
                    ' WValorEsgoto whatever the tariff produced. WkCodFirma 113 uses the
                    ' WCodigo_Cobranca rules below instead.
                    If Mid(WEsgoto, 1, 1) = "2" Or Mid(WEsgoto, 1, 1) = "N" Then
                        WValorEsgoto = 0
                    End If
                End If
                '  ***********************************************************************
                '  FINAL DO CALCULO DA AGUA
                '  ***********************************************************************
                '  ***********************************************************************
                '  INICIO DO CALCULO DO ESGOTO
                '  ***********************************************************************
                If WkCodFirma = 113 Then
                    ' For WkCodFirma 113, WCodigo_Cobranca 1 drops WValorEsgoto, 3 drops
                    ' WValorAgua, and 4 skips the connection without a grid row.
                    If WCodigo_Cobranca = 1 Then
                        WValorEsgoto = 0
                    End If
                    If WCodigo_Cobranca = 3 Then
                        WValorAgua = 0
                    End If
                    If WCodigo_Cobranca = 4 Then
                        GoTo 145
                    End If
                End If
                ' For WkCodFirma 22 with flag "1" or "S", WValorEsgoto becomes 80% of WValorAgua,
                ' and then both are multiplied by WkUfm, so the percentage is taken before the
                ' scaling. Example: WValorAgua 10.00 gives 8.00, and with WkUfm 3.5 the amounts
                ' become 35.00 and 28.00. With WkUfm 0 the warning is shown and both amounts come
                ' out as 0.
                If WkCodFirma = 22 Then
                    If Mid(WEsgoto, 1, 1) = "1" Or Mid(WEsgoto, 1, 1) = "S" Then
                        WValorEsgoto = Round((WValorAgua * 80) / 100, 2)
                    End If
                End If
                If WkCodFirma = 22 Then
                    If WkUfm = 0 Then
                        MsgBox("Favor Cadastrar UFM do Muncípio!")
                    End If
                    WValorAgua = Round(WValorAgua * WkUfm, 2)
                    WValorEsgoto = Round(WValorEsgoto * WkUfm, 2)
                End If
                ' For WkCodFirma 113, a positive WValorEsgoto with flag "1" or "S" and a positive
                ' WValorAgua is replaced by half of WValorAgua, rounded: 21.35 gives 10.68.
                If WkCodFirma = 113 And WValorEsgoto > 0 Then
                    If (Mid(WEsgoto, 1, 1) = "1" Or Mid(WEsgoto, 1, 1) = "S") And WValorAgua > 0 Then
                        WValorEsgoto = Round(WValorAgua * 50 / 100, 2)
                    End If
                End If
                ' WkCodFirma 60 takes 20% off WValorEsgoto when situacao starts with "2" and the
                ' flag is "1" or "S", so 50.00 becomes 40.00. This runs before the situacao "2"
                ' rule below zeroes WValorAgua.
                If WkCodFirma = 60 AndAlso WValorEsgoto > 0 AndAlso Mid(situacao, 1, 1) = "2" AndAlso WCodigo_Anormalidade = 0 Then
                    If Mid(WEsgoto, 1, 1) = "1" Or Mid(WEsgoto, 1, 1) = "S" Then
                        WValorEsgoto = WValorEsgoto - Round(WValorEsgoto * 20 / 100, 2)
                    End If
                End If
                '  ***********************************************************************
                '  FINAL DO CALCULO DO ESGOTO
                '  ***********************************************************************
                '  ***********************************************************************
                '  INICIO DO CALCULO DAS ISENCOES
                '  ***********************************************************************
                If WCod_Isencao <> "" Then
                    ' The text comes from tb_tipoisencao under codigo_sistema 1 and decides below
                    ' whether the connection gets a grid row at all.
                    WIsencao = BuscaCodIsencao(WCod_Isencao)
                End If
                ' A situacao starting with "2" zeroes WValorAgua but leaves WValorEsgoto and
                ' WValorExpediente as they are.
                If Mid(situacao, 1, 1) = "2" And WValorAgua > 0 Then
                    WValorAgua = 0
                End If
                ' Service charges are the sum of the non-deleted tb_agua_os_parcelas due in this
                ' year and month, or 0 when there are none.
                WValorServicos = BuscaValorServico(exercicio, mes, WCadastro)
                ' When WConsumo lies inside the inclusive range, WValorAgua, WValorEsgoto and
                ' WValorExpediente are moved to the Isento totals and zeroed, while WValorServicos
                ' stays billable. Example: with a range of 0 to 10, WConsumo 10 is exempt and 11
                ' is not.
                If wIsencaoConsumo = "S" Then
                    If WConsumo >= wIsencaoConsumoIni And WConsumo <= wIsencaoConsumoFin Then
                        WIsencaoAguaTot = WValorAgua
                        WIsencaoEsgotoTot = WValorEsgoto
                        WIsencaoServicosTot = WValorExpediente
                        WValorAgua = 0
                        WValorEsgoto = 0
                        WValorExpediente = 0
                        wLeiDescIsencao = wLeiIsencao
                    Else
                        wLeiDescIsencao = ""
                        WIsencaoAguaTot = 0
                        WIsencaoEsgotoTot = 0
                        WIsencaoServicosTot = 0
                    End If
                End If
                ' Only these labels count as not exempt; any other WIsencao text keeps the
                ' connection out of the grid. In VB a Nothing string compares equal to "", so the
                ' Nothing and empty tests match the same values.
                If WIsencao = "3 - Não Isentar" Or WIsencao = "" Or WIsencao = "Nao Isento" Or WIsencao = "Não Isento" Or WIsencao = "Não isento" Or WIsencao = Nothing Or WIsencao = "NORMAL" Then
                    ' A row is also added when every amount is zero but the consumption exemption
                    ' period is active, so exempted connections still appear in the grid.
                    If WValorAgua > 0 Or WValorEsgoto > 0 Or WValorExpediente > 0 Or WValorServicos > 0 Or wIsencaoConsumo = "S" Then
                        ' Credit is looked up only when GerarCredito turned it on; otherwise
                        ' WCredito stays at the 0 set at the top of the loop.
                        If ArrayCredito(0) = "S" Then
                            WCredito = BuscaCredito(WCadastro, exercicio, mes, ArrayCredito(1), ArrayCredito(2))
                        End If
                        Wtotal = WValorAgua + WValorEsgoto + WValorExpediente + WValorServicos
                        ' The credit is capped at the bill total: 80.00 of credit on a 50.00 total
                        ' keeps 50.00 as WCredito and puts 30.00 in WDifReais.
                        If WCredito > Wtotal Then
                            WDifReais = WCredito - Wtotal
                            WCredito = WCredito - WDifReais
                        Else
                            WDifReais = 0
                        End If
                        ' The grid total is the sum of the four amounts before any credit, and the
                        ' credit goes in its own column. WMultaJuros is 0 here, and the logradouro
                        ' column receives 0.
                        AdicionaItem(exercicio, mes, WCadastro, WValorAgua + WValorEsgoto + WValorExpediente + WValorServicos, _
                                     wVencimentoConta, WValorAgua, WValorEsgoto, WValorExpediente, WValorServicos, WCredito, WMultaJuros, _
                                     0, WConsumo)
                    End If
                End If
145:            LimparVariaveis()
                ' DoEvents keeps the form responsive during long runs. It also lets other form
                ' events run between connections.
                My.Application.DoEvents()
            Next row
            conn.Close()
            Status = "Concluído com Sucesso!"
        Catch ex As Exception
            conn.Close()
            Status = "erro no cadastro: " & WCadastro & " - " & ex.Message
        End Try
        Return Status
    End Function
    ''' <summary>
    ''' Appends one DtGrid row of 13 text cells in this order: exercicio, mes, cadastro, total,
    ''' vencimento, agua, esgoto, expediente, servicos, credito, multa, logradouro, consumo. This
    ''' order matches the AlimentaGrid headers. GerarFinanceiro and DeletaFinan read grid cells by
    ''' index, so reordering these cells changes what those methods write.
    ''' </summary>
    Public Sub AdicionaItem(exercicio As Integer, mes As Integer, cadastro As Integer, total As Decimal, vencimento As String, agua As Decimal, esgoto As Decimal, expediente As Decimal, servicos As Decimal, credito As Decimal, multa As String, logradouro As String, consumo As Integer)
        Dim comando As New DataGridViewRow
        Dim cexercicio, cmes, ccadastro, cvencimento, ctotal, cagua, cesgoto, cexpediente, cservicos, ccredito, cmulta As New DataGridViewTextBoxCell
        Dim cMlogradouro, cMconsumo As New DataGridViewTextBoxCell
        With cexercicio
            .Value = exercicio
            comando.Cells.Add(cexercicio)
        End With
        With cmes
            .Value = mes
            comando.Cells.Add(cmes)
        End With
        With ccadastro
            .Value = cadastro
            comando.Cells.Add(ccadastro)
        End With
        With ctotal
            .Value = total
            comando.Cells.Add(ctotal)
        End With
        With cvencimento
            .Value = vencimento
            comando.Cells.Add(cvencimento)
        End With
        With cagua
            .Value = agua
            comando.Cells.Add(cagua)
        End With
        With cesgoto
            .Value = esgoto
            comando.Cells.Add(cesgoto)
        End With
        With cexpediente
            .Value = expediente
            comando.Cells.Add(cexpediente)
        End With
        With cservicos
            .Value = servicos
            comando.Cells.Add(cservicos)
        End With
        With ccredito
            .Value = credito
            comando.Cells.Add(ccredito)
        End With
        With cmulta
            .Value = multa
            comando.Cells.Add(cmulta)
        End With
        With cMlogradouro
            .Value = logradouro
            comando.Cells.Add(cMlogradouro)
        End With
        With cMconsumo
            .Value = consumo
            comando.Cells.Add(cMconsumo)
        End With
        FrmCalculo_Agua_Simulacao.DtGrid.Rows.Add(comando)
        comando = Nothing
    End Sub
    ''' <summary>
    ''' Returns referencia from the tb_ufm row for exercicio and mes. A missing row shows a warning
    ''' and returns 0, and a null referencia or any exception also returns 0.
    ''' CalculaFaixaValoresCobrancaFixa reads 0 as "apply no UFM percentage".
    ''' </summary>
    Public Function BuscaUFMCompetencia(exercicio As Integer, mes As Integer)
        Try
            Dim WValorUFM As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_ufm where exercicio = @exercicio and mes=@mes", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then
                MsgBox("ATENÇÃO!!! Favor Cadastrar UFM para essa Competência!")
                Return 0
            End If
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("referencia")) Then
                    WValorUFM = .Item("referencia")
                Else
                    WValorUFM = 0
                End If
            End With
            Return WValorUFM
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Sums valor over the connection's non-deleted tb_agua_os_parcelas due in ano and mes. SUM
    ''' over no rows returns one row holding NULL, so the IsDBNull test is what yields 0 in that
    ''' case; errors also return 0.
    ''' </summary>
    Public Function BuscaValorServico(ano As Integer, mes As Integer, ligacao As Double)
        Dim wValor As Decimal = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor) from tb_agua_os_parcelas where ano_vencimento = @ano and mes_vencimento=@mes and " & _
                                                   "cadastro_ligacao=@cadastro and dtexclusao is null", conn)
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = ligacao
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    If Not IsDBNull(.Item(0)) Then
                        wValor = .Item(0)
                    End If
                End With
            End If
            Return wValor
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the consumption exemption active on the first day of ano and mes. The text ano-mes-01
    ''' is built without padding the month (mes 3 gives ano-3-01) and is converted to the Date
    ''' parameter. Only the first returned row is used, and with no ORDER BY the choice among
    ''' overlapping periods is left to the server. Null lei_decreto or bounds keep their previous
    ''' values, and no row clears the flag. Exceptions only show a message and leave the fields as
    ''' they were.
    ''' </summary>
    Public Sub BuscaIsencaoAgua(ano As Integer, mes As Integer)
        Dim WTotal As String = ""
        Try
            Dim wdata As String = ano & "-" & mes & "-" & "01"
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("SELECT * from tb_agua_isencao where data_exclusao is null and @wdata BETWEEN periodo_ini and periodo_fin", conn)
            da.SelectCommand.Parameters.Add("@wdata", SqlDbType.Date).Value = wdata
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    If Not IsDBNull(.Item("lei_decreto")) Then
                        wLeiIsencao = .Item("lei_decreto")
                    End If
                    If Not IsDBNull(.Item("consumo_ini")) Then
                        wIsencaoConsumoIni = .Item("consumo_ini")
                    End If
                    If Not IsDBNull(.Item("consumo_fin")) Then
                        wIsencaoConsumoFin = .Item("consumo_fin")
                    End If
                    wIsencaoConsumo = "S"
                End With
            Else
                wIsencaoConsumo = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the observacao of the tb_tipoisencao row for codigo and codigo_sistema, or "" when
    ''' that column is null. A missing row makes Rows(0) throw, and the method then returns 0.
    ''' </summary>
    Public Function BuscaIsencao(codigo_isencao As Integer, cod_sistema As Integer)
        Dim retorno As String = ""
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@cod_sistema", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo_isencao
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds)
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("observacao")) Then
                    retorno = .Item("observacao")
                End If
            End With
            Return retorno
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Resets the per-connection fields at the end of each CalcularAgua iteration, skipped
    ''' connections included. This is needed because the excess helpers add to WValorAgua and
    ''' WValorEsgoto, and because nullable columns such as codigo_isencao and vencimento_opc are
    ''' copied only when present. The Isento totals and the exemption range are not reset here.
    ''' </summary>
    Public Sub LimparVariaveis()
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
    ''' Inserts one tb_calculo_agua row with the given amounts, the exempt amounts, WkCodUsuario and
    ''' the current time. It uses its own connection built from StringConexao, separate from the
    ''' shared conn. The Finally closes that connection even when the insert throws, and the
    ''' exception still reaches the caller. The parameter size limits observacao to 255 characters.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal valor_agua As Decimal, _
                             ByVal valor_esgoto As Decimal, ByVal valor_expediente As Decimal, ByVal valor_servicos As Decimal, _
                             ByVal vencimento As Date, ByVal consumo As Integer, _
                             ByVal codigo_cobranca As Integer, ByVal credito As Decimal, ByVal multajuros As Decimal, observacao As String, _
                             ByVal valor_agua_isento As Decimal, ByVal valor_esgoto_isento As Decimal, _
                             ByVal valor_expediente_isento As Decimal, ByVal valor_servicos_isento As Decimal)

        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim comm As SqlCommand = New SqlCommand("", conn)
        comm.CommandText = "INSERT INTO tb_calculo_agua(exercicio,mes,cadastro," & _
                            "valor_agua,valor_esgoto,valor_expediente,valor_servicos," & _
                            "vencimento,data,usuario,consumo,codigo_cobranca,credito,multajuros,observacao," & _
                            "valor_agua_isento,valor_esgoto_isento,valor_expediente_isento,valor_servicos_isento) VALUES " & _
                            "(@exercicio,@mes,@cadastro,@valor_agua,@valor_esgoto,@valor_expediente,@valor_servicos," & _
                            "@vencimento,@data,@usuario,@consumo,@codigo_cobranca,@credito,@multajuros,@observacao," & _
                            "@valor_agua_isento,@valor_esgoto_isento,@valor_expediente_isento,@valor_servicos_isento)"
        comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        comm.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
        comm.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
        comm.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente
        comm.Parameters.Add("@valor_servicos", SqlDbType.Decimal).Value = valor_servicos
        comm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        comm.Parameters.Add("@data", SqlDbType.DateTime).Value = Now()
        comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comm.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
        comm.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = codigo_cobranca
        comm.Parameters.Add("@credito", SqlDbType.Decimal).Value = credito
        comm.Parameters.Add("@multajuros", SqlDbType.Decimal).Value = multajuros
        comm.Parameters.Add("@observacao", SqlDbType.VarChar, 255).Value = observacao
        comm.Parameters.Add("@valor_agua_isento", SqlDbType.Decimal).Value = valor_agua_isento
        comm.Parameters.Add("@valor_esgoto_isento", SqlDbType.Decimal).Value = valor_esgoto_isento
        comm.Parameters.Add("@valor_expediente_isento", SqlDbType.Decimal).Value = valor_expediente_isento
        comm.Parameters.Add("@valor_servicos_isento", SqlDbType.Decimal).Value = valor_servicos_isento
        conn.Open()
        Try
            comm.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Prices by tb_cobranca_agua code: WValorAgua and WValorEsgoto are the consumption times the
    ''' row's unit values, and WValorExpediente is the row's fee. Codes 40 and 41 bill nothing up to
    ''' 15 and the whole consumption above it, so 15 gives 0 and 20 at 1.50 gives 30.00. A missing
    ''' row makes Rows(0) throw to the caller.
    ''' </summary>
    Public Function CalculaCod_Cobranca(ByVal exercicio As Integer, ByVal consumo As Integer, ByVal codigo_cobranca As Integer)
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select  * from tb_cobranca_agua where exercicio = " & exercicio & " and codigo = " & codigo_cobranca & "", conn)
        da.Fill(ds)
        With ds.Tables(0).Rows(0)
            If codigo_cobranca = 40 Or codigo_cobranca = 41 Then
                If consumo > 15 Then
                    WValorAgua = consumo * .Item("valor_agua")
                    WValorEsgoto = consumo * .Item("valor_esgoto")
                Else
                    WValorAgua = 0
                    WValorEsgoto = 0
                End If
            Else
                WValorAgua = consumo * .Item("valor_agua")
                WValorEsgoto = consumo * .Item("valor_esgoto")
            End If
            WValorExpediente = .Item("valor_expediente")
        End With
        conn.Close()
        Return WQtdMinimo
    End Function
    ''' <summary>
    ''' Prices from tb_agua_faixa_valores using the first character of categoria. The 'Valor Fixo'
    ''' row gives a fixed amount up to its limite_fin. All consumption above that is charged at the
    ''' price of the 'M³' row with the smallest limite_fin not below the consumption. Example: 20.00
    ''' fixed up to 10, consumption 15 and a band price of 2.50 give 20.00 + 5 × 2.50 = 32.50.
    ''' Unless esgoto starts with "2", WkCodFirma 114 sets WValorEsgoto to 20% of that (6.50), and
    ''' other firms sum the two valor_esgoto columns.
    ''' </summary>
    Public Function CalculaFaixaValores(ByVal exercicio As Integer, ByVal categoria As String, ByVal consumo As Integer, esgoto As String)
        Dim arrCategoria As New ArrayList
        categoria = Mid(categoria, 1, 1)
        Dim limite_inicial, limite_fin As Decimal
        Dim wvalor, wvalor_esgoto, calculo, calculo_esgoto As Decimal
        Dim wgranula, wgranula_esgoto As Decimal
        wvalor = 0
        wvalor_esgoto = 0
        calculo = 0
        calculo_esgoto = 0
        wgranula = 0
        wgranula_esgoto = 0
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_agua_faixa_valores where exercicio = " & exercicio & " and " & _
                                               "categoria = @categoria and tipo_cobranca = 'Valor Fixo' ", conn)
        da.SelectCommand.Parameters.Add("@categoria", SqlDbType.BigInt).Value = categoria
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            With ds.Tables(0).Rows(0)
                limite_fin = .Item("limite_fin")
                wvalor = .Item("valor")
                wvalor = Round(wvalor, 2)
                wvalor_esgoto = .Item("valor_esgoto")
                wvalor_esgoto = Round(wvalor_esgoto, 2)
            End With
        Else
            ' With no fixed row, limite_fin stays 0, so after the warning any positive consumption
            ' is priced entirely at the per-unit band.
            MsgBox("Erro no cadastramento minimo da faixa de valores!")
        End If
        conn.Close()
        ' Only consumption strictly above limite_fin reaches the band price; at exactly limite_fin
        ' the fixed amount alone applies.
        If consumo > limite_fin Then
            wgranula = (consumo - limite_fin)
            Dim ds2 As New DataSet
            Dim da2 As New SqlClient.SqlDataAdapter("Select top 1 *  from tb_agua_faixa_valores where exercicio = " & exercicio & " and " & _
                                                    "categoria = @categoria and tipo_cobranca = 'M³' and limite_fin >=@limite order by limite_fin", conn)
            da2.SelectCommand.Parameters.Add("@categoria", SqlDbType.BigInt).Value = categoria
            da2.SelectCommand.Parameters.Add("@limite", SqlDbType.Decimal).Value = consumo
            da2.Fill(ds2)
            If ds2.Tables(0).Rows.Count > 0 Then
                With ds2.Tables(0).Rows(0)
                    calculo = .Item("valor")
                    calculo = wgranula * Round(calculo, 2)
                    calculo_esgoto = .Item("valor_esgoto")
                    calculo_esgoto = wgranula * Round(calculo_esgoto, 2)
                End With
            Else
                MsgBox("Erro no cadastramento da faixa de valores!")
            End If
        End If
        WValorAgua = wvalor + calculo
        If Mid(esgoto, 1, 1) <> "2" Then
            If WkCodFirma = 114 Then
                WValorEsgoto = Round((WValorAgua * 20) / 100, 2)
            Else
                WValorEsgoto = wvalor_esgoto + calculo_esgoto
            End If
        End If
        arrCategoria.Add(WValorAgua)
        arrCategoria.Add(WValorEsgoto)
        Return arrCategoria
    End Function
    ''' <summary>
    ''' Progressive pricing over the tb_cobranca_agua rows of the category's first character that
    ''' start at or below the consumption, in consumo_maximo order. Each band fully passed
    ''' contributes its width (consumo_maximo - consumo_minimo + 1), and the last band takes the
    ''' remainder. Example: bands 0-10 at 1.00, 11-20 at 2.00 and 21-30 at 3.00 with consumption 25
    ''' give 11 × 1.00 + 10 × 2.00 + 4 × 3.00 = 43.00. One detail row is written per band.
    ''' </summary>
    Public Function CalculaFaixaValoresCobranca(ByVal exercicio As Integer, mes As Integer, ByVal cadastro As Double, ByVal categoria As String, ByVal consumo As Decimal, esgoto As String, economias As Integer)
        Dim arrCategoria As New ArrayList
        categoria = Mid(categoria, 1, 1)
        Dim limite_inicial, limite_fin As Decimal
        Dim wvalor, wvalor_esgoto, calculo, calculo_esgoto, wvlr_agua, wvlr_esgoto As Decimal
        Dim wgranula, wgranula_esgoto As Decimal
        wvalor = 0
        wvalor_esgoto = 0
        calculo = 0
        calculo_esgoto = 0
        wgranula = 0
        wgranula_esgoto = 0
        wvlr_agua = 0
        wvlr_esgoto = 0
        ' opção de fracionamento de cálculo dia
        Dim wConsumoFinal As Decimal = consumo
        ' qtd de dias de utilização
        Dim QtdDias As Integer = 0
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim wDiaEconomia As String = ""
        ' With more than one economia, a consumption above the first band's maximum is split
        ' evenly. The split value also selects the bands, and the totals are multiplied back and
        ' rounded. Example: 30 over 2 economias with a first band ending at 10 prices 15 and
        ' doubles the result, while 8 over 2 is priced whole.
        If economias > 1 Then
            QtdDias = PrimeiraFaixa(exercicio, categoria)
            If consumo > QtdDias And economias > 1 Then
                consumo = consumo / economias
                wConsumoFinal = consumo
                wDiaEconomia = "S"
            End If
        End If
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cobranca_agua where exercicio = " & exercicio & " and " & _
                                               "codigo = @categoria and consumo_minimo <=@limite order by consumo_maximo", conn)
        da.SelectCommand.Parameters.Add("@categoria", SqlDbType.BigInt).Value = categoria
        da.SelectCommand.Parameters.Add("@limite", SqlDbType.Decimal).Value = consumo
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                wvlr_agua = row.Item("valor_agua")
                wvlr_esgoto = row.Item("valor_esgoto")
                If consumo > row.Item("consumo_maximo") Then
                    wgranula = (row.Item("consumo_maximo") - row.Item("consumo_minimo")) + 1
                    wConsumoFinal = wConsumoFinal - wgranula
                Else
                    wgranula = wConsumoFinal
                End If
                calculo += wgranula * Round(wvlr_agua, 2)
                calculo_esgoto += wgranula * Round(wvlr_esgoto, 2)
                ' Convert.ToInt32 rounds half to even, so a split quantity of 12.5 is recorded as
                ' 12 in the detail row while the amounts use the exact 12.5.
                GravarCobrancaDet(exercicio, mes, categoria, cadastro, row.Item("consumo_minimo"), row.Item("consumo_maximo"), row.Item("valor_agua"), row.Item("valor_esgoto"), row.Item("valor_expediente"), Convert.ToInt32(wgranula), wgranula * Round(row.Item("valor_agua"), 2), wgranula * Round(row.Item("valor_esgoto"), 2), wgranula * Round(row.Item("valor_expediente"), 2))
            Next
        Else
            MsgBox("Erro no cadastramento da faixa de valores! Categoria: " & categoria & " Cadastro:" & cadastro)
        End If
        If wDiaEconomia = "" Then
            arrCategoria.Add(calculo)
            arrCategoria.Add(calculo_esgoto)
        Else
            calculo = Round(calculo * economias, 2)
            calculo_esgoto = Round(calculo_esgoto * economias, 2)
            arrCategoria.Add(calculo)
            arrCategoria.Add(calculo_esgoto)
        End If
        Return arrCategoria
    End Function
    ''' <summary>
    ''' Picks the tb_cobranca_agua row whose range contains the consumption and charges the whole
    ''' consumption at its unit price. When the month's UFM is non-zero, only that percentage of the
    ''' amount is kept. Example: 12 at 0.50 gives 6.00, and a UFM of 80 turns it into 4.80. The
    ''' second item is half of that amount, and the row's fee comes back as a third item. If several
    ''' rows match, the last one's values are returned.
    ''' </summary>
    Public Function CalculaFaixaValoresCobrancaFixa(ByVal exercicio As Integer, mes As Integer, ByVal cadastro As Double, ByVal categoria As String, ByVal consumo As Decimal, esgoto As String, economias As Integer)
        Dim arrCategoria As New ArrayList
        categoria = Mid(categoria, 1, 1)
        Dim limite_inicial, limite_fin As Decimal
        Dim wvalor, wvalor_esgoto, calculo, calculo_esgoto, wvlr_agua, wvlr_esgoto, wvlr_expediente As Decimal
        Dim wgranula, wgranula_esgoto As Decimal
        Dim wvlr_expe_excesso As Decimal
        wvalor = 0
        wvalor_esgoto = 0
        calculo = 0
        calculo_esgoto = 0
        wgranula = 0
        wgranula_esgoto = 0
        wvlr_agua = 0
        wvlr_esgoto = 0
        wvlr_expe_excesso = 0
        ' opção de fracionamento de cálculo dia
        Dim wConsumoFinal As Decimal = consumo
        ' qtd de dias de utilização
        Dim QtdDias As Integer = 0
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim wDiaEconomia As String = ""
        Dim wUfm As Decimal = BuscaUFMCompetencia(exercicio, mes)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cobranca_agua where exercicio = " & exercicio & " and " & _
                                               "codigo = @categoria and consumo_minimo <= @limite and consumo_maximo >= @limite", conn)
        da.SelectCommand.Parameters.Add("@categoria", SqlDbType.BigInt).Value = categoria
        da.SelectCommand.Parameters.Add("@limite", SqlDbType.Decimal).Value = consumo
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                wvlr_agua = row.Item("valor_agua")
                wvlr_esgoto = row.Item("valor_esgoto")
                wvlr_expediente = row.Item("valor_expediente")
                calculo = consumo * Round(wvlr_agua, 2)
                ' Aqui Aplica % da UFM
                If wUfm <> 0 Then
                    calculo = Round(((calculo * wUfm) / 100), 2)
                End If
                calculo_esgoto = Round((calculo * 50) / 100, 2)
                wvlr_expe_excesso = wvlr_expediente
                wgranula = consumo
                GravarCobrancaDet(exercicio, mes, categoria, cadastro, row.Item("consumo_minimo"), row.Item("consumo_maximo"), row.Item("valor_agua"), row.Item("valor_esgoto"), row.Item("valor_expediente"), Convert.ToInt32(wgranula), wgranula * Round(row.Item("valor_agua"), 2), wgranula * Round(row.Item("valor_esgoto"), 2), wgranula * Round(row.Item("valor_expediente"), 2))
            Next
        Else
            MsgBox("Erro no cadastramento da faixa de valores! Categoria: " & categoria & " Cadastro:" & cadastro)
        End If
        If wDiaEconomia = "" Then
            arrCategoria.Add(calculo)
            arrCategoria.Add(calculo_esgoto)
            arrCategoria.Add(wvlr_expe_excesso)
        Else
            calculo = Round(calculo * economias, 2)
            calculo_esgoto = Round(calculo_esgoto * economias, 2)
            arrCategoria.Add(calculo)
            arrCategoria.Add(calculo_esgoto)
        End If
        Return arrCategoria
    End Function
    ''' <summary>
    ''' Same band walk as CalculaFaixaValoresCobranca, except that the first band is charged its
    ''' unit price once as a flat amount, not per unit. With bands 0-10 at 1.00, 11-20 at 2.00 and
    ''' 21-30 at 3.00 and consumption 25, the result is 1.00 + 10 × 2.00 + 4 × 3.00 = 33.00. The
    ''' flat case is chosen when both running totals are still zero, so a first band priced at zero
    ''' makes the next band flat too.
    ''' </summary>
    Public Function CalculaFaixaValoresCobrancaSyvolin(ByVal exercicio As Integer, mes As Integer, ByVal cadastro As Double, ByVal categoria As String, ByVal consumo As Decimal, esgoto As String, economias As Integer)
        Dim arrCategoria As New ArrayList
        categoria = Mid(categoria, 1, 1)
        Dim limite_inicial, limite_fin As Decimal
        Dim wvalor, wvalor_esgoto, calculo, calculo_esgoto, wvlr_agua, wvlr_esgoto As Decimal
        Dim wgranula, wgranula_esgoto As Decimal
        wvalor = 0
        wvalor_esgoto = 0
        calculo = 0
        calculo_esgoto = 0
        wgranula = 0
        wgranula_esgoto = 0
        wvlr_agua = 0
        wvlr_esgoto = 0
        ' opção de fracionamento de cálculo dia
        Dim wConsumoFinal As Decimal = consumo
        ' qtd de dias de utilização
        Dim QtdDias As Integer = 0
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim wDiaEconomia As String = ""
        If economias > 1 Then
            QtdDias = PrimeiraFaixa(exercicio, categoria)
            If consumo > QtdDias And economias > 1 Then
                consumo = consumo / economias
                wConsumoFinal = consumo
                wDiaEconomia = "S"
            End If
        End If
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cobranca_agua where exercicio = " & exercicio & " and " & _
                                               "codigo = @categoria and consumo_minimo <=@limite order by consumo_maximo", conn)
        da.SelectCommand.Parameters.Add("@categoria", SqlDbType.BigInt).Value = categoria
        da.SelectCommand.Parameters.Add("@limite", SqlDbType.Decimal).Value = consumo
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                wvlr_agua = row.Item("valor_agua")
                wvlr_esgoto = row.Item("valor_esgoto")
                If consumo > row.Item("consumo_maximo") Then
                    wgranula = (row.Item("consumo_maximo") - row.Item("consumo_minimo")) + 1
                    wConsumoFinal = wConsumoFinal - wgranula
                Else
                    wgranula = wConsumoFinal
                End If
                If calculo = 0 And calculo_esgoto = 0 Then
                    calculo = Round(wvlr_agua, 2)
                    calculo_esgoto = Round(wvlr_esgoto, 2)
                Else
                    calculo += wgranula * Round(wvlr_agua, 2)
                    calculo_esgoto += wgranula * Round(wvlr_esgoto, 2)
                End If
                GravarCobrancaDet(exercicio, mes, categoria, cadastro, row.Item("consumo_minimo"), row.Item("consumo_maximo"), row.Item("valor_agua"), row.Item("valor_esgoto"), row.Item("valor_expediente"), Convert.ToInt32(wgranula), wgranula * Round(row.Item("valor_agua"), 2), wgranula * Round(row.Item("valor_esgoto"), 2), wgranula * Round(row.Item("valor_expediente"), 2))
            Next
        Else
            MsgBox("Erro no cadastramento da faixa de valores! Categoria: " & categoria & " Cadastro:" & cadastro)
        End If
        If wDiaEconomia = "" Then
            arrCategoria.Add(calculo)
            arrCategoria.Add(calculo_esgoto)
        Else
            calculo = Round(calculo * economias, 2)
            calculo_esgoto = Round(calculo_esgoto * economias, 2)
            arrCategoria.Add(calculo)
            arrCategoria.Add(calculo_esgoto)
        End If
        Return arrCategoria
    End Function
    ''' <summary>
    ''' Returns the smallest consumo_maximo among the tb_cobranca_agua rows of the code. The callers
    ''' use it as the threshold above which consumption is split by economias. No row, or any error,
    ''' returns 0, so any positive consumption then counts as above the threshold.
    ''' </summary>
    Public Function PrimeiraFaixa(ByVal Exercicio As Integer, ByVal categoria As Integer)
        Try
            Dim conn As New SqlClient.SqlConnection(StringConexao)
            Dim consumo_limite As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cobranca_agua where exercicio = " & Exercicio & " " & _
                                                   "and codigo = " & categoria & "order by consumo_maximo", conn)
            da.Fill(ds)
            With ds.Tables(0).Rows(0)
                consumo_limite = .Item("consumo_maximo")
            End With
            conn.Close()
            Return consumo_limite
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Inserts a tb_calculo_agua_detalhe row without a column list, so the table must have exactly
    ''' these thirteen columns in this order; adding or reordering a column breaks the insert or
    ''' shifts the values.
    ''' </summary>
    Public Sub GravarCobrancaDet(ByVal exercicio As Integer, ByVal mes As Integer, ByVal categoria As Integer, ByVal cadastro As Double, ByVal faixa_ini As Integer, _
                                     ByVal faixa_fin As Integer, ByVal agua As Decimal, ByVal esgoto As Decimal, ByVal expediente As Decimal, _
                                     ByVal utilizado As Integer, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_expediente As Decimal)
        Dim COMANDO As New SqlCommand("", conn)
        COMANDO.CommandText = "INSERT INTO tb_calculo_agua_detalhe" & _
                                " VALUES (@exercicio, @mes, @categoria, @cadastro, @faixa_ini, @faixa_fin," & _
                                        " @agua , @esgoto, @expediente, @utilizado, @valor_agua, @valor_esgoto, @valor_expediente)"
        COMANDO.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        COMANDO.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        COMANDO.Parameters.Add("@categoria", SqlDbType.Int).Value = categoria
        COMANDO.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        COMANDO.Parameters.Add("@faixa_ini", SqlDbType.Int).Value = faixa_ini
        COMANDO.Parameters.Add("@faixa_fin", SqlDbType.Int).Value = faixa_fin
        COMANDO.Parameters.Add("@agua", SqlDbType.Decimal).Value = agua
        COMANDO.Parameters.Add("@esgoto", SqlDbType.Decimal).Value = esgoto
        COMANDO.Parameters.Add("@expediente", SqlDbType.Decimal).Value = expediente
        COMANDO.Parameters.Add("@utilizado", SqlDbType.Int).Value = utilizado
        COMANDO.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
        COMANDO.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
        COMANDO.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDO.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Removes every detail row for exercicio, mes and cadastro so that a band helper can write a
    ''' fresh set.
    ''' </summary>
    Public Sub DeletaCobrancaDet(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim COMANDO As New SqlCommand("", conn)
        COMANDO.CommandText = "delete from tb_calculo_agua_detalhe WHERE exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDO.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Returns consumo_minimo of the first tb_cobranca_agua row for the code, converted to Int32
    ''' (half to even, so 10.5 gives 10) and returned as Decimal. A missing row throws to the
    ''' caller.
    ''' </summary>
    Public Function cobranca_consumo_arbitrado(ByVal exercicio As Integer, ByVal codigo_cobranca As Integer)
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim quantidade As Decimal = 0
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select  * from tb_cobranca_agua where exercicio = " & exercicio & " and " & _
                                               "codigo = " & codigo_cobranca & "", conn)
        da.Fill(ds)
        With ds.Tables(0).Rows(0)
            quantidade = .Item("consumo_minimo")
            quantidade = Convert.ToInt32(quantidade)
        End With
        conn.Close()
        Return quantidade
    End Function
    ''' <summary>
    ''' Chooses one tb_cadminimo_agua row for the exercicio by WkCodFirma and sets the base amounts
    ''' by WCategoria. With quantities 10, 20 and 30 and consumption 25, the default rule picks the
    ''' largest quantity not above the consumption (20). WkCodFirma 22222 picks the smallest
    ''' quantity not below it (30), and WkCodFirma 113, 16 and 22 pick the largest overall (30). The
    ''' chosen quantity is stored in WQtdMinimo and returned.
    ''' </summary>
    Public Function CalculaMinimo(ByVal exercicio As Integer, ByVal consumo As Integer, wcadastro As Double)
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim strQuantidade As String = ""
        If WkCodFirma = 22222 Then
            strQuantidade = "Select top 1 * from tb_cadminimo_agua where exercicio = " & exercicio & " and quantidade >= " & consumo & " " & _
                                "order by quantidade"
        Else
            If WkCodFirma = 113 Or WkCodFirma = 16 Or WkCodFirma = 22 Then
                strQuantidade = "Select top 1 * from tb_cadminimo_agua where exercicio = " & exercicio & " " & _
                                "order by quantidade desc"
            Else
                strQuantidade = "Select top 1 * from tb_cadminimo_agua where exercicio = " & exercicio & " and quantidade <= " & consumo & " " & _
                         "order by quantidade desc"
            End If
        End If
        Dim da As New SqlClient.SqlDataAdapter(strQuantidade, conn)
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            With ds.Tables(0).Rows(0)
                ' The category is matched by its first character or its full name: 0 or
                ' RESIDENCIAL, 1 or COMERCIAL, 2 or INDUSTRIAL, and 6 or PÚBLICA, which reuses the
                ' comercial columns. Any other category leaves WValorAgua and WValorEsgoto
                ' unchanged, and null columns give 0.
                If Mid(WCategoria, 1, 1) = "0" Or WCategoria = "RESIDENCIAL" Then
                    If Not IsDBNull(.Item("valor_agua_resid")) Then
                        WValorAgua = .Item("valor_agua_resid").ToString
                    Else
                        WValorAgua = 0
                    End If
                    If Not IsDBNull(.Item("valor_esgoto_resid")) Then
                        WValorEsgoto = .Item("valor_esgoto_resid").ToString
                    Else
                        WValorEsgoto = 0
                    End If
                End If
                If Mid(WCategoria, 1, 1) = "1" Or WCategoria = "COMERCIAL" Then
                    If Not IsDBNull(.Item("valor_agua_comercial")) Then
                        WValorAgua = .Item("valor_agua_comercial").ToString
                    Else
                        WValorAgua = 0
                    End If
                    If Not IsDBNull(.Item("valor_esgoto_comercial")) Then
                        WValorEsgoto = .Item("valor_esgoto_comercial").ToString
                    Else
                        WValorEsgoto = 0
                    End If
                End If
                If Mid(WCategoria, 1, 1) = "2" Or WCategoria = "INDUSTRIAL" Then
                    If Not IsDBNull(.Item("valor_agua_industrial")) Then
                        WValorAgua = .Item("valor_agua_industrial").ToString
                    Else
                        WValorAgua = 0
                    End If
                    If Not IsDBNull(.Item("valor_esgoto_industrial")) Then
                        WValorEsgoto = .Item("valor_esgoto_industrial").ToString
                    Else
                        WValorEsgoto = 0
                    End If
                End If
                If Mid(WCategoria, 1, 1) = "6" Or WCategoria = "PÚBLICA" Then
                    If Not IsDBNull(.Item("valor_agua_comercial")) Then
                        WValorAgua = .Item("valor_agua_comercial").ToString
                    Else
                        WValorAgua = 0
                    End If
                    If Not IsDBNull(.Item("valor_esgoto_comercial")) Then
                        WValorEsgoto = .Item("valor_esgoto_comercial").ToString
                    Else
                        WValorEsgoto = 0
                    End If
                End If
                If Not IsDBNull(.Item("valor_expediente")) Then
                    WValorExpediente = .Item("valor_expediente")
                Else
                    WValorExpediente = 0
                End If
                WQtdMinimo = .Item("quantidade")
                ' For WkCodFirma 22 the row values are multiplied by the row quantity and rounded:
                ' 0.80 with quantity 10 gives 8.00.
                If WkCodFirma = 22 Then
                    WValorAgua = Round(WValorAgua * WQtdMinimo, 2)
                End If
                If WkCodFirma = 22 Then
                    WValorEsgoto = Round(WValorEsgoto * WQtdMinimo, 2)
                End If
            End With
        Else
            ' With no qualifying row, the warning names the connection and WQtdMinimo keeps its
            ' current value, which is what gets returned.
            MsgBox("Problemas no consumo do cadastro: " & wcadastro)
        End If
        conn.Close()
        Return WQtdMinimo
    End Function
    ''' <summary>
    ''' Adds the excess charge from the single tb_cadexcesso_agua band whose qtd_minima to
    ''' qtd_maxima range contains excesso. For WkCodFirma 22, only the units inside the band count
    ''' (excesso - qtd_minima + 1, or excesso - 50 above 50), and only WValorAgua grows; band 11-50
    ''' with excesso 30 counts 20. Other firms charge the whole excess to both amounts, so a
    ''' residential excess of 15 at 2.00 adds 30.00. When no band matches, nothing is added.
    ''' </summary>
    Public Sub CalculaExcesso(ByVal exercicio As Integer, ByVal excesso As Integer)
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cadexcesso_agua where exercicio = " & exercicio & " " & _
                                               "and qtd_minima <= " & excesso & " and qtd_maxima >= " & excesso & " order by qtd_minima", conn)
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            With ds.Tables(0).Rows(0)
                If WkCodFirma = 22 Then
                    If excesso > 50 Then
                        excesso = excesso - 50
                    Else
                        excesso = excesso - .Item("qtd_minima") + 1
                    End If
                    If Mid(WCategoria, 1, 1) = "0" Or WCategoria = "RESIDENCIAL" Then
                        WValorAgua = Round((.Item("valor_agua_resid").ToString * excesso) + WValorAgua, 2)
                    End If
                    If Mid(WCategoria, 1, 1) = "1" Or WCategoria = "COMERCIAL" Then
                        WValorAgua = Round((.Item("valor_agua_comercial").ToString * excesso) + WValorAgua, 2)
                    End If
                    If Mid(WCategoria, 1, 1) = "2" Or WCategoria = "INDUSTRIAL" Then
                        WValorAgua = Round((.Item("valor_agua_industrial").ToString * excesso) + WValorAgua, 2)
                    End If
                Else
                    If Mid(WCategoria, 1, 1) = "0" Then
                        WValorAgua = Round((.Item("valor_agua_resid").ToString * excesso) + WValorAgua, 2)
                        WValorEsgoto = Round((.Item("valor_esgoto_resid").ToString * excesso) + WValorEsgoto, 2)
                    End If
                    If Mid(WCategoria, 1, 1) = "1" Then
                        WValorAgua = Round((.Item("valor_agua_comercial").ToString * excesso) + WValorAgua, 2)
                        WValorEsgoto = Round((.Item("valor_esgoto_comercial").ToString * excesso) + WValorEsgoto, 2)
                    End If
                    If Mid(WCategoria, 1, 1) = "2" Then
                        WValorAgua = Round((.Item("valor_agua_industrial").ToString * excesso) + WValorAgua, 2)
                        WValorEsgoto = Round((.Item("valor_esgoto_industrial").ToString * excesso) + WValorEsgoto, 2)
                    End If
                    If Mid(WCategoria, 1, 1) = "6" Then
                        WValorAgua = Round((.Item("valor_agua_comercial").ToString * excesso) + WValorAgua, 2)
                        WValorEsgoto = Round((.Item("valor_esgoto_comercial").ToString * excesso) + WValorEsgoto, 2)
                    End If
                End If
            End With
        End If
        conn.Close()
    End Sub
    ''' <summary>
    ''' Spreads the excess across tb_cadexcesso_agua bands in qtd_minima order, adding each band's
    ''' share to both amounts and rounding after every band. For WkCodFirma 13 and 22, each band
    ''' passed counts its width and the band reaching the excess takes what is left: bands 1-10,
    ''' 11-20 and 21-50 with 25 give 10, 10 and 5. Other firms take qtd_maxima as the amount and
    ''' subtract it, so bands 1-10 and 11-20 with 25 give 10 and then 15.
    ''' </summary>
    Public Sub CalculaExcessoGraduando(ByVal exercicio As Integer, ByVal excesso As Integer)
        Dim ExcessoTemp As Integer
        Dim ExcessoTempSub As Integer
        ExcessoTemp = excesso
        ExcessoTempSub = excesso
        Dim conn As New SqlClient.SqlConnection(StringConexao)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadexcesso_agua where exercicio = " & exercicio & " " & _
                                               "order by qtd_minima", conn)
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                ' The loop stops after the band that absorbed the last of the excess, because that
                ' branch sets ExcessoTemp to 0.
                If ExcessoTemp = 0 Then Exit For
                If WkCodFirma = 13 Or WkCodFirma = 22 Then

                    If ExcessoTemp > row.Item("qtd_maxima") Then
                        excesso = row.Item("qtd_maxima") - row.Item("qtd_minima") + 1
                        ExcessoTempSub -= excesso
                    Else
                        excesso = ExcessoTempSub
                        ExcessoTemp = 0
                    End If
                Else
                    If ExcessoTemp > row.Item("qtd_maxima") Then
                        excesso = row.Item("qtd_maxima")
                        ExcessoTemp = ExcessoTemp - row.Item("qtd_maxima")
                    Else
                        excesso = ExcessoTemp
                        ExcessoTemp = 0
                    End If
                End If
                ' Only first characters 0, 1, 2 and 6 are priced here; a category given only by
                ' its full name adds nothing.
                If Mid(WCategoria, 1, 1) = "0" Then
                    WValorAgua = Round((row.Item("valor_agua_resid").ToString * excesso) + WValorAgua, 2)
                    WValorEsgoto = Round((row.Item("valor_esgoto_resid").ToString * excesso) + WValorEsgoto, 2)
                End If
                If Mid(WCategoria, 1, 1) = "1" Then
                    WValorAgua = Round((row.Item("valor_agua_comercial").ToString * excesso) + WValorAgua, 2)
                    WValorEsgoto = Round((row.Item("valor_esgoto_comercial").ToString * excesso) + WValorEsgoto, 2)
                End If
                If Mid(WCategoria, 1, 1) = "2" Then
                    WValorAgua = Round((row.Item("valor_agua_industrial").ToString * excesso) + WValorAgua, 2)
                    WValorEsgoto = Round((row.Item("valor_esgoto_industrial").ToString * excesso) + WValorEsgoto, 2)
                End If
                If Mid(WCategoria, 1, 1) = "6" Then
                    WValorAgua = Round((row.Item("valor_agua_comercial").ToString * excesso) + WValorAgua, 2)
                    WValorEsgoto = Round((row.Item("valor_esgoto_comercial").ToString * excesso) + WValorEsgoto, 2)
                End If
            Next
        End If
        conn.Close()
    End Sub
    ''' <summary>
    ''' Reads consumo of the month's tb_cadleitura_agua row through its own connection. When no row
    ''' exists ExecuteScalar gives Nothing, which converts to 0.
    ''' </summary>
    Public Function BuscaConsumo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Integer)
        Dim conexao1 As New SqlClient.SqlConnection(StringConexao)
        Dim comm1 As SqlCommand = New SqlCommand("", conn)
        comm1.CommandText = "Select consumo from tb_cadleitura_agua where exercicio = " & exercicio & " and " & _
                                                                            "mes = " & mes & " and cadastro = " & cadastro
        comm1.Connection = conexao1
        conexao1.Open()
        Dim consumo As Integer = comm1.ExecuteScalar
        conexao1.Close()
        Return consumo
    End Function
    ''' <summary>
    ''' Returns the observacao text for the code under codigo_sistema 1. With no row the result is
    ''' Nothing, which CalcularAgua's label test treats like "", meaning not exempt.
    ''' </summary>
    Public Function BuscaCodIsencao(ByVal codigo_isencao As Integer)
        Dim conexao1 As New SqlClient.SqlConnection(StringConexao)
        Dim comm1 As SqlCommand = New SqlCommand("", conn)
        comm1.CommandText = "Select observacao from tb_tipoisencao where codigo = " & codigo_isencao & " and " & _
                                                                            "codigo_sistema = " & 1
        comm1.Connection = conexao1
        conexao1.Open()
        Dim percentual As String = comm1.ExecuteScalar
        conexao1.Close()
        Return percentual
    End Function
    ''' <summary>
    ''' Returns codigo_anormalidade of the month's reading for the connection, or 0 when that column
    ''' is null.
    ''' </summary>
    Public Function BuscaAnormalidade(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Integer)
        Dim conexao1 As New SqlClient.SqlConnection(StringConexao)
        Dim comm1 As SqlCommand = New SqlCommand("", conn)
        comm1.CommandText = "Select codigo_anormalidade from tb_cadleitura_agua where exercicio = " & exercicio & " and " & _
                                                                            "mes = " & mes & " and cadastro = " & cadastro
        comm1.Connection = conexao1
        conexao1.Open()
        Dim anormalidade As String
        If IsDBNull(comm1.ExecuteScalar) Then
            anormalidade = 0
        Else
            anormalidade = comm1.ExecuteScalar
        End If
        conexao1.Close()
        Return anormalidade
    End Function
    ''' <summary>
    ''' Sets the width, header and alignment of columns 0 to 12 to match the cell order written by
    ''' AdicionaItem. The grid must already have at least 13 columns; otherwise the first missing
    ''' index throws and the remaining settings are skipped silently.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As String, logradouro As String, razao As String, rota As String)
        Try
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
    ''' <summary>
    ''' Sums valor_diferenca of the connection's unlaunched credits (credito_debito 'C', ano_lancado
    ''' null) dated strictly before the billed month, with vencimento_original inside the bounds.
    ''' Example: billing mes 5 counts credits of mes 1 to 4 of the same year and of any earlier
    ''' year, but not mes 5 itself. Errors and the absence of credits return 0.
    ''' CreditoGravaLancamento uses the same filter, so the two must be changed together.
    ''' </summary>
    Public Function BuscaCredito(ByVal ligacao As Double, exercicio As Integer, mes As Integer, vencimento_inicial As Date, vencimento_final As Date)
        Dim WTotal As Decimal = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor_diferenca) from tb_controle_debito_credito " & _
                                                   "where sistema=1 and credito_debito='C' and seqsistema=@cadastro " & _
                                                   "and (ano<@exercicio or (ano=@exercicio and mes<@mes)) " & _
                                                   " and ano_lancado is null and vencimento_original between @vencimento_inicial and " & _
                                                   "@vencimento_final", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = ligacao
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@vencimento_inicial", SqlDbType.Date).Value = vencimento_inicial
            da.SelectCommand.Parameters.Add("@vencimento_final", SqlDbType.Date).Value = vencimento_final
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    If Not IsDBNull(.Item(0)) Then
                        WTotal = .Item(0)
                    End If
                End With
            End If
            Return WTotal
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Marks the credits BuscaCredito would sum as launched into exercicio and mes (parcela 1,
    ''' cddivida and cdsubdivida 0) with the given due date, so later BuscaCredito calls no longer
    ''' count them. Returns "" or "Erro".
    ''' </summary>
    Public Function CreditoGravaLancamento(ByVal ligacao As Double, exercicio As Integer, mes As Integer, _
                                           vencimento As Date, vencimento_inicial As Date, vencimento_final As Date)
        Try
            Dim COMANDO As New SqlCommand("", conn)
            COMANDO.CommandText = "update tb_controle_debito_credito set ano_lancado=@exercicio,mes_lancado=@mes," & _
                                    "parcela_lancado=1,cddivida_lancado=0,cdsubdivida_lancado=0,vencimento=@vencimento where " & _
                                  "sistema=1 and credito_debito='C' and seqsistema=@cadastro " & _
                                  "and (ano<@exercicio or (ano=@exercicio and mes<@mes))" & _
                                  " and ano_lancado is null and vencimento_original between @vencimento_inicial and " & _
                                  "@vencimento_final"
            COMANDO.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = ligacao
            COMANDO.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            COMANDO.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            COMANDO.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            COMANDO.Parameters.Add("@vencimento_inicial", SqlDbType.Date).Value = vencimento_inicial
            COMANDO.Parameters.Add("@vencimento_final", SqlDbType.Date).Value = vencimento_final
            COMANDO.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            COMANDO.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts the rows of the key that are paid or inscribed in debt. A zero count means
    ''' DeletaFinanceiro would remove every row under the key.
    ''' </summary>
    Public Function VerificaPagamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, _
                                      ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim comm As New SqlCommand("", conn)
        comm.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & " and " & _
                                "ano = " & ano & " and mes = " & mes & " and " & _
                                "parcela = " & parcela & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida & " and (not pagamento is null or not data_inscricao_divida is null)"
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim resultado As Integer = comm.ExecuteScalar
        conn.Close()
        Return resultado
    End Function
    ''' <summary>
    ''' When the receivable of the key has no paid or inscribed row, clears the launch fields of
    ''' every 'C' credit of the connection dated before Exercicio and Mes, so BuscaCredito can count
    ''' them again where their vencimento_original fits. Unlike BuscaCredito, it neither requires
    ''' ano_lancado to be null nor checks vencimento_original, so credits launched into other months
    ''' are released too. Cadastro is converted to Double for the check, and a non-numeric value
    ''' throws.
    ''' </summary>
    Public Sub ExtornaCreditoConta(Exercicio As Integer, Mes As Integer, Cadastro As String, vencimento As Date)
        If VerificaPagamento(1, Cadastro, Exercicio, Mes, 1, 0, 0) = 0 Then
            Dim Comando As New SqlCommand("", conn)
            Comando.CommandText = "update tb_controle_debito_credito set ano_lancado=null,mes_lancado=null," & _
                                    "parcela_lancado=null,cddivida_lancado=null,cdsubdivida_lancado=null,vencimento=null where " & _
                                  "sistema=1 and credito_debito='C' and seqsistema=@cadastro " & _
                                  "and (ano<@exercicio or (ano=@exercicio and mes<@mes)) "
            Comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
            Comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = Exercicio
            Comando.Parameters.Add("@mes", SqlDbType.Int).Value = Mes
            Comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Comando.ExecuteNonQuery()
            conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Inserts one tb_controle_debito_credito movement with the current time and WkCodUsuario.
    ''' nossonumero is sent as text, and the parameter size limits observacao to 150 characters.
    ''' Returns "" on success or "Erro" on any exception.
    ''' </summary>
    Public Function GravarDebitoCreditoDif(ByVal wid_header As Double, ByVal seq_arquivo As Integer, ByVal credito_debito As String, ByVal contribuinte As Double, _
                                 ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, _
                                 ByVal cddivida As Integer, ByVal cdsubdivida As Integer, _
                                 ByVal nossonumero As Double, ByVal vencimento_original As Date, ByVal pagamento As Date, _
                                 ByVal credito As Date, ByVal valor_original As Decimal, ByVal valor_pago As Decimal, _
                                 ByVal valor_diferenca As Decimal, ByVal observacao As String)
        Try
            Dim COMANDO As New SqlCommand("", conn)
            COMANDO.CommandText = "INSERT INTO tb_controle_debito_credito" & _
                                    " (id_header_importa,seq_arquivo,credito_debito,data_operacao,usuario,contribuinte,sistema,seqsistema,ano," & _
                                    "mes,parcela,cddivida,cdsubdivida,nossonumero,vencimento_original,pagamento,credito," & _
                                    "valor_original,valor_pago,valor_diferenca,observacao) " & _
                                    "VALUES (@arquivo,@seq_arquivo,@credito_debito,@data_operacao,@usuario,@contribuinte,@sistema,@seqsistema,@ano," & _
                                    "@mes,@parcela,@cddivida,@cdsubdivida,@nossonumero,@vencimento_original,@pagamento,@credito," & _
                                    "@valor_original,@valor_pago,@valor_diferenca,@observacao)"
            COMANDO.Parameters.Add("@arquivo", SqlDbType.BigInt).Value = wid_header
            COMANDO.Parameters.Add("@seq_arquivo", SqlDbType.Int).Value = seq_arquivo
            COMANDO.Parameters.Add("@credito_debito", SqlDbType.VarChar, 1).Value = credito_debito
            COMANDO.Parameters.Add("@data_operacao", SqlDbType.DateTime).Value = Now()
            COMANDO.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            COMANDO.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            COMANDO.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            COMANDO.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            COMANDO.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            COMANDO.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            COMANDO.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            COMANDO.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            COMANDO.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            COMANDO.Parameters.Add("@nossonumero", SqlDbType.VarChar, 50).Value = nossonumero
            COMANDO.Parameters.Add("@vencimento_original", SqlDbType.Date).Value = vencimento_original
            COMANDO.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            COMANDO.Parameters.Add("@credito", SqlDbType.Date).Value = credito
            COMANDO.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            COMANDO.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            COMANDO.Parameters.Add("@valor_diferenca", SqlDbType.Decimal).Value = valor_diferenca
            COMANDO.Parameters.Add("@observacao", SqlDbType.VarChar, 150).Value = observacao
            If conn.State = ConnectionState.Closed Then conn.Open()
            COMANDO.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Computes the quantity to bill for an anomaly code from tb_anormalidade_agua. The result is
    ''' m3_inicial plus m3_proximo for each consecutive earlier anomalous reading, capped at
    ''' m3_maximo, looking back (m3_maximo - m3_inicial) / m3_proximo readings. Example: 10, 5 and
    ''' 30 look back 4 readings; two consecutive anomalies give 10 + 2 × 5 = 20, and four reach the
    ''' cap of 30.
    ''' </summary>
    Public Function VerificaAnormalidade(ByVal anormalidade As Integer, ByVal ano As Integer, ByVal mes As Integer, cadastro As Double)
        Try
            Dim m3Inic, m3Proximo, m3Maximo, KProximo, Consumo_Cobranca As Integer
            m3Inic = 0 : m3Proximo = 0 : m3Maximo = 0
            KProximo = 0 : Consumo_Cobranca = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_anormalidade_agua where codigo=@anormalidade", conn)
            da.SelectCommand.Parameters.Add("@anormalidade", SqlDbType.Int).Value = anormalidade
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    If Not IsDBNull(.Item("m3_inicial")) Then
                        m3Inic = .Item("m3_inicial")
                    Else
                        m3Inic = -1
                    End If
                    If Not IsDBNull(.Item("m3_proximo")) Then
                        m3Proximo = .Item("m3_proximo")
                    Else
                        m3Proximo = -1
                    End If
                    If Not IsDBNull(.Item("m3_maximo")) Then
                        m3Maximo = .Item("m3_maximo")
                    Else
                        m3Maximo = -1
                    End If
                End With
            End If
            If m3Proximo > 0 Then
                ' The lookback is a Double passed to an Integer parameter, so (25 - 10) / 10 = 1.5
                ' is rounded half to even and becomes 2.
                KProximo = BuscarLeiturasAnteriores((m3Maximo - m3Inic) / m3Proximo, cadastro, mes, ano)
                Consumo_Cobranca = m3Inic + (KProximo * m3Proximo)
                If Consumo_Cobranca > m3Maximo Then
                    Consumo_Cobranca = m3Maximo
                End If
            Else
                Consumo_Cobranca = m3Inic
            End If
            ' Null columns became -1, and all three null returns -1. An unknown code leaves all
            ' three at 0 and returns 0; without a positive step the result is m3Inic alone.
            If m3Inic = -1 And m3Proximo = -1 And m3Maximo = -1 Then
                Consumo_Cobranca = -1
            End If
            Return Consumo_Cobranca
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads up to quantidade readings of the connection dated before mes and exercicio, newest
    ''' first. It counts how many carry a positive codigo_anormalidade in an unbroken run from the
    ''' newest, stopping at the first reading that does not. A quantidade of 0 builds TOP 0 and
    ''' returns 0.
    ''' </summary>
    Public Function BuscarLeiturasAnteriores(quantidade As Integer, cadastro As Double, mes As Integer, exercicio As Integer)
        Try
            Dim ds As New DataSet
            Dim strSQL As String
            Dim valor_anterior As Integer = 0
            ' The date condition relies on AND binding tighter than OR: the same exercicio with an
            ' earlier mes, or any earlier exercicio.
            strSQL = "SELECT TOP " & quantidade & " * FROM tb_cadleitura_agua WHERE cadastro=@cadastro AND (tb_cadleitura_agua.exercicio = @exercicio and mes<@mes or tb_cadleitura_agua.exercicio < @exercicio) ORDER BY exercicio DESC,mes desc"
            Dim da As New SqlClient.SqlDataAdapter(strSQL, conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                If Not IsDBNull(row.Item("codigo_anormalidade")) AndAlso row.Item("codigo_anormalidade") > 0 Then
                    valor_anterior = valor_anterior + 1
                Else
                    Exit For
                End If
            Next row
            Return valor_anterior
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the newest positive leitura of the connection dated before mes and exercicio, or 0
    ''' when none exists or the query fails. The leitura &gt; 0 filter skips readings that are zero
    ''' or null, so the result is the newest positive reading, not the newest row.
    ''' </summary>
    Public Function BuscaLeituraAnterior(cadastro As Double, mes As Integer, exercicio As Integer)
        Try
            Dim ds As New DataSet
            Dim strSQL As String
            Dim valor_anterior As Integer = 0
            strSQL = "SELECT TOP 1 leitura FROM tb_cadleitura_agua WHERE leitura > 0 and cadastro=@cadastro AND (tb_cadleitura_agua.exercicio = @exercicio and mes<@mes or tb_cadleitura_agua.exercicio < @exercicio) ORDER BY exercicio DESC,mes desc"
            Dim da As New SqlClient.SqlDataAdapter(strSQL, conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                valor_anterior = row.Item("leitura")
            Next row
            Return valor_anterior
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
