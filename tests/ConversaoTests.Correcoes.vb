Imports Arrecadacao

''' <summary>
''' Correction runs of the conversion screen (FrmConversao), opened as its
''' menu item opens it (MdiPrincipal.Conversao, behind the release password). Codes 9600-9699.
''' </summary>
Partial Public Class ConversaoTests

    Private Shared Sub Rodar(sql As String, botao As Func(Of FrmConversao, Button), mensagens As String(), Optional resposta As String = "")
        LimparCorrecoes()
        DatabaseFixture.Scalar(sql)
        Dim f = Conversao()
        Assert.Equal(mensagens, Executar(botao(f), resposta))
        f.Close()
    End Sub

    ' Parcelamentos: each active plan stamps its date on the debt rows inscribed from 2014 on and,
    ' as payment and plan date, on its listed installments (Button5); a plan whose rows are partly
    ' inscribed has the rest inscribed on its date (Button16); a plan with the whole fine and
    ' interest forgiven gets that as discount on its per-tax rows (Button17).
    <Fact>
    Public Sub PlansStampTheirDatesAndDiscounts()
        Try
            Rodar("insert into tb_parcelamento (contribuinte, sistema, cadastro, cddivida_parc, cdsubdivida_parc, data_parcelamento, vencimento, qtd_parcela, desconto, valor_desconto) values (9601, 2, 9601, 7, 1, '2044-06-10', '2044-07-10', 1, 100, 12.5);" &
                " insert into tb_parcelamento_det (id, ano, mes, parcela, cddivida, cdsubdivida) select id, 2043, 1, 1, 0, 0 from tb_parcelamento where cadastro = 9601;" &
                " insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, data_inscricao_divida, cddivida_parc, cdsubdivida_parc, data_parcelamento) values" &
                " (9601, 2, 9601, 2043, 1, 1, 0, 0, NULL, 0, 0, NULL), (9601, 2, 9601, 2042, 1, 1, 7, 1, '2015-03-01', 0, 0, NULL), (9601, 2, 9601, 2042, 1, 2, 7, 1, '2013-03-01', 0, 0, NULL);" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, multa_parcelamento, juros_parcelamento) values (2, 9601, 2043, 1, 1, 0, 0, 1, 0, 0), (2, 9601, 2045, 1, 1, 7, 1, 1, 5, 2.5), (2, 9601, 2045, 1, 1, 7, 1, 2, 3, 2)",
                Function(t) t.Button5, {"Conversão Gerada com Sucesso: "})
            Assert.Equal("2044-06-10 2044-06-10 2044-06-10", Lista("select convert(varchar(10), pagamento, 120) + ' ' + convert(varchar(10), data_parcelamento, 120) + ' ' + (select convert(varchar(10), pagamento, 120) from tb_cadastro_financeiro_seq where seqsistema = 9601 and ano = 2043) from tb_cadastro_financeiro where seqsistema = 9601 and ano = 2043"))
            Assert.Equal("2044-06-10 2013-03-01", Lista("select convert(varchar(10), data_inscricao_divida, 120) from tb_cadastro_financeiro where seqsistema = 9601 and ano = 2042 order by parcela"))
            DatabaseFixture.Scalar("update tb_cadastro_financeiro set cddivida_parc = 7, cdsubdivida_parc = 1, data_parcelamento = '2044-06-10', data_inscricao_divida = case parcela when 1 then data_inscricao_divida end where seqsistema = 9601 and ano = 2042")
            Dim f = Conversao()
            Assert.Equal({"Conversão Gerada com Sucesso: foram atualizados : 1 parcelamentos"}, Executar(f.Button16))
            Assert.Equal("2044-06-10 2044-06-10", Lista("select convert(varchar(10), data_inscricao_divida, 120) + ' ' + convert(varchar(10), data_inclusao_divida, 120) from tb_cadastro_financeiro where seqsistema = 9601 and ano = 2042 and parcela = 2"))
            Assert.Equal({"Conversão Gerada com Sucesso: foram atualizados"}, Executar(f.Button17))
            f.Close()
            Assert.Equal("7.50 5.00", Lista("select cast(desconto_parcelamento as varchar(20)) from tb_cadastro_financeiro_seq where seqsistema = 9601 and ano = 2045 order by tributo"))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Carnê 2016 and pontos: the 2016 charges without a nosso número are numbered from 4390 in order
    ' (Button10); of a 2016 property's repeated point only the lowest subpoint stays (Button11).
    <Fact>
    Public Sub SlipNumbersAndRepeatedPointsAreMended()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, nossonumero) values" &
                " (9610, 2, 9610, 2016, 1, 2, 0, 0, NULL), (9610, 2, 9610, 2016, 1, 1, 0, 0, NULL), (9610, 2, 9611, 2016, 1, 1, 0, 0, 77);" &
                " insert into tb_cadastro_iptu_pontos (exercicio, cadastro, ponto, subponto) values (2016, 9610, 1, 5), (2016, 9610, 1, 3), (2016, 9610, 2, 7), (2015, 9610, 1, 9)",
                Function(t) t.Button10, {"Final da Operação "})
            Assert.Equal("4390 4391 77", Lista("select nossonumero from tb_cadastro_financeiro where seqsistema in (9610, 9611) order by seqsistema, parcela"))
            Dim f = Conversao()
            Assert.Equal({"Final da Operação "}, Executar(f.Button11))
            f.Close()
            Assert.Equal("2016-1-3 2016-2-7 2015-1-9", Lista("select cast(exercicio as varchar(4)) + '-' + cast(ponto as varchar(2)) + '-' + cast(subponto as varchar(2)) from tb_cadastro_iptu_pontos where cadastro = 9610 order by exercicio desc, ponto"))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Base do IPTU x financeiro, for the year typed in: an active calculation that the property's
    ' installments don't match is excluded; a matching one is left (Button13).
    <Fact>
    Public Sub IptuCalculationIsCheckedAgainstTheInstallments()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor) values" &
                " (9620, 2, 9620, 2041, 1, 1, 0, 0, 100), (9620, 2, 9620, 2041, 1, 2, 0, 0, 200), (9621, 2, 9621, 2041, 1, 1, 0, 0, 40);" &
                " insert into tb_calculo_iptu (exercicio, cadastro, tributo, valor) values (2041, 9620, 1, 300), (2041, 9621, 1, 50)",
                Function(t) t.Button13, {"Conversão Gerada com Sucesso: "}, "2041")
            Assert.Equal("300- 50X", Lista("select cast(cast(valor as int) as varchar(10)) + case when data_exclusao is null then '-' else 'X' end from tb_calculo_iptu where cadastro in (9620, 9621) order by cadastro"))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Correção de multa e juros: installments paid on a debt's inscription date that pass the debt
    ' by more than their charges take the gap off the debt's per-tax interest (Button2).
    <Fact>
    Public Sub InstallmentGapComesOffTheDebtInterest()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, wcddivida, wcoddivlan, data_inscricao_divida, pagamento, data_parcelamento, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values" &
                " (9650, 2, 9650, 2043, 1, 1, 0, 0, 1000, 9650, null, '2044-03-01', null, null, 0, 0, 0), (9650, 2, 9650, 2044, 1, 1, 96, 1, 1050, null, 9650, null, '2044-03-01', '2044-02-01', 0, 0, 0);" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values (2, 9650, 2043, 1, 1, 0, 0, 1, 1000, 0, 80, 0)",
                Function(t) t.Button2, {"Conversão Gerada com Sucesso: -50,00"})
            Assert.Equal(30D, CDec(DatabaseFixture.Scalar("select juros_parcelamento from tb_cadastro_financeiro_seq where seqsistema = 9650")))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' A gap the other way (installments below the debt) is added as correction; a tax row too
    ' small for the whole gap takes its share and the next row takes the rest (Button2).
    <Fact>
    Public Sub InstallmentShortfallIsAddedAsCorrection()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, wcddivida, wcoddivlan, data_inscricao_divida, pagamento, data_parcelamento, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values" &
                " (9652, 2, 9652, 2043, 1, 1, 0, 0, 1000, 9652, null, '2044-03-01', null, null, 0, 0, 0), (9652, 2, 9652, 2044, 1, 1, 96, 1, 900, null, 9652, null, '2044-03-01', '2044-02-01', 0, 0, 0);" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values (2, 9652, 2043, 1, 1, 0, 0, 1, 50, 0, 0, 0), (2, 9652, 2043, 1, 1, 0, 0, 2, 950, 0, 0, 0)",
                Function(t) t.Button2, {"Conversão Gerada com Sucesso: 100,00"})
            Assert.Equal(100D, CDec(DatabaseFixture.Scalar("select sum(correcao_parcelamento) from tb_cadastro_financeiro_seq where seqsistema = 9652")))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Correção por tributo: the plans from the picked date on whose installments pass the debts they
    ' took in spread each tax's excess as correction over the first and the other installments, and
    ' sum it into the installments (Button4).
    <Fact>
    Public Sub PlanExcessIsSpreadOverItsInstallments()
        Try
            Rodar("insert into tb_parcelamento (contribuinte, sistema, cadastro, cddivida_parc, cdsubdivida_parc, qtd_parcela, data_parcelamento) values (9670, 2, 9670, 96, 1, 2, '2044-02-01');" &
                " insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, cddivida_parc, cdsubdivida_parc, data_parcelamento, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values" &
                " (9670, 2, 9670, 2043, 1, 1, 0, 0, 1000, 96, 1, '2044-02-01', 0, 0, 0), (9670, 2, 9670, 2044, 1, 1, 96, 1, 525, null, null, null, 0, 0, 0), (9670, 2, 9670, 2044, 2, 2, 96, 1, 525, null, null, null, 0, 0, 0);" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values" &
                " (2, 9670, 2043, 1, 1, 0, 0, 1, 1000, 0, 0, 0), (2, 9670, 2044, 1, 1, 96, 1, 1, 525, 0, 0, 0), (2, 9670, 2044, 2, 2, 96, 1, 1, 525, 0, 0, 0)",
                Function(t) t.Button4, {"Conversão Gerada com Sucesso: 50,00 parcelamento menor: 0"})
            Assert.Equal("25,00 25,00", Lista("select replace(cast(correcao_parcelamento as varchar(20)), '.', ',') from tb_cadastro_financeiro where seqsistema = 9670 and cddivida = 96 order by parcela"))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Correção pelo novo cadastro: an agreement whose new installments pass the debts it took in
    ' puts the excess into its per-tax correction (Button6).
    <Fact>
    Public Sub AgreementExcessBecomesPerTaxCorrection()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, cddivida_parc, cdsubdivida_parc, data_parcelamento, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values" &
                " (9660, 2, 9660, 2043, 1, 1, 0, 0, 1000, 96, 1, '2044-02-01', 0, 0, 0), (9660, 2, 9660, 2044, 1, 1, 96, 1, 1050, null, null, null, 0, 0, 0);" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values (2, 9660, 2044, 1, 1, 96, 1, 1, 1050, 0, 0, 0)",
                Function(t) t.Button6, {"Conversão Gerada com Sucesso: 50,00 parcelamento menor: 0"})
            Assert.Equal(50D, CDec(DatabaseFixture.Scalar("select correcao_parcelamento from tb_cadastro_financeiro_seq where seqsistema = 9660")))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Correção pela data de pagamento: the plans whose debts were paid on 2014-03-28 put the excess
    ' of their new installments into the per-tax correction, as Button6 does (Button7).
    <Fact>
    Public Sub PaymentDatePlanExcessBecomesPerTaxCorrection()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, cddivida_parc, cdsubdivida_parc, data_parcelamento, pagamento, wcoddivlan, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values" &
                " (9661, 2, 9661, 2013, 1, 1, 0, 0, 1000, 96, 1, '2014-03-28', '2014-03-28', 9661, 0, 0, 0), (9661, 2, 9661, 2014, 1, 1, 96, 1, 1050, null, null, null, null, null, 0, 0, 0);" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor, correcao_parcelamento, juros_parcelamento, multa_parcelamento) values (2, 9661, 2014, 1, 1, 96, 1, 1, 1050, 0, 0, 0)",
                Function(t) t.Button7, {"Conversão Gerada com Sucesso: 50,00 parcelamento menor: 0"})
            Assert.Equal(50D, CDec(DatabaseFixture.Scalar("select correcao_parcelamento from tb_cadastro_financeiro_seq where seqsistema = 9661")))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' A mismatched calculation with no earlier excluded one matching the installments is only
    ' excluded (Button12).
    <Fact>
    Public Sub UnmatchedIptuCalculationIsOnlyExcluded()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor) values (9623, 2, 9623, 2042, 1, 1, 0, 0, 300);" &
                " insert into tb_calculo_iptu (exercicio, cadastro, tributo, valor, data_exclusao) values (2042, 9623, 1, 250, null)",
                Function(t) t.Button12, {"Conversão Gerada com Sucesso: "}, "2042")
            Assert.Equal("250X", Lista("select cast(cast(valor as int) as varchar(10)) + case when data_exclusao is null then '-' else 'X' end from tb_calculo_iptu where cadastro = 9623"))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Recálculo IPTU x financeiro, for the year typed in: an active calculation that the installments
    ' don't match is excluded and the excluded one whose total matches them is restored (Button12).
    <Fact>
    Public Sub MatchingExcludedIptuCalculationIsRestored()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor) values" &
                " (9622, 2, 9622, 2042, 1, 1, 0, 0, 100), (9622, 2, 9622, 2042, 1, 2, 0, 0, 200);" &
                " insert into tb_calculo_iptu (exercicio, cadastro, tributo, valor, data_exclusao) values (2042, 9622, 1, 250, null), (2042, 9622, 1, 300, '2041-05-02 10:11:12.123'), (2042, 9622, 1, 280, '2041-06-02 10:11:12.456')",
                Function(t) t.Button12, {"Conversão Gerada com Sucesso: "}, "2042")
            Assert.Equal("250X 280X 300-", Lista("select cast(cast(valor as int) as varchar(10)) + case when data_exclusao is null then '-' else 'X' end from tb_calculo_iptu where cadastro = 9622 order by valor"))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Nota eletrônica antiga: the invoiced financial rows (sistema 8) of a provider move, with their
    ' per-tax rows, to its business register found by CPF/CNPJ; an unknown one is told and left.
    <Fact>
    Public Sub OldInvoiceChargesMoveToTheBusinessRegister()
        Try
            Rodar("insert into tb_cadastro_fiscal (cadastro, cpfcnpj) values (9640, '96400000000100');" &
                " insert into notas_faturadas (cnpjcpf, numerodoc, RAZAONOME) values ('96400000000100', 9641, '9642'), ('96400000000999', 9643, '9644');" &
                " insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida) values (9642, 8, 9641, 2040, 1, 1, 0, 0), (9644, 8, 9643, 2040, 1, 1, 0, 0);" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo) values (8, 9641, 2040, 1, 1, 0, 0, 1)",
                Function(t) t.Button14, {"Cadastro não encontrado para fatura: 9643", "Final da conversao"})
            Assert.Equal("9640-99 9643-0", Lista("select cast(seqsistema as varchar(10)) + '-' + cast(cdsubdivida as varchar(3)) from tb_cadastro_financeiro where contribuinte in (9642, 9644) order by contribuinte"))
            Assert.Equal("9640-99", Lista("select cast(seqsistema as varchar(10)) + '-' + cast(cdsubdivida as varchar(3)) from tb_cadastro_financeiro_seq where sistema = 8 and ano = 2040 and seqsistema between 9600 and 9699"))
        Finally
            DatabaseFixture.Scalar("delete from tb_cadastro_fiscal where cadastro = 9640; delete from notas_faturadas where numerodoc between 9600 and 9699")
            LimparCorrecoes()
        End Try
    End Sub

    ' Erro cálculo água (10/2017): of a connection's bills of the month, the latest one issued on the
    ' 6th without a service fee stays and the others are excluded.
    <Fact>
    Public Sub WaterBillsOfTheMonthKeepTheLatestOfTheSixth()
        Try
            Rodar("insert into tb_cadlig_agua (cadastro) values (9650);" &
                " insert into tb_calculo_agua (exercicio, mes, cadastro, valor_agua, valor_expediente, data, data_exclusao) values" &
                " (2017, 10, 9650, 1, 0, '2017-10-06 09:00', NULL), (2017, 10, 9650, 2, 0, '2017-10-06 12:00', '2017-10-07'), (2017, 10, 9650, 3, 0, '2017-10-20 08:00', NULL)",
                Function(t) t.Button15, {"Conversão Gerada com Sucesso:"})
            Assert.Equal("X - X", Lista("select case when data_exclusao is null then '-' else 'X' end from tb_calculo_agua where cadastro = 9650 order by valor_agua"))
        Finally
            DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro = 9650; delete from tb_calculo_agua where cadastro = 9650")
            LimparCorrecoes()
        End Try
    End Sub

    ' Data do parcelamento: installments paid through a plan whose debt was paid earlier take that
    ' earlier date, and so does the debt's inscription date (Button3).
    <Fact>
    Public Sub PlanPaymentDateTakesTheEarlierDebtPayment()
        Try
            Rodar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, cddivida_parc, cdsubdivida_parc, data_parcelamento, pagamento, data_inscricao_divida) values" &
                " (9630, 2, 9630, 2043, 1, 1, 0, 0, 5, 1, '2044-03-10', '2044-03-10', NULL), (9630, 2, 9630, 2043, 1, 2, 0, 0, 5, 1, '2044-03-10', '2044-03-10', NULL)," &
                " (9630, 2, 9630, 2044, 1, 1, 5, 1, 0, 0, NULL, '2044-03-01', '2044-03-10'), (9630, 2, 9630, 2044, 1, 2, 5, 1, 0, 0, NULL, '2044-03-04', '2044-03-10')",
                Function(t) t.Button3, {"erro", "Conversão Gerada com Sucesso!"})
            Assert.Equal("2044-03-01 2044-03-01 2044-03-01 2044-03-01", Lista("select convert(varchar(10), coalesce(data_inscricao_divida, pagamento), 120) from tb_cadastro_financeiro where seqsistema = 9630 order by ano, parcela"))
        Finally
            LimparCorrecoes()
        End Try
    End Sub

    ' Boletos (banco 33): the slips from document 1168155 on get bar code, typeable line, cedent code
    ' and nosso número with its digit from the bank settings of collection type 2.
    <Fact>
    Public Sub Bank33SlipsGetTheirBarCode()
        Try
            Rodar("insert into tb_cadbanc (banco, descricao) values ('033', 'BANCO CONV 96');" &
                " set identity_insert tb_tipo_arrecadacao on; insert into tb_tipo_arrecadacao (id, codigo, banco, tipo, convenio_cedente, agencia) select 2, 9660, id, 'Cobrança 240 Posições', '1234567', '0001' from tb_cadbanc where descricao = 'BANCO CONV 96'; set identity_insert tb_tipo_arrecadacao off;" &
                " insert into boletos (numerodoc, banco, nossonumero, valortotal, datavencto) values (1169660, 33, 9660, 123.45, '2045-01-10'), (9661, 33, 9661, 10, '2045-01-10')",
                Function(t) t.Button8, {"fim"})
            Dim esperado = New dbBarra033_240REG().GERARBOLETO("0001", "1234567", "9660", 123.45D, #1/10/2045#)
            Assert.Equal(esperado(0) & " " & esperado(1) & " 0001 / 1234567 9660 " & esperado(2), DatabaseFixture.Scalar("select barracompensacao + ' ' + linhadigitavel + ' ' + codigocedente + ' ' + nossonumero1 from boletos where numerodoc = 1169660"))
            Assert.True(IsDBNull(DatabaseFixture.Scalar("select linhadigitavel from boletos where numerodoc = 9661")))
        Finally
            DatabaseFixture.Scalar("delete from boletos where numerodoc in (1169660, 9661); delete from tb_tipo_arrecadacao where codigo = 9660; delete from tb_cadbanc where descricao = 'BANCO CONV 96'")
            LimparCorrecoes()
        End Try
    End Sub

    ''' <summary>The rows of these tests go, so that other tests don't meet them.</summary>
    Private Shared Sub LimparCorrecoes()
        DatabaseFixture.Scalar("delete from tb_parcelamento_det where id in (select id from tb_parcelamento where cadastro between 9600 and 9699); delete from tb_parcelamento where cadastro between 9600 and 9699;" &
            " delete from tb_cadastro_financeiro where seqsistema between 9600 and 9699; delete from tb_cadastro_financeiro_seq where seqsistema between 9600 and 9699;" &
            " delete from tb_calculo_iptu where cadastro between 9600 and 9699; delete from tb_cadastro_iptu_pontos where cadastro between 9600 and 9699")
    End Sub

End Class
