Imports Arrecadacao

''' <summary>
''' The shared money rules: collection bar code and typed line, bank-slip check digits, and (against
''' the SQL Server stand-in) fine, interest, correction and the financial records.
''' </summary>
Public Class MoneyDigitTests

    ' Worked by hand: 8, segment 1 (tributos), value kind 6, 25,50 as 2550 cents on 11 digits,
    ' agreement 0123, due 10/03/2025 as 20250310, nosso número 4567 on 17 digits. The 43 digits without the check digit, weighted 2,1,2,...
    ' from the right with two-digit products reduced by 9, add up to 63: check digit 10 - 3 = 7.
    ' First block 81670000000: from the right 0,0,0,0,0,0,0, 7x1=7, 6x2=12->3, 1x1=1, 8x2=16->7,
    ' sum 18, digit 2. The other blocks add up to 26, 8 and 16: digits 4, 2 and 4.
    <Fact>
    Public Sub CollectionBarCodeAndTypedLineMatchTheHandWorkedExample()
        Dim arrecadacao As New dbArrecadacao
        Dim codigo As String = arrecadacao.GERACODIGODEBARRA("0123", 25.5D, "4567", #3/10/2025#, 1, "S", "Tributos")
        Assert.Equal("81670000000255001232025031000000000000004567", codigo)
        Assert.Equal("81670000000-2 25500123202-4 50310000000-2 00000004567-4", arrecadacao.LinhaDigitavel(codigo))
    End Sub

    ' Value kind 8 switches every check digit to modulo 11 (weights 2 to 9 from the right):
    ' 81800000001 adds up to 1x2 + 8x2 + 1x3 + 8x4 = 53, remainder 9, digit 2.
    <Fact>
    Public Sub TypedLineOfAModulo11CodeUsesModulo11()
        Dim arrecadacao As New dbArrecadacao
        Assert.Equal("81800000001-2 50751234202-3 50310000000-9 00000012345-5", arrecadacao.LinhaDigitavel("81800000001507512342025031000000000000012345"))
    End Sub

    ' Nosso número 000000000123 with the weights 543298765432: 1x4 + 2x3 + 3x2 = 16, remainder 5,
    ' digit 6. Due 10/03/2025 is factor 10016 - 9000 = 1016; value 100,00; carteira 101.
    <Fact>
    Public Sub SantanderRegisteredSlipCarriesCarteira101AndTheNossoNumeroDigit()
        Dim lista As ArrayList = New dbBarra033_240REG().GERARBOLETO("1234", "7654321", "123", 100D, #3/10/2025#)
        Assert.Equal("03392101600000100009765432100000000012360101", lista(0))
        Assert.Equal("03399.76540 32100.000002 00123.601015 2 10160000010000", lista(1))
        Assert.Equal("6", lista(2).ToString)
        Assert.Equal("0000000001236", lista(3))
    End Sub

    ' Carteira 09 and nosso número with weights 2 to 7 from the right: the 9 weighs 7 (63).
    ' ...0002: 63 + 4 = 67, remainder 1, "P". ...0001: 65, remainder 10, 1. ...0010: 66, remainder 0, "0".
    <Fact>
    Public Sub BradescoNossoNumeroDigitIsModulo11Base7WithP()
        Dim bradesco As New dbBarra237SemRegistro
        Assert.Equal("P", bradesco.Calculo_DV11("0900000000002"))
        Assert.Equal("1", bradesco.Calculo_DV11("0900000000001"))
        Assert.Equal("0", bradesco.Calculo_DV11("0900000000010"))
    End Sub

End Class

''' <summary>
''' Against the SQL Server stand-in (catalog arrecadacao_testes, made anew by
''' stubs/start-databases.sh): each test keeps to its own years and keys.
''' </summary>
<Collection("Database")>
Public Class MoneyDataTests

    Private Shared Sub Conectar()
        If CadSis.conn.State = ConnectionState.Open Then CadSis.conn.Close()
        Dim porta As String = Environment.GetEnvironmentVariable("SQLSERVER_PORT")
        CadSis.conn.ConnectionString = "Data Source=127.0.0.1" & If(String.IsNullOrEmpty(porta), "", "," & porta) & ";Initial Catalog=" & If(Environment.GetEnvironmentVariable("ARRECADACAO_TESTES"), "arrecadacao_testes") & ";User ID=sa;Password=sa"
        CadSis.WkCodUsuario = 1
    End Sub

    Private Shared Sub Executar(ByVal sql As String)
        Dim cmd As New SqlClient.SqlCommand(sql, CadSis.conn)
        CadSis.conn.Open()
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    Private Shared Function Ler(ByVal sql As String) As DataRow
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter(sql, CadSis.conn)
        da.Fill(ds)
        Return ds.Tables(0).Rows(0)
    End Function

    ' 2031: up to 29 days late 2% fine, from 30 days 10%, interest 1% a month; index 100 in
    ' January, 102,50 in March. Due 10/01/2031, paid 15/03/2031 (64 days): correction 1000 x
    ' 1,025 - 1000 = 25,00; fine 10% of 1025 = 102,50; interest 3 months (January to March, the
    ' 15th past the 10th) x 1% of 1025 = 30,75.
    <Fact>
    Public Sub LateDebtIsCorrectedFinedAndChargedInterestFromTheStoredParameters()
        Conectar()
        Executar("DELETE FROM tb_indice WHERE exercicio = 2031")
        Executar("INSERT INTO tb_indice(exercicio,divida,qtd_dias,multa,juros,multa_diaria,limite_multa) VALUES (2031,'Não',1,2,1,'Não',0),(2031,'Não',30,10,1,'Não',0)")
        Executar("INSERT INTO tb_referencia(exercicio,mes,referencia) VALUES (2031,1,100),(2031,2,101),(2031,3,102.5)")
        CadSis.WkTipoCorrecao = 0
        Dim geral As New dbGeral
        Assert.Equal(2, geral.CadastroMultaJuros(2031))
        Assert.Equal(25D, geral.CalculaCorrecao(#1/10/2031#, #3/15/2031#, 1000D))
        Assert.Equal(102.5D, geral.CalculaMulta(#1/10/2031#, #3/15/2031#, 1025D, 64, "", 0, 1000D))
        Assert.Equal(30.75D, geral.CalculaJuros(#1/10/2031#, #3/15/2031#, 1025D, 64, ""))
        ' 5 days late takes the first tier: 2% of 1000, one month of interest.
        Assert.Equal(20D, geral.CalculaMulta(#1/10/2031#, #1/15/2031#, 1000D, 5, "", 0, 1000D))
        Assert.Equal(10D, geral.CalculaJuros(#1/10/2031#, #1/15/2031#, 1000D, 5, ""))
        ' A 50% discount (dbSimulacaoAtu's incentive) halves the fine.
        Assert.Equal(51.25D, geral.CalculaMulta(#1/10/2031#, #3/15/2031#, 1025D, 64, "", 50, 1000D))
    End Sub

    ' Paid before the due date, or on the Monday after a Saturday due date (the callers pass 0
    ' days), nothing but correction is due, and within the month there is none.
    <Fact>
    Public Sub DebtPaidEarlyOrOnTimeCarriesNoCharges()
        Conectar()
        Executar("INSERT INTO tb_indice(exercicio,divida,qtd_dias,multa,juros,multa_diaria,limite_multa) VALUES (2032,'Não',0,2,1,'Não',0)")
        Executar("INSERT INTO tb_referencia(exercicio,mes,referencia) VALUES (2032,5,100),(2032,6,110)")
        CadSis.WkTipoCorrecao = 0
        Dim geral As New dbGeral
        Assert.Equal(0D, geral.CalculaCorrecao(#6/10/2032#, #6/1/2032#, 1000D))
        Assert.Equal(0D, geral.CalculaMulta(#6/10/2032#, #6/1/2032#, 1000D, -9, "", 0, 1000D))
        Assert.Equal(0D, geral.CalculaJuros(#6/10/2032#, #6/1/2032#, 1000D, -9, ""))
        Assert.Equal(0D, geral.CalculaCorrecao(#6/5/2032#, #6/7/2032#, 1000D))
        Assert.Equal(0D, geral.CalculaMulta(#6/5/2032#, #6/7/2032#, 1000D, 0, "", 0, 1000D))
        Assert.Equal(0D, geral.CalculaJuros(#6/5/2032#, #6/7/2032#, 1000D, 0, ""))
    End Sub

    ' A debt in dívida ativa takes the "Sim" rows: 0,33% a day, stopping at 20% of the value
    ' before correction. 10 days: 3,3% of 1100 = 36,30. 100 days: 33% would be 363,00, the limit
    ' is 20% of 1000 = 200,00.
    <Fact>
    Public Sub DailyFineOfDividaAtivaStopsAtTheLimitOfTheOriginalValue()
        Conectar()
        Executar("INSERT INTO tb_indice(exercicio,divida,qtd_dias,multa,juros,multa_diaria,limite_multa) VALUES (2033,'Sim',1,0.33,1,'Sim',20),(2033,'Não',1,2,1,'Não',0)")
        Dim geral As New dbGeral
        Assert.Equal(36.3D, geral.CalculaMulta(#1/10/2033#, #1/20/2033#, 1100D, 10, "01/06/2032", 0, 1000D))
        Assert.Equal(200D, geral.CalculaMulta(#1/10/2033#, #4/20/2033#, 1100D, 100, "S", 0, 1000D))
    End Sub

    ' Inflation kept as monthly rates (WkTipoCorrecao 1) compounds from the month after the due
    ' month: 1% in February and 2% in March on 1000 due in January give 1000 x 1,01 x 1,02 - 1000
    ' = 30,20; January's own 5% does not count.
    <Fact>
    Public Sub AccumulatedInflationCompoundsTheMonthsAfterTheDueMonth()
        Conectar()
        Executar("INSERT INTO tb_referencia(exercicio,mes,referencia) VALUES (2034,1,5),(2034,2,1),(2034,3,2)")
        CadSis.WkTipoCorrecao = 1
        Try
            Assert.Equal(30.2D, New dbGeral().CalculaCorrecao(#1/20/2034#, #3/5/2034#, 1000D))
        Finally
            CadSis.WkTipoCorrecao = 0
        End Try
    End Sub

    ' A debt is written with its nosso número and two taxes, read back, refused a second time,
    ' then settled: each tax is paid at its own value and the charges are shared 60/40.
    <Fact>
    Public Sub FinancialRecordIsWrittenReadBackAndSettledByTax()
        Conectar()
        Dim geral As New dbGeral
        ' The control table comes from the update job (FrmAtualizacao), as in the program: the shared fixture runs it.
        Dim nosso As Integer = geral.BuscaNossoNumero()
        Assert.True(nosso > 0)
        Assert.Equal(nosso + 1, geral.BuscaNossoNumero())
        Assert.Equal("", geral.GravarFinanceiro(77, 2, 9001, 2035, 3, 1, 0, 0, 100D, #3/10/2035#, nosso))
        Assert.Equal("", geral.GravarFinanceiroSeq(2, 9001, 2035, 3, 1, 0, 0, 1, 60D, #3/10/2035#))
        Assert.Equal("", geral.GravarFinanceiroSeq(2, 9001, 2035, 3, 1, 0, 0, 2, 40D, #3/10/2035#))
        Assert.Equal("Erro", geral.VerificaDuplicidadeFinanceiro(2, 9001, 2035, 3, 1, 0, 0))
        Assert.Equal("", geral.VerificaDuplicidadeFinanceiro(2, 9001, 2035, 3, 2, 0, 0))
        Dim debito As DataRow = Ler("Select contribuinte,valor,vencimento,nossonumero,pagamento from tb_cadastro_financeiro where sistema = 2 and seqsistema = 9001")
        Assert.Equal(77L, CLng(debito("contribuinte")))
        Assert.Equal(100D, CDec(debito("valor")))
        Assert.Equal(#3/10/2035#, CDate(debito("vencimento")))
        Assert.Equal(CLng(nosso), CLng(debito("nossonumero")))
        Assert.True(IsDBNull(debito("pagamento")))
        Assert.Equal(77, CInt(Ler("Select contribuinte from tb_nossonumero where nossonumero = " & nosso)("contribuinte")))

        Assert.Equal("", geral.GravarPagamentoFinanceiro(2, 9001, 2035, 3, 1, 0, 0, 113.01D, 0, 3.01D, 2D, 8D, 0, #4/20/2035#, 1, 1, #4/21/2035#, 113.01D, 0, #3/10/2035#, nosso, 77, "individual", 0))
        Assert.Equal("", geral.GravaPagamentoSeq(2, 9001, 2035, 3, 1, 0, 0, 100D, 113.01D, 0, 3.01D, 2D, 8D, 0, #4/20/2035#, 0))
        Assert.Equal("Erro", geral.GravarPagamentoFinanceiro(2, 9001, 2035, 3, 1, 0, 0, 113.01D, 0, 3.01D, 2D, 8D, 0, #4/20/2035#, 1, 1, #4/21/2035#, 113.01D, 0, #3/10/2035#, nosso, 77, "individual", 0))
        Dim pago As DataRow = Ler("Select valor_pago,pagamento,data_credito from tb_cadastro_financeiro where sistema = 2 and seqsistema = 9001")
        Assert.Equal(113.01D, CDec(pago("valor_pago")))
        Assert.Equal(#4/20/2035#, CDate(pago("pagamento")))
        Dim tributo1 As DataRow = Ler("Select valor_pago,valor_juros,valor_multa,valor_correcao from tb_cadastro_financeiro_seq where sistema = 2 and seqsistema = 9001 and tributo = 1")
        Dim tributo2 As DataRow = Ler("Select valor_pago,valor_juros,valor_multa,valor_correcao from tb_cadastro_financeiro_seq where sistema = 2 and seqsistema = 9001 and tributo = 2")
        Assert.Equal(60D, CDec(tributo1("valor_pago")))
        Assert.Equal(1.81D, CDec(tributo1("valor_juros")))
        Assert.Equal(1.2D, CDec(tributo2("valor_juros")))
        Assert.Equal(4.8D, CDec(tributo1("valor_correcao")))
        Assert.Equal(3.2D, CDec(tributo2("valor_correcao")))
    End Sub

    ' A plan made in 2036 in 10 installments whose parameters cancel the discount after 2 late
    ' installments: one late installment keeps it, two lose it.
    <Fact>
    Public Sub InstallmentPlanLosesItsDiscountAfterTheParameterisedLateInstallments()
        Conectar()
        Executar("INSERT INTO tb_parcelamento_parametros(exercicio,data_limite,max_parcela,parcela_final,anula_desc_parcela_atraso) VALUES (2036,'2036-12-31',1,12,2)")
        Executar("INSERT INTO tb_parcelamento(data_parcelamento,qtd_parcela,sistema,cadastro,cddivida_parc,cdsubdivida_parc) VALUES ('2036-01-15',10,2,9002,5,1)")
        Try
            Dim geral As New dbGeral
            For parcela As Integer = 1 To 3
                geral.GravarFinanceiro(77, 2, 9002, 2036, parcela + 1, parcela, 5, 1, 50D, New Date(2036, parcela + 1, 10), 0)
            Next
            Assert.Equal("N", geral.VerificaCancelamentoDesconto(2, 9002, 5, 1, #3/1/2036#))
            Assert.Equal("S", geral.VerificaCancelamentoDesconto(2, 9002, 5, 1, #3/20/2036#))
        Finally
            Executar("DELETE FROM tb_parcelamento WHERE cadastro = 9002; DELETE FROM tb_parcelamento_parametros WHERE exercicio = 2036")
        End Try
    End Sub

End Class
