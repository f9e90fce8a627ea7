Imports System.IO
Imports System.Reflection
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' Installment agreements through their data classes and screens as the program joins
''' them, against the SQL Server stand-in's test catalog. These tests keep to system 2,
''' registrations from 922000, taxpayers from 92200 and the years 2076-2078.
''' </summary>
<Collection("Database")>
Public Class ParcelamentoTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        CadSis.WkCodUsuario = 7
        CadSis.WkUsuario = "ANA"
        CadSis.WkExercicio = 2078
        CadSis.WkAdm = "Sim"
        Exec("delete from tb_cadastro_financeiro_seq where seqsistema between 922000 and 922999 or seqsistema in (select seqsistema from tb_cadastro_financeiro where contribuinte between 92200 and 92299)")
        Exec("delete from tb_cadastro_financeiro where contribuinte between 92200 and 92299 or seqsistema between 922000 and 922999")
        Exec("delete from tb_parcelamento_det where id in (select id from tb_parcelamento where contribuinte between 92200 and 92299)")
        Exec("delete from tb_parcelamento where contribuinte between 92200 and 92299")
        Exec("delete from tb_parcelamento_parametros where exercicio = 2078")
        Exec("insert into tb_movimento (data_abertura, usuario_abertura) select getdate(), 1 where not exists (select 1 from tb_movimento where data_fechamento is null)")
        Exec("delete from tb_indice where exercicio = 2078")
        Exec("insert into tb_indice(exercicio,divida,qtd_dias,multa,juros,multa_diaria) values (2078,'Sim',1,10,1,'Não'),(2078,'Não',1,2,1,'Não')")
        Exec("delete from tb_contribuinte where codigo between 92200 and 92299")
        Exec("insert into tb_contribuinte(codigo,nome,cpf,pessoa) values (92201,'CARLA PARCELADA','33333333333','F'),(92202,'DANIEL PARCELADO','44444444444','F')")
        If Scalar("select count(*) from tb_sistemas where codigo = 2") = 0 Then Exec("insert into tb_sistemas(codigo,descricao) values (2,'IPTU')")
        Exec("delete from tb_tributos where exercicio in (2076, 2077, 2078) and sistema = 2")
        Exec("insert into tb_tributos(exercicio,sistema,tributo,descricao) values (2076,2,1,'IMPOSTO PREDIAL'),(2077,2,1,'IMPOSTO PREDIAL'),(2078,2,1,'IMPOSTO PREDIAL')")
    End Sub

    Private Shared Sub Exec(sql As String)
        DatabaseFixture.Scalar(sql)
    End Sub

    Private Shared Function Scalar(sql As String) As Object
        Return DatabaseFixture.Scalar(sql)
    End Function

    ''' <summary>An inscribed IPTU debt of taxpayer 92201 with one tax (tributo 1).</summary>
    Private Shared Sub Debito(cadastro As Integer, ano As Integer, mes As Integer, valor As Decimal)
        Dim v = valor.ToString(Globalization.CultureInfo.InvariantCulture)
        Exec("insert into tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida) values (92201,2," & cadastro & "," & ano & "," & mes & ",1,0,0," & v & ",'" & ano & "-" & mes & "-10','" & ano & "-12-31')")
        Exec("insert into tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) values (2," & cadastro & "," & ano & "," & mes & ",1,0,0,1," & v & ",'" & ano & "-" & mes & "-10')")
    End Sub

    ''' <summary>
    ''' Runs a job, answering each message box it shows with the next of the answers (Yes when they
    ''' run out); returns their texts.
    ''' </summary>
    Private Shared Function Caixas(job As Action, ParamArray respostas() As DialogResult) As List(Of String)
        Dim textos As New List(Of String)
        Dim fila As New Queue(Of DialogResult)(respostas)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        f.DialogResult = If(fila.Count > 0, fila.Dequeue(), DialogResult.Yes)
                        f.Close()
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

    ''' <summary>
    ''' Parcelamento as the clerk makes it on FrmParcelamento: taxpayer, system and registration,
    ''' the debts looked up, the number of instalments chosen, confirmed and generated. Returns the
    ''' messages shown.
    ''' </summary>
    Private Shared Function Parcelar(qtd As Integer, Optional vencimento As Date = #2/10/2078#, Optional cadastro As Integer = 922001, Optional manter As Boolean = False, Optional desconto As String = "0,00") As List(Of String)
        Dim f = Forms.FrmParcelamento
        Dim textos = Caixas(Sub()
                                f.Show()
                                f.TxtDesconto.Text = desconto
                                f.TxtVencimento.Value = vencimento
                                f.TxtDataParcelamento.Value = vencimento.AddDays(-9)
                                f.TxtContribuinte.Text = "92201"
                                Evento(f, "TxtContribuinte_LostFocus")
                                f.CmbSistema.SelectedValue = 2
                                f.TxtCadastro.Text = cadastro
                                f.Button1.PerformClick()
                                f.TxtQtdParcela.Value = qtd
                                f.BtConfirma.PerformClick()
                                f.BtGerar.PerformClick()
                            End Sub)
        If Not manter Then f.Close()
        Return textos
    End Function

    Private Shared Sub Evento(f As Form, nome As String)
        f.GetType.GetMethod(nome, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    Private Shared Function Parcelas() As String
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("select parcela, valor, vencimento from tb_cadastro_financeiro where seqsistema = 922001 and cddivida > 0 order by parcela", CadSis.conn)
        da.Fill(ds)
        Return String.Join(" ", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("parcela") & ":" & CDec(r("valor")).ToString("0.00") & "@" & CDate(r("vencimento")).ToString("dd/MM/yyyy")))
    End Function

    ' Parcelamento: two inscribed debts with their fine (10%) and interest (1% a month) come to
    ' 403,70; three instalments a month apart, the cents on the last ones. The debts are settled
    ' by the agreement, which records them and has its own ledger.
    <Fact>
    Public Sub AgreementSettlesTheChosenDebtsInMonthlyInstalments()
        Debito(922001, 2076, 3, 100D)
        Debito(922001, 2076, 4, 200D)
        Dim textos = Parcelar(3)
        Assert.Contains("Parcelamento Gerado com Sucesso!", textos)
        Assert.Equal("1:134,56@10/02/2078 2:134,57@10/03/2078 3:134,57@10/04/2078", Parcelas())
        Dim id = CLng(Scalar("select max(id) from tb_parcelamento where contribuinte = 92201"))
        Assert.Equal(403.7D, CDec(Scalar("select valor_corrigido from tb_parcelamento where id = " & id)))
        Assert.Equal(30D, CDec(Scalar("select multa from tb_parcelamento where id = " & id)))
        Assert.Equal(2, CInt(Scalar("select count(*) from tb_parcelamento_det where id = " & id)))
        Assert.Equal(2, CInt(Scalar("select count(*) from tb_cadastro_financeiro where seqsistema = 922001 and cddivida = 0 and pagamento = '2078-02-01'")))
    End Sub

    ' Firm 60's campaign: an agreement made before 21/09/2026 with a discount has its first four
    ' instalments on the campaign's dates and the next ones a month apart from the fourth.
    <Fact>
    Public Sub CampaignInstalmentsAfterTheFourthAreMonthly()
        Debito(922001, 2076, 3, 600D)
        Dim firma = CadSis.WkCodFirma
        CadSis.WkCodFirma = 60
        Try
            Parcelar(6, New Date(2026, 9, 10), desconto:="10,00")
        Finally
            CadSis.WkCodFirma = firma
        End Try
        Assert.Equal("1:100,00@21/09/2026 2:100,00@20/10/2026 3:100,00@20/11/2026 4:100,00@21/12/2026 5:100,00@21/01/2027 6:100,00@21/02/2027", Parcelas())
    End Sub

    ' Parâmetros: the year's rule (two instalments at most) grants its discount on fine and
    ' interest; more instalments than the rule allows lose it.
    <Fact>
    Public Sub RuleDiscountsFineAndInterestUpToItsInstalments()
        Debito(922001, 2076, 3, 100D)
        Regra(2, 100, 50, 0)
        Dim textos = Parcelar(2)
        Assert.Contains("Deseja aplicar parametros de desconto no parcelamento?", textos)
        Assert.Equal("1:56,33@10/02/2078 2:56,32@10/03/2078", Parcelas())
        Assert.Equal(112.65D, CDec(Scalar("select valor_corrigido from tb_parcelamento where contribuinte = 92201")))
        Assert.Equal(22.65D, CDec(Scalar("select valor_desconto from tb_parcelamento where contribuinte = 92201")))
        Assert.Equal("LEI 1/2078", Scalar("select lei from tb_parcelamento where contribuinte = 92201"))
    End Sub

    ' Exclusão: an agreement with nothing paid is excluded; its instalments go and the debts are
    ' open again.
    <Fact>
    Public Sub ExcludedAgreementReopensItsDebts()
        Debito(922001, 2076, 3, 100D)
        Parcelar(2)
        Dim x = Forms.FrmExclusao_Parcelamento
        Dim textos = Caixas(Sub()
                                x.Show()
                                x.TxtContribuinte.Text = "92201"
                                Evento(x, "TxtContribuinte_LostFocus")
                                x.CmbSistema.SelectedValue = 2
                                x.TxtCadastro.Text = "922001"
                                x.Button1.PerformClick()
                                x.BtConfirma.PerformClick()
                            End Sub)
        x.Close()
        Assert.Contains("Exclusão Efetuada com Sucesso!", textos)
        Assert.Equal("", Parcelas())
        Assert.True(IsDBNull(Scalar("select pagamento from tb_cadastro_financeiro where seqsistema = 922001")))
        Assert.False(IsDBNull(Scalar("select data_exclusao from tb_parcelamento where contribuinte = 92201")))
    End Sub

    ' Estorno: an agreement with its first instalment paid is reversed; the unpaid instalments are
    ' cancelled and the debts come back less what was paid.
    <Fact>
    Public Sub ReversedAgreementBringsBackTheDebtsLessWhatWasPaid()
        Debito(922001, 2076, 3, 100D)
        Parcelar(2, New Date(2026, 10, 10))
        ' Searched with no dates, the agreement in arrears prints alone; the list asks for the dates.
        Dim e = Forms.FrmParcelamentoEstorno
        e.Show()
        e.TxtContribuinte.Text = "92201"
        e.Button1.PerformClick()
        StiReport.LastRenderedText = ""
        Caixas(Sub() e.Button3.PerformClick())
        Assert.Contains("CARLA PARCELADA", StiReport.LastRenderedText)
        Assert.Contains("Intervalo de Datas Obrigatório!", Caixas(Sub() e.Button3.PerformClick(), DialogResult.No))
        e.Close()
        Dim textos = EstornarComAPrimeiraPaga()
        Assert.Contains("Operação Concluída com Sucesso!", textos)
        Assert.Equal("Sim", Scalar("select estorno from tb_parcelamento where contribuinte = 92201"))
        Assert.Equal(50D, CDec(Scalar("select valor from tb_cadastro_financeiro where seqsistema = 922001 and cddivida = 0 and pagamento is null")))
        Assert.Equal(Today, CDate(Scalar("select data_cancelamento from tb_cadastro_financeiro where seqsistema = 922001 and cddivida > 0 and parcela = 2")))
    End Sub

    ' Estorno: a first instalment that pays exactly the first debt leaves it settled; only the
    ' second comes back, with its tax as it was.
    <Fact>
    Public Sub ReversalLeavesOutTheDebtThePaymentCovered()
        Debito(922001, 2076, 3, 50D)
        Debito(922001, 2076, 4, 50D)
        Parcelar(2, New Date(2026, 10, 10))
        Dim textos = EstornarComAPrimeiraPaga()
        Assert.Contains("Operação Concluída com Sucesso!", textos)
        Assert.Equal("2076/4:50,00=50,00", Restaurados(922001))
    End Sub

    ' The agreement's request prints with its values and its slips are asked for it; the query
    ' screen and the agreements' report list it with its debts.
    <Fact>
    Public Sub AgreementIsPrintedAndListedByTheQuery()
        Debito(922001, 2076, 3, 100D)
        Debito(922001, 2076, 4, 200D)
        Parcelar(3, manter:=True)
        Dim f = Forms.FrmParcelamento
        StiReport.LastRenderedText = ""
        f.BtRequerimento.PerformClick()
        Assert.Contains("CARLA PARCELADA", StiReport.LastRenderedText)
        Assert.Contains("Valor total parcelado: 403,70", StiReport.LastRenderedText)
        Dim boleto As String = ""
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 80}
        AddHandler relogio.Tick,
            Sub()
                Dim b = Application.OpenForms.OfType(Of FrmEmissaoBoleto).FirstOrDefault(Function(x) x.Visible)
                If b Is Nothing OrElse boleto <> "" Then Return
                boleto = String.Join(";", {b.TxtContribuinte.Text, b.TxtSistema.Text, b.TxtSeqSistema.Text, b.TxtCdDivida.Text, b.TxtCdSubDivida.Text}) & " " & b.TxtDescricao_Debito.Text
                b.Close()
            End Sub
        relogio.Start()
        f.BtCarne.PerformClick()
        relogio.Stop()
        Assert.StartsWith("92201;2;922001;1;1 PARCELAMENTO DÉBITOS", boleto)
        Assert.Contains("Débitos: Ano/Mês/Parcela/D/SB: 2076/3/1/0/0 -- 2076/4/1/0/0", boleto)
        f.Close()

        Dim c = Forms.FrmConsultaParcelamento
        c.Show()
        c.TxtContribuinte.Text = "92201"
        c.BtConsultar.PerformClick()
        Assert.Equal(1, c.GridParcelamentos.Rows.Count)
        Assert.Equal(403.7D, CDec(c.GridParcelamentos.Rows(0).Cells(15).Value))
        c.GetType.GetMethod("GridParcelamentos_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {c, New DataGridViewCellEventArgs(0, 0)})
        Assert.Equal(2, c.GridDetalhes.Rows.Count)
        Assert.Contains("2076/3/1/0/0 -- 2076/4/1/0/0", c.LblDebitos.Text)
        c.TxtDataIni.Text = "01/03/2078"
        c.TxtDataFin.Text = "31/03/2078"
        c.BtConsultar.PerformClick()
        Assert.Equal(0, c.GridParcelamentos.Rows.Count)
        c.Close()

        Dim r = Forms.FrmRelParcelamentos
        r.Show()
        r.TxtContribuinte.Text = "92201"
        r.TxtDataIni.Text = "01/01/2078"
        r.TxtDataFin.Text = "28/02/2078"
        r.TxtReferencia.Text = "28/02/2078"
        StiReport.LastRenderedText = ""
        r.Button1.PerformClick()
        r.Close()
        Assert.Contains("CARLA PARCELADA", StiReport.LastRenderedText)
        Assert.Contains("Total 403,70", StiReport.LastRenderedText)
    End Sub

    ' Consulta Parcelamentos of a system-6 agreement: the address comes from the taxpayer, one
    ' with no city or state on record too.
    <Fact>
    Public Sub AgreementOfSystem6ShowsTheTaxpayersAddress()
        Exec("update tb_contribuinte set logradouro = 'RUA DAS FLORES', numero = '10' where codigo = 92201")
        Assert.Equal("Ref. Contrib\Imovel: End.: RUA DAS FLORES, N.º 10 - ", New dbConsultaParcelamento().endereco_parcelado(92201, 6, ""))
    End Sub

    ' Altera Valor: a debt without charges, a fee of 30,00 and a new value of 310,00 take 20,00 off
    ' the debt to the cent, where the rounded cut left a cent short and the screen hung.
    <Fact>
    Public Sub NewValueBelowTheFeesIsReachedToTheCent()
        Debito(922001, 2078, 3, 300D)
        Dim f = Forms.FrmParcelamento
        Caixas(Sub()
                   f.Show()
                   f.TxtVencimento.Value = #2/10/2078#
                   f.TxtContribuinte.Text = "92201"
                   Evento(f, "TxtContribuinte_LostFocus")
                   f.CmbSistema.SelectedValue = 2
                   f.TxtCadastro.Text = "922001"
                   f.Button1.PerformClick()
                   f.Button4.PerformClick()
                   f.TxtVlrHonorario.Text = "30,00"
                   f.Button5.PerformClick()
                   f.Button2.PerformClick()
                   f.TxtNovoValor.Text = "310,00"
                   f.BtAlteraValor.PerformClick()
               End Sub)
        Dim valores = f.TxtValorCorrigido.Text & " " & f.TxtCorrecao.Text
        f.Close()
        Assert.Equal("310,00 -20,00", valores)
    End Sub

    ' The simulation prints the updated debts and what each rule of the year would make of them.
    <Fact>
    Public Sub SimulationPrintsTheDebtsAndTheRules()
        Debito(922001, 2076, 3, 100D)
        Regra(2, 100, 50, 0)
        Dim f = Forms.FrmParcelamento
        Caixas(Sub()
                   f.Show()
                   f.TxtVencimento.Value = New Date(2078, 2, 10)
                   f.TxtDataParcelamento.Value = New Date(2078, 2, 1)
                   f.CmbContribuinte.SelectedValue = 92201
                   f.CmbSistema.SelectedValue = 2
                   f.TxtCadastro.Text = "922001"
                   f.Button1.PerformClick()
                   StiReport.LastRenderedText = ""
                   f.Button7.PerformClick()
               End Sub)
        f.Close()
        Dim texto = StiReport.LastRenderedText
        Assert.Contains("SIMULAÇÃO DE PARCELAMENTO", texto)
        Assert.Contains("922001 2076/3/1 0/0", texto)
        Assert.Contains("Até 2 parcela(s) - LEI 1/2078", texto)
        Assert.Contains("112,65", texto)
    End Sub

    ' The rule's least instalment: a number of instalments that would make them smaller is refused
    ' and taken back by one.
    <Fact>
    Public Sub InstalmentBelowTheRulesLimitIsRefused()
        Debito(922001, 2076, 3, 100D)
        Regra(12, 0, 0, 50)
        Dim f = Forms.FrmParcelamento
        Dim textos = Caixas(Sub()
                                f.Show()
                                f.TxtVencimento.Value = New Date(2078, 2, 10)
                                f.TxtDataParcelamento.Value = New Date(2078, 2, 1)
                                f.CmbContribuinte.SelectedValue = 92201
                                f.CmbSistema.SelectedValue = 2
                                f.TxtCadastro.Text = "922001"
                                f.Button1.PerformClick()
                                f.TxtQtdParcela.Value = 2
                                f.TxtQtdParcela.Value = 3
                            End Sub)
        Dim qtd = f.TxtQtdParcela.Value
        f.Close()
        Assert.Contains("Valor da parcela inferior ao valor limite configurado no sistema!", textos)
        Assert.Equal(2, qtd)
    End Sub

    ' What the screens check before they start: the taxpayer and the registration are required; an
    ' agreement with an instalment paid is not excluded.
    <Fact>
    Public Sub MissingFieldsAndPaidAgreementsAreRefused()
        Dim f = Forms.FrmParcelamento
        Dim textos = Caixas(Sub()
                                f.Show()
                                f.Button1.PerformClick()
                                f.CmbContribuinte.SelectedValue = 92201
                                f.CmbSistema.SelectedValue = 2
                                f.Button1.PerformClick()
                            End Sub)
        f.Close()
        Assert.Equal({"Contribuinte Obrigatório!", "Cadastro Obrigatório!"}, textos.ToArray())

        Debito(922001, 2076, 3, 100D)
        Parcelar(2)
        Exec("update tb_cadastro_financeiro set pagamento = '2078-02-10' where seqsistema = 922001 and cddivida > 0 and parcela = 1")
        Dim x = Forms.FrmExclusao_Parcelamento
        textos = Caixas(Sub()
                            x.Show()
                            x.CmbContribuinte.SelectedValue = 92201
                            x.CmbSistema.SelectedValue = 2
                            x.TxtCadastro.Text = "922001"
                            x.Button1.PerformClick()
                            x.BtConfirma.PerformClick()
                        End Sub)
        x.Close()
        Assert.Equal({"Erro - Consta pagamento em alguma parcela do parcelamento!"}, textos.ToArray())
        Assert.True(IsDBNull(Scalar("select data_exclusao from tb_parcelamento where contribuinte = 92201")))
    End Sub

    ' Estorno em massa: the taxpayer's agreements in arrears are reversed together.
    <Fact>
    Public Sub AgreementsInArrearsAreReversedTogether()
        Debito(922001, 2076, 3, 100D)
        Debito(922002, 2076, 3, 80D)
        Parcelar(2, New Date(2026, 10, 10))
        Parcelar(2, New Date(2026, 10, 10), 922002)
        Dim m = Forms.FrmParcelamentoEstornoMassa
        Dim textos = Caixas(Sub()
                                m.Show()
                                m.TxtContribuinte.Text = "92201"
                                m.Button1.PerformClick()
                                m.ChTodos.Checked = True
                                m.GetType.GetMethod("ChTodos_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m, {m, EventArgs.Empty})
                                m.Button5.PerformClick()
                            End Sub)
        m.Close()
        Assert.Contains("Estorno Efetuado com Sucesso!", textos)
        Assert.Equal(2, CInt(Scalar("select count(*) from tb_parcelamento where contribuinte = 92201 and estorno = 'Sim'")))
        Assert.Equal(180D, CDec(Scalar("select sum(valor) from tb_cadastro_financeiro where contribuinte = 92201 and cddivida = 0 and pagamento is null")))
    End Sub

    ' Estorno em massa: one agreement's paid instalment covers its first debt exactly; the
    ' other's covers its first debt and 5,00 of a debt of three taxes of 10,00, which comes back
    ' as 25,00 with taxes of 8,33 that the rounding cent brings to 25,00.
    <Fact>
    Public Sub ReversalsTogetherBringBackWhatIsUnpaidTaxByTax()
        Debito(922001, 2076, 3, 50D)
        Debito(922001, 2076, 4, 50D)
        Debito(922002, 2076, 3, 20D)
        Exec("insert into tb_tributos(exercicio,sistema,tributo,descricao) values (2076,2,2,'TAXA DE LIXO'),(2076,2,3,'TAXA DE LUZ')")
        Exec("insert into tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida) values (92201,2,922002,2076,4,1,0,0,30,'2076-04-10','2076-12-31')")
        Exec("insert into tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) select 2,922002,2076,4,1,0,0,tributo,10,'2076-04-10' from tb_tributos where exercicio = 2076 and sistema = 2")
        Parcelar(2, New Date(2026, 10, 10))
        Parcelar(2, New Date(2026, 10, 10), 922002)
        Exec("update tb_cadastro_financeiro set pagamento = '2026-10-10', valor_pago = valor where seqsistema in (922001, 922002) and cddivida > 0 and parcela = 1")
        Dim m = Forms.FrmParcelamentoEstornoMassa
        Dim textos = Caixas(Sub()
                                m.Show()
                                m.TxtContribuinte.Text = "92201"
                                m.Button1.PerformClick()
                                m.Button5.PerformClick()
                            End Sub)
        m.Close()
        Assert.Contains("Estorno Efetuado com Sucesso!", textos)
        Assert.Equal("2076/4:50,00=50,00", Restaurados(922001))
        Assert.Equal("2076/4:25,00=25,00", Restaurados(922002))
    End Sub

    ' Estatística: an agreement of 403,70 with its first instalment paid; the period's figures and
    ' their print.
    <Fact>
    Public Sub StatisticsShowWhatTheAgreementsReceivedAndStillOwe()
        Debito(922001, 2076, 3, 100D)
        Debito(922001, 2076, 4, 200D)
        Parcelar(3)
        Exec("update tb_cadastro_financeiro set pagamento = '2078-02-10', valor_pago = valor where seqsistema = 922001 and cddivida > 0 and parcela = 1")
        Dim s = Forms.FrmParcelamentoEstatistica
        s.Show()
        s.TxtDataInicial.Text = "01/01/2078"
        s.TxtDataFinal.Text = "28/02/2078"
        s.TxtReferencia.Value = New Date(2078, 3, 31)
        s.btnConsultar.PerformClick()
        Assert.Equal("1 300,00 403,70 134,56 134,57 269,13 50,00%", String.Join(" ", {s.TxtQuantidade.Text, s.TxtOrigem.Text, s.TxtValorAtualizado.Text, s.TxtValorPago.Text, s.TxtValorNaoPagas.Text, s.TxtReceber.Text, s.lblInadimplencia.Text}).Replace("R$ ", ""))
        StiReport.LastRenderedText = ""
        s.btnImpirmir.PerformClick()
        s.Close()
        Assert.Contains("Inadimplência: 50,00%", StiReport.LastRenderedText)
        Assert.Contains("2078/4                          134,57", StiReport.LastRenderedText)
        ' A period without agreements has nothing to receive: 0%, and the screen stays usable.
        s = Forms.FrmParcelamentoEstatistica
        s.Show()
        s.TxtDataInicial.Text = "01/01/2077"
        s.TxtDataFinal.Text = "31/12/2077"
        s.btnConsultar.PerformClick()
        Assert.Equal("0% True", s.lblInadimplencia.Text & " " & s.btnConsultar.Enabled)
        s.Close()
    End Sub

    ' Consulta Parcelamentos: the taxpayer's open instalments of the agreement, updated to a date.
    <Fact>
    Public Sub InstalmentsOfTheAgreementAreLookedUp()
        Debito(922001, 2076, 3, 100D)
        Parcelar(2)
        Dim c = Forms.FrmConsulta_Parc
        c.Show()
        c.TxtContribuinte.Text = "92201"
        Evento(c, "TxtContribuinte_LostFocus")
        c.RaReceber.Checked = True
        c.Button1.PerformClick()
        Dim linhas = c.GridItens.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("parcela").Value & ":" & r.Cells("valor").Value & "@" & CDate(r.Cells("vencimento").Value).ToString("dd/MM/yyyy")).ToArray()
        c.Close()
        Assert.Equal({"1:67,65@10/02/2078", "2:67,65@10/03/2078"}, linhas)
    End Sub

    ''' <summary>
    ''' Registration 922001's first instalment paid on 10/10/2026, then its agreement reversed on
    ''' FrmParcelamentoEstorno. Returns the messages shown.
    ''' </summary>
    Private Shared Function EstornarComAPrimeiraPaga() As List(Of String)
        Exec("update tb_cadastro_financeiro set pagamento = '2026-10-10', valor_pago = valor where seqsistema = 922001 and cddivida > 0 and parcela = 1")
        Exec("update tb_cadastro_financeiro_seq set pagamento = '2026-10-10', valor_pago = valor where seqsistema = 922001 and cddivida > 0 and parcela = 1")
        Dim e = Forms.FrmParcelamentoEstorno
        Dim textos = Caixas(Sub()
                                e.Show()
                                e.TxtContribuinte.Text = "92201"
                                e.Button1.PerformClick()
                                e.Button5.PerformClick()
                            End Sub)
        e.Close()
        Return textos
    End Function

    ''' <summary>The debts a reversal brought back for a registration: year/month:value=sum of its taxes.</summary>
    Private Shared Function Restaurados(cadastro As Integer) As String
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("select f.ano, f.mes, f.valor, (select isnull(sum(s.valor), 0) from tb_cadastro_financeiro_seq s where s.seqsistema = f.seqsistema and s.ano = f.ano and s.mes = f.mes and s.cddivida = 0 and s.cdsubdivida = f.cdsubdivida) as tributos from tb_cadastro_financeiro f where f.seqsistema = " & cadastro & " and f.cddivida = 0 and f.pagamento is null order by f.ano, f.mes", CadSis.conn)
        da.Fill(ds)
        Return String.Join(" ", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("ano") & "/" & r("mes") & ":" & CDec(r("valor")).ToString("0.00") & "=" & CDec(r("tributos")).ToString("0.00")))
    End Function

    ''' <summary>A rule of 2078 for IPTU, saved on FrmParcelamentoParametros as the clerk does.</summary>
    Private Shared Sub Regra(parcelas As Integer, descMulta As Decimal, descJuros As Decimal, limite As Decimal)
        Dim p = Forms.FrmParcelamentoParametros
        p.Show()
        p.TxtExercicio.Text = "2078"
        p.TxtLei.Text = "LEI 1/2078"
        p.TxtDataLimite.Value = New Date(2078, 12, 31)
        p.TxtMax_Parcela.Text = "1"
        p.TxtParcFinal.Text = parcelas
        p.TxtDesc_correcao.Text = "0,00"
        p.TxtDesc_multa.Text = descMulta.ToString("0.00")
        p.TxtDesc_juros.Text = descJuros.ToString("0.00")
        p.TxtValorLimite.Text = limite.ToString("0.00")
        p.TxtJurosMoratorio.Text = "0,00"
        p.CmbCorrente.Text = "N"
        p.CmbParcelamento.Text = "S"
        p.CmbSistema.SelectedValue = 2
        p.CmbPessoa.Text = "Todas"
        p.BtIncluir.PerformClick()
        Assert.Equal(1, p.DtGrid.Rows.Count)
        p.Close()
    End Sub
End Class
