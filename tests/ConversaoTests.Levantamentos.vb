''' <summary>
''' The correction runs and surveys of FrmConversao (Buttons 18-25, 29-31),
''' each through the screen as the menu opens it (MdiPrincipal.Conversao). Codes 9700-9799.
''' </summary>
Partial Public Class ConversaoTests

    ''' <summary>
    ''' Runs one button of the screen as the menu opens it (MdiPrincipal.Conversao, in the main window
    ''' shown with yesterday's backup logged, so that it offers none); returns the messages shown.
    ''' </summary>
    Private Shared Function Rodar(botao As Func(Of FrmConversao, Button), Optional resposta As String = "", Optional antes As Action(Of FrmConversao) = Nothing) As String
        DatabaseFixture.Scalar("delete from tb_backup_automatico; insert into tb_backup_automatico (data, ip, hostname) values ('" &
                               Today.AddDays(-1).ToString("yyyy-MM-dd") & "', '" & CadSis.ObtemEnderecoIP() & "', '" & Environment.MachineName & "')")
        Dim m = Global.Arrecadacao.My.MyProject.Forms.MdiPrincipal
        m.Show()
        m.Conversao()
        Dim f = m.MdiChildren.OfType(Of FrmConversao)().Last()
        Try
            If antes IsNot Nothing Then antes(f)
            Return String.Join("|", Executar(botao(f), resposta))
        Finally
            f.Close()
            m.Dispose()
        End Try
    End Function

    Private Shared Sub LimparB()
        DatabaseFixture.Scalar("delete from tb_parcelamento where cadastro between 9700 and 9799; delete from tb_cadastro_financeiro where seqsistema between 9700 and 9799;" &
            " delete from tb_cadastro_financeiro_seq where seqsistema between 9700 and 9799; delete from recadastramento where cadastro between 9700 and 9799;" &
            " delete from tb_cadastro_iptu where cadastro between 9700 and 9799; delete from tb_cadastro_iptu_alteracoes where cadastro between 9700 and 9799;" &
            " delete from tb_cadastro_iptu_pontos where cadastro between 9700 and 9799; delete from tb_cadastro_iptu_pontos_alteracoes where cadastro between 9700 and 9799;" &
            " delete from tb_contribuinte_agua where nome like 'AGUA CONV%'; delete from tb_contribuinte where codigo = 9790; delete from ip_his_vvenal where COD_IPT_HVV between 9700 and 9799;" &
            " delete from tb_livro_divida where seqsistema between 9700 and 9799; delete from tb_consulta_debito where seqsistema between 9700 and 9799")
    End Sub

    ' Correção de parcelamento: an agreement whose installments pass its debts' principal spreads the
    ' difference, tax by tax, over its installments as correction (the first takes the rest of the
    ' division) and sums it into the installments; one whose installments fall short has its
    ' discount cleared.
    <Fact>
    Public Sub AgreementDifferenceBecomesCorrection()
        LimparB()
        Try
            DatabaseFixture.Scalar("insert into tb_parcelamento (data_parcelamento, qtd_parcela, contribuinte, sistema, cadastro, cddivida_parc, cdsubdivida_parc) values ('2046-01-10', 3, 9701, 2, 9701, 97, 1), ('2046-01-10', 1, 9702, 2, 9702, 97, 1);" &
                " insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, cddivida_parc, cdsubdivida_parc, data_parcelamento) values" &
                " (9701, 2, 9701, 2045, 1, 1, 0, 0, 100, 97, 1, '2046-01-10'), (9701, 2, 9701, 2045, 1, 2, 0, 0, 100, 97, 1, '2046-01-10')," &
                " (9701, 2, 9701, 2046, 1, 1, 97, 1, 70, NULL, NULL, NULL), (9701, 2, 9701, 2046, 2, 2, 97, 1, 70, NULL, NULL, NULL), (9701, 2, 9701, 2046, 3, 3, 97, 1, 70, NULL, NULL, NULL)," &
                " (9702, 2, 9702, 2045, 1, 1, 0, 0, 200, 97, 1, '2046-01-10'), (9702, 2, 9702, 2046, 1, 1, 97, 1, 150, NULL, NULL, NULL);" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor, desconto_parcelamento) values" &
                " (2, 9701, 2045, 1, 1, 0, 0, 1, 100, 0), (2, 9701, 2045, 1, 2, 0, 0, 1, 100, 0), (2, 9701, 2046, 1, 1, 97, 1, 1, 70, 0), (2, 9701, 2046, 2, 2, 97, 1, 1, 70, 0), (2, 9701, 2046, 3, 3, 97, 1, 1, 70, 0)," &
                " (2, 9702, 2046, 1, 1, 97, 1, 1, 150, 5)")
            Assert.Equal("Conversão Gerada com Sucesso: 10,00 parcelamento menor: 0", Rodar(Function(f) f.Button18, , Sub(f) f.TxtParcelamento.Value = #1/1/2046#))
            Assert.Equal("3,34 3,33 3,33", Lista("select replace(cast(correcao_parcelamento as varchar(20)), '.', ',') from tb_cadastro_financeiro where seqsistema = 9701 and cddivida = 97 order by parcela"))
            Assert.Equal("0,00", Lista("select replace(cast(desconto_parcelamento as varchar(20)), '.', ',') from tb_cadastro_financeiro_seq where seqsistema = 9702"))
        Finally
            LimparB()
        End Try
    End Sub

    ' Recadastramento 2018: the first survey copies a field only past its limit (land 10, building
    ' 5) or when the construction type differs, and marks an unchanged property; the second copies
    ' building and land always. A property not registered is reported; the record is kept first.
    <Fact>
    Public Sub Surveys2018UpdateTheProperty()
        LimparB()
        Try
            DatabaseFixture.Scalar("insert into tb_cadastro_iptu (exercicio, cadastro, terreno, edificacao, testada_imovel, codigo_tipodeconstrucao) values (2018, 9711, 360, 100, 10, 1), (2018, 9712, 200, 50, 8, 1);" &
                " insert into recadastramento (cadastro, testada, edificacao, terreno, tipo_imove) values (9711, 10, 103, 348, 2), (9712, 8, 50, 200, 1), (9713, 5, 10, 10, 1)")
            Assert.Equal("Cadastro Nao Encontrado no Cadastro Imobiliario|Final da Operação", Rodar(Function(f) f.Button19))
            Assert.Equal("348,00 100,00 2 S|200,00 50,00 1 N", Iptu2018())
            Assert.Equal("9711", Lista("select cadastro from tb_cadastro_iptu_alteracoes where cadastro between 9711 and 9713"))
            Assert.Equal("Cadastro Nao Encontrado no Cadastro Imobiliario|Final da Operação", Rodar(Function(f) f.Button20))
            Assert.Equal("348,00 103,00 2 S|200,00 50,00 1 N", Iptu2018())
        Finally
            LimparB()
        End Try
    End Sub

    Private Shared Function Iptu2018() As String
        Return String.Join("|", From c In {9711, 9712} Select Lista("select replace(cast(cast(terreno as numeric(15,2)) as varchar(20)), '.', ',') + ' ' + replace(cast(cast(edificacao as numeric(15,2)) as varchar(20)), '.', ',') + ' ' + cast(codigo_tipodeconstrucao as varchar(5)) + ' ' + coalesce(lado, '') from tb_cadastro_iptu where exercicio = 2018 and cadastro = " & c))
    End Function

    ' Diferença de receita: an installment inscribed up to 2017 and open takes the sum of its taxes
    ' as value; one paid before 2018 is left.
    <Fact>
    Public Sub InscribedInstallmentTakesTheSumOfItsTaxes()
        LimparB()
        Try
            DatabaseFixture.Scalar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, data_inscricao_divida, pagamento) values" &
                " (9721, 2, 9721, 2016, 1, 1, 0, 0, 150, '2017-06-01', NULL), (9721, 2, 9722, 2016, 1, 1, 0, 0, 150, '2017-06-01', '2016-05-05');" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor) values (2, 9721, 2016, 1, 1, 0, 0, 1, 80), (2, 9721, 2016, 1, 1, 0, 0, 3, 40), (2, 9722, 2016, 1, 1, 0, 0, 1, 80)")
            Assert.Equal("Final da geração!", Rodar(Function(f) f.Button22))
            Assert.Equal("120,00 150,00", Lista("select replace(cast(valor as varchar(20)), '.', ',') from tb_cadastro_financeiro where seqsistema in (9721, 9722) order by seqsistema"))
        Finally
            LimparB()
        End Try
    End Sub

    ' Desconto do fechamento 2018 (behind its conversion password): the discount of a tax paid in
    ' 2018 is spread over the installments of the agreement that took it, the last taking the rest.
    <Fact>
    Public Sub PaidDiscountIsSpreadOverTheAgreementInstallments()
        LimparB()
        Try
            DatabaseFixture.Scalar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, cddivida_parc, cdsubdivida_parc, data_inscricao_divida) values" &
                " (9731, 2, 9731, 2015, 1, 1, 0, 0, 100, 98, 1, NULL), (9731, 2, 9731, 2018, 1, 1, 98, 1, 40, NULL, NULL, '2018-03-10'), (9731, 2, 9731, 2018, 2, 2, 98, 1, 40, NULL, NULL, '2018-03-10'), (9731, 2, 9731, 2018, 3, 3, 98, 1, 40, NULL, NULL, '2018-03-10');" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor, pagamento, desconto_parcelamento) values" &
                " (2, 9731, 2015, 1, 1, 0, 0, 1, 100, '2018-03-10', 10), (2, 9731, 2018, 1, 1, 98, 1, 1, 40, NULL, 0), (2, 9731, 2018, 2, 2, 98, 1, 1, 40, NULL, 0), (2, 9731, 2018, 3, 3, 98, 1, 1, 40, NULL, 0)")
            Assert.Equal("", Rodar(Function(f) f.Button23, "123"))
            Assert.Equal("Final da geração!", Rodar(Function(f) f.Button23, "356945"))
            Assert.Equal("3,33 3,33 3,34", Lista("select replace(cast(desconto_parcelamento as varchar(20)), '.', ',') from tb_cadastro_financeiro_seq where seqsistema = 9731 and cddivida = 98 order by parcela"))
        Finally
            LimparB()
        End Try
    End Sub

    ' Inconsistência (behind its password): an installment of system 1 due from the date chosen
    ' whose taxes don't add up gets a tax 3 row for the gap, paid when it is; one without taxes gets
    ' its whole value.
    <Fact>
    Public Sub MissingTaxRowsAreAdded()
        LimparB()
        Try
            DatabaseFixture.Scalar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, pagamento) values" &
                " (9741, 1, 9741, 2046, 1, 1, 0, 0, 100, '2046-02-10', NULL), (9741, 1, 9742, 2046, 1, 1, 0, 0, 110, '2046-02-10', NULL), (9741, 1, 9743, 2046, 1, 1, 0, 0, 105, '2046-02-10', '2046-02-01');" &
                " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor) values (1, 9742, 2046, 1, 1, 0, 0, 1, 100), (1, 9743, 2046, 1, 1, 0, 0, 1, 100)")
            Assert.Equal("Senha Inválida!", Rodar(Function(f) f.Button24, "x"))
            Dim msgs = Rodar(Function(f) f.Button24, "SENHA_AQUI", Sub(f) f.TxtPagamento.Value = #1/1/2046#)
            Assert.Equal("fer erro Inconsistência Gerada com Sucesso!", String.Join(" ", msgs.Split("|"c).OrderBy(Function(m) m.Length)))
            Assert.Equal("9741 100,00 - 9742 10,00 - 9743 5,00 5,00", Lista("select cast(seqsistema as varchar(10)) + ' ' + replace(cast(valor as varchar(20)), '.', ',') + ' ' + coalesce(replace(cast(valor_pago as varchar(20)), '.', ','), '-') from tb_cadastro_financeiro_seq where seqsistema between 9741 and 9743 and tributo = 3 order by seqsistema"))
        Finally
            LimparB()
        End Try
    End Sub

    ' Pontos 2019 and Histórico de valor venal: the 2018 points a property lacks in 2019 are copied
    ' (a point it has keeps its own subpoint); the land and building areas of the value history up
    ' to 2016 reach the property of that year.
    <Fact>
    Public Sub PointsAndAreasAreCopied()
        LimparB()
        Try
            DatabaseFixture.Scalar("insert into tb_cadastro_iptu_pontos (exercicio, cadastro, ponto, subponto) values (2018, 9751, 1, 3), (2018, 9751, 2, 5), (2019, 9751, 1, 4);" &
                " insert into tb_cadastro_iptu (exercicio, cadastro, terreno, edificacao) values (2015, 9752, 1, 1), (2017, 9752, 1, 1);" &
                " insert into ip_his_vvenal (ANO_HVV, COD_IPT_HVV, ARETERRI_HVV, AREEDI_HVV) values (2015, 9752, '300,5', '80'), (2017, 9752, '400', '90')")
            Assert.Equal("Final da Operação ", Rodar(Function(f) f.Button25))
            Assert.Equal("1-4 2-5", Lista("select cast(ponto as varchar(5)) + '-' + cast(subponto as varchar(5)) from tb_cadastro_iptu_pontos where exercicio = 2019 and cadastro = 9751 order by ponto"))
            Assert.Equal("Final da Operação ", Rodar(Function(f) f.Button30))
            Assert.Equal("300,50-80,00 1,00-1,00", Lista("select replace(cast(cast(terreno as numeric(15,2)) as varchar(20)) + '-' + cast(cast(edificacao as numeric(15,2)) as varchar(20)), '.', ',') from tb_cadastro_iptu where cadastro = 9752 order by exercicio"))
        Finally
            LimparB()
        End Try
    End Sub

    ' Contribuintes da água: a water taxpayer whose name and documents match a taxpayer takes its
    ' code; others take new codes in turn from 2312, one without documents too.
    <Fact>
    Public Sub WaterTaxpayersAreLinkedOrNumbered()
        LimparB()
        Try
            DatabaseFixture.Scalar("insert into tb_contribuinte (codigo, nome, cpf, rg, cnpj) values (9790, 'AGUA CONV UM', '11122233396', '', '');" &
                " insert into tb_contribuinte_agua (codigo, nome, cpf, rg, cnpj) values (9761, ' AGUA CONV UM ', '11122233396', '', ''), (9762, 'AGUA CONV DOIS', '99988877766', '', ''), (9763, 'AGUA CONV TRES', '', '', '')")
            Assert.Equal("Final da Operação ", Rodar(Function(f) f.Button29))
            Assert.Equal("AGUA CONV UM 9790 N|AGUA CONV DOIS 2312 S|AGUA CONV TRES 2313 S", String.Join("|", From n In {"UM", "DOIS", "TRES"}
                Select Lista("select ltrim(rtrim(nome)) + ' ' + cast(codigo as varchar(10)) + ' ' + importar from tb_contribuinte_agua where nome like '%AGUA CONV " & n & "%'")))
        Finally
            LimparB()
        End Try
    End Sub

    ' Livros da dívida ativa: the debts inscribed in the year typed, to its last day, are laid out
    ' eleven taxpayers to a page, each book in its own number from page 1 (a book that starts
    ' mid-page too), in the register and in the book table; the eleventh taxpayer's second
    ' installment stays on its page.
    <Fact>
    Public Sub InscribedDebtsAreLaidOutElevenToAPage()
        LimparB()
        Try
            Dim linhas = String.Join(", ", From i In Enumerable.Range(9771, 13) Select "(9771, 2, " & i & ", 2043, 1, 1, 0, 0, '2044-" & If(i = 9783, "12-31", "03-01") & "', " & If(i = 9771, 5, 6) & ")")
            DatabaseFixture.Scalar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, data_inscricao_divida, livro_numero) values " & linhas & ";" &
                " insert into tb_livro_divida (exercicio, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, livro, folha) values (2044, 2, 9783, 2043, 1, 1, 0, 0, 6, 9)")
            Assert.Equal("fim", Rodar(Function(f) f.Button31, "2044"))
            Assert.Equal("5-1 6-1 6-1 6-2", Lista("select cast(livro_numero as varchar(5)) + '-' + cast(livro_folha as varchar(5)) from tb_cadastro_financeiro where seqsistema in (9771, 9772, 9782, 9783) order by seqsistema"))
            Assert.Equal("6-2", Lista("select cast(livro as varchar(5)) + '-' + cast(folha as varchar(5)) from tb_livro_divida where seqsistema = 9783"))
            LimparB()
            DatabaseFixture.Scalar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, data_inscricao_divida, livro_numero) values " & linhas & ", (9771, 2, 9782, 2043, 1, 2, 0, 0, '2044-03-01', 6)")
            Assert.Equal("fim", Rodar(Function(f) f.Button31, "2044"))
            Assert.Equal("1 1 2", Lista("select cast(livro_folha as varchar(5)) from tb_cadastro_financeiro where seqsistema in (9782, 9783) order by seqsistema, parcela"))
        Finally
            LimparB()
        End Try
    End Sub

End Class
