Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' The jobs whose screens search or register taxpayers (FrmPesquisaContribuinte,
''' FrmContribuinte).
''' </summary>
Partial Public Class FinanceiroTests

    ''' <summary>
    ''' Runs a job that ends on the slip printer (FrmEmissaoBoleto, a dialog): the printer prints on
    ''' the collection type given and closes; message boxes are answered as Caixas does.
    ''' </summary>
    Private Shared Function ComBoleto(job As Action, tipo As Integer, ParamArray respostas() As DialogResult) As List(Of String)
        Dim impresso = False
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 80}
        AddHandler relogio.Tick,
            Sub()
                Dim boleto = Application.OpenForms.OfType(Of FrmEmissaoBoleto).FirstOrDefault(Function(b) b.Visible)
                If boleto Is Nothing OrElse impresso Then Return
                impresso = True
                boleto.CmbArrecadacao.SelectedValue = tipo
                boleto.BtCarne.PerformClick()
                boleto.Close()
            End Sub
        relogio.Start()
        Try
            Return Caixas(job, respostas)
        Finally
            relogio.Stop()
        End Try
    End Function

    Private Shared Function TipoArrecadacao() As Integer
        Sql("delete from tb_tipo_arrecadacao where convenio_cedente = '0123'; insert into tb_cadbanc (banco, descricao) values ('001', 'BANCO DO BRASIL')")
        Sql("insert into tb_tipo_arrecadacao (banco, tipo, convenio_cedente, carteira, agencia, recebe_aposvencto, segmento, inativo) " &
            "select max(id), 'Arrecadação', '0123', '', '1234', 'S', '1', 'N' from tb_cadbanc")
        Return CInt(Valor("select max(id) from tb_tipo_arrecadacao"))
    End Function

    ' Consulta geral de valores, by hand from 2041's parameters: Bruno's open 100,00 of 10/02/2041
    ' updated to 20/04/2041 is 102,97 corrected, 10,30 fine and 3,40 interest, 116,67 (see
    ' RelacaoDeDevedoresAtualizada); his paid installment is not listed.
    <Fact>
    Public Sub ConsultaGeralDeValores()
        Dim f = Forms.FrmConsulta_Valores
        f.Show()
        f.Button2.PerformClick()
        f.TxtContribuinte.Text = "8102"
        f.RaReceber.Checked = True
        f.TxtVencimento.Value = #4/20/2041#
        f.Button1.PerformClick()
        Assert.Equal(1, f.GridItens.Rows.Count)
        Assert.Equal(116.67D, CDec(f.GridItens.Rows(0).Cells("corrigido").Value))
        Caixas(Sub() f.Button3.PerformClick(), DialogResult.No)
        Assert.Matches("2041\s+2\s+2\s+0/0\s+10/02/2041\s+100,00\s+2,97\s+10,30\s+3,40\s+0,00\s+116,67", StiReport.LastRenderedText)
    End Sub

    ' Consulta geral de valores, all rows: Ana's paid second installment, listed after her open
    ' overdue first one, shows no correction, fine or interest of its own.
    <Fact>
    Public Sub ConsultaGeralDeValoresPagoAposAberto()
        Sql("update tb_cadastro_financeiro set pagamento = '2041-02-09', valor_pago = 500 where seqsistema = 4101 and parcela = 2")
        Dim f = Forms.FrmConsulta_Valores
        f.Show()
        f.Button2.PerformClick()
        f.TxtContribuinte.Text = "8101"
        f.RaTodos.Checked = True
        f.TxtVencimento.Value = #4/20/2041#
        f.Button1.PerformClick()
        Dim pago = f.GridItens.Rows(1).Cells
        Assert.Equal({"2", "0", "0", "0"}, {CStr(pago("parcela").Value), CStr(CDec(pago("valor_correcao").Value)), CStr(CDec(pago("valor_multa").Value)), CStr(CDec(pago("valor_juros").Value))})
    End Sub

    ' Emissão DAM: Ana's open debts, updated, become one DAM with its debts and taxes, printed with
    ' its bar code, not marked as a changed value; a DAM without debts is refused.
    <Fact>
    Public Sub EmissaoDeDam()
        Dim tipo = TipoArrecadacao()
        Sql("delete from tb_dam_detalhes where contribuinte = 8101; delete from tb_dam where contribuinte = 8101")
        Dim f = Forms.FrmExtrato_Dam
        f.Show()
        f.Button2.PerformClick()
        Assert.Equal({"Nenhum Item encontrado para geração da dam!"}, Caixas(Sub() f.Button3.PerformClick()))
        f.CmbContribuinte.SelectedValue = 8101
        f.TxtVencimento.Value = #4/20/2041#
        f.Button1.PerformClick()
        Assert.Equal(2, f.GridItens.Rows.Count)
        Dim total = CDec(f.TxtValorCorrigido.Text)
        ComBoleto(Sub() f.Button3.PerformClick(), tipo, DialogResult.Yes, DialogResult.OK)
        Dim id = CLng(Valor("select max(id) from tb_dam where contribuinte = 8101"))
        Assert.Equal(total, CDec(Valor("select valor_sugerido from tb_dam where id = " & id)))
        Assert.Equal("", CStr(Valor("select alterado_valor from tb_dam where id = " & id)))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_dam_detalhes where id = " & id)))
        Assert.Equal(4, CInt(Valor("select count(*) from tb_dam_tributos where nr_dam = " & id)))
        Assert.Contains(CStr(Valor("select linha_digitavel from tb_dam where id = " & id)), StiReport.LastRenderedText)
        ' A failed query (a month that is no number) says why and clears the grid of the last one.
        Dim db As New dbExtrato_Dam
        Assert.Empty(Caixas(Sub() db.ConsultaDivida(8101, Nothing, "", "", "", "", "", "", "", "", #4/20/2041#, True, True, True, False, False, False, 0)))
        Assert.Equal(2, f.GridItens.Rows.Count)
        Assert.Single(Caixas(Sub() db.ConsultaDivida(8101, Nothing, "", "", "", "", "x", "", "", "", #4/20/2041#, True, True, True, False, False, False, 0)))
        Assert.Equal(0, f.GridItens.Rows.Count)
    End Sub

    ' Receitas diversas: a guide of two taxes for Ana (15,00 and 25,50) is saved with its receivable and tax rows and
    ' its slip; a guide without description is refused; the guide is deleted while no movement was ever closed, and
    ' the search still lists it among the deleted guides.
    <Fact>
    Public Sub GuiaDeReceitasDiversas()
        Dim tipo = TipoArrecadacao()
        Sql("delete from tb_tributos where exercicio = 2041 and sistema = 6; insert into tb_tributos (exercicio, sistema, tributo, descricao, valor) values (2041, 6, 10, 'TAXA DE EXPEDIENTE', 15), (2041, 6, 11, 'CERTIDAO', 25.5);" &
            "delete from tb_movimento; insert into tb_movimento (data_abertura) values ('2041-01-02')")
        Dim f = Forms.FrmReceitas_Diversas
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbContribuinte.SelectedValue = 8101
        For Each tributo In {10, 11}
            f.CmbTributo.SelectedValue = tributo
            f.TxtQuantidade.Text = "1"
            f.Button2.PerformClick()
        Next
        Assert.Equal("40,50", f.TxtValorTotal.Text)
        Assert.Equal({"Descrição da Guia Obrigatório!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtDescricao.Text = "EXPEDIENTE E CERTIDAO"
        f.TxtVencimento.Value = #5/10/2041#
        ComBoleto(Sub() f.BtSalvar.PerformClick(), tipo)
        Dim guia = CLng(f.TxtGuia.Text)
        Assert.Equal(40.5D, CDec(Valor("select valor from tb_cadastro_financeiro where sistema = 6 and seqsistema = " & guia)))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_cadastro_financeiro_seq where sistema = 6 and seqsistema = " & guia)))
        Assert.Contains("Guia " & guia & " - EXPEDIENTE E CERTIDAO", StiReport.LastRenderedText)
        Assert.Contains("Valor: 40,50", StiReport.LastRenderedText)
        Assert.Equal({"Confirma Exclusão da Guia: " & guia & "?", "Exclusão Efetuada com Sucesso!"}, Caixas(Sub() f.BtExcluir.PerformClick(), DialogResult.Yes, DialogResult.OK))
        f.BtPesquisar.PerformClick()
        f.TxtGuiaCons.Text = CStr(guia)
        f.Button1.PerformClick()
        Assert.Equal(1, f.DtGrid.Rows.Count)
    End Sub

    ' Receitas diretas: a revenue paid at the counter is recorded as received, with its receipt;
    ' one without the place of receipt is refused, and so is one dated on the closing day.
    <Fact>
    Public Sub ReceitaDireta()
        Sql("delete from tb_tributos where exercicio = 2041 and sistema = 66; insert into tb_tributos (exercicio, sistema, tributo, descricao, valor) values (2041, 66, 20, 'CAPINA DE TERRENO', 80);" &
            "delete from tb_cadbanc where descricao = 'TESOURARIA'; insert into tb_cadbanc (banco, agencia, descricao) values ('999', '0001', 'TESOURARIA');" &
            "delete from tb_movimento; insert into tb_movimento (data_abertura) values ('2041-01-02')")
        Dim banco = CInt(Valor("select max(id) from tb_cadbanc where descricao = 'TESOURARIA'"))
        Dim f = Forms.FrmReceitas_Diretas
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbContribuinte.SelectedValue = 8102
        f.CmbTributo.SelectedValue = 20
        f.TxtQuantidade.Text = "1"
        f.Button2.PerformClick()
        f.TxtDescricao.Text = "CAPINA"
        f.CmbBanco.SelectedIndex = -1
        Assert.Equal({"Local do Recebimento Obrigatório!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.CmbBanco.SelectedValue = banco
        Sql("insert into tb_movimento (data_abertura, data_fechamento) values ('2041-01-01', '2041-01-01')")
        f.TxtDataEmissao.Value = #1/1/2041 10:00:00 AM#
        Assert.Equal({"Data do Vencimento Inválida, movimento encerrado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Sql("delete from tb_movimento where not data_fechamento is null")
        f.TxtDataEmissao.Value = Now
        Caixas(Sub() f.BtSalvar.PerformClick(), DialogResult.OK, DialogResult.Yes)
        Dim guia = CLng(f.TxtGuia.Text)
        Assert.Equal(80D, CDec(Valor("select valor_pago from tb_cadastro_financeiro where sistema = 66 and seqsistema = " & guia)))
        Assert.Contains("RECIBO DE RECEITA DIRETA", StiReport.LastRenderedText)
        Assert.Contains("TOTAL RECEBIDO: 80,00", StiReport.LastRenderedText)
    End Sub

    ' Desmembramento de tributos: the waste fee of Ana's 2041 installments moves to sub-debt 1,
    ' leaving the property tax in the original debts.
    <Fact>
    Public Sub DesmembramentoDeTributos()
        Dim f = Forms.FrmDesmembramentoTributos
        f.Show()
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastro.Text = "4101"
        Assert.Equal({"Exercício obrigatório para consulta!"}, Caixas(Sub() f.Button1.PerformClick()))
        f.TxtAno.Text = "2041"
        f.Button1.PerformClick()
        Dim lixo = f.DataGridDetalhes.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(2).Value).Contains("LIXO"))
        lixo.Cells(0).Value = True
        ' A split that fails on the second installment leaves the first one as it was.
        Sql("update tb_cadastro_financeiro_seq set valor = null where seqsistema = 4101 and parcela = 2 and tributo = 2")
        Assert.Equal("Contate o suporte técnico, erro na geração!", Caixas(Sub() f.Button3.PerformClick()).Last())
        Assert.Equal(500D, CDec(Valor("select valor from tb_cadastro_financeiro where seqsistema = 4101 and parcela = 1 and cdsubdivida = 0")))
        Sql("update tb_cadastro_financeiro_seq set valor = 100 where seqsistema = 4101 and parcela = 2 and tributo = 2")
        f.Button3.Enabled = True
        Caixas(Sub() f.Button3.PerformClick(), DialogResult.Yes)
        Assert.Equal(400D, CDec(Valor("select valor from tb_cadastro_financeiro where seqsistema = 4101 and parcela = 1 and cdsubdivida = 0")))
        Assert.Equal(100D, CDec(Valor("select valor from tb_cadastro_financeiro where seqsistema = 4101 and parcela = 1 and cdsubdivida = 1")))
    End Sub

    ' Two taxes split at once each take their own sub-debt, 1 and 2.
    <Fact>
    Public Sub DesmembramentoDeDoisTributos()
        Sql("update tb_cadastro_financeiro_seq set valor = 350 where seqsistema = 4101 and tributo = 1;" &
            "insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, valor) values (2, 4101, 2041, 1, 1, 0, 0, 3, '2041-01-10', 50), (2, 4101, 2041, 2, 2, 0, 0, 3, '2041-02-10', 50);" &
            "insert into tb_tributos (exercicio, sistema, tributo, descricao) values (2041, 2, 3, 'TAXA DE BOMBEIROS')")
        Dim f = Forms.FrmDesmembramentoTributos
        f.Show()
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastro.Text = "4101"
        f.TxtAno.Text = "2041"
        f.Button1.PerformClick()
        For Each r In f.DataGridDetalhes.Rows.Cast(Of DataGridViewRow).Where(Function(x) CInt(x.Cells(1).Value) > 1)
            r.Cells(0).Value = True
        Next
        Caixas(Sub() f.Button3.PerformClick(), DialogResult.Yes)
        Assert.Equal(350D, CDec(Valor("select valor from tb_cadastro_financeiro where seqsistema = 4101 and parcela = 1 and cdsubdivida = 0")))
        Assert.Equal(150D, CDec(Valor("select sum(valor) from tb_cadastro_financeiro where seqsistema = 4101 and parcela = 1 and cdsubdivida in (1, 2)")))
        Assert.Equal(3, CInt(Valor("select count(distinct cdsubdivida) from tb_cadastro_financeiro_seq where seqsistema = 4101 and parcela = 1")))
    End Sub

    ' Inclusão de débito e crédito: a credit is recorded for a debt with its cents, found on the
    ' consult screen and printed on its report; one without type is refused.
    <Fact>
    Public Sub DebitoECredito()
        Sql("delete from tb_controle_debito_credito where contribuinte in (8101, 8102)")
        Dim f = Forms.FrmInclusaoDebitoCredito
        f.Show()
        f.BtNovo.PerformClick()
        Assert.Equal("Campo obrigatório tipo em branco!", Caixas(Sub() f.BtSalvar.PerformClick()).First)
        f.cmbTipo.SelectedIndex = f.cmbTipo.FindString("C")
        f.txtContribuinte.Text = "8102"
        f.cmbSistema.SelectedValue = 2
        f.txtCadastro.Text = "4102"
        f.txtAno.Text = "2041"
        f.txtMes.Text = "1"
        f.txtParcela.Text = "1"
        f.txtCodDivida.Text = "0"
        f.txtCodSubDivida.Text = "0"
        f.txtVencimento.Text = "10/01/2041"
        f.txtValor.Text = "100,00"
        f.txtValorPago.Text = "130,45"
        f.txtValorCredito.Text = "30,45"
        f.txtObservacao.Text = "PAGO EM DOBRO A TAXA"
        Assert.Contains("Registro salvo com sucesso!", Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal("C", CStr(Valor("select credito_debito from tb_controle_debito_credito where contribuinte = 8102")))
        Assert.Equal(30.45D, CDec(Valor("select valor_diferenca from tb_controle_debito_credito where contribuinte = 8102")))
        ' An edit keeps the edited entry's id, even when a later entry exists.
        Dim id = f.txtID.Text
        Sql("insert into tb_controle_debito_credito (credito_debito, contribuinte) values ('D', 8101)")
        f.BtAlterar.PerformClick()
        Assert.Contains("Registro atualizado com sucesso!", Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal(id, f.txtID.Text)
        Assert.Equal(130.45D, CDec(Valor("select valor_pago from tb_controle_debito_credito where contribuinte = 8102")))
        Sql("delete from tb_controle_debito_credito where contribuinte = 8101")
        Dim c = Forms.FrmDebitoCredito
        c.Show()
        c.TxtContribuinte.Text = "8102"
        c.pnParcelamento.SelectedIndex = -1
        c.RaCredito.Checked = True
        c.Button1.PerformClick()
        Assert.Equal(1, c.GridView1.RowCount)
        Dim r = Forms.FrmRelInclusaoDebitoCredito
        r.Show()
        Caixas(Sub() r.btnImprimir.PerformClick())
        Assert.Matches("Crédito.*4102/2041/1/1/0/0.*100,00\s+130,45", StiReport.LastRenderedText)
    End Sub

    ' Alteração do contribuinte financeiro: Ana's 2041 debts move to Bruno.
    <Fact>
    Public Sub TransferenciaDeContribuinte()
        Dim f = Forms.FrmAlteraContriFinan
        f.Show()
        f.TxtContribuinte.Text = "8101"
        f.TxtAno.Text = "2041"
        f.RaReceber.Checked = True
        f.Button1.PerformClick()
        Assert.Equal(2, f.GridItens.Rows.Count)
        Assert.Equal({"Nenhum lançamento encontrado para transferência de contribuinte!"}, Caixas(Sub() f.buscarButton.PerformClick(), DialogResult.Yes))
        For Each linha As DataGridViewRow In f.GridItens.Rows
            linha.Cells("seleciona").Value = True
        Next
        f.TxtContribuinteNovo.Text = "8102"
        f.CmbContribuinteNovo.SelectedValue = 8102
        Caixas(Sub() f.buscarButton.PerformClick(), DialogResult.Yes)
        Assert.Equal(0, CInt(Valor("select count(*) from tb_cadastro_financeiro where contribuinte = 8101 and seqsistema = 4101")))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_cadastro_financeiro where contribuinte = 8102 and seqsistema = 4101")))
    End Sub

    ' Simulação de valores atualizados: Ana's two open debts of 500,00 updated to 20/04/2041 by 2041's
    ' parameters (the one of 10/02 as ConsultaGeralDeValores's 100,00, five times), with its report;
    ' a simulation without taxpayer is refused.
    <Fact>
    Public Sub SimulacaoDeAtualizacao()
        Dim f = Forms.FrmSimulacaoAtu
        f.Show()
        Assert.Equal({"Contribuinte Obrigatório!"}, Caixas(Sub() f.Button1.PerformClick()))
        f.CmbContribuinte.SelectedValue = 8101
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastro.Text = "4101"
        f.ChCorrente.Checked = True
        f.TxtVencimento.Value = #4/20/2041#
        f.Button1.PerformClick()
        Assert.Equal(2, f.GridItens.Rows.Count)
        Caixas(Sub() f.Button7.PerformClick())
        Assert.Matches("4101 2041/2/2 0/0\s+20/04/2041\s+500,00\s+14,85\s+51,48\s+16,99\s+0,00\s+583,32", StiReport.LastRenderedText)
        Assert.Matches("Total: 2 d.bito\(s\)\s+1.000,00\s+34,85\s+103,48\s+39,87\s+0,00\s+1.178,20", StiReport.LastRenderedText)
    End Sub

    ' The simulation's rules: without fine the interest runs on the corrected value alone (4% of
    ' 520,00 for Ana's January debt) and a 50% discount halves it; only debts in active debt are
    ' listed unless current ones are asked for; up to the due date nothing is added.
    <Fact>
    Public Sub SimulacaoSemMultaComDescontoEDividaAtiva()
        Dim f = Forms.FrmSimulacaoAtu
        Dim consulta =
            Sub(vencimento As Date, corrente As Boolean)
                f.CmbContribuinte.SelectedValue = 8101
                f.CmbSistema.SelectedValue = 2
                f.TxtCadastro.Text = "4101"
                f.ChCorrente.Checked = corrente
                f.TxtVencimento.Value = vencimento
                f.Button1.PerformClick()
            End Sub
        f.Show()
        f.ChMulta.Checked = False
        f.TxtDesconto.Text = "50,00"
        consulta(#4/20/2041#, True)
        Dim janeiro = f.GridItens.Rows(0)
        Assert.Equal({0D, 20.8D, 10.4D}, {CDec(janeiro.Cells("multa").Value), CDec(janeiro.Cells("juros_original").Value), CDec(janeiro.Cells("juros").Value)})
        Assert.Equal(1052.98D, CDec(f.TxtValorCorrigido.Text))
        f.BtLimpar.PerformClick()
        consulta(#4/20/2041#, False)
        Assert.Equal(0, f.GridItens.Rows.Count)
        f.BtLimpar.PerformClick()
        consulta(#1/5/2041#, True)
        Assert.Equal(2, f.GridItens.Rows.Count)
        Assert.Equal(1000D, CDec(f.TxtValorCorrigido.Text))
        ' A new value by discount reaches the amount to the cent: with a fee of 60,00 above each
        ' debt's 50,00 of discount, and above the original, where every discount is negative and
        ' the rounded rate leaves the total three cents over or under.
        Dim simulacao As New dbSimulacaoAtu
        f.TxtHonorario.Text = "60,00"
        simulacao.NovoValorDesc(1000D, 1000D, 900D, 0D)
        Assert.Equal({900D, 160D}, {CDec(f.TxtValorCorrigido.Text), CDec(f.TxtVlDesc.Text)})
        f.TxtHonorario.Text = "0,00"
        simulacao.NovoValorDesc1(1000D, 1000D, 1000.07D, 0D)
        Assert.Equal(1000.07D, CDec(f.TxtValorCorrigido.Text))
        simulacao.NovoValorDesc(1000D, 1000D, 1000.13D, 0D)
        Assert.Equal(1000.13D, CDec(f.TxtValorCorrigido.Text))
    End Sub

    ' Relatório de receitas diversas: a guide whose number is also that of another system's debt of
    ' the same taxpayer (Ana's IPTU) is still listed.
    <Fact>
    Public Sub RelatorioDeReceitasDiversasListaGuiaComNumeroDeOutroSistema()
        Sql("insert into tb_tributos (exercicio, sistema, tributo, descricao) values (2041, 6, 10, 'TAXA DE EXPEDIENTE');" &
            "insert into tb_receitas_diversas (data_emissao, contribuinte, valor_total, descricao) values ('2041-03-05', 8101, 15, 'EXPEDIENTE')")
        Dim guia = CLng(Valor("select max(numero_guia) from tb_receitas_diversas"))
        Sql("insert into tb_receitas_diversas_tributos (numero_guia, tributo, quantidade, valor) values (" & guia & ", 10, 1, 15);" &
            "insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento) values (8101, 2, " & guia & ", 2041, 1, 1, 0, 0, 80, '2041-01-10')")
        Dim f = Forms.frmRelReceitasDiversas
        f.Show()
        f.dtpDataInicial.Value = #3/5/2041#
        f.dtpDataFinal.Value = #3/5/2041#
        Caixas(Sub() f.Button1.PerformClick())
        f.Close()
        Assert.Contains("Guia " & guia & " ", StiReport.LastRenderedText)
    End Sub

End Class
