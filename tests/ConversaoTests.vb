Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' Conversion of another system's data. The source tables that the conversion screens read
''' (the other system's _Contribuinte with its addresses and phones, _notas, _itens) ship with the schema;
''' the test fills them in the stand-in's test catalog; the conversions run through the screens' buttons,
''' as the menu opens them, and the converted rows are read back. Business registers 9501-9513.
''' </summary>
<Collection("Database")>
Partial Public Class ConversaoTests
    Implements IDisposable

    Private ReadOnly acumulaAntes As String = CadSis.WkAcumulaMulta

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkCodUsuario = 95
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        Limpar()
        DatabaseFixture.Scalar("insert into tb_cadastro_fiscal (cadastro) values (9501), (9502);" &
            " insert into _Contribuinte (codigo, situacao) values (9501, 'Baixada'), (9502, 'Outra');" &
            " insert into [_Contribuintes-Telefones] (CodigoContribuinte, tipo, ddd, numero, ativo) values (9501, 'Comercial', '11', '33334444', 1), (9502, 'Comercial', '19', '55556666', 0), (9502, 'Celular', '19', '987654321', 1)")
    End Sub

    ''' <summary>Runs a conversion button, closing its closing message; an InputBox gets the answer given; returns the messages shown.</summary>
    Private Shared Function Executar(botao As Button, Optional resposta As String = "") As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        f.Close()
                    ElseIf f.GetType Is GetType(Form) AndAlso f.AcceptButton IsNot Nothing Then
                        f.Controls.OfType(Of TextBox).First().Text = resposta
                        f.AcceptButton.PerformClick()
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            botao.PerformClick()
        Finally
            relogio.Stop()
        End Try
        Return textos
    End Function

    Private Shared Function Campo(coluna As String, cadastro As Integer) As Object
        Return DatabaseFixture.Scalar("select " & coluna & " from tb_cadastro_fiscal where cadastro = " & cadastro)
    End Function

    ' Telefones: the active commercial and mobile phones land in the business register as ddd-número;
    ' an inactive one is left out.
    <Fact>
    Public Sub ActivePhonesAreConverted()
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"fim"}, Executar(f.Button37))
        Assert.Equal({"fim"}, Executar(f.Button39))
        f.Close()
        Assert.Equal("11-33334444", Campo("tel_comercial", 9501))
        Assert.True(IsDBNull(Campo("tel_comercial", 9502)))
        Assert.Equal("19-987654321", Campo("celular", 9502))
    End Sub

    ' Situação: each status becomes its code; an unknown one gets code 0.
    <Fact>
    Public Sub StatusIsConvertedToItsCode()
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"fim"}, Executar(f.Button40))
        f.Close()
        Assert.Equal(2, CInt(Campo("codigo_isencao", 9501)))
        Assert.Equal(0, CInt(Campo("codigo_isencao", 9502)))
    End Sub

    ' Cadastros: each taxpayer with an active address becomes a business register and a taxpayer
    ' (code + 1000) with its web password and access rights; the kind, regime and Simples come from
    ' the source, a known street keeps its code and a new one is added; the city and state become
    ' their codes.
    <Fact>
    Public Sub TaxpayersAreConvertedWithTheirAddress()
        DatabaseFixture.Scalar("insert into tb_logradouro (codigo, tipo, nome) values (9511, 'RUA', 'RUA CONVERSAO UM');" &
            " insert into _Contribuinte (codigo, Tipo, Regime, Nome, NomeFantasia, Email, CpfCnpj, InscricaoMunicipal, InscricaoEstadual, Simples, Mei, Ativo, DtaCad) values" &
            " (9511, 'Comércio', 'Simples Nacional', 'PADARIA CONVERTIDA LTDA', 'PADARIA', 'pad@conv.br', '12345678000195', '511', '111', 0, 0, 1, '2019-05-02')," &
            " (9512, 'Prestador de Serviço', 'Autônomo', 'ANA AUTONOMA', '', '', '12345678909', '512', '', 0, 1, 0, '2020-01-15');" &
            " insert into [_Contribuinte-Endereco] (CodigoContribuinte, Tipo, Cep, cidade, uf, Logradouro, Numero, Bairro, Ativo) values" &
            " (9511, 1, '11000-000', 'Santos', 'SP', 'RUA CONVERSAO UM', '10', 'CENTRO', 1), (9512, 1, '13000-000', 'Campinas', 'SP', 'RUA CONVERSAO NOVA', '20', 'VILA', 1)," &
            " (9513, 1, '13000-000', 'Campinas', 'SP', 'RUA INATIVA', '30', 'VILA', 0)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"fim"}, Executar(f.Button32))
        f.Close()
        Assert.Equal("10511 J 4 OUTROS S 9511 3548500 35 Sim 02/05/2019", Linha(9511))
        Dim nova = CInt(DatabaseFixture.Scalar("select codigo from tb_logradouro where nome = 'RUA CONVERSAO NOVA'"))
        Assert.Equal("10512 F 1 MEI  " & nova & " 3509502 35 Não 15/01/2020", Linha(9512))
        Assert.Null(DatabaseFixture.Scalar("select cadastro from tb_cadastro_fiscal where cadastro = 9513"))
        Assert.Equal("12345678000195 1234 Tomador", DatabaseFixture.Scalar("select cnpj + ' ' + senha + ' ' + tipo_contribuinte from tb_contribuinte where codigo = 10511"))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("select count(*) from web_tb_DireitosAcesso where cpfcnpj = '12345678909' and NotaFiscal = 1")))
    End Sub

    ' A taxpayer with two active addresses becomes one register, with the first; a city that
    ' isn't known becomes code 0; a person after a company keeps no CNPJ.
    <Fact>
    Public Sub TaxpayerWithTwoAddressesOrAnUnknownCityIsConverted()
        DatabaseFixture.Scalar("insert into tb_logradouro (codigo, tipo, nome) values (9511, 'RUA', 'RUA CONVERSAO UM');" &
            " insert into _Contribuinte (codigo, Tipo, Regime, Nome, NomeFantasia, Email, CpfCnpj, InscricaoMunicipal, InscricaoEstadual, Simples, Mei, Ativo, DtaCad) values" &
            " (9503, 'Comércio', 'Simples Nacional', 'LOJA DOIS ENDERECOS LTDA', '', '', '12345678000276', '503', '', 0, 0, 1, '2019-05-02')," &
            " (9504, 'Prestador de Serviço', 'Autônomo', 'BETO SEM CIDADE', '', '', '98765432100', '504', '', 0, 0, 1, '2020-01-15');" &
            " insert into [_Contribuinte-Endereco] (CodigoContribuinte, Tipo, Cep, cidade, uf, Logradouro, Numero, Bairro, Ativo) values" &
            " (9503, 1, '11000-000', 'Santos', 'SP', 'RUA CONVERSAO UM', '10', 'CENTRO', 1), (9503, 2, '13000-000', 'Campinas', 'SP', 'RUA CONVERSAO UM', '11', 'VILA', 1)," &
            " (9504, 1, '13000-000', 'Cidade Nenhuma', 'SP', 'RUA CONVERSAO UM', '20', 'VILA', 1)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"fim"}, Executar(f.Button32))
        f.Close()
        Assert.Equal("10 3548500|20 0", Lista("select numero + ' ' + cast(cidade as varchar(10)) + '|' from tb_cadastro_fiscal where cadastro in (9503, 9504) order by cadastro").TrimEnd("|"c).Replace("| ", "|"))
        Assert.Equal("98765432100-", DatabaseFixture.Scalar("select cpf + '-' + cnpj from tb_contribuinte where codigo = 10504"))
    End Sub

    ''' <summary>The first column of each row, joined with spaces.</summary>
    Private Shared Function Lista(sql As String) As String
        Dim t As New DataTable
        Call New SqlClient.SqlDataAdapter(sql, CadSis.conn).Fill(t)
        Return String.Join(" ", From r In t.Rows.Cast(Of DataRow) Select v = r(0).ToString)
    End Function

    Private Shared Function Linha(cadastro As Integer) As String
        Return String.Join(" ", From c In "contribuinte pessoa cod_tipocadastro regime optante_simples logradouro cidade uf notaeletronica data_abertura".Split(" "c)
                                Select v = Campo(c, cadastro) Select If(TypeOf v Is Date, CDate(v).ToString("dd/MM/yyyy"), v.ToString))
    End Function

    ' Notas: the active invoices of the other system become electronic invoices (value with decimal
    ' comma, the taker's city and state as codes); their items join them by provider and number, and
    ' an item of an invoice that isn't there is left out.
    <Fact>
    Public Sub InvoicesAndItemsAreConverted()
        DatabaseFixture.Scalar("insert into _notas (ativo, CodigoContribuinte, numero, dtaServico, valor, cpfcnpj, tomador, tomadorcpfcnpj, TomadorRua, TomadorNumero, tomadorcep, estadotomador, cidadeTomador) values" &
            " ('1', 9521, 951, '2023-03-04', 150.75, '99888777000166', 'TOMADOR UM', '12345678909', 'RUA A', '1', '13000-000', 'SP', 'Campinas')," &
            " ('0', 9521, 952, '2023-03-05', 99, '99888777000166', 'TOMADOR DOIS', '12345678909', 'RUA B', '2', '13000-000', 'SP', 'Campinas');" &
            " insert into _itens (cpfcnpj, numero, descricao, valor, quantidade) values ('99888777000166', 951, 'CONSULTORIA', 150.75, 1), ('99888777000166', 952, 'SEM NOTA', 99, 1)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversaoNota
        f.Show()
        Assert.Equal({"final da operação"}, Executar(f.Button4))
        Assert.Equal({"final da operação"}, Executar(f.Button5))
        f.Close()
        Assert.Equal("951 04/03/2023 150,75 TOMADOR UM 3509502 SP", DatabaseFixture.Scalar("select cast(NumeroNfs as varchar(10)) + ' ' + convert(varchar(10), DataEmissaoNfs, 103) + ' ' + replace(cast(ValorServicos as varchar(20)), '.', ',') + ' ' + TomadorRazaoSocial + ' ' + cast(TomadorEnderecoCidadeCod as varchar(10)) + ' ' + TomadorEnderecoUF from nfs_nota where PrestadorCpfCnpj = '99888777000166'"))
        Assert.Equal("CONSULTORIA", DatabaseFixture.Scalar("select s.discriminacao from nfs_servicos s inner join nfs_nota n on n.ID = s.IdNfs where n.PrestadorCpfCnpj = '99888777000166' and s.valorunitario = 150.75 and s.quantidade = 1"))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("select count(*) from nfs_servicos s inner join nfs_nota n on n.ID = s.IdNfs where n.PrestadorCpfCnpj = '99888777000166'")))
    End Sub

    ' Notas: an invoice without a service date whose taker's city is not among the cities is
    ' converted without either, and the conversion goes on to its end.
    <Fact>
    Public Sub InvoiceWithoutDateOrKnownCityIsConverted()
        DatabaseFixture.Scalar("insert into _notas (ativo, CodigoContribuinte, numero, dtaServico, valor, cpfcnpj, tomador, estadotomador, cidadeTomador) values" &
            " ('1', 9521, 953, null, 99, '99888777000166', 'TOMADOR TRES', 'SP', 'Cidade Sem Cadastro')")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversaoNota
        f.Show()
        Assert.Equal({"final da operação"}, Executar(f.Button4))
        f.Close()
        Assert.Equal("953 - 0", DatabaseFixture.Scalar("select cast(NumeroNfs as varchar(10)) + ' ' + coalesce(convert(varchar(10), DataEmissaoNfs, 103), '-') + ' ' + cast(TomadorEnderecoCidadeCod as varchar(10)) from nfs_nota where PrestadorCpfCnpj = '99888777000166'"))
    End Sub

    ' Recadastramento: a surveyed built area replaces the property's; a property that had none becomes
    ' built (construction type and state 2, four fixed points in place of its own); the record and its
    ' points are kept in the history first; a survey without a built area changes nothing.
    <Fact>
    Public Sub SurveyedBuiltAreaIsApplied()
        DatabaseFixture.Scalar("insert into tb_cadastro_iptu (exercicio, cadastro, edificacao, codigo_tipodeconstrucao) values (2019, 9541, 0, 1), (2019, 9542, 80, 1), (2019, 9543, 50, 1);" &
            " insert into tb_cadastro_iptu_pontos (exercicio, cadastro, ponto, subponto) values (2019, 9541, 1, 3);" &
            " insert into recadastramento (cadastro, edificacao) values (9541, 120), (9542, 95.5), (9543, 0)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"Final da Operação "}, Executar(f.Button26))
        f.Close()
        Assert.Equal("120,00 2 2|95,50 1 |50,00 1 ", String.Join("|", From c In {9541, 9542, 9543}
            Select DatabaseFixture.Scalar("select replace(cast(edificacao as varchar(20)), '.', ',') + ' ' + cast(codigo_tipodeconstrucao as varchar(5)) + ' ' + coalesce(cast(codigo_estadoconservacao as varchar(5)), '') from tb_cadastro_iptu where exercicio = 2019 and cadastro = " & c)))
        Assert.Equal("1-7 2-10 3-17 4-21", Lista("select cast(ponto as varchar(5)) + '-' + cast(subponto as varchar(5)) from tb_cadastro_iptu_pontos where exercicio = 2019 and cadastro = 9541 order by ponto"))
        Assert.Equal("0,00 80,00", Lista("select replace(cast(edificacao as varchar(20)), '.', ',') from tb_cadastro_iptu_alteracoes where cadastro between 9541 and 9543 order by cadastro"))
        Assert.Equal(3, CInt(DatabaseFixture.Scalar("select subponto from tb_cadastro_iptu_pontos_alteracoes where cadastro = 9541")))
    End Sub

    ' Parcela única paga: for the year typed in, a paid single payment whose installments are still
    ' open is listed in the query table and report, and (Corrigir checked) the installments take its
    ' payment date; one without open installments is not listed; no year typed stops the job.
    <Fact>
    Public Sub PaidSinglePaymentSettlesOpenInstallments()
        DatabaseFixture.Scalar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, pagamento, valor_pago) values" &
            " (9531, 2, 9531, 2046, 1, 0, 0, 0, 300, '2046-02-10', '2046-02-05', 300), (9531, 2, 9531, 2046, 1, 1, 0, 0, 100, '2046-02-10', NULL, 0)," &
            " (9532, 2, 9532, 2046, 1, 0, 0, 0, 200, '2046-02-10', '2046-02-06', 200)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"Exercicio Inválido!"}, Executar(f.Button9, ""))
        f.ChCorrigir.Checked = True
        Assert.Equal({"Final da Operação , Teclhe Enter para Visualizar o relatório"}, Executar(f.Button9, "2046"))
        For Each v As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "StiViewerForm").ToList
            v.Close()
        Next
        f.Close()
        Assert.Equal(#2/5/2046#, CDate(DatabaseFixture.Scalar("select pagamento from tb_cadastro_financeiro where seqsistema = 9531 and parcela = 1")))
        Assert.Equal("9531", Lista("select seqsistema from tb_consulta_debito where usuario = 95 and codigo_geracao = 1"))
    End Sub

    ' Dívidas: each financial row keyed by the other system's debt (tp_par, wcddivida) hands its debt
    ' and subdebt codes to its per-tax row; a row with no per-tax row is passed over.
    <Fact>
    Public Sub DebtCodesReachThePerTaxRows()
        DatabaseFixture.Scalar("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tp_par, wcddivida) values" &
            " (9561, 9, 9561, 2045, 1, 1, 3, 4, 9, 9561), (9561, 9, 9562, 2045, 1, 1, 5, 6, 9, 9562);" &
            " insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tp_par, cod_divida) values (9, 9561, 2045, 1, 1, 0, 0, 9, 9561)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        Assert.Equal({"Conversão Gerada com Sucesso!"}, Executar(f.Button1))
        f.Close()
        Assert.Equal("3-4", Lista("select cast(cddivida as varchar(5)) + '-' + cast(cdsubdivida as varchar(5)) from tb_cadastro_financeiro_seq where cod_divida in (9561, 9562)"))
    End Sub

    ' Desconto de multa e juros do DAM: an item paid by a slip due after it, with correction and no
    ' fine or interest, gets as discount the fine and interest of its delay (tb_indice of the slip's
    ' year, interest apart from the fine); an item with its fine recorded, or a slip outside the
    ' dates chosen, is left.
    <Fact>
    Public Sub LateSlipItemsGetTheirFineAndInterestAsDiscount()
        CadSis.WkAcumulaMulta = "1"
        DatabaseFixture.Scalar("insert into tb_indice (exercicio, divida, qtd_dias, multa, juros, multa_diaria, limite_multa) values (2045, 'Sim', 1, 2, 1, 'Não', 0);" &
            " set identity_insert tb_dam on; insert into tb_dam (id, contribuinte, vencimento_dam) values (9551, 9551, '2045-03-15'), (9552, 9551, '2045-05-15'); set identity_insert tb_dam off;" &
            " insert into tb_dam_detalhes (id, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, valor_correcao, valor_multa, valor_juros) values" &
            " (9551, 9551, 2, 9551, 2045, 1, 1, 0, 0, 100, '2045-02-10', 5, 0, 0), (9551, 9551, 2, 9551, 2045, 2, 2, 0, 0, 100, '2045-02-10', 5, 1, 0), (9552, 9551, 2, 9551, 2045, 3, 3, 0, 0, 100, '2045-02-10', 5, 0, 0)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmConversao
        f.Show()
        f.TxtDataIni.Value = #3/1/2045#
        f.TxtDataFin.Value = #3/31/2045#
        Assert.Equal({"Final da geração!"}, Executar(f.Button27))
        f.Close()
        Assert.Equal("4,20 - -", Lista("select coalesce(replace(cast(valor_desconto as varchar(20)), '.', ','), '-') from tb_dam_detalhes where contribuinte = 9551 order by parcela"))
    End Sub

    ''' <summary>The test rows go, so that other parts' tests don't meet them.</summary>
    Private Shared Sub Limpar()
        DatabaseFixture.Scalar("delete from tb_cadastro_fiscal where cadastro between 9501 and 9513; delete from tb_contribuinte where codigo between 10501 and 10513;" &
            " delete from web_tb_contribuinte_log where contribuinte between 10501 and 10513; delete from web_tb_DireitosAcesso where cpfcnpj in ('12345678000195', '12345678909', '12345678000276', '98765432100');" &
            " delete from tb_logradouro where nome like 'RUA CONVERSAO%'; delete from nfs_servicos where IdNfs in (select ID from nfs_nota where PrestadorCpfCnpj = '99888777000166');" &
            " delete from nfs_nota where PrestadorCpfCnpj = '99888777000166'; delete from tb_cadastro_iptu where cadastro between 9541 and 9543; delete from tb_cadastro_iptu_pontos where cadastro between 9541 and 9543;" &
            " delete from tb_cadastro_iptu_alteracoes where cadastro between 9541 and 9543; delete from tb_cadastro_iptu_pontos_alteracoes where cadastro between 9541 and 9543;" &
            " delete from recadastramento where cadastro between 9541 and 9543; delete from tb_cadastro_financeiro where seqsistema in (9531, 9532); delete from tb_consulta_debito where usuario = 95;" &
            " delete from tb_cadastro_financeiro where seqsistema in (9561, 9562); delete from tb_cadastro_financeiro_seq where cod_divida in (9561, 9562); delete from tb_indice where exercicio = 2045;" &
            " delete from tb_dam where id in (9551, 9552); delete from tb_dam_detalhes where contribuinte = 9551;" &
            " delete from _Contribuinte where codigo between 9501 and 9513; delete from [_Contribuinte-Endereco] where CodigoContribuinte between 9501 and 9513;" &
            " delete from [_Contribuintes-Telefones] where CodigoContribuinte between 9501 and 9513; delete from _notas where CodigoContribuinte = 9521; delete from _itens where cpfcnpj = '99888777000166'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Limpar()
        CadSis.WkAcumulaMulta = acumulaAntes
    End Sub

End Class
