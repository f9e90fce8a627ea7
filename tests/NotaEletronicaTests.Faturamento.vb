Imports Stimulsoft.Report

''' <summary>
''' Billing: Fechamento Mensal, Extorno Fechamento, Solicitações de Fechamento ISS WEB,
''' Fiscaliza (the old screen) and Escrituração de Notas, each through its screen's default
''' instance. Alfa's web notes 901 (ISS 19) and 902 (ISS 10) and Beta's 903 (Simples Nacional, ISS
''' 15), of March 2041; collection type of bank 913; slips due 10/04/2041; request 71.
''' </summary>
Partial Public Class NotaEletronicaTests

    Private Shared Sub LimparFaturamento()
        Sql("delete from tb_tipo_arrecadacao where convenio_cedente = '9130'; delete from tb_cadbanc where banco = '913';" &
            "delete from tb_notaeletronica_boletos where cpfcnpj in ('" & Alfa & "', '" & Beta & "'); delete from tb_notaeletronica_notas_faturadas where cpfcnpj in ('" & Alfa & "', '" & Beta & "');" &
            "delete from tb_cadastro_financeiro_seq where sistema = 88 and seqsistema in (select id from tb_notaeletronica_escrituracao where contribuinte = 9101);" &
            "delete from tb_cadastro_financeiro where sistema = 88 and contribuinte = 9101; delete from tb_tributos where sistema = 88 and exercicio = 2041;" &
            "delete from tb_notaeletronica_escrituracao_trib where id_escrituracao in (select id from tb_notaeletronica_escrituracao where contribuinte = 9101);" &
            "delete from tb_notaeletronica_escrituracao where contribuinte = 9101; delete from tb_tmp_nota_fiscaliza")
        Mysql(BaseWeb, "DELETE FROM notas_emitidas; DELETE FROM boletos; DELETE FROM tb_encerramento; DELETE FROM tb_encerramento_det; DELETE FROM cadfiscal; DELETE FROM declaracao_servicos; DELETE FROM itens_declaracao")
    End Sub

    ''' <summary>The notes on the web server, an open movement, and the collection type's id.</summary>
    Private Shared Function PrepararFaturamento() As Integer
        LimparFaturamento()
        Mysql(BaseWeb, "INSERT INTO cadfiscal (cpfcnpj, RAZAOSOCIAL, regime, optantesimples) VALUES ('" & Alfa & "', 'Alfa Serviços Ltda', 'OUTROS', 'N'), ('" & Beta & "', 'Beta Consultoria ME', 'SIMPLES NACIONAL', 'S');" &
              "INSERT INTO notas_emitidas (numerocontrole, codigonf, cpfcnpj, statusnf, dataemissao, valordocumento, valorissqn, valorretido) VALUES " &
              "(901, 1, '" & Alfa & "', 0, '2041-03-05', 950, 19, 0), (902, 2, '" & Alfa & "', 0, '2041-03-20', 500, 10, 0), (903, 1, '" & Beta & "', 0, '2041-03-07', 300, 15, 0)")
        Sql("insert into tb_movimento (data_abertura, usuario_abertura) select getdate(), 1 where not exists (select 1 from tb_movimento where data_fechamento is null);" &
            "insert into tb_cadbanc (banco, descricao) values ('913', 'Banco NFSE');" &
            "insert into tb_tipo_arrecadacao (banco, tipo, convenio_cedente, agencia, recebe_aposvencto, segmento, inativo) select id, 'Arrecadação', '9130', '0913', 'S', 'Tributos', 'N' from tb_cadbanc where banco = '913'")
        Return CInt(Valor("select id from tb_tipo_arrecadacao where convenio_cedente = '9130'"))
    End Function

    ''' <summary>
    ''' Fechamento Mensal of the notes emitted in March 2041, due 10/04/2041, once the search lists
    ''' the providers and total given; its messages.
    ''' </summary>
    Private Shared Function Faturar(tipo As Integer, Optional prestadores As Integer = 1, Optional total As String = "29,00") As List(Of String)
        Dim f = Forms.FrmNotaEletronica_FaturaMensal
        f.Show()
        f.CmbTipo.SelectedIndex = 0
        f.TxtDataIni.Value = New Date(2041, 3, 1)
        f.TxtDataFin.Value = New Date(2041, 3, 31)
        f.Button1.PerformClick()
        Assert.Equal(prestadores, f.GridItens.Rows.Count)
        Assert.Equal(total, f.TxtValorTotal.Text)
        f.CmbArrecadacao.SelectedValue = tipo
        f.TxtVencimento.Value = New Date(2041, 4, 10)
        Return Caixas(Sub() f.BtGerar.PerformClick(), DialogResult.Yes)
    End Function

    ' Fechamento Mensal Geração de Boleto: Alfa's notes of March are billed in one slip (the Simples
    ' Nacional provider is left out), logged note by note and marked billed on the web server.
    <Fact>
    Public Sub MesFaturadoComBoleto()
        Try
            Dim tipo = PrepararFaturamento()
            Assert.Equal("Operação concluída com sucesso!", Faturar(tipo).Last())
            Dim nosso = CLng(Valor("select nossonumero from tb_cadastro_financeiro where sistema = 8 and seqsistema = 9101 and ano = 2041 and mes = 4 and valor = 29"))
            Assert.Equal(2, CInt(Valor("select count(*) from tb_notaeletronica_notas_faturadas where nosso_numero = " & nosso)))
            Assert.Equal(29D, CDec(Valor("select valor from tb_notaeletronica_boletos where nossonumero = " & nosso & " and id_tipo_arrecadacao = " & tipo)))
            Assert.Equal(29D, CDec(ValorWeb("SELECT valortotal FROM boletos WHERE nossonumero = " & nosso & " AND cpfcnpj = '" & Alfa & "'")))
            Assert.Equal(2L, CLng(ValorWeb("SELECT count(*) FROM notas_emitidas WHERE statusnf = 3")))
        Finally
            LimparFaturamento()
        End Try
    End Sub

    ' Fechamento Mensal: a listed provider that the local register shows as Simples Nacional is
    ' passed over and gets no print-control entry; only Alfa's slip is recorded.
    <Fact>
    Public Sub PrestadorPuladoSemControleDeImpressao()
        Try
            Dim tipo = PrepararFaturamento()
            Mysql(BaseWeb, "UPDATE cadfiscal SET regime = 'OUTROS', optantesimples = 'N' WHERE cpfcnpj = '" & Beta & "'")
            Assert.Equal("Operação concluída com sucesso!", Faturar(tipo, 2, "44,00").Last())
            Assert.Equal(29D, CDec(Valor("select sum(valor_docto) from tb_controle_impressao")))
        Finally
            LimparFaturamento()
        End Try
    End Sub

    ' Extorno Fechamento Exclusão de Boletos: the reason is required, a paid slip stays, an unpaid
    ' one goes with its debt and its notes are open again.
    <Fact>
    Public Sub FaturamentoEstornado()
        Try
            Faturar(PrepararFaturamento())
            Dim nosso = CLng(Valor("select nossonumero from tb_notaeletronica_boletos where cpfcnpj = '" & Alfa & "'"))
            Dim f = Forms.FrmNotaEletronica_ExclusaoFaturamento
            f.Show()
            f.TxtDataIni.Value = New Date(2041, 4, 1)
            f.TxtDataFin.Value = New Date(2041, 4, 30)
            f.Button1.PerformClick()
            Assert.Equal(CStr(nosso), CStr(f.GridItens.Rows(0).Cells("numero").Value))
            Assert.Equal({"Motivo do Extorno Obrigatório!"}, Caixas(Sub() f.BtGerar.PerformClick()))
            f.TxtMotivo.Text = "Valor errado"
            Sql("update tb_cadastro_financeiro set pagamento = '2041-04-09' where sistema = 8 and nossonumero = " & nosso)
            Assert.Equal({"Exclusão Cancelada, Guia consta pagamento!"}, Caixas(Sub() f.BtGerar.PerformClick()))
            Sql("update tb_cadastro_financeiro set pagamento = null where sistema = 8 and nossonumero = " & nosso)
            Assert.Equal({"Confirma Extorno da Guia Selecionada?", "Extorno Efetuado com Sucesso!"}, Caixas(Sub() f.BtGerar.PerformClick(), DialogResult.Yes))
            Assert.Equal(0, CInt(Valor("select count(*) from tb_cadastro_financeiro where sistema = 8 and nossonumero = " & nosso)))
            Assert.Equal("Valor errado", Valor("select motivo_extorno from tb_notaeletronica_boletos where nossonumero = " & nosso))
            Assert.Equal(0L, CLng(ValorWeb("SELECT count(*) FROM boletos")))
            Assert.Equal(0L, CLng(ValorWeb("SELECT count(*) FROM notas_emitidas WHERE statusnf = 3")))
            Assert.Equal(0, f.GridItens.Rows.Count)
        Finally
            LimparFaturamento()
        End Try
    End Sub

    ' Solicitações de Fechamento ISS WEB: the provider's request for March gets its slip, the request
    ' is answered and leaves the list; its notes are billed, and the screen opens again on the collection
    ' type used. Reversing that slip opens them again.
    <Fact>
    Public Sub SolicitacaoDeFechamentoAtendida()
        Try
            Dim tipo = PrepararFaturamento()
            Mysql(BaseWeb, "INSERT INTO tb_encerramento (wid, tipo, data_solicitacao, ano_ref, mes_ref, valor_total_iss, vencimento, cpfcnpj, situacao, status) VALUES (71, 1, '2041-04-02', 2041, 3, 29, '2041-04-10', '" & Alfa & "', 0, 'pendente');" &
                  "INSERT INTO tb_encerramento_det (id_encerramento, numero_controle) VALUES (71, 901), (71, 902)")
            Dim f = Forms.FrmNotaEletronica_SoliFechamento
            f.Show()
            f.TxtVencimento.Value = New Date(2041, 4, 10)
            f.Button1.PerformClick()
            Assert.Equal("29,00", CStr(f.GridItens.Rows(0).Cells("corrigido").Value))
            f.CmbArrecadacao.SelectedValue = tipo
            Assert.Equal("Operação Concluída com Sucesso!, Tecle enter para atualizar solicitações!", Caixas(Sub() f.Button4.PerformClick(), DialogResult.Yes).Last())
            Assert.Equal(0, f.GridItens.Rows.Count)
            Assert.Equal("guia liberada", ValorWeb("SELECT status FROM tb_encerramento WHERE wid = 71"))
            Assert.Equal(2L, CLng(ValorWeb("SELECT count(*) FROM notas_emitidas WHERE statusnf = 3")))
            Dim nosso = CLng(Valor("select nossonumero from tb_cadastro_financeiro where sistema = 8 and seqsistema = 9101 and valor = 29"))
            Assert.Equal(29D, CDec(ValorWeb("SELECT valortotal FROM boletos WHERE nossonumero = " & nosso)))
            ' The collection type used is the one the screen offers when it opens again.
            Sql("insert into tb_cadbanc (banco, descricao) values ('913', 'Banco A NFSE'); insert into tb_tipo_arrecadacao (banco, tipo, convenio_cedente, inativo) select max(id), 'Outra', '9130', 'N' from tb_cadbanc where banco = '913'")
            f.Close()
            Forms.FrmNotaEletronica_SoliFechamento.Show()
            Assert.Equal(tipo, CInt(Forms.FrmNotaEletronica_SoliFechamento.CmbArrecadacao.SelectedValue))

            Dim x = Forms.FrmNotaEletronica_ExclusaoFaturamento
            x.Show()
            x.TxtDataIni.Value = New Date(2041, 4, 10)
            x.TxtDataFin.Value = New Date(2041, 4, 10)
            x.Button1.PerformClick()
            x.TxtMotivo.Text = "Solicitação errada"
            Assert.Equal("Extorno Efetuado com Sucesso!", Caixas(Sub() x.BtGerar.PerformClick(), DialogResult.Yes).Last())
            Assert.Equal(0L, CLng(ValorWeb("SELECT count(*) FROM notas_emitidas WHERE statusnf = 3")))
        Finally
            LimparFaturamento()
        End Try
    End Sub

    ' Fiscaliza (old screen): each provider's notes up to the limit date, of every status or of one,
    ' and the list printed.
    <Fact>
    Public Sub PrestadoresFiscalizados()
        Try
            PrepararFaturamento()
            Dim f = Forms.FrmNotaEletronica_Fiscaliza
            f.Show()
            f.TxtDataLimite.Value = New Date(2041, 3, 31)
            f.BtConsulta.PerformClick()
            Assert.Equal("2", f.TxtQtdPrestadores.Text)
            Dim alfaLinha = f.GridItens.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = Alfa)
            Assert.Equal(2, CInt(alfaLinha.Cells(2).Value))
            Assert.Equal(11, CInt(alfaLinha.Cells(4).Value))
            Assert.Empty(Caixas(Sub() f.btnImprimir.PerformClick()))
            Assert.Contains("Beta Consultoria ME", StiReport.LastRenderedText)
            Assert.Contains("Prestadores: 2", StiReport.LastRenderedText)
            f.CmbStatus.SelectedIndex = 4
            f.BtConsulta.PerformClick()
            Assert.Equal("0", f.TxtQtdPrestadores.Text)
        Finally
            LimparFaturamento()
        End Try
    End Sub

    ' Escrituração de Notas: a note of contributor 9101 with its tax item is saved with its guide
    ' and debt (the codes typed find the contributor and the tax); the contributor is required and the
    ' same note is refused a second time.
    <Fact>
    Public Sub NotaEscrituradaComGuia()
        Try
            LimparFaturamento()
            Sql("insert into tb_tributos (exercicio, sistema, tributo, descricao, valor) values (2041, 88, 1, 'ISS Escriturado', 0);" &
                "insert into tb_movimento (data_abertura, usuario_abertura) select getdate(), 1 where not exists (select 1 from tb_movimento where data_fechamento is null);" &
                "update tb_contribuinte set cidade = 3509502, uf = 35 where codigo = 9101")
            Dim f = Forms.Frm_NotaEletronica_Escrituracao
            f.Show()
            f.BtNovo.PerformClick()
            Assert.Equal({"Campo Contribuinte Obrigatório!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
            f.TxtContribuinte.Focus()
            f.TxtContribuinte.Text = "9101"
            f.txtNumeroNota.Focus()
            Assert.Equal("Alfa Serviços Ltda", f.CmbContribuinte.Text)
            f.txtNumeroNota.Text = "555"
            f.txtValorTotalNota.Text = "100000"
            f.dtpDataEmissao.Value = New Date(2041, 3, 10)
            f.dtpDataRecolhimentoGuia.Value = New Date(2041, 3, 10)
            f.TxtVencimento.Value = New Date(2041, 3, 10)
            f.TxtTributo.Focus()
            f.TxtTributo.Text = "1"
            f.txtValorBase.Focus()
            Assert.Equal("1 - ISS Escriturado", f.CmbTributo.Text)
            f.txtValorBase.Text = "100000"
            f.txtAliquota.Text = "200"
            f.TxtValor.Text = "2000"
            Assert.Empty(Caixas(Sub() f.Button2.PerformClick()))
            Assert.Equal("20,00", f.TxtValorTotal.Text)
            Assert.Equal({"Guia Gerada com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
            Dim guia = CInt(f.TxtGuia.Text)
            Assert.Equal("555", Valor("select numero_nota from tb_notaeletronica_escrituracao where id = " & guia & " and contribuinte = 9101"))
            Assert.Equal(20D, CDec(Valor("select valor_atualizado from tb_notaeletronica_escrituracao_trib where id_escrituracao = " & guia)))
            Assert.Equal(20D, CDec(Valor("select valor from tb_cadastro_financeiro where sistema = 88 and seqsistema = " & guia)))
            f.BtNovo.PerformClick()
            f.TxtContribuinte.Text = "9101"
            f.txtNumeroNota.Text = "555"
            f.txtValorTotalNota.Text = "100"
            Assert.Equal({"Nota já cadastrada para este Contribuinte!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Finally
            LimparFaturamento()
        End Try
    End Sub

    ' Fechamento Mensal of declared services: the type and, for declarations, the competence month
    ' are required; the declarations of March are billed by competence, not by date.
    <Fact>
    Public Sub DeclaracoesFaturadasPorCompetencia()
        Try
            Dim tipo = PrepararFaturamento()
            Mysql(BaseWeb, "INSERT INTO declaracao_servicos (NUMEROCONTROLE, cpfcnpj, mes_competencia, ano_competencia, StatusNF) VALUES (911, '" & Alfa & "', 3, 2041, 0), (912, '" & Alfa & "', 4, 2041, 0);" &
                  "INSERT INTO itens_declaracao (NUMEROCONTROLE, issservico) VALUES (911, 12), (911, 4), (912, 50)")
            Dim f = Forms.FrmNotaEletronica_FaturaMensal
            f.Show()
            Assert.Equal({"Tipo Obrigatório!"}, Caixas(Sub() f.Button1.PerformClick()))
            f.CmbTipo.SelectedIndex = 3
            Assert.Equal({"Mês Obrigatório!"}, Caixas(Sub() f.Button1.PerformClick()))
            f.txtmes.SelectedIndex = 2
            f.TxtAno.Text = "2041"
            f.Button1.PerformClick()
            Assert.Equal("16,00", f.TxtValorTotal.Text)
            f.CmbArrecadacao.SelectedValue = tipo
            f.TxtVencimento.Value = New Date(2041, 4, 10)
            Assert.Equal("Operação concluída com sucesso!", Caixas(Sub() f.BtGerar.PerformClick(), DialogResult.Yes).Last())
            Assert.Equal("referente à Serv. Declarados competência: 03 / 2041", ValorWeb("SELECT descricao FROM boletos WHERE cpfcnpj = '" & Alfa & "'"))
            Assert.Equal(3, CInt(ValorWeb("SELECT StatusNF FROM declaracao_servicos WHERE NUMEROCONTROLE = 911")))
            Assert.Equal(0, CInt(ValorWeb("SELECT StatusNF FROM declaracao_servicos WHERE NUMEROCONTROLE = 912")))
        Finally
            LimparFaturamento()
        End Try
    End Sub

    ' Solicitações de Fechamento: a request whose notes are no longer open is refused and stays
    ' pending, with nothing billed.
    <Fact>
    Public Sub SolicitacaoComNotaFaturadaRecusada()
        Try
            Dim tipo = PrepararFaturamento()
            Mysql(BaseWeb, "UPDATE notas_emitidas SET statusnf = 3 WHERE numerocontrole = 902;" &
                  "INSERT INTO tb_encerramento (wid, tipo, data_solicitacao, ano_ref, mes_ref, valor_total_iss, cpfcnpj, situacao) VALUES (71, 1, '2041-04-02', 2041, 3, 29, '" & Alfa & "', 0);" &
                  "INSERT INTO tb_encerramento_det (id_encerramento, numero_controle) VALUES (71, 901), (71, 902)")
            Dim f = Forms.FrmNotaEletronica_SoliFechamento
            f.Show()
            f.Button1.PerformClick()
            f.CmbArrecadacao.SelectedValue = tipo
            Assert.Contains("ID: 71 com problemas na solicitação!", Caixas(Sub() f.Button4.PerformClick(), DialogResult.Yes))
            Assert.Equal(0, CInt(ValorWeb("SELECT situacao FROM tb_encerramento WHERE wid = 71")))
            Assert.Equal(0, CInt(Valor("select count(*) from tb_cadastro_financeiro where sistema = 8")))
        Finally
            LimparFaturamento()
        End Try
    End Sub

    ' Solicitações de Fechamento: a request of a provider without its register codes is reported
    ' and stays pending; it is not answered as released.
    <Fact>
    Public Sub SolicitacaoSemCadastroFicaPendente()
        Try
            Dim tipo = PrepararFaturamento()
            Sql("update tb_cadastro_fiscal set contribuinte = 0 where cpfcnpj = '" & Alfa & "'")
            Mysql(BaseWeb, "INSERT INTO tb_encerramento (wid, tipo, data_solicitacao, ano_ref, mes_ref, valor_total_iss, vencimento, cpfcnpj, situacao, status) VALUES (71, 1, '2041-04-02', 2041, 3, 29, '2041-04-10', '" & Alfa & "', 0, 'pendente');" &
                  "INSERT INTO tb_encerramento_det (id_encerramento, numero_controle) VALUES (71, 901), (71, 902)")
            Dim f = Forms.FrmNotaEletronica_SoliFechamento
            f.Show()
            f.Button1.PerformClick()
            f.CmbArrecadacao.SelectedValue = tipo
            Assert.Contains("Erro no Cpf/Cnpj: " & Alfa & " problemas no cadastro ou código do contribuinte!", Caixas(Sub() f.Button4.PerformClick(), DialogResult.Yes))
            Assert.Equal(0, CInt(ValorWeb("SELECT situacao FROM tb_encerramento WHERE wid = 71")))
        Finally
            LimparFaturamento()
        End Try
    End Sub

End Class
