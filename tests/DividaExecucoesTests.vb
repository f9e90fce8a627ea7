Imports System.Globalization
Imports System.Threading
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' Executions (certificates of active debt for court), their cancellation, settlement
''' and taxpayer update, court processes and costs, debt notices and notices to owners, each job
''' through its screen's default instance (as MdiPrincipal opens it) and its data class, against
''' the SQL Server stand-in's test catalog. The tests keep to certificate year 2042, taxpayers 8201
''' and 8202 and their IPTU registrations 4201 and 4202, with debts of 2040 inscribed in active debt.
''' </summary>
<Collection("Database")>
Public Class DividaExecucoesTests
    Implements IDisposable

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = 2042
        CadSis.WkCodUsuario = 42
        CadSis.WkUsuario = "DA2"
        CadSis.WkTipoCorrecao = 0
        CadSis.WkProcessoAutomatico = ""
        CadSis.WkAcumulaMulta = ""
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        Sql("delete from tb_cadastro_financeiro where contribuinte in (8201, 8202); delete from tb_cadastro_financeiro_seq where seqsistema in (4201, 4202);" &
            "delete from tb_execucao_tributos where ano_certidao = 2042; delete from tb_execucao_debitos_det where ano_certidao = 2042; delete from tb_execucao_debitos where certidao_exercicio = 2042;" &
            "delete from tb_execucao_exclusao where exercicio_certidao = 2042; delete from tb_execucao_alteracao_contribuinte where certidao_exercicio = 2042;" &
            "delete from tb_processo_custas where najuizamento in (select najuizamento from tb_processo where ano_certidao = 2042); delete from tb_processo_parcelas where najuizamento in (select najuizamento from tb_processo where ano_certidao = 2042); delete from tb_processo where ano_certidao = 2042;" &
            "delete from tb_execucao_baixa where exercicio = 2042; delete from tb_execucao_movimento where cda_ano = 2042;" &
            "delete from tb_notificacao_tributos where contribuinte in (8201, 8202); delete from tb_notificacao_debitos_det where contribuinte in (8201, 8202); delete from tb_notificacao_debitos where contribuinte in (8201, 8202);" &
            "delete from tb_notificacao_aviso_det where contribuinte in (8201, 8202);" &
            "delete from tb_contribuinte where codigo in (8201, 8202); delete from tb_tributos where exercicio = 2040; delete from tb_indice where exercicio = 2042;" &
            "delete from tb_sistemas where codigo = 2; insert into tb_sistemas (codigo, descricao) values (2, 'IPTU');" &
            "insert into tb_contribuinte (codigo, nome, cpf, cnpj, rg, logradouro, numero, bairro, cidade, uf) select 8201, 'CARLOS EXECUTADO', '11122233344', '', '12345', 'RUA DAS PEDRAS', '10', 'CENTRO', CidadeID, EstadoID from tb_cidades where CidadeID = (select min(CidadeID) from tb_cidades);" &
            "insert into tb_contribuinte (codigo, nome, cpf, cnpj, rg, logradouro, numero, bairro, cidade, uf) select 8202, 'DORA NOTIFICADA', '55566677788', '', '', 'RUA NOVA', '20', 'JARDIM', CidadeID, EstadoID from tb_cidades where CidadeID = (select max(CidadeID) from tb_cidades);" &
            "insert into tb_tributos (exercicio, sistema, tributo, descricao) values (2040, 2, 1, 'IPTU PREDIAL'), (2040, 2, 2, 'TAXA DE LIXO');" &
            "delete from tb_cadastro_iptu where exercicio = 2042 and cadastro in (4201, 4202); delete from tb_logradouro where codigo = 8201;" &
            "insert into tb_logradouro (codigo, tipo, nome) values (8201, 'RUA', 'RUA DAS PEDRAS');" &
            "insert into tb_cadastro_iptu (exercicio, cadastro, contribuinte, codigo_logradouro, numero, bairro, inscricao, complemento, cep, quadra, lote_escritura, endereco_entrega, numero_entrega, bairro_entrega, cep_entrega) values " &
            "(2042, 4201, 8201, 8201, '10', 'CENTRO', '01.02.003', '', '13000-000', 'Q1', 'L5', 'AV. BRASIL', '500', 'VILA NOVA', '13001-000'), (2042, 4202, 8202, 8201, '20', 'JARDIM', '01.02.004', '', '13000-000', 'Q2', 'L6', 'RUA NOVA', '20', 'JARDIM', '13000-000')")
        ' Two unpaid debts of each taxpayer in 2040 (80% IPTU, 20% waste fee), inscribed in active
        ' debt on 05/01/2041: Carlos 300 and 200, Dora 100 and 50.
        For Each d In {New With {.c = 8201, .s = 4201, .v = 300D}, New With {.c = 8202, .s = 4202, .v = 100D}}
            For parcela = 1 To 2
                Dim valor = If(parcela = 1, d.v, d.v * 2 / 3)
                Sql(String.Format(CultureInfo.InvariantCulture, "insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, data_inscricao_divida) values ({0}, 2, {1}, 2040, {2}, {2}, 0, 0, {3}, '2040-0{2}-10', '2041-01-05')", d.c, d.s, parcela, valor))
                Sql(String.Format(CultureInfo.InvariantCulture, "insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, valor) values (2, {0}, 2040, {1}, {1}, 0, 0, 1, '2040-0{1}-10', {2}), (2, {0}, 2040, {1}, {1}, 0, 0, 2, '2040-0{1}-10', {3})", d.s, parcela, valor * 0.8D, valor * 0.2D))
            Next
        Next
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

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Gerar Execuções for registrations 4201 and 4202 updated to 20/05/2042, every row selected:
    ''' returns the first certificate number of the run.
    ''' </summary>
    Private Shared Function GerarExecucao() As Long
        Dim f = Forms.FrmGerarExecucaoDivida
        f.Show()
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastroIni.Text = "4201"
        f.TxtCadastroFin.Text = "4202"
        f.TxtVencimento.Value = #5/20/2042#
        f.Button1.PerformClick()
        f.ChSelecionar.Checked = True
        Assert.Equal({"Geração Concluida!"}, Caixas(Sub() f.Button2.PerformClick()))
        Return CLng(Valor("select min(certidao_numero) from tb_execucao_debitos where certidao_exercicio = 2042 and contribuinte = 8201"))
    End Function

    ' Gerar Execuções: one certificate a registration, numbered on from the year's last; the debts
    ' carry it, the certificate holds their total and its details and taxes are copied. After it,
    ' Visualizar with half a register range is refused and leaves generation off, so the same
    ' result can't be generated twice. With the document filter on, a taxpayer with an RG but no
    ' CPF or CNPJ is kept.
    <Fact>
    Public Sub ExecucaoGeradaDasDividas()
        Sql("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, ano_certidao, numero_certidao) values (8202, 2, 4299, 2030, 1, 1, 0, 0, 1, '2030-01-10', 2042, 40)")
        Sql("update tb_contribuinte set cpf = '' where codigo = 8201")
        Dim f = Forms.FrmGerarExecucaoDivida
        f.ChRgCpf.Checked = True
        Dim primeira = GerarExecucao()
        Assert.Equal(41, primeira)
        Assert.Equal("2", f.LblRegistros.Text)
        Assert.Equal(500D, CDec(Valor("select valor_corrigido from tb_execucao_debitos where certidao_exercicio = 2042 and certidao_numero = 41")))
        Assert.Equal(8202, CInt(Valor("select contribuinte from tb_execucao_debitos where certidao_exercicio = 2042 and certidao_numero = 42")))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_cadastro_financeiro where seqsistema = 4201 and ano_certidao = 2042 and numero_certidao = 41")))
        Assert.Equal(4, CInt(Valor("select count(*) from tb_execucao_debitos_det where ano_certidao = 2042 and numero_certidao in (41, 42)")))
        Assert.Equal(240D, CDec(Valor("select valor from tb_execucao_tributos where ano_certidao = 2042 and numero_certidao = 41 and parcela = 1 and tributo = 1")))
        Assert.False(f.Button2.Enabled)
        f.TxtCadastroFin.Text = ""
        Assert.Equal({"Cadastro Final Obrigatório!"}, Caixas(Sub() f.Button1.PerformClick()))
        Assert.False(f.Button2.Enabled)
    End Sub

    ''' <summary>Double-clicks the row of a DevExpress grid whose column holds the value.</summary>
    Private Shared Sub Duplo(grid As DevExpress.XtraGrid.GridControl, vista As DevExpress.XtraGrid.Views.Grid.GridView, coluna As String, valorColuna As Object)
        Dim dgv = grid.Controls.Cast(Of Control)().SelectMany(Function(h) h.Controls.OfType(Of DataGridView)()).First()
        Dim linha = Enumerable.Range(0, vista.RowCount).First(Function(i) CStr(vista.GetRowCellValue(i, coluna)) = CStr(valorColuna))
        dgv.CurrentCell = dgv.Rows(linha).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, {EventArgs.Empty})
    End Sub

    ''' <summary>Abertura Processo: the process of certificate 2042/numero, distributed on 10/06/2042.</summary>
    Private Shared Function AbrirProcesso(numero As Long, processo As String) As Long
        Dim f = Forms.FrmProcesso
        f.Show()
        f.BtNovo.PerformClick()
        f.txtAnoCertidao.Text = "2042"
        f.txtNCertidao.Text = CStr(numero)
        Sair(f.txtNCertidao)
        f.txtAnoProcesso.Text = "2042"
        f.txtNProcesso.Text = processo
        f.dtDataDistribuicao.Value = #6/10/2042#
        f.txtComarca.Text = "SEDE"
        f.txtVara.Text = "1A"
        Assert.Empty(Caixas(Sub() f.BtSalvar.PerformClick()))
        Return CLng(f.txtNajuizamento.Text)
    End Function

    ' Cancelar Execução: the certificates of a range are cancelled, their debts free again for a
    ' new execution and their process reversed; a range that ends before it starts is refused.
    <Fact>
    Public Sub ExecucaoCancelada()
        Dim primeira = GerarExecucao()
        Dim najuizamento = AbrirProcesso(primeira, "111")
        Dim f = Forms.FrmExecucao_Exclusao
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2042"
        f.TxtCertidao_Inicial.Text = CStr(primeira + 1)
        Sair(f.TxtCertidao_Inicial)
        f.TxtCertidao_Final.Text = CStr(primeira)
        Sair(f.TxtCertidao_Final)
        Assert.Equal("DORA NOTIFICADA", f.TxtContribuinteIni.Text)
        f.TxtMotivo.Text = "AJUIZADA POR ENGANO"
        Assert.Equal({"Número da Certidão Final Obrigatória ser maior ou igual a Certidão Inicial!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtCertidao_Inicial.Text = CStr(primeira)
        Sair(f.TxtCertidao_Inicial)
        f.TxtCertidao_Final.Text = CStr(primeira + 1)
        Sair(f.TxtCertidao_Final)
        Assert.Equal({"Confirma Exclusão?", "Final da Operação!"}, Caixas(Sub() f.BtSalvar.PerformClick(), DialogResult.Yes))
        Assert.Equal(0, CInt(Valor("select count(*) from tb_cadastro_financeiro where seqsistema in (4201, 4202) and numero_certidao is not null")))
        Assert.Equal(0, CInt(Valor("select count(*) from tb_execucao_debitos where certidao_exercicio = 2042 and data_exclusao is null")))
        Assert.False(IsDBNull(Valor("select data_extorno from tb_processo where najuizamento = " & najuizamento)))
        Assert.Equal(1, CInt(Valor("select count(*) from tb_execucao_exclusao where exercicio_certidao = 2042 and contribuinte_final = 8202")))
    End Sub

    ' Cancelar Execução: Anterior from the third cancellation loads the second.
    <Fact>
    Public Sub ExecucaoCanceladaAnterior()
        Sql("insert into tb_execucao_exclusao (exercicio_certidao, certidao_inicial, certidao_final, motivo) values (2042, 1, 1, 'PRIMEIRA'), (2042, 2, 2, 'SEGUNDA'), (2042, 3, 3, 'TERCEIRA')")
        Dim f = Forms.FrmExecucao_Exclusao
        f.Show()
        Call (New dbExecucao_Exclusao).moveanterior(CDbl(Valor("select max(id) from tb_execucao_exclusao")))
        Assert.Equal("SEGUNDA", f.TxtMotivo.Text)
    End Sub

    ' Atualização de Contribuinte: the certificate passes to another taxpayer with his documents
    ' and address; the former debtor is kept in the history. No new taxpayer, no update.
    <Fact>
    Public Sub ContribuinteDaCdaAtualizado()
        Dim primeira = GerarExecucao()
        Dim f = Forms.FrmExecucao_AlteracaoContribuinte
        f.Show()
        f.TxtExercicio.Text = "2042"
        f.TxtCda.Text = "999999"
        Assert.Equal({"Número CDA não Encontrada!"}, Caixas(Sub() f.Button1.PerformClick()))
        f.TxtCda.Text = CStr(primeira)
        f.Button1.PerformClick()
        Assert.Equal("CARLOS EXECUTADO", f.LblNomeContribuinte.Text)
        Assert.Equal({"Novo Contribuinte Obrigatório!"}, Caixas(Sub() f.Button2.PerformClick(), DialogResult.Yes))
        f.TxtContribuinte.Text = "8202"
        Sair(f.TxtContribuinte)
        Assert.Equal("55566677788", f.LblCpfCnpj1.Text)
        Assert.Equal({"Confirma Atualização da CDA 2042/" & primeira, "Atualização Efetuada com Sucesso!"}, Caixas(Sub() f.Button2.PerformClick(), DialogResult.Yes))
        Assert.Equal(8202, CInt(Valor("select contribuinte from tb_execucao_debitos where certidao_exercicio = 2042 and certidao_numero = " & primeira)))
        Assert.Equal("55566677788", CStr(Valor("select cpf_cnpj from tb_execucao_debitos where certidao_exercicio = 2042 and certidao_numero = " & primeira)))
        Assert.Equal(8201, CInt(Valor("select contribuinte_anterior from tb_execucao_alteracao_contribuinte where certidao_exercicio = 2042 and certidao_numero = " & primeira)))
    End Sub

    ' Abertura Processo and Inclusão de Custas: the process holds the certificate's debts, and saved
    ' again it keeps its key and debts; a second process of one certificate and a cost with both a
    ' percentage and a fixed value are refused; the query of processes and costs and the list of
    ' processes show them.
    <Fact>
    Public Sub ProcessoComCustas()
        Dim primeira = GerarExecucao()
        Dim najuizamento = AbrirProcesso(primeira, "123")
        Dim p = Forms.FrmProcesso
        p.BtAlterar.PerformClick()
        Assert.Empty(Caixas(Sub() p.BtSalvar.PerformClick()))
        Assert.Equal(CStr(najuizamento), p.txtNajuizamento.Text)
        Assert.Equal(2, CInt(Valor("select count(*) from tb_processo_parcelas where najuizamento = " & najuizamento)))
        p.BtNovo.PerformClick()
        p.txtAnoCertidao.Text = "2042"
        p.txtNCertidao.Text = CStr(primeira)
        Sair(p.txtNCertidao)
        p.txtAnoProcesso.Text = "2042"
        p.txtNProcesso.Text = "124"
        Assert.Equal({"Combinação de ano e número de certidão já cadastrada!"}, Caixas(Sub() p.BtSalvar.PerformClick()))

        Dim c = Forms.FrmProcessoCustas
        c.Show()
        c.Button1.PerformClick()
        Duplo(c.GridConsulta, c.GridView1, "najuizamento", najuizamento)
        Assert.Equal("123", c.txtNProcesso.Text)
        c.TxtData.Text = "15/06/2042"
        c.TxtDescricao.Text = "CUSTAS INICIAIS"
        c.txtPercentual.Text = "1,00"
        c.txtValorFixo.Text = "35,50"
        Assert.Equal({"Erro - Valor Percentual e Valor Fixo maior que 0(zero), Favor Informar valor em apenas uma opção!"}, Caixas(Sub() c.Button3.PerformClick()))
        c.txtPercentual.Text = "0,00"
        Assert.Equal({"Inclusão de Custas efetuada com Sucesso!"}, Caixas(Sub() c.Button3.PerformClick()))
        Assert.Equal(35.5D, CDec(Valor("select valor_fixo from tb_processo_custas where data_exclusao is null and najuizamento = " & najuizamento)))

        Dim q = Forms.FrmProcessoConsulta
        q.Show()
        q.Button1.PerformClick()
        Duplo(q.GridConsulta, q.GridView1, "najuizamento", najuizamento)
        Assert.Equal("2042\" & primeira, q.TxtCertidao.Text)
        Assert.Equal("CUSTAS INICIAIS", CStr(q.GridView2.GetRowCellValue(0, "descricao")))

        Dim r = Forms.FrmRelRelacaoProcessos
        r.Show()
        r.TxtDataIni.Value = #6/1/2042#
        r.TxtDataFin.Value = #6/30/2042#
        Caixas(Sub() r.btImprimir.PerformClick())
        Assert.Matches("2042/" & primeira & "\s+2042/123\s+10/06/2042\s+8201 CARLOS EXECUTADO\s+SEDE/1A\s+500,00\s+0,00\s+35,50", StiReport.LastRenderedText)
    End Sub

    ''' <summary>
    ''' Gerar Notificação for registrations 4201 and 4202 updated to 20/05/2042, one notice a
    ''' registration: returns the batch's id.
    ''' </summary>
    Private Shared Function GerarNotificacoes() As Integer
        Dim f = Forms.FrmGerarNotificacaoDebito
        f.Show()
        f.Button3.PerformClick()
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastroIni.Text = "4201"
        f.TxtCadastroFin.Text = "4202"
        f.TxtVencimento.Value = #5/20/2042#
        f.ChSimplificada.Checked = False
        f.Button1.PerformClick()
        f.ChSelecionar.Checked = True
        Assert.Equal({"Geração Concluida!"}, Caixas(Sub() f.Button2.PerformClick()))
        Return CInt(Valor("select max(id_notificacao) from tb_notificacao_debitos where contribuinte = 8201"))
    End Function

    ' Gerar Notificação (full version): a notice a registration with its debts and their taxes.
    <Fact>
    Public Sub NotificacoesGeradas()
        Dim id = GerarNotificacoes()
        Assert.Equal(2, CInt(Valor("select count(*) from tb_notificacao_debitos where id_notificacao = " & id)))
        Assert.Equal(500D, CDec(Valor("select valor_corrigido from tb_notificacao_debitos where id_notificacao = " & id & " and contribuinte = 8201")))
        Assert.Equal(4, CInt(Valor("select count(*) from tb_notificacao_debitos_det where id_notificacao = " & id)))
        Assert.Equal(8, CInt(Valor("select count(*) from tb_notificacao_tributos where id_notificacao = " & id)))
        ' Unified: Carlos also holds 4202, so his one notice has two registration headers; each
        ' tax is stored once. 4202 has no IPTU record, so its header has no delivery address
        ' (not 4201's).
        Sql("update tb_cadastro_financeiro set contribuinte = 8201 where seqsistema = 4202; delete from tb_cadastro_iptu where exercicio = 2042 and cadastro = 4202")
        Forms.FrmGerarNotificacaoDebito.RaUnificaSim.Checked = True
        id = GerarNotificacoes()
        Assert.Equal(2, CInt(Valor("select count(*) from tb_notificacao_debitos where id_notificacao = " & id)))
        Assert.Equal(240D, CDec(Valor("select valor from tb_notificacao_tributos where id_notificacao = " & id & " and seqsistema = 4201 and parcela = 1 and tributo = 1")))
        Assert.Equal("", CStr(Valor("select endereco_entrega from tb_notificacao_debitos where id_notificacao = " & id & " and cadastro = 4202")))
        ' Executed debts (with a certificate): a notice for 4201 alone stores none of 4202's lines.
        Sql("update tb_cadastro_financeiro set ano_certidao = 2042, numero_certidao = seqsistema where seqsistema in (4201, 4202)")
        Dim f = Forms.FrmGerarNotificacaoDebito
        f.Button3.PerformClick()
        f.RaUnificaNao.Checked = True
        f.RaExecutados.Checked = True
        f.CmbSistema.SelectedValue = 2
        f.TxtVencimento.Value = #5/20/2042#
        Caixas(Sub() f.Button1.PerformClick())
        f.GridItens.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("cadastro").Value) = 4201).Cells("selecao").Value = True
        Assert.Equal({"Geração Concluida!"}, Caixas(Sub() f.Button2.PerformClick()))
        id = CInt(Valor("select max(id_notificacao) from tb_notificacao_debitos where contribuinte = 8201"))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_notificacao_debitos_det where seqsistema = 4201 and id_notificacao = " & id)))
        Assert.Equal(0, CInt(Valor("select count(*) from tb_notificacao_debitos_det where seqsistema = 4202 and id_notificacao = " & id)))
    End Sub

    ' Consultar Imprimir: the batch is listed with its count and values, its detail shows its
    ' notices; each notice prints with its debts, totals and receipt protocol, by tax when asked;
    ' the batch list and the summary print; a batch of another year is not reversed.
    <Fact>
    Public Sub NotificacoesConsultadasEImpressas()
        Dim id = GerarNotificacoes()
        Dim f = Forms.FrmConsultaNotificacao
        f.Show()
        f.TxtDataIni.Text = Today.ToString("dd/MM/yyyy")
        f.TxtDataFin.Text = ""
        Assert.Equal({"Intervalo de Datas Obrigatório!"}, Caixas(Sub() f.Button1.PerformClick()))
        f.TxtDataFin.Text = Today.ToString("dd/MM/yyyy")
        f.Button1.PerformClick()
        Dim linha = f.DtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("ID").Value) = id)
        Assert.Equal(2, CInt(linha.Cells("Qtd").Value))
        Assert.Equal(666.67D, CDec(linha.Cells("VlrOrig").Value))
        f.DtGrid.CurrentCell = linha.Cells(0)
        f.Button4.PerformClick()
        Assert.Equal(2, f.DtGrid1.Rows.Count)
        f.Button2.PerformClick()

        Assert.Empty(Caixas(Sub() f.Button3.PerformClick()))
        Dim texto = StiReport.LastRenderedText
        Assert.Matches("NOTIFICAÇÃO N.º 2042/\d+", texto)
        Assert.Contains("Contribuinte: 8201 - CARLOS EXECUTADO", texto)
        Assert.Contains("CPF/CNPJ:  11122233344", texto)
        Assert.Contains("Endereço: AV. BRASIL, N.º 500 - VILA NOVA", texto)
        Assert.Matches("TOTAL DA NOTIFICAÇÃO\s+500,00\s+0,00\s+0,00\s+0,00\s+500,00", texto)
        Assert.Contains("PROTOCOLO - Recebi a notificação", texto)
        Assert.DoesNotContain("Após o vencimento", texto)
        f.ChDetTributo.Checked = True
        f.ChProtocolo.Checked = False
        Caixas(Sub() f.Button3.PerformClick())
        Assert.Matches("IPTU\s+4201 2040/1\s+IPTU PREDIAL\s+10/01/2040\s+240,00", StiReport.LastRenderedText)
        Assert.Contains("Após o vencimento", StiReport.LastRenderedText)

        Caixas(Sub() f.Button5.PerformClick())
        Assert.Matches("8202 DORA NOTIFICADA\s+IPTU 4202\s+RUA DAS PEDRAS, N.º 20\s+166,67", StiReport.LastRenderedText)
        Caixas(Sub() f.Button7.PerformClick())
        Assert.Matches(id & "\s+\S+ \S+\s+por contribuinte\s+2\s+666,67\s+666,67", StiReport.LastRenderedText)

        Assert.Equal({"Não é possível estornar notificações, exercicio da geração inválida para estorno!"}, Caixas(Sub() f.Button6.PerformClick()))
    End Sub

    ' Consulta Notificações Emitidas and Emissões Certidão DA Notificação: the notices of the day
    ' with their payment situation and detail, printed; the issues of the year by kind; a range
    ' that ends before it starts and an empty year are refused.
    <Fact>
    Public Sub NotificacoesECertidoesEmitidas()
        Dim id = GerarNotificacoes()
        Dim primeira = GerarExecucao()
        Dim f = Forms.FrmConsultaNotificacaoEmitida
        f.Show()
        f.TxtDataIni.Text = Today.AddDays(1).ToString("dd/MM/yyyy")
        Assert.Equal({"Data final menor que a data inicial."}, Caixas(Sub() f.btnConsultar.PerformClick()))
        f.TxtDataIni.Text = Today.ToString("dd/MM/yyyy")
        f.btnConsultar.PerformClick()
        Dim linha = f.DtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id_notificacao").Value) = id AndAlso CInt(r.Cells("contribuinte").Value) = 8201)
        Assert.Equal(500D, CDec(linha.Cells("valor_notificado").Value))
        Assert.Equal("Não", CStr(linha.Cells("situacao_pagamento").Value))
        f.DtGrid.CurrentCell = linha.Cells("contribuinte")
        f.btnDetalhar.PerformClick()
        Assert.Equal(2, f.DtGridDetalhe.Rows.Count)
        Caixas(Sub() f.btnVisualizar.PerformClick())
        Assert.Matches("8201 CARLOS EXECUTADO\s+IPTU\s+\d\d/\d\d/\d{4}\s+Não\s+Não\s+500,00\s+0,00", StiReport.LastRenderedText)

        Dim c = Forms.FrmConsultaNotifCert
        c.Show()
        Assert.Equal({"Exercício Obrigatório!"}, Caixas(Sub() c.Button1.PerformClick()))
        c.TxtExercicio.Text = "2042"
        c.ChInscrito.Checked = True
        c.Button1.PerformClick()
        Dim numeros = Enumerable.Range(0, c.GridView1.RowCount).Where(Function(i) {8201, 8202}.Contains(CInt(c.GridView1.GetRowCellValue(i, "contribuinte")))).ToList()
        Assert.Equal(2, numeros.Count)
        c.RaCDA.Checked = True
        Assert.False(c.ChInscrito.Enabled)
        c.Button1.PerformClick()
        Dim cda = Enumerable.Range(0, c.GridView1.RowCount).First(Function(i) CLng(c.GridView1.GetRowCellValue(i, "numero")) = primeira)
        Assert.Equal(500D, CDec(c.GridView1.GetRowCellValue(cda, "valor_corrigido")))
        Assert.Equal("CARLOS EXECUTADO", CStr(c.GridView1.GetRowCellValue(cda, "nome")))
    End Sub

    ' Gera Notificação Avisos and its printing: a notice a chosen registration with the text
    ' chosen, numbered in the year, printed as a letter to the owner; without a text nothing is
    ' generated.
    <Fact>
    Public Sub AvisosGeradosEImpressos()
        Sql("delete from tb_corpotexto where tipo = 'NOTIFICACAO_TERRENO';" &
            "insert into tb_corpotexto (tipo, observacao, texto) values ('NOTIFICACAO_TERRENO', 'Prazo de 30 dias.', 'Fica notificado a limpar o terreno.');" &
            "delete from tb_usuario where id = 42; insert into tb_usuario (id, usuario, nome, cargo) values (42, 'da2', 'ANA FISCAL', 'FISCAL DE POSTURAS')")
        Dim texto = CInt(Valor("select id from tb_corpotexto where tipo = 'NOTIFICACAO_TERRENO'"))
        Dim f = Forms.FrmNotificacao
        f.Show()
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastroIni.Text = "4201"
        f.TxtCadastroFin.Text = "4202"
        f.Button1.PerformClick()
        Assert.Equal(2, f.GridView1.RowCount)
        f.cmbCorpoTexto.SelectedIndex = -1
        Assert.Equal({"Por favor, selecione um corpo de texto!"}, Caixas(Sub() f.Button2.PerformClick()))
        f.cmbCorpoTexto.SelectedValue = texto
        Assert.Equal({"Operação concluída com sucesso!"}, Caixas(Sub() f.Button2.PerformClick()))
        Dim id = CInt(Valor("select max(id_notificacao_aviso) from tb_notificacao_aviso_det where contribuinte = 8201"))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_notificacao_aviso_det where id_notificacao_aviso = " & id)))

        Dim c = Forms.FrmNotificacaoConsulta
        c.Show()
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        c.GridView1.FocusedRowHandle = Enumerable.Range(0, c.GridView1.RowCount).First(Function(i) CInt(c.GridView1.GetRowCellValue(i, "id")) = id)
        Caixas(Sub() c.Button5.PerformClick())
        Dim carta = StiReport.LastRenderedText
        Assert.Contains("NOTIFICACAO_TERRENO N.º 2042/", carta)
        Assert.Contains("Sr(a). CARLOS EXECUTADO - CPF/CNPJ 11122233344", carta)
        Assert.Contains("Fica notificado a limpar o terreno.", carta)
        Assert.Contains("ANA FISCAL", carta)
    End Sub

    ''' <summary>The bank of the settlements, and an open cash movement.</summary>
    Private Shared Function NovoBanco() As Integer
        Sql("delete from tb_cadbanc where banco = '998'; insert into tb_cadbanc (banco, agencia, descricao) values ('998', '0001', 'BANCO DA2');" &
            "insert into tb_movimento (data_abertura) select '2042-06-01' where not exists (select 1 from tb_movimento where data_fechamento is null)")
        Return CInt(Valor("select id from tb_cadbanc where banco = '998'"))
    End Function

    ' Baixa Certidão de Dívida: every debt of the certificate is paid on the day, the settlement
    ' recorded; a certificate already paid is refused. Importing a payment of the certificate's
    ' value is accepted.
    <Fact>
    Public Sub CertidaoBaixada()
        Dim primeira = GerarExecucao()
        Dim banco = NovoBanco()
        Dim f = Forms.FrmBaixaCertidao
        f.Show()
        Dim importado As Object = Nothing
        Assert.Empty(Caixas(Sub() importado = New dbBaixaCertidao().Importar(0, 0, 2042, primeira, #6/20/2042#, #6/21/2042#, 500D, CStr(banco))))
        Assert.Equal("", importado)
        f.TxtAno.Text = "2042"
        f.TxtCertidao.Text = CStr(primeira)
        f.btnImprimir.PerformClick()
        Assert.Equal("CARLOS EXECUTADO", f.TxtContribuinte.Text)
        Assert.Equal(500D, CDec(f.TxtValorPago.Text))
        f.CmbBanco.SelectedValue = banco
        f.TxtPagamento.Value = #6/20/2042#
        f.TxtDataCredito.Value = #6/21/2042#
        Assert.Equal({"Observação Obrigatória!"}, Caixas(Sub() f.Button3.PerformClick()))
        f.TxtObservacoes.Text = "PAGO EM JUIZO"
        Assert.Empty(Caixas(Sub() f.Button3.PerformClick()))
        Assert.Equal({"Certidão Baixada com Sucesso!"}, Caixas(Sub() f.BtConfirma.PerformClick()))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_cadastro_financeiro where seqsistema = 4201 and pagamento = '2042-06-20' and id_banco_baixa = " & banco)))
        Assert.Equal(500D, CDec(Valor("select valor_pago from tb_execucao_baixa where exercicio = 2042 and certidao = " & primeira)))
        Assert.False(f.BtConfirma.Enabled)
        f.Button3.PerformClick()
        Assert.Matches("^Erro - \d+ registro\(s\) da Certidão consta pagamento!$", Caixas(Sub() f.BtConfirma.PerformClick()).Single())
    End Sub

    ' Movimentação CDA (partial payment): 100,00 paid on a certificate of 500,00 settles the oldest
    ' debt in part and records the movement; both pieces of the split keep the debt's inscription
    ' date. Paying the whole or more is refused.
    <Fact>
    Public Sub CdaPagaEmParte()
        Dim primeira = GerarExecucao()
        Dim banco = NovoBanco()
        Dim f = Forms.FrmExecucaoBaixaParcial
        f.Show()
        f.TxtAno.Text = "2042"
        f.TxtNumeroCDA.Text = CStr(primeira)
        f.TxtPagamento.Text = "20/06/2042"
        f.TxtValorPago.Text = "500,00"
        f.buscarButton.PerformClick()
        Assert.Equal(2, f.notasGridView.RowCount)
        f.TxtCredito.Text = "21/06/2042"
        f.CmbBanco.SelectedValue = banco
        Assert.Equal({"Operação não permitida!"}, Caixas(Sub() f.Button1.PerformClick()))
        f.TxtValorPago.Text = "100,00"
        f.buscarButton.PerformClick()
        f.TxtObservacao.Text = "ACORDO"
        Assert.Equal({"Operação Concluída com Sucesso!"}, Caixas(Sub() f.Button1.PerformClick()))
        Assert.Equal(100D, CDec(Valor("select valor_pago from tb_execucao_movimento where cda_ano = 2042 and cda_numero = " & primeira)))
        Assert.Equal(100D, CDec(Valor("select sum(valor_pago) from tb_cadastro_financeiro where seqsistema = 4201 and pagamento is not null")))
        Assert.Equal(2, CInt(Valor("select count(*) from tb_cadastro_financeiro where seqsistema = 4201 and cdsubdivida > 0 and data_inscricao_divida = '2041-01-05'")))
    End Sub

End Class
