Imports System.Globalization
Imports System.Threading
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' Financial queries and maintenance, DAM and slips, each job through its screen's
''' default instance (as MdiPrincipal opens it) and its data class, against the SQL Server
''' stand-in's test catalog. Each test keeps to the year 2041 and taxpayers 8101 and 8102.
''' </summary>
<Collection("Database")>
Partial Public Class FinanceiroTests
    Implements IDisposable

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = 2041
        CadSis.WkCodUsuario = 41
        CadSis.WkUsuario = "FIN"
        CadSis.WkCodFirma = 1
        CadSis.WkTipoCorrecao = 0
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        Sql("delete from tb_cadastro_financeiro where contribuinte in (8101, 8102); delete from tb_cadastro_financeiro_seq where seqsistema in (4101, 4102);" &
            "delete from tb_contribuinte where codigo in (8101, 8102); delete from tb_tributos where exercicio = 2041; delete from tb_sistemas where codigo in (2, 6);" &
            "delete from tb_indice where exercicio = 2041; delete from tb_referencia where exercicio = 2041;" &
            "insert into tb_sistemas (codigo, descricao) values (2, 'IPTU'), (6, 'RECEITAS DIVERSAS');" &
            "insert into tb_contribuinte (codigo, nome, cpf, cnpj) values (8101, 'ANA DEVEDORA', '11122233344', ''), (8102, 'BRUNO PAGADOR', '55566677788', '');" &
            "insert into tb_tributos (exercicio, sistema, tributo, descricao) values (2041, 2, 1, 'IPTU PREDIAL'), (2041, 2, 2, 'TAXA DE LIXO');" &
            "insert into tb_indice (exercicio, divida, qtd_dias, multa, juros, multa_diaria, limite_multa) values (2041, 'Não', 1, 2, 1, 'Não', 0), (2041, 'Não', 30, 10, 1, 'Não', 0);" &
            "insert into tb_referencia (exercicio, mes, referencia) values (2041, 1, 100), (2041, 2, 101), (2041, 3, 102), (2041, 4, 104)")
        ' Two debts of each taxpayer in 2041 (80 + 20 of IPTU and waste fee each); Bruno paid his first.
        For Each d In {New With {.c = 8101, .s = 4101, .v = 500D}, New With {.c = 8102, .s = 4102, .v = 100D}}
            For parcela = 1 To 2
                Sql(String.Format(CultureInfo.InvariantCulture, "insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento) values ({0}, 2, {1}, 2041, {2}, {2}, 0, 0, {3}, '2041-0{2}-10')", d.c, d.s, parcela, d.v))
                Sql(String.Format(CultureInfo.InvariantCulture, "insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, valor) values (2, {0}, 2041, {1}, {1}, 0, 0, 1, '2041-0{1}-10', {2}), (2, {0}, 2041, {1}, {1}, 0, 0, 2, '2041-0{1}-10', {3})", d.s, parcela, d.v * 0.8D, d.v * 0.2D))
            Next
        Next
        Sql("update tb_cadastro_financeiro set pagamento = '2041-01-09', valor_pago = 100 where seqsistema = 4102 and parcela = 1;" &
            "update tb_cadastro_financeiro_seq set pagamento = '2041-01-09', valor_pago = valor where seqsistema = 4102 and parcela = 1")
    End Sub

    Private Shared Sub Sql(comando As String)
        DatabaseFixture.Scalar(comando)
    End Sub

    Private Shared Function Valor(comando As String) As Object
        Return DatabaseFixture.Scalar(comando)
    End Function

    ''' <summary>
    ''' Runs a job as a user would: each message box is read and closed with the next answer (No
    ''' when they run out). Returns the messages; the report it shows is in StiReport.LastRenderedText.
    ''' </summary>
    Private Shared Function Caixas(job As Action, ParamArray respostas() As DialogResult) As List(Of String)
        Dim textos As New List(Of String)
        Dim fila As New Queue(Of DialogResult)(respostas)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        Dim campo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        f.DialogResult = If(fila.Count > 0, fila.Dequeue(), DialogResult.No)
                        f.Close()
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            StiReport.LastRenderedText = ""
            job()
        Finally
            relogio.Stop()
        End Try
        Return textos
    End Function

    Private Shared Function Linha(texto As String, contendo As String) As String
        Return texto.Split({vbCrLf}, StringSplitOptions.None).First(Function(l) l.Contains(contendo))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' A DAM of Ana for two debts (100 + 150, charges 12,34), due 15/03/2041, and its id.
    ''' </summary>
    Private Shared Function NovoDam() As Long
        Sql("insert into tb_dam (contribuinte, vencimento_dam, valor_original, valor_correcao, valor_multa, valor_juros, valor_sugerido, data_geracao, usuario, valor_desconto) " &
            "values (8101, '2041-03-15', 250, 2.34, 5, 5, 262.34, '2041-03-01', 41, 0)")
        Dim id = CLng(Valor("select max(id) from tb_dam where contribuinte = 8101"))
        Sql("insert into tb_dam_detalhes (id, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, valor_sugerido) values " &
            "(" & id & ", 8101, 2, 4101, 2041, 1, 1, 0, 0, 100, '2041-01-10', 105), (" & id & ", 8101, 2, 4101, 2040, 2, 2, 3, 1, 150, '2040-02-10', 157.34)")
        Return id
    End Function

    ' Emissão DAM: the slip of a DAM on the collection agreement carries the agreement, value, due
    ' date and the DAM's number (9 and 16 digits) in its bar code, stored with the DAM.
    <Fact>
    Public Sub DamImpressoComCodigoDeBarras()
        Sql("insert into tb_cadbanc (banco, descricao) values ('001', 'BANCO DO BRASIL')")
        Sql("insert into tb_tipo_arrecadacao (banco, tipo, convenio_cedente, carteira, agencia, recebe_aposvencto, segmento, inativo) " &
            "select max(id), 'Arrecadação', '0123', '', '1234', 'S', '1', 'N' from tb_cadbanc")
        Dim tipo = CInt(Valor("select max(id) from tb_tipo_arrecadacao"))
        Dim id = NovoDam()
        Dim instrucoes = GetSetting("BWarrecadacao", "Padrao", "instrucoes", vbNullChar)
        Dim f = Forms.FrmEmissaoBoleto
        Try
            f.TxtTipo.Text = "DAM"
            f.TxtSeqSistema.Text = CStr(id)
            f.TxtTipoArrecadacao.Text = CStr(tipo)
            f.Show()
            Assert.Equal(tipo, f.CmbArrecadacao.SelectedValue)
            Caixas(Sub() f.BtCarne.PerformClick())
        Finally
            If instrucoes = vbNullChar Then DeleteSetting("BWarrecadacao", "Padrao", "instrucoes") Else SaveSetting("BWarrecadacao", "Padrao", "instrucoes", instrucoes)
        End Try
        Dim nosso = "9" & CStr(id).PadLeft(16, "0"c)
        Dim barras = CStr(Valor("select codigo_de_barras from tb_dam where id = " & id))
        Assert.Matches("^816\d00000026234" & "0123" & "20410315" & nosso & "$", barras)
        Assert.Equal(CDec(nosso), CDec(Valor("select nossonumero from tb_dam where id = " & id)))
        Dim linhaDigitavel = CStr(Valor("select linha_digitavel from tb_dam where id = " & id))
        Assert.Contains(linhaDigitavel, StiReport.LastRenderedText)
        Assert.Contains("2/4101 2040/2/2 3/1", StiReport.LastRenderedText)
        Assert.Contains("TOTAL A PAGAR: 262,34", StiReport.LastRenderedText)
    End Sub

    ' Consulta DAM emitidas: all, the paid ones, those holding active debt due up to a date, one
    ' DAM's debts; a date that is not one stops the query.
    <Fact>
    Public Sub ConsultaDeDam()
        Sql("delete from tb_dam_detalhes where contribuinte in (8101, 8102); delete from tb_dam where contribuinte in (8101, 8102)")
        Dim aberto = NovoDam()
        Dim pago = NovoDam()
        Sql("update tb_dam_detalhes set cddivida = 0 where id = " & pago)
        Sql("insert into tb_dam_baixa (id_dam, data_pagamento, valor_pago) values (" & pago & ", '2041-03-10', 262.34)")
        Dim f = Forms.FrmConsultaDAM
        f.Show()
        f.TxtContribuinte.Text = "8101"
        f.Button1.PerformClick()
        Assert.Equal(2, f.DtGrid.Rows.Count)
        f.rapagas.Checked = True
        f.Button1.PerformClick()
        Assert.Equal({pago}, f.DtGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CLng(r.Cells(0).Value)))
        f.ratodas.Checked = True
        f.TxtDivida.Text = "31/12/2040"
        f.Button1.PerformClick()
        Assert.Equal({aberto}, f.DtGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CLng(r.Cells(0).Value)))
        f.Button4.PerformClick()
        Assert.Equal(2, f.DtGrid1.Rows.Count)
        Assert.Equal("DAM N.º " & aberto & "    Contribuinte: ANA DEVEDORA", f.lbldescricao.Text)
        f.Button4.PerformClick()
        f.TxtDivida.Text = "2040-12-31"
        Assert.Equal({"Data Inválida!"}, Caixas(Sub() f.Button1.PerformClick()))
    End Sub

    ' Consulta lançamentos tributos: what each tax of the year levied, has to receive and received;
    ' the printed columns keep the screen's order.
    <Fact>
    Public Sub LancamentosPorTributo()
        Dim f = Forms.FrmConsultaLancamento
        f.Show()
        f.TxtExercicio.Text = "2041"
        f.cmbSistema.SelectedValue = 2
        f.btnConsultar.PerformClick()
        Dim iptu = f.dtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Tributo").Value).Contains("IPTU PREDIAL"))
        Assert.Equal(960D, CDec(iptu.Cells("Valor_Lancado").Value))
        Assert.Equal(880D, CDec(iptu.Cells("ValorReceber").Value))
        Assert.Equal(80D, CDec(iptu.Cells("Valor_Pago").Value))
        Caixas(Sub() f.Button1.PerformClick())
        Assert.Matches("IPTU PREDIAL\s+960,00\s+880,00\s+80,00\s+80,00", Linha(StiReport.LastRenderedText, "IPTU PREDIAL"))
    End Sub

    ' Relação de devedores, worked by hand from 2041's parameters: Bruno's 100,00 due 10/02/2041,
    ' updated to 20/04/2041. Correction 100 x (104 / 101 - 1) = 2,97; 69 days late take the 30-day
    ' fine of 10% on 102,97 = 10,30; interest 1% for 3 months (February to April, the 20th past the
    ' 10th): on 102,97 + 10,30 = 113,27 it is 3,40, or on 102,97 alone 3,09 where the fine does not
    ' accumulate (WkAcumulaMulta "1"). An instalment count that is not a number ends in the error
    ' message.
    <Fact>
    Public Sub RelacaoDeDevedoresAtualizada()
        Dim f = Forms.FrmRelDevedores
        f.Show()
        f.CmbSistema.SelectedValue = 2
        f.TxtVencimento.Value = #4/20/2041#
        f.TxtCadIni.Text = "4102"
        f.TxtCadFin.Text = "4102"
        f.TxtExercicioIni.Text = "2041"
        f.TxtExercicioFin.Text = "2041"
        f.RaAgrupado.Checked = True
        Try
            CadSis.WkAcumulaMulta = ""
            Caixas(Sub() f.Button1.PerformClick())
            Assert.Matches("Total do contribuinte\s+100,00\s+2,97\s+10,30\s+3,40\s+116,67", Linha(StiReport.LastRenderedText, "Total do contribuinte"))
            f.Button2.PerformClick()
            CadSis.WkAcumulaMulta = "1"
            Caixas(Sub() f.Button1.PerformClick())
            Assert.Matches("Total do contribuinte\s+100,00\s+2,97\s+10,30\s+3,09\s+116,36", Linha(StiReport.LastRenderedText, "Total do contribuinte"))
            f.Button2.PerformClick()
            f.TxtQtdParcelas.Text = "x"
            Assert.Equal({"Erro na geração do relatório!"}, Caixas(Sub() f.Button1.PerformClick()))
        Finally
            CadSis.WkAcumulaMulta = ""
        End Try
    End Sub

    ' Maiores devedores: the open debts of 2041 ranked by updated value, the first N kept; the
    ' summary report lists them in that rank.
    <Fact>
    Public Sub MaioresDevedores()
        Dim f = Forms.FrmMaioresDevedores
        f.Show()
        f.Button2.PerformClick()
        f.CmbSistema.SelectedValue = 2
        f.TxtAno.Text = "2041"
        f.TxtAnoFin.Text = "2041"
        f.TxtVencimento.Value = #4/20/2041#
        f.Button1.PerformClick()
        Assert.Equal({8101, 8102}, f.GridItens.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("contribuinte").Value)))
        f.Button2.PerformClick()
        f.CmbSistema.SelectedValue = 2
        f.TxtAno.Text = "2041"
        f.TxtVencimento.Value = #4/20/2041#
        f.TxtMaioresDevedores.Text = "1"
        f.Button1.PerformClick()
        Assert.Equal({8101}, f.GridItens.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("contribuinte").Value)))
        f.ChResumido.Checked = True
        Caixas(Sub() f.Button3.PerformClick())
        Assert.Matches("^\s+0\s+8101 ANA DEVEDORA\s+1\.000,00", Linha(StiReport.LastRenderedText, "ANA DEVEDORA"))
        Assert.DoesNotContain("BRUNO", StiReport.LastRenderedText)
    End Sub

    ' Maiores pagadores: what each taxpayer paid in a period; the summary report gives it as the
    ' suggested value too.
    <Fact>
    Public Sub MaioresPagadores()
        Dim f = Forms.FrmMaioresPagadores
        f.Show()
        f.Button2.PerformClick()
        f.CmbSistema.SelectedValue = 2
        f.TxtAno.Text = "2041"
        f.TxtPagamentoIni.Value = #1/1/2041#
        f.TxtPagamentoFin.Value = #1/31/2041#
        f.Button1.PerformClick()
        Dim linhas = f.GridItens.Rows.Cast(Of DataGridViewRow).ToList
        Assert.Equal({8102}, linhas.Select(Function(r) CInt(r.Cells("contribuinte").Value)))
        Assert.Equal(100D, CDec(linhas(0).Cells("valor").Value))
        f.ChResumido.Checked = True
        Caixas(Sub() f.Button3.PerformClick())
        Assert.Matches("BRUNO PAGADOR\s+100,00\s+0,00\s+0,00\s+0,00\s+100,00$", Linha(StiReport.LastRenderedText, "BRUNO PAGADOR"))
    End Sub

    ' Alteração de vencimento: a new due date typed on the grid moves the debt and its taxes and is
    ' kept in the change log; answering No changes nothing.
    <Fact>
    Public Sub AlteracaoDeVencimento()
        Sql("delete from tb_alteracoes_vencimento where seqsistema = 4101")
        Dim f = Forms.FrmAlteracaoVencimento
        f.Show()
        f.CmbSistema.SelectedValue = 2
        f.TxtSeqSistema.Text = "4101"
        f.TxtAno.Text = "2041"
        f.TxtParcela.Text = "2"
        f.btConsultar.PerformClick()
        Assert.Equal(1, f.DataGridDetalhes.Rows.Count)
        f.DataGridDetalhes.Rows(0).Cells("novo_vencimento").Value = "25/02/2041"
        Assert.Equal({"Confirma Alteração de Vencimento do(s) Registro(s) Acima?", "Operação Cancelada!"}, Caixas(Sub() f.Button1.PerformClick(), DialogResult.No))
        Assert.Equal(#2/10/2041#, CDate(Valor("select vencimento from tb_cadastro_financeiro where seqsistema = 4101 and parcela = 2")))
        Caixas(Sub() f.Button1.PerformClick(), DialogResult.Yes)
        Assert.Equal(#2/25/2041#, CDate(Valor("select vencimento from tb_cadastro_financeiro where seqsistema = 4101 and parcela = 2")))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_cadastro_financeiro_seq where seqsistema = 4101 and parcela = 2 and vencimento = '2041-02-25'")))
        Assert.Equal(#2/10/2041#, CDate(Valor("select vencimento from tb_alteracoes_vencimento where seqsistema = 4101")))
    End Sub

    ' Configuração débito e crédito: a period of a system is saved and listed; without a system
    ' nothing is saved.
    <Fact>
    Public Sub ParametrosDeDebitoECredito()
        Sql("delete from tb_param_debitocredito; delete from tb_usuario where usuario = 'fin'; insert into tb_usuario (usuario, senha, nome) values ('fin', 'x', 'FIN')")
        CadSis.WkCodUsuario = CInt(Valor("select id from tb_usuario where usuario = 'fin'"))
        Dim f = Forms.FrmDebitoCredito_Parametros
        f.Show()
        f.btnLimpar.PerformClick()
        Assert.Equal({"Selecione o sistema"}, Caixas(Sub() f.btnSalvar.PerformClick()))
        f.pnSistema.SelectedValue = 2
        f.txtVencimentoInicial.Value = #1/1/2041#
        f.txtVencimentoFinal.Value = #6/30/2041#
        f.pnDebito.SelectedItem = "SIM"
        f.pnCredito.SelectedItem = "NÃO"
        f.txtObservacoes.Text = "LEI 41/2041"
        Caixas(Sub() f.btnSalvar.PerformClick())
        Assert.Equal("S N LEI 41/2041", CStr(Valor("select debito + ' ' + credito + ' ' + observacoes from tb_param_debitocredito where sistema = 2 and vencimento_final = '2041-06-30'")))
        Assert.Equal(1, f.DtGrid.Rows.Count)
    End Sub

    ' Alteração de valores: the new value of a tax cancels the debt and reissues it under the next
    ' sub-debt with the new total; the change prints on its report.
    <Fact>
    Public Sub AlteracaoDeValores()
        Sql("delete from tb_alteracoes_valores where seqsistema in (4102, 4102000000); delete from tb_cadastro_financeiro_seq where seqsistema = 4102000000")
        Dim f = Forms.FrmAlteracaoValores
        f.Show()
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastro.Text = "4102"
        f.TxtAno.Text = "2041"
        f.TxtMes.Text = "2"
        f.TxtParcela.Text = "2"
        f.TxtCodDivida.Text = "0"
        Assert.Equal({"Código da Sub Dívida obrigatório para consulta!"}, Caixas(Sub() f.btConsultar.PerformClick()))
        f.TxtCodSubDivida.Text = "0"
        f.btConsultar.PerformClick()
        Assert.Equal(2, f.DataGridDetalhes.Rows.Count)
        f.DataGridDetalhes.Rows(1).Cells(3).Value = "35,00"
        Caixas(Sub() f.btConfirmar.PerformClick())
        Assert.Equal(115D, CDec(Valor("select valor from tb_cadastro_financeiro where seqsistema = 4102 and parcela = 2 and cdsubdivida = 1 and data_cancelamento is null")))
        Assert.False(IsDBNull(Valor("select data_cancelamento from tb_cadastro_financeiro where seqsistema = 4102 and parcela = 2 and cdsubdivida = 0")))
        Dim r = Forms.FrmRelAlteracaoValores
        r.Show()
        r.CmbContribuinte.SelectedValue = 8102
        Caixas(Sub() r.btnImpirmir.PerformClick())
        Assert.Matches("BRUNO PAGADOR.*4102/2041/2/2/0/0\s+2 TAXA DE LIXO\s+20,00\s+35,00", StiReport.LastRenderedText)
        ' A registration beyond the 32-bit range, which the query finds, is saved too.
        Sql("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento) values (8102, 2, 4102000000, 2041, 2, 2, 0, 0, 100, '2041-02-10');" &
            "insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, valor) values (2, 4102000000, 2041, 2, 2, 0, 0, 1, '2041-02-10', 80), (2, 4102000000, 2041, 2, 2, 0, 0, 2, '2041-02-10', 20)")
        f.TxtCadastro.Text = "4102000000"
        f.btConsultar.PerformClick()
        f.DataGridDetalhes.Rows(1).Cells(3).Value = "35,00"
        Assert.Equal({"Registros alterados com Sucesso!"}, Caixas(Sub() f.btConfirmar.PerformClick()))
        Assert.Equal(115D, CDec(Valor("select valor from tb_cadastro_financeiro where seqsistema = 4102000000 and cdsubdivida = 1 and data_cancelamento is null")))
    End Sub

    ' The slip printer's work rows belong to their user: a new print empties only the user's rows,
    ' an inactive bar code blanks only the user's codes, and IPTU booklets are numbered in the
    ' delivery order asked for (by block, or by taxpayer name).
    <Fact>
    Public Sub LinhasDeImpressaoDoUsuario()
        Sql("delete from tb_codigo_de_barras where id_usuario in (41, 42); delete from tb_cadastro_iptu where exercicio = 2041;" &
            "insert into tb_cadastro_iptu (exercicio, cadastro, contribuinte, quadra, lote_escritura) values (2041, 4101, 8101, 'B', '1'), (2041, 4102, 8102, 'A', '9');" &
            "insert into tb_codigo_de_barras (id_usuario, sistema, seqsistema, parcela, codigo_de_barras, linha_digitavel) values " &
            "(41, 2, 4101, 1, '816', '816-1'), (41, 2, 4102, 1, '817', '817-1'), (41, 2, 4102, 2, '818', '818-1'), (42, 2, 4101, 1, '819', '819-1')")
        Dim boleto As New dbEmissao_Boleto
        Dim ordem = Function() String.Join(",", Enumerable.Range(0, 3).Select(Function(i) CStr(Valor("select seqsistema from tb_codigo_de_barras where id_usuario = 41 and parcela = 1 and ordem_impressao = " & i))))
        boleto.GerarOrdemIptu("2041", "QUADRA", "", "", "", "")
        Assert.Equal("4102,4101,", ordem())
        Assert.Equal(0, CInt(Valor("select ordem_impressao from tb_codigo_de_barras where id_usuario = 41 and parcela = 2")))
        boleto.GerarOrdemIptu("2041", "NOME", "", "", "", "")
        Assert.Equal("4101,4102,", ordem())
        CadSis.WkCodUsuario = 42
        boleto.InativarCodBar()
        Assert.Equal("", CStr(Valor("select codigo_de_barras + linha_digitavel from tb_codigo_de_barras where id_usuario = 42")))
        Assert.Equal("816816-1", CStr(Valor("select codigo_de_barras + linha_digitavel from tb_codigo_de_barras where id_usuario = 41 and seqsistema = 4101")))
        boleto.DeletaDados(41)
        Assert.Equal(0, CInt(Valor("select count(*) from tb_codigo_de_barras where id_usuario = 41")))
        Assert.Equal(1, CInt(Valor("select count(*) from tb_codigo_de_barras where id_usuario = 42")))
    End Sub

    ' Sicredi numbers: a slip printed again (same number, due date and value) keeps its sequence,
    ' another takes the next one of the bank and year.
    <Fact>
    Public Sub SequenciaSicrediDoNossoNumero()
        Sql("delete from tb_nossonumero_depara where banco = 748 and exercicio = 2041")
        Dim boleto As New dbEmissao_Boleto
        Assert.Equal("1", boleto.BuscaSequenciaNossoDepara("748", 2041, #3/15/2041#, 262.34D, 9000001, "DAM"))
        boleto.AtualizaNossoNumeroDepara(748, 2041, 1, 9000001, #3/15/2041#, 262.34D, "410000015")
        Assert.Equal("1", boleto.BuscaSequenciaNossoDepara("748", 2041, #3/15/2041#, 262.34D, 9000001, "DAM"))
        Assert.Equal("2", boleto.BuscaSequenciaNossoDepara("748", 2041, #3/15/2041#, 100D, 9000002, "DAM"))
        boleto.AtualizaNossoNumeroDepara(748, 2041, 1, 9000001, #3/15/2041#, 262.34D, "410000015")
        Assert.Equal(1, CInt(Valor("select count(*) from tb_nossonumero_depara where banco = 748 and exercicio = 2041")))
    End Sub

    ' A debt notice printed with a slip is marked for the day's CNAB remittance under its
    ' collection type; a reversed batch leaves the notice query.
    <Fact>
    Public Sub NotificacaoComBoletoEEstorno()
        Sql("delete from tb_notificacao where exercicio_inicial = '2041'; insert into tb_notificacao (data_geracao, usuario, sistema, exercicio_inicial, exercicio_final, tipo_notificacao, vencimento) values ('2041-05-02', 41, 2, '2041', '2041', 'IPTU', '2041-05-30')")
        Dim id = CInt(Valor("select max(id) from tb_notificacao where exercicio_inicial = '2041'"))
        Call New dbEmissao_Boleto().AtualizaNotificacaoBoleto(id, 7)
        Assert.Equal("S7", CStr(Valor("select geracao_guia + cast(tipo_arrecadacao as varchar) from tb_notificacao where id = " & id)))
        Dim f = Forms.FrmConsultaNotificacao
        f.Show()
        Dim consulta As New dbConsultaNotificacao
        consulta.Consulta(f.DtGrid, "02/05/2041", "02/05/2041")
        Assert.Equal(id, CInt(f.DtGrid.Rows(0).Cells("ID").Value))
        consulta.estorno(id)
        consulta.Consulta(f.DtGrid, "02/05/2041", "02/05/2041")
        Assert.Equal(0, f.DtGrid.Rows.Count)
    End Sub

End Class
