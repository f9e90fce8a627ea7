Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' Water billing parameters, the monthly calculation, bills, the handheld billing file
''' and its return, postings and reports, through the screens' default instances (as MdiPrincipal
''' opens them) and their data classes, against the SQL Server stand-in's test catalog. These tests
''' keep to connections 980001-980009 on reading route 95/95 (the month's calculation and the handheld
''' file take them by that route, and the other layout's file is read for them only, so other tests'
''' connections stay out), taxpayers and streets 9801-9802 and the year 2095.
''' </summary>
<Collection("Database")>
Public Class AguaFaturamentoTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = 2095
        CadSis.WkCodUsuario = 1
        CadSis.WkCodFirma = 1
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro between 980001 and 980009; delete from tb_cadleitura_agua where exercicio = 2095 or cadastro between 980001 and 980009;" &
            " delete from tb_calculo_agua where exercicio = 2095; delete from tb_cadastro_financeiro where sistema = 1 and ano = 2095;" &
            " delete from tb_cadastro_financeiro_seq where sistema = 1 and ano = 2095;" &
            " delete from tb_contribuinte where codigo in (9801, 9802); delete from tb_logradouro where codigo in (9801, 9802);" &
            " delete from tb_parametros where exercicio = 2095; delete from tb_cadminimo_agua where exercicio = 2095; delete from tb_cadexcesso_agua where exercicio = 2095;" &
            " insert into tb_contribuinte (codigo, nome) values (9801, 'Carla Cisterna'), (9802, 'Davi Represa');" &
            " insert into tb_logradouro (codigo, tipo, nome) values (9801, 'Rua', 'das Bicas'), (9802, 'Rua', 'do Açude');" &
            " insert into tb_parametros (exercicio, calculo_agua, minimo_agua) values (2095, 'Consumo', 10);" &
            " insert into tb_cadminimo_agua (exercicio, quantidade, valor_agua_resid, valor_esgoto_resid, valor_expediente) values (2095, 10, 20, 10, 2.5);" &
            " insert into tb_cadexcesso_agua (exercicio, qtd_minima, qtd_maxima, valor_agua_resid, valor_esgoto_resid) values (2095, 1, 10, 3, 1.5), (2095, 11, 50, 4, 2);" &
            " insert into tb_movimento (data_abertura, usuario_abertura) select getdate(), 1 where not exists (select 1 from tb_movimento where data_fechamento is null)")
        Ligacao(980001, 9801, 9801, 1)
        Ligacao(980002, 9802, 9801, 2)
        Ligacao(980003, 9801, 9802, 3)
    End Sub

    Private Shared Sub Ligacao(cadastro As Integer, contribuinte As Integer, logradouro As Integer, sequencia As Integer)
        DatabaseFixture.Scalar(String.Format("insert into tb_cadlig_agua (cadastro, contribuinte, cod_logradouro, numero, situacao, esgoto, categoria, numero_hidrometro, sequencia, razao, rota, cod_setor, data_cadastro)" &
            " values ({0}, {1}, {2}, '{3}', '0 - Funcionando', 'S', 0, 'H{0}', {3}, 95, 95, 1, '2095-01-01')", cadastro, contribuinte, logradouro, sequencia))
    End Sub

    Private Shared Sub Leitura(cadastro As Integer, mes As Integer, leitura As Integer, consumo As Integer)
        Call New dbCadLeitura_Agua().Gravar(2095, mes, cadastro, New Date(2095, mes, 10), leitura, consumo, 0, 0, 0, 30, "", 0)
    End Sub

    Private Shared Function N(sql As String) As Decimal
        Return CDec(DatabaseFixture.Scalar(sql))
    End Function

    ''' <summary>
    ''' Runs a job, closing each message box as it opens with Yes; an InputBox gets the text given, another dialog goes to dialogo. Returns the messages shown.
    ''' </summary>
    Private Shared Function Caixas(job As Action, Optional texto As String = "", Optional dialogo As Action(Of Form) = Nothing) As List(Of String)
        Dim textos As New List(Of String)
        Dim tratados As New List(Of Form)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        f.DialogResult = DialogResult.Yes
                        f.Close()
                    ElseIf f.GetType Is GetType(Form) AndAlso f.AcceptButton IsNot Nothing Then
                        f.Controls.OfType(Of TextBox).First().Text = texto
                        f.AcceptButton.PerformClick()
                    ElseIf dialogo IsNot Nothing AndAlso f.Modal AndAlso f.Visible AndAlso Not tratados.Contains(f) Then
                        tratados.Add(f)
                        dialogo(f)
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            job()
        Finally
            relogio.Stop()
        End Try
        Return textos
    End Function

    ' Cálculo mensal, checked by hand (minimum 10 m³ at 20,00 water, 10,00 sewage, 2,50 fee;
    ' excess bands 1-10 at 3,00/1,50 and 11-50 at 4,00/2,00 a m³, the whole excess at the rate of
    ' its band): 4 m³ pays the minimum, 32,50; 16 m³ adds 6 × 3,00 and 6 × 1,50: 38 + 19 + 2,50 =
    ' 59,50; 35 m³ adds 25 × 4,00 and 25 × 2,00: 120 + 60 + 2,50 = 182,50. The posting then writes
    ' each bill to the ledger with its water, sewage and fee items.
    <Fact>
    Public Sub MonthIsCalculatedForMinimumNormalAndExcessConsumption()
        Leitura(980001, 3, 104, 4)
        Leitura(980002, 3, 216, 16)
        Leitura(980003, 3, 335, 35)
        Dim f = Forms.FrmCalculo_Agua
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        f.TxtRazao.Text = "95" : f.TxtRota.Text = "95"
        f.TxtVencimento.Value = New Date(2095, 4, 10)
        Assert.Equal({"Confirma Cálculo da Água Referente ao Exercício: 2095 Mês: 3?", "Concluído com Sucesso!"}, Caixas(Sub() f.BtIncluir.PerformClick()))
        Assert.Equal(3, f.DtGrid.Rows.Count)
        Assert.Equal(32.5D, N("select valor_agua + valor_esgoto + valor_expediente from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980001"))
        Assert.Equal(38D, N("select valor_agua from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980002"))
        Assert.Equal(19D, N("select valor_esgoto from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980002"))
        Assert.Equal(120D, N("select valor_agua from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980003"))
        Assert.Equal(60D, N("select valor_esgoto from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980003"))
        Assert.Equal({"Confirma Geração do Financeiro?", "Geração do Financeiro com Sucesso!"}, Caixas(Sub() f.Button1.PerformClick()))
        Assert.Equal(182.5D, N("select valor from tb_cadastro_financeiro where sistema = 1 and seqsistema = 980003 and ano = 2095 and mes = 3"))
        Assert.Equal(2.5D, N("select valor from tb_cadastro_financeiro_seq where sistema = 1 and seqsistema = 980003 and ano = 2095 and mes = 3 and tributo = 99"))
        f.Close()
    End Sub

    ''' <summary>Runs a job that prints and returns the printed text.</summary>
    Private Shared Function Impresso(job As Action) As String
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        Caixas(job)
        Return Stimulsoft.Report.StiReport.LastRenderedText
    End Function

    ' Parâmetros de consumo mínimo: a year's minimum is saved, listed by its report, and the same
    ' year and quantity again are refused.
    <Fact>
    Public Sub MinimumParametersAreSavedPrintedAndNotDuplicated()
        Dim f = Forms.FrmCadMinimo_Agua
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2095"
        f.TxtQuantidade.Text = "15"
        f.TxtValor_agua_resid.Text = "27,50"
        Assert.Equal({"Consumo mínimo salvo com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2095"
        f.TxtQuantidade.Text = "15"
        Assert.Equal({"Registro Duplicado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.Close()
        Assert.Equal(27.5D, N("select valor_agua_resid from tb_cadminimo_agua where exercicio = 2095 and quantidade = 15"))
        Dim r = Forms.FrmRelConsumoMinAgua
        r.Show()
        r.TxtExercicio.Text = "2095"
        Dim texto = Impresso(Sub() r.btnImprimir.PerformClick())
        Assert.Contains("27,50", texto)
        r.Close()
    End Sub

    ' Parâmetros de consumo em excesso: a band is saved and listed by its report.
    <Fact>
    Public Sub ExcessBandIsSavedAndPrinted()
        Dim f = Forms.FrmCadExcesso_Agua
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2095"
        f.TxtQtdMinima.Text = "51"
        f.TxtQtdMaxima.Text = "99"
        f.TxtValor_agua_resid.Text = "5,25"
        Caixas(Sub() f.BtSalvar.PerformClick())
        f.Close()
        Assert.Equal(5.25D, N("select valor_agua_resid from tb_cadexcesso_agua where exercicio = 2095 and qtd_minima = 51"))
        Dim r = Forms.FrmRelConsumoExcAgua
        r.Show()
        r.TxtExercicio.Text = "2095"
        Assert.Contains("5,25", Impresso(Sub() r.btnImprimir.PerformClick()))
        r.Close()
    End Sub

    ' Tabela código de cobrança: a category's band is saved, its fee updated for the whole year,
    ' and the table printed with its own columns.
    <Fact>
    Public Sub BillingCodeIsSavedItsFeeUpdatedAndPrinted()
        DatabaseFixture.Scalar("delete from tb_cobranca_agua where exercicio = 2095; delete from tb_agua_categoria where codigo = 7; insert into tb_agua_categoria (codigo, descricao) values (7, 'Pública')")
        Dim f = Forms.FrmCobranca_Agua
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2095"
        f.CmbCategoria.SelectedValue = 7
        f.TxtConsumo_Minimo.Text = "0"
        f.TxtConsumoMaximo.Text = "10"
        f.TxtValor_agua.Text = "3,10"
        f.TxtValor_Esgoto.Text = "1,55"
        f.TxtValor_Expediente.Text = "1,00"
        Caixas(Sub() f.BtSalvar.PerformClick())
        f.Close()
        Assert.Equal(3.1D, N("select valor_agua from tb_cobranca_agua where exercicio = 2095 and codigo = 7"))
        Dim x = Forms.FrmAguaAtuExpedienteCobranca
        x.Show()
        x.TxtExercicio.Text = "2095"
        x.TxtExpediente.Text = "4,75"
        Assert.Contains("Expediente Atualizado!", Caixas(Sub() x.Button1.PerformClick()))
        x.Close()
        Assert.Equal(4.75D, N("select valor_expediente from tb_cobranca_agua where exercicio = 2095 and codigo = 7"))
        Dim r = Forms.FrmRelCobrancaAgua
        r.Show()
        r.txtExercicio.Text = "2095"
        Dim texto = Impresso(Sub() r.btnImprimir.PerformClick())
        Assert.Contains("Pública", texto)
        Assert.Contains("3,10", texto)
        r.Close()
    End Sub

    ' Próximo past the last billing code keeps that code on the form; a second band of the same
    ' category (from 11 m³) is reached by Próximo, loaded from the grid and deleted alone.
    <Fact>
    Public Sub NextPastTheLastBillingCodeKeepsItOnTheForm()
        DatabaseFixture.Scalar("delete from tb_cobranca_agua where exercicio = 2095; delete from tb_agua_categoria where codigo = 7; insert into tb_agua_categoria (codigo, descricao) values (7, 'Pública');" &
            " insert into tb_cobranca_agua (exercicio, codigo, descricao, valor_agua, valor_esgoto, valor_expediente, consumo_minimo, consumo_maximo) values (2095, 7, 'Pública', 3.10, 1.55, 1, 0, 10)")
        Dim f = Forms.FrmCobranca_Agua
        f.Show()
        Call New dbCobranca_Agua().Carregar(2095, 7, 0)
        f.BtProximo.PerformClick()
        Assert.Equal({"2095", "7"}, {f.TxtExercicio.Text, CStr(f.CmbCategoria.SelectedValue)})
        DatabaseFixture.Scalar("insert into tb_cobranca_agua (exercicio, codigo, descricao, valor_agua, valor_esgoto, valor_expediente, consumo_minimo, consumo_maximo) values (2095, 7, 'Pública', 4.20, 2.10, 1, 11, 50)")
        f.BtProximo.PerformClick()
        Assert.Equal("11", f.TxtConsumo_Minimo.Text)
        f.BtPesquisar.PerformClick()
        f.TxtParam.Text = "2095"
        f.Button1.PerformClick()
        f.DtGrid.ClearSelection()
        f.DtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(6).Value) = 11).Selected = True
        f.Carregar()
        Assert.Equal("11", f.TxtConsumo_Minimo.Text)
        Caixas(Sub() f.BtExcluir.PerformClick())
        Assert.Equal(0D, N("select sum(consumo_minimo) from tb_cobranca_agua where exercicio = 2095 and codigo = 7"))
        Assert.Equal(1D, N("select count(*) from tb_cobranca_agua where exercicio = 2095 and codigo = 7"))
        f.Close()
    End Sub

    ' Parâmetros de isenção: a consumption range exempted by law for a period; the month's
    ' calculation then bills nothing in the range and records the exempted values and the law.
    <Fact>
    Public Sub ExemptionRangeIsSavedAndZeroesTheBillsInIt()
        DatabaseFixture.Scalar("update tb_agua_isencao set data_exclusao = getdate() where data_exclusao is null")
        Dim f = Forms.FrmAguaIsencao
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtPeriodoIni.Value = New Date(2095, 3, 1)
        f.TxtPeriodoFin.Value = New Date(2095, 3, 31)
        f.TxtConsumoIni.Text = "0"
        f.TxtConsumoFin.Text = "10"
        Assert.Equal({"Lei\Decreto Obrigatório!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtLei_Decreto.Text = "Lei 123/2095"
        Assert.Equal({"Gravado com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.Close()
        Try
            MesCalculado()
            Assert.Equal(0D, N("select valor_agua + valor_esgoto + valor_expediente from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980001 and data_exclusao is null"))
            Assert.Equal(20D, N("select valor_agua_isento from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980001 and data_exclusao is null"))
            Assert.Equal("Lei 123/2095", DatabaseFixture.Scalar("select observacao from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980001 and data_exclusao is null"))
            Assert.Equal(38D, N("select valor_agua from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980002 and data_exclusao is null"))
        Finally
            DatabaseFixture.Scalar("update tb_agua_isencao set data_exclusao = getdate() where data_exclusao is null")
        End Try
    End Sub

    ' Conferência de cálculo: the simulation of a consumption gives the bill the calculation gives,
    ' and stores nothing; the check report lists the month's bills and their total.
    <Fact>
    Public Sub SimulationAgreesWithTheCalculationAndTheCheckReportTotals()
        Dim s = Forms.FrmCalculo_Agua_Simulacao
        s.Show()
        s.TxtExercicio.Text = "2095"
        s.TxtMes.Text = "3"
        s.TxtCadastro.Text = "980002"
        s.TxtQuantidade.Text = "16"
        Caixas(Sub() s.BtIncluir.PerformClick())
        Assert.Equal(1, s.DtGrid.Rows.Count)
        Assert.Equal(59.5D, CDec(s.DtGrid.Rows(0).Cells(3).Value))
        s.Close()
        Assert.Equal(0D, N("select count(*) from tb_calculo_agua where exercicio = 2095"))
        MesCalculado()
        Dim r = Forms.FrmRelConfCalculoAgua
        r.Show()
        r.TxtExercicio.Text = "2095"
        r.cmbMes.SelectedIndex = 2
        Dim texto = Impresso(Sub() r.btImprimir.PerformClick())
        Assert.Contains("Carla Cisterna", texto)
        Assert.Contains("Total: 274,50", texto)
        r.Close()
    End Sub

    ' Consumo/Lançamento: the month's consumption, posted value and consumption by street.
    <Fact>
    Public Sub MonthPostingsAreSummed()
        MesCalculado()
        Dim f = Forms.FrmAguaConsultaLancamento
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        f.Button1.PerformClick()
        Assert.Equal("55", f.TxtConsumo.Text)
        Assert.Contains("274,50", f.TxtValorLancado.Text)
        Assert.Equal(2, f.GridItens.Rows.Count)
        f.Close()
    End Sub

    ' Extrato and relatório de lançamentos: the posted bills of a period, by connection and in total.
    <Fact>
    Public Sub PostingStatementAndReportListTheBills()
        MesCalculado()
        Dim f = Forms.FrmAguaExtratoLancamento
        f.Show()
        f.TxtMes.Text = "3" : f.TxtAno.Text = "2095" : f.TxtMes1.Text = "3" : f.TxtAno1.Text = "2095"
        f.TxtCadastro.Text = "980003" : f.TxtCadastro1.Text = "980003"
        Dim texto = Impresso(Sub() f.BtRequerimento.PerformClick())
        Assert.Contains("182,50", texto)
        Assert.DoesNotContain("59,50", texto)
        f.Close()
        Dim r = Forms.FrmAguaRelLancamentos
        r.Show()
        r.TxtAnoIni.Text = "2095" : r.TxtMesIni.Text = "3" : r.TxtAnoFin.Text = "2095" : r.TxtMesFin.Text = "2"
        Assert.Equal({"Erro - Ano\Mês Final menor que Ano\Mês Inicial!"}, Caixas(Sub() r.Button1.PerformClick()))
        r.TxtMesFin.Text = "3"
        r.CmbContribuinte.Text = "Ninguém Cadastrado"
        Assert.Equal({"Contribuinte não Cadastrado!"}, Caixas(Sub() r.Button1.PerformClick()))
        r.CmbContribuinte.Text = ""
        r.ChPagos.Checked = False
        Assert.Contains("Lançado: 274,50", Impresso(Sub() r.Button1.PerformClick()))
        r.Close()
    End Sub

    ' Bills of a connection under automatic debit are listed in its register report.
    <Fact>
    Public Sub AutomaticDebitConnectionsAreListed()
        DatabaseFixture.Scalar("update tb_cadlig_agua set debito_automatico = 'Sim', codigo_isencao = 98 where cadastro = 980002;" &
            " delete from tb_tipoisencao where codigo = 98; insert into tb_tipoisencao (codigo, codigo_sistema, descricao) values (98, 1, 'Normal')")
        Dim f = Forms.FrmAguaRelDebitoAuto
        f.Show()
        Dim texto = Impresso(Sub() f.Button1.PerformClick())
        Assert.Contains("Davi Represa", texto)
        Assert.DoesNotContain("Carla Cisterna", texto)
        f.Close()
    End Sub

    ' Leitura e consumo: the month's readings in detail, by category, and the year's by connection;
    ' a range end of ten digits, as the box takes, is a number like any other.
    <Fact>
    Public Sub ReadingReportsListTheMonthByCategoryAndTheYear()
        Leitura(980001, 2, 100, 9)
        Leitura(980001, 3, 104, 4)
        Leitura(980003, 3, 335, 35)
        DatabaseFixture.Scalar("delete from tb_agua_categoria where codigo = 0; insert into tb_agua_categoria (codigo, descricao) values (0, 'Residencial')")
        Dim f = Forms.FrmRelLeituraConsumo
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        f.RaDet.Checked = True
        f.RaConsumoTodos.Checked = True
        Dim texto = Impresso(Sub() f.Button1.PerformClick())
        Assert.Contains("Carla Cisterna", texto)
        Assert.Contains("Consumo total: 39 m³", texto)
        f.RaCategoria.Checked = True
        Assert.Contains("Categoria: 0 - Residencial", Impresso(Sub() f.Button1.PerformClick()))
        f.TxtMes.Text = ""
        f.RaDet.Checked = True
        Assert.Contains("Consumo do ano: 13 m³", Impresso(Sub() f.Button1.PerformClick()))
        f.TxtRazaoIni.Text = "95"
        f.TxtRazaoFin.Text = "9999999999"
        Assert.Contains("Consumo do ano: 13 m³", Impresso(Sub() f.Button1.PerformClick()))
        f.Close()
    End Sub

    ' Estatística de consumo: connections counted by consumption in a range of months; the first
    ' month may not come after the last.
    <Fact>
    Public Sub ConsumptionStatisticsCountTheConnections()
        Leitura(980001, 3, 104, 12)
        Leitura(980002, 3, 216, 12)
        Leitura(980003, 4, 335, 12)
        Dim f = Forms.FrmRelConsumoLeitura
        f.Show()
        f.txtAno.Value = 2095
        f.cmbMesInicial.SelectedIndex = 3
        f.cmbMesFinal.SelectedIndex = 2
        Assert.Equal({"Mês Inicial não pode ser maior que o Mês Final!"}, Caixas(Sub() f.btnImprimir.PerformClick()))
        f.cmbMesInicial.SelectedIndex = 2
        f.cmbMesFinal.SelectedIndex = 3
        Assert.Contains("Ligações: 3", Impresso(Sub() f.btnImprimir.PerformClick()))
        f.Close()
    End Sub

    ' Relação de consumo: each connection's consumption history before a month.
    <Fact>
    Public Sub ConsumptionHistoryIsListed()
        Leitura(980002, 1, 200, 21)
        Leitura(980002, 2, 230, 30)
        Dim f = Forms.FrmAguaRelConsumo
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.cmbMes.SelectedIndex = 2
        f.TxtCadastroIni.Text = "980002"
        f.TxtCadastroFin.Text = "980002"
        Dim texto = Impresso(Sub() f.btnImprimir.PerformClick())
        Assert.Contains("Davi Represa", texto)
        Assert.Contains(" 30", texto)
        Assert.Contains(" 21", texto)
        Assert.Contains("dezembro/2094 0", texto)
        f.Close()
    End Sub

    ' Análise de tratamento: the analysis values of a month, for one sector.
    <Fact>
    Public Sub TreatmentAnalysisIsPrinted()
        DatabaseFixture.Scalar("delete from tb_analise_agua where exercicio = 2095; insert into tb_analise_agua (exercicio, mes, setor, valor1) values (2095, 3, 1, '0,7'), (2095, 3, 2, '0,9')")
        Dim f = Forms.FrmRelAnalise_Agua
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        Dim texto = Impresso(Sub() f.btnImprimir.PerformClick())
        Assert.Contains("Março", texto)
        Assert.Contains("0,7", texto)
        Assert.Contains("0,9", texto)
        f.Close()
    End Sub

    ' Margens da conta: the margins offered are the pre-printed bill's until saved, and they are
    ' saved under the settings name the bill printing reads.
    <Fact>
    Public Sub BillMarginsAreSavedWhereTheBillPrintingReadsThem()
        Dim chaves = {"agua_m_topo", "agua_m_fundo", "agua_m_direta", "agua_m_esquerda", "agua_bandeja"}
        For Each c In chaves
            If GetSetting("BWarrecadacao", "Padrao", c, vbNullChar) <> vbNullChar Then DeleteSetting("BWarrecadacao", "Padrao", c)
        Next
        Try
            Dim f = Forms.FrmAguaMargemImpressao
            f.Show()
            Assert.Equal("1", f.TxtTopo.Text)
            f.TxtTopo.Text = "3"
            Assert.Equal({"Gravação Realizada com Sucesso!"}, Caixas(Sub() f.Button1.PerformClick()))
            f.Close()
            Assert.Equal("3", GetSetting("BWarrecadacao", "Padrao", "agua_m_topo"))
        Finally
            For Each c In chaves
                If GetSetting("BWarrecadacao", "Padrao", c, vbNullChar) <> vbNullChar Then DeleteSetting("BWarrecadacao", "Padrao", c)
            Next
        End Try
    End Sub

    ' Vincular parcelamento: the instalments of an agreement from the first chosen one on are
    ' linked to the water bills of consecutive months.
    <Fact>
    Public Sub InstalmentsAreLinkedToConsecutiveBills()
        DatabaseFixture.Scalar("delete from tb_agua_vinculo_parcelamento where cadastro = 980002; delete from tb_parcelamento where cadastro = 980002;" &
            " insert into tb_parcelamento (contribuinte, sistema, cadastro, cddivida_parc, cdsubdivida_parc, qtd_parcela) values (9802, 1, 980002, 5, 0, 3)")
        Dim id = CInt(DatabaseFixture.Scalar("select max(id) from tb_parcelamento where cadastro = 980002"))
        For p = 1 To 3
            DatabaseFixture.Scalar(String.Format("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero)" &
                " values (9802, 1, 980002, 2095, 0, {0}, 5, 0, 40, '2095-0{0}-15', 77{0})", p))
        Next
        Try
            Dim f = Forms.FrmAguaVincularParcelamento
            f.TxtParcelamento.Text = CStr(id)
            f.TxtCadastro.Text = "980002"
            f.TxtQtdParcelas.Text = "3"
            f.TxtParcela.Value = 2
            f.TxtMes.Value = 11
            f.TxtAno.Value = 2040
            f.Show()
            Assert.Equal(3, f.GridItens.Rows.Count)
            Assert.Equal({"Operação Concluida com sucesso!"}, Caixas(Sub() f.Button2.PerformClick()))
            Assert.Equal("2040-11 2; 2040-12", DatabaseFixture.Scalar("select min(cast(ano_vencimento as varchar) + '-' + cast(mes_vencimento as varchar)) + ' ' + cast(count(*) as varchar) from tb_agua_vinculo_parcelamento where cadastro = 980002").ToString & "; " &
                DatabaseFixture.Scalar("select cast(ano_vencimento as varchar) + '-' + cast(mes_vencimento as varchar) from tb_agua_vinculo_parcelamento where cadastro = 980002 and parcela = 3").ToString)
        Finally
            DatabaseFixture.Scalar("delete from tb_parcelamento where cadastro = 980002")
        End Try
    End Sub

    ''' <summary>
    ''' Registers the collection type the water bills print through, as a user does on Cadastros >
    ''' Tipo de Arrecadação: a collection agreement (Tipo "Arrecadação", segment Saneamento) on a new
    ''' bank. Returns its id.
    ''' </summary>
    Private Shared Function TipoArrecadacao(banco As String, convenio As String) As Integer
        DatabaseFixture.Scalar("delete from tb_tipo_arrecadacao where convenio_cedente = '" & convenio & "'; delete from tb_cadbanc where banco = '" & banco & "';" &
            " insert into tb_cadbanc (banco, descricao) values ('" & banco & "', 'Banco Água')")
        Dim f = Forms.FrmTipoArrecadacao
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbBanco.SelectedValue = CInt(N("select id from tb_cadbanc where banco = '" & banco & "'"))
        f.CmbTipo.SelectedItem = "Arrecadação"
        f.TxtConvenio_Cedente.Text = convenio
        f.CmbSegmento.SelectedItem = "Saneamento"
        f.CmbInativo.SelectedItem = "N"
        Caixas(Sub() f.BtSalvar.PerformClick())
        f.Close()
        Return CInt(N("select id from tb_tipo_arrecadacao where convenio_cedente = '" & convenio & "'"))
    End Function

    ' Impressão de contas: after the month's calculation the posted bills are gathered for printing
    ' and printed, through the slip screen on the collection type made on its screen, as water
    ' bills with their reading, values and consumption history.
    <Fact>
    Public Sub MonthBillsArePrinted()
        For m = 1 To 12
            Call New dbCadLeitura_Agua().Gravar(2094, m, 980003, New Date(2094, m, 10), m, 10 + m, 0, 0, 0, 30, "", 0)
        Next
        Leitura(980003, 1, 280, 30)
        Leitura(980003, 2, 300, 20)
        MesCalculado()
        Dim tipo = TipoArrecadacao("981", "9801")
        Dim f = Forms.FrmImpressao_Agua
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        f.TxtCadastro.Text = "980003"
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        ' The slip screen's click runs after the tick that found it, so its message boxes are answered.
        Dim avisos = Caixas(Sub() f.BtRequerimento.PerformClick(), , Sub(d) d.BeginInvoke(Sub()
                                                                                            Dim e = DirectCast(d, FrmEmissaoBoleto)
                                                                                            e.CmbArrecadacao.SelectedValue = tipo
                                                                                            e.BtCarne.PerformClick()
                                                                                            e.Close()
                                                                                        End Sub))
        Assert.Empty(avisos)
        f.Close()
        Dim texto = Stimulsoft.Report.StiReport.LastRenderedText
        Assert.Contains("Ligação: 980003 - Carla Cisterna", texto)
        Assert.Contains("TOTAL A PAGAR: 182,50", texto)
        Assert.Contains("fevereiro/2095 20", texto)
        ' Of 14 earlier readings the history keeps the latest, not the first of 2094.
        Assert.Contains("dezembro/2094 22", texto)
        Assert.DoesNotContain("janeiro/2094", texto)
    End Sub

    ' Geração de arquivo de impressão: the month's posted bills become a batch with their bar codes
    ' on the collection type made on its screen, and the batch a fixed-width file for the print
    ' shop, one line a bill.
    <Fact>
    Public Sub PrintFileIsGeneratedForTheMonthBills()
        MesCalculado()
        DatabaseFixture.Scalar("delete from tb_analise_agua where exercicio = 2095; insert into tb_analise_agua (exercicio, mes, setor, valor1, valor2, valor3, valor4, valor5, valor6, valor7) values (2095, 3, 1, '0,7', '7,1', '0', '2', '1', '0', '0')")
        Dim tipo = TipoArrecadacao("982", "9802")
        Dim f = Forms.FrmImpressao_AguaArq
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        Assert.Equal({"Exercício, Mês e Tipo de Arrecadação Obrigatório!"}, Caixas(Sub() f.BtRequerimento.PerformClick()))
        f.CmbArrecadacao.SelectedValue = tipo
        Assert.Equal({"Final da Geração!"}, Caixas(Sub() f.BtRequerimento.PerformClick()))
        Dim lote = f.TxtLote.Text
        Assert.Equal(3D, N("select count(*) from tb_agua_impressao_arq_detalhe where lote = " & lote))
        Dim arquivo = IO.Path.Combine(IO.Path.GetTempPath(), "agua2_imp_agua.txt")
        IO.File.Delete(arquivo)
        ' A bill whose month reading is gone prints no reading, not the previous bill's.
        DatabaseFixture.Scalar("delete from tb_cadleitura_agua where exercicio = 2095 and mes = 3 and cadastro = 980003")
        Dim avisos = Caixas(Sub() f.Button1.PerformClick(), , Sub(d)
                                                      Todos(d).OfType(Of ComboBox).First(Function(c) c.Text.EndsWith("_imp_agua.txt")).Text = arquivo
                                                      Todos(d).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                                  End Sub)
        f.Close()
        Leitura(980003, 3, 335, 35)
        Dim linhas = IO.File.ReadAllLines(arquivo, Text.Encoding.Default)
        Assert.Equal(arquivo & " gerado com sucesso!", avisos.Last())
        Assert.Equal(3, linhas.Length)
        Assert.StartsWith("980001".PadRight(25) & "9801".PadRight(25) & "Carla Cisterna", linhas(0))
        Dim campo = linhas(1).IndexOf("216".PadRight(10))
        Assert.Equal(Space(10), linhas(2).Substring(campo, 10))
    End Sub

    Private Shared Iterator Function Todos(c As Control) As IEnumerable(Of Control)
        For Each x As Control In c.Controls
            Yield x
            For Each y In Todos(x)
                Yield y
            Next
        Next
    End Function

    ' A credit left from an earlier month is taken off the next bill (checked by hand: 10,00 on a
    ' 32,50 bill is 30,77 %, so water 20,00 gives up 6,15, sewage 10,00 gives 3,08 and the fee
    ' 2,50 gives 0,77) and is marked as used by that month. Shares that round short of the credit
    ' take the rest off water: 0,07 on 59,50 takes 0,04 and 0,02, then 0,01 more off water.
    <Fact>
    Public Sub EarlierCreditIsSpreadOverTheNextBill()
        DatabaseFixture.Scalar("delete from tb_controle_debito_credito where seqsistema between 980001 and 980009; update tb_param_debitocredito set data_exclusao = getdate() where sistema = 1;" &
            " insert into tb_param_debitocredito (sistema, vencimento_inicial, vencimento_final, credito) values (1, '2095-01-01', '2095-12-31', 'Sim');" &
            " insert into tb_controle_debito_credito (credito_debito, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento_original, valor_diferenca)" &
            " values ('C', 9801, 1, 980001, 2095, 2, 1, 0, 0, '2095-02-10', 10), ('C', 9802, 1, 980002, 2095, 2, 1, 0, 0, '2095-02-10', 0.07)")
        Try
            MesCalculado()
            Assert.Equal(10D, N("select credito from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980001 and data_exclusao is null"))
            Assert.Equal(22.5D, N("select valor from tb_cadastro_financeiro where sistema = 1 and seqsistema = 980001 and ano = 2095 and mes = 3"))
            Assert.Equal(13.85D, N("select valor from tb_cadastro_financeiro_seq where sistema = 1 and seqsistema = 980001 and ano = 2095 and mes = 3 and tributo = 1"))
            Assert.Equal(6.92D, N("select valor from tb_cadastro_financeiro_seq where sistema = 1 and seqsistema = 980001 and ano = 2095 and mes = 3 and tributo = 2"))
            Assert.Equal(1.73D, N("select valor from tb_cadastro_financeiro_seq where sistema = 1 and seqsistema = 980001 and ano = 2095 and mes = 3 and tributo = 99"))
            Assert.Equal(37.95D, N("select valor from tb_cadastro_financeiro_seq where sistema = 1 and seqsistema = 980002 and ano = 2095 and mes = 3 and tributo = 1"))
            Assert.Equal(3D, N("select mes_lancado from tb_controle_debito_credito where seqsistema = 980001 and credito_debito = 'C'"))
        Finally
            DatabaseFixture.Scalar("update tb_param_debitocredito set data_exclusao = getdate() where sistema = 1")
        End Try
    End Sub

    ' A connection with no situation recorded is billed, and the month's run goes on to the others.
    <Fact>
    Public Sub ConnectionWithoutSituationIsBilled()
        DatabaseFixture.Scalar("update tb_cadlig_agua set situacao = null where cadastro = 980002")
        MesCalculado()
        Assert.Equal(3D, N("select count(*) from tb_calculo_agua where exercicio = 2095 and mes = 3 and data_exclusao is null"))
    End Sub

    ' Without a minimum that its consumption reaches, a connection gets no bill and the user is told.
    <Fact>
    Public Sub ConsumptionBelowEveryMinimumGetsNoBill()
        DatabaseFixture.Scalar("update tb_parametros set minimo_agua = 0 where exercicio = 2095")
        Leitura(980001, 3, 104, 4)
        Leitura(980002, 3, 216, 16)
        Dim f = Forms.FrmCalculo_Agua
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        f.TxtCadastro.Text = "980001"
        Assert.Contains("Problemas no consumo do cadastro: 980001", Caixas(Sub() f.BtIncluir.PerformClick()))
        f.Close()
        Assert.Equal(0D, N("select count(*) from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980001"))
    End Sub

    ' A return line for a month already read is refused unless overwriting is chosen; then the
    ' reading and bill are replaced and the change of consumption recorded.
    <Fact>
    Public Sub ReturnOverwritesAReadingOnlyWhenAllowed()
        Leitura(980001, 4, 110, 6)
        DatabaseFixture.Scalar("delete from tb_nossonumero where ano = 2095; delete from tb_agua_altconsumo where cadastro = 980001;" &
            " insert into tb_nossonumero (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero) values (9801, 1, 980001, 2095, 4, 1, 0, 0, 0, '2095-05-10', 4321)")
        Dim d01 = New String(" "c, 400).ToCharArray
        Dim campo = Sub(posicao As Integer, texto As String) texto.CopyTo(0, d01, posicao - 1, texto.Length)
        campo(1, "D01") : campo(4, "000000000980001") : campo(28, "12/04/2095") : campo(46, "0000") : campo(58, "N")
        campo(71, "000000002000") : campo(95, "000000001000") : campo(131, "000000003250") : campo(148, "00009")
        campo(153, "00000113") : campo(165, "04") : campo(168, "2095") : campo(223, "10/05/2095") : campo(304, "0098") : campo(372, "000098")
        Dim retorno = IO.Path.Combine(IO.Path.GetTempPath(), "agua2_retorno2.txt")
        IO.File.WriteAllLines(retorno, {New String(d01)})
        Dim imp = Forms.FrmAguaArquivoTexto_Importacao
        imp.Show()
        imp.cmbTipo.SelectedIndex = 0
        imp.txtLocalArquivo.Text = retorno
        imp.rbNao.Checked = True
        Caixas(Sub() imp.btnImportar.PerformClick())
        Assert.Equal(6D, N("select consumo from tb_cadleitura_agua where exercicio = 2095 and mes = 4 and cadastro = 980001"))
        Assert.Equal("Leitura do cadastro 980001 já cadastrada no sistema", DatabaseFixture.Scalar("select top 1 mensagem_erro from tb_agua_arquivo_log_erros where seqsistema = 980001 order by data_erro desc"))
        imp.rbSim.Checked = True
        Caixas(Sub() imp.btnImportar.PerformClick())
        imp.Close()
        Assert.Equal(9D, N("select consumo from tb_cadleitura_agua where exercicio = 2095 and mes = 4 and cadastro = 980001"))
        Assert.Equal(6D, N("select consumo_ant from tb_agua_altconsumo where cadastro = 980001 and ano = 2095 and mes = 4"))
        Assert.Equal(32.5D, N("select valor from tb_cadastro_financeiro where sistema = 1 and seqsistema = 980001 and ano = 2095 and mes = 4"))
    End Sub

    ' The other handheld layout ("JTDR Informática") is a .txt file of A to G lines, one E line a
    ' connection.
    <Fact>
    Public Sub HandheldFileInTheOtherLayout()
        DatabaseFixture.Scalar("delete from tb_leiturista_agua where codigo = 98; insert into tb_leiturista_agua (codigo, nome) values (98, 'Leitor Dois');" &
            " delete from tb_agua_categoria where codigo = 0; insert into tb_agua_categoria (codigo, descricao) values (0, 'Residencial');" &
            " delete from tb_nossonumero where ano = 2095; update tb_cadlig_agua set vencimento_opc = 20 where cadastro = 980002")
        Dim tipo = TipoArrecadacao("983", "9803")
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath(), "agua2_jtdr")
        If IO.Directory.Exists(pasta) Then IO.Directory.Delete(pasta, True)
        Dim f = Forms.FrmAguaArquivoTexto
        f.Show()
        f.CmbArrecadacao.SelectedValue = tipo
        f.cmbTipo.SelectedIndex = 1
        f.txtCaminho.Text = pasta
        f.txtExercicio.Text = "2095"
        f.txtMes.Text = "5"
        f.txtVencimento.Value = New Date(2095, 6, 10)
        f.CmbLeiturista.SelectedValue = 98
        f.chkSequenciaEntrega.Checked = True
        Assert.Contains("Final Da Operação!", Caixas(Sub() f.btnGerar.PerformClick()))
        f.Close()
        Dim linhas = IO.File.ReadAllLines(IO.Directory.GetFiles(pasta, "*.txt").Single())
        Assert.Equal(3, linhas.Count(Function(l) l.StartsWith("E") AndAlso l.Contains("98000")))
        ' A connection with its own due day (20) shows and bar-codes the due date registered for its bill.
        Dim nn = N("select nossonumero from tb_nossonumero where seqsistema = 980002 and mes = 5 and vencimento = '2095-06-20'")
        Dim e2 = linhas.Single(Function(l) l.StartsWith("E000980002"))
        Assert.Contains("20950620" & nn.ToString.PadLeft(17, "0"c), e2)
        Assert.DoesNotContain("10/06/2095", e2)
        ' Firm 13 by street and number, narrowed by a delivery-sequence range.
        DatabaseFixture.Scalar("update tb_cadlig_agua set sequencia_entrega = sequencia where cadastro between 980001 and 980003")
        CadSis.WkCodFirma = 13
        IO.Directory.Delete(pasta, True)
        f = Forms.FrmAguaArquivoTexto
        f.Show()
        f.CmbArrecadacao.SelectedValue = tipo
        f.cmbTipo.SelectedIndex = 1
        f.txtCaminho.Text = pasta
        f.txtExercicio.Text = "2095"
        f.txtMes.Text = "5"
        f.CmbLeiturista.SelectedValue = 98
        f.ChLogradouro.Checked = True
        f.txtSequenciaIni.Text = "2"
        f.txtSequenciaFin.Text = "3"
        Caixas(Sub() f.btnGerar.PerformClick())
        f.Close()
        linhas = IO.File.ReadAllLines(IO.Directory.GetFiles(pasta, "*.txt").Single())
        Assert.Equal(2, linhas.Count(Function(l) l.StartsWith("E") AndAlso l.Contains("98000")))
    End Sub

    ' The bills' message goes out as A02 lines broken between words, none of its text lost or
    ' repeated, in the file written inside the folder typed (no closing separator).
    <Fact>
    Public Sub HandheldFileCarriesTheMessageInTheFolderTyped()
        DatabaseFixture.Scalar("delete from tb_leiturista_agua where codigo = 98; insert into tb_leiturista_agua (codigo, nome) values (98, 'Leitor Dois');" &
            " delete from tb_agua_categoria where codigo = 0; insert into tb_agua_categoria (codigo, descricao) values (0, 'Residencial')")
        Dim tipo = TipoArrecadacao("983", "9803")
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath(), "agua2_mensagem")
        If IO.Directory.Exists(pasta) Then IO.Directory.Delete(pasta, True)
        Dim f = Forms.FrmAguaArquivoTexto
        f.Show()
        f.CmbArrecadacao.SelectedValue = tipo
        f.cmbTipo.SelectedIndex = 0
        f.txtCaminho.Text = pasta
        f.txtExercicio.Text = "2095"
        f.txtMes.Text = "6"
        f.txtVencimento.Value = New Date(2095, 7, 10)
        f.CmbLeiturista.SelectedValue = 98
        f.TxtRazao.Text = "95"
        f.TxtRota.Text = "95"
        f.Button4.PerformClick()
        f.txtMensagem1.Text = "Economize agua. Conserte os vazamentos e feche a torneira ao escovar os dentes. Sua conta agradece."
        Dim avisos = Caixas(Sub() f.btnGerar.PerformClick())
        f.Close()
        SaveSetting("BeldaTia", "Padrao", "instrucoes_carga_agua", "")
        Assert.Contains("Final Da Operação!", avisos)
        Dim a02 = IO.File.ReadAllLines(IO.Directory.GetFiles(pasta, "*.REM").Single()).Where(Function(l) l.StartsWith("A02"))
        Assert.Equal("ECONOMIZE AGUA. CONSERTE OS VAZAMENTOS E FECHE A TORNEIRA AO ESCOVAR OS DENTES. SUA CONTA AGRADECE.", String.Join(" ", a02.Select(Function(l) l.Substring(7).Trim())))
    End Sub

    ''' <summary>Calculates and posts month 3 of 2095 for the three connections (4, 16 and 35 m³).</summary>
    Private Shared Sub MesCalculado()
        Leitura(980001, 3, 104, 4)
        Leitura(980002, 3, 216, 16)
        Leitura(980003, 3, 335, 35)
        Dim f = Forms.FrmCalculo_Agua
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        f.TxtRazao.Text = "95" : f.TxtRota.Text = "95"
        f.TxtVencimento.Value = New Date(2095, 4, 10)
        Caixas(Sub() f.BtIncluir.PerformClick())
        Caixas(Sub() f.Button1.PerformClick())
        f.Close()
    End Sub

    ' Impressão térmica: the month's file for the reader's handheld ("Inovação" layout) carries a
    ' bill line (A11) a connection, with its nosso número; the handheld's return (D01 lines, in the
    ' positions the import reads) brings the reading, consumption and values back as the month's
    ' reading, calculation and ledger entry of each connection.
    <Fact>
    Public Sub HandheldFileIsExportedAndItsReturnImported()
        DatabaseFixture.Scalar("delete from tb_leiturista_agua where codigo = 98; insert into tb_leiturista_agua (codigo, nome) values (98, 'Leitor Dois');" &
            " delete from tb_agua_categoria where codigo = 0; insert into tb_agua_categoria (codigo, descricao) values (0, 'Residencial');" &
            " delete from tb_nossonumero where ano = 2095; delete from tb_controle_debito_credito where seqsistema between 980001 and 980009;" &
            " insert into tb_controle_debito_credito (credito_debito, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento_original, valor_diferenca, observacao)" &
            " values ('C', 9801, 1, 980003, 2095, 3, 1, 0, 0, '2095-04-10', 5, 'Credito')")
        Dim tipo = TipoArrecadacao("983", "9803")
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath(), "agua2_termica") & IO.Path.DirectorySeparatorChar
        If IO.Directory.Exists(pasta) Then IO.Directory.Delete(pasta, True)
        Dim f = Forms.FrmAguaArquivoTexto
        f.Show()
        f.cmbTipo.SelectedIndex = 0
        f.txtCaminho.Text = pasta
        f.txtExercicio.Text = "2095"
        f.txtMes.Text = "4"
        f.txtVencimento.Value = New Date(2095, 5, 10)
        f.CmbLeiturista.SelectedValue = 98
        f.TxtRazao.Text = "95"
        f.TxtRota.Text = "95"
        f.Button4.PerformClick()
        ' Without a collection type nothing is exported.
        f.CmbArrecadacao.SelectedIndex = -1
        Assert.Equal({"Tipo de Arrecadação Obrigatório!"}, Caixas(Sub() f.btnGerar.PerformClick()))
        Assert.False(IO.Directory.Exists(pasta))
        f.CmbArrecadacao.SelectedValue = tipo
        Assert.Contains("Final Da Operação!", Caixas(Sub() f.btnGerar.PerformClick()))
        f.Close()
        Dim arquivo = IO.Directory.GetFiles(pasta, "*.REM").Single()
        Dim linhas = IO.File.ReadAllLines(arquivo)
        Assert.StartsWith("A01", linhas(0))
        Dim a11 = linhas.Where(Function(l) l.StartsWith("A11")).ToList
        Assert.Equal({"000000000980001", "000000000980002", "000000000980003"}, a11.Select(Function(l) l.Substring(3, 15)))
        Assert.Equal(3, N("select count(*) from tb_nossonumero where ano = 2095 and mes = 4 and vencimento = '2095-05-10'"))
        ' Connections without automatic debit recorded (null) and without an overdue difference: the
        ' credit of the last one is its only A12 line.
        Assert.Equal({"000000000980003"}, linhas.Where(Function(l) l.StartsWith("A12")).Select(Function(l) l.Substring(3, 15)))
        DatabaseFixture.Scalar("delete from tb_controle_debito_credito where seqsistema between 980001 and 980009")

        ' The handheld's return: connection 980002 read 230 (14 m³), water 28,00, sewage 14,00, total 44,50.
        Dim d01 = New String(" "c, 400).ToCharArray
        Dim campo = Sub(posicao As Integer, texto As String) texto.CopyTo(0, d01, posicao - 1, texto.Length)
        campo(1, "D01") : campo(4, "000000000980002") : campo(28, "12/04/2095") : campo(46, "0000") : campo(58, "N")
        campo(71, "000000002800") : campo(95, "000000001400") : campo(131, "000000004450") : campo(148, "00014")
        campo(153, "00000230") : campo(165, "04") : campo(168, "2095") : campo(223, "10/05/2095") : campo(304, "0098") : campo(372, "000098")
        Dim retorno = IO.Path.Combine(pasta, "retorno.txt")
        IO.File.WriteAllLines(retorno, {New String(d01)})
        Dim imp = Forms.FrmAguaArquivoTexto_Importacao
        imp.Show()
        imp.cmbTipo.SelectedIndex = 0
        imp.txtLocalArquivo.Text = retorno
        Assert.Equal({"Final da Importação!"}, Caixas(Sub() imp.btnImportar.PerformClick()))
        imp.Close()
        Assert.Equal(14D, N("select consumo from tb_cadleitura_agua where exercicio = 2095 and mes = 4 and cadastro = 980002"))
        Assert.Equal(230D, N("select leitura from tb_cadleitura_agua where exercicio = 2095 and mes = 4 and cadastro = 980002"))
        Assert.Equal(28D, N("select valor_agua from tb_calculo_agua where exercicio = 2095 and mes = 4 and cadastro = 980002"))
        Assert.Equal(44.5D, N("select valor from tb_cadastro_financeiro where sistema = 1 and seqsistema = 980002 and ano = 2095 and mes = 4"))
    End Sub

    ' Relatórios > Ligações: the connections without an exemption type are counted.
    <Fact>
    Public Sub ConnectionsReportCountsTheConnections()
        Dim f = Forms.frmRelLigacoesAgua
        f.Show()
        f.TxtCodigoIni.Text = "980001"
        f.TxtCodigoFin.Text = "980003"
        Assert.Contains("Ligações: 3", Impresso(Sub() f.Button1.PerformClick()))
        f.Close()
    End Sub

    ' Rota de leitura: a street added at the end of a reader's route takes the next sequence of
    ' that route, whatever the reader's other routes hold.
    <Fact>
    Public Sub RouteStreetTakesTheNextSequenceOfItsRoute()
        DatabaseFixture.Scalar("delete from tb_leiturista_agua where codigo = 97; insert into tb_leiturista_agua (codigo, nome) values (97, 'Leitor Três');" &
            " delete from tb_agua_rotaleitura where leiturista = 97; insert into tb_agua_rotaleitura (leiturista, logradouro, sequencia, rota) values (97, 9801, 5, 1)")
        Dim f = Forms.FrmAguaRotaLeitura
        f.Show()
        f.TxtRota.Text = "2"
        f.CmbCodigo_Leiturista.SelectedValue = 97
        f.CmbLogradouro.SelectedValue = 9802
        Caixas(Sub() f.Button2.PerformClick())
        f.Close()
        Assert.Equal(1D, N("select sequencia from tb_agua_rotaleitura where leiturista = 97 and rota = 2"))
    End Sub

    ' Relatórios > Ligações with no charge table for the year: a charge kept in two earlier years
    ' still lists its connection once.
    <Fact>
    Public Sub ConnectionsReportListsEachConnectionOnceWithChargesOfEarlierYears()
        DatabaseFixture.Scalar("delete from tb_cobranca_agua where exercicio = 2095 or codigo = 95;" &
            " insert into tb_cobranca_agua (exercicio, codigo, descricao) values (2093, 95, 'Tarifa 2093'), (2094, 95, 'Tarifa 2094');" &
            " update tb_cadlig_agua set codigo_cobranca = 95 where cadastro = 980001")
        Dim f = Forms.frmRelLigacoesAgua
        f.Show()
        f.TxtCodigoIni.Text = "980001"
        f.TxtCodigoFin.Text = "980003"
        Assert.Contains("Ligações: 3", Impresso(Sub() f.Button1.PerformClick()))
        f.Close()
    End Sub

End Class
