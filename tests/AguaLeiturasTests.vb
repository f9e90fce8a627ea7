Imports System.Data.SQLite
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' Water connections, readings, reading sheets, the handheld exchange, service orders,
''' treatment analysis, statistics and cut notices, through the screens' default instances (as
''' MdiPrincipal opens them) and their data classes, against the SQL Server stand-in's test catalog.
''' These tests keep to connections 970001-970009, streets 9701-9702 and years 2093-2094.
''' </summary>
<Collection("Database")>
Public Class AguaLeiturasTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = 2093
        CadSis.WkCodUsuario = 1
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro between 970001 and 970009; delete from tb_cadleitura_agua where exercicio in (2093, 2094);" &
            " delete from tb_contribuinte where codigo in (9701, 9702); delete from tb_logradouro where codigo in (9701, 9702);" &
            " insert into tb_contribuinte (codigo, nome) values (9701, 'Ana Água'), (9702, 'Bruno Poço');" &
            " insert into tb_logradouro (codigo, tipo, nome) values (9701, 'Rua', 'das Fontes'), (9702, 'Rua', 'do Rio')")
        Ligacao(970001, 9701, 9701, "10", "0 - Funcionando", 1)
        Ligacao(970002, 9702, 9701, "20", "0 - Funcionando", 2)
        Ligacao(970003, 9701, 9702, "5", "3 - Desligado", 3)
    End Sub

    Private Shared Sub Ligacao(cadastro As Integer, contribuinte As Integer, logradouro As Integer, numero As String, situacao As String, sequencia As Integer)
        DatabaseFixture.Scalar(String.Format("insert into tb_cadlig_agua (cadastro, contribuinte, cod_logradouro, numero, situacao, numero_hidrometro, sequencia, razao, rota, categoria, data_cadastro)" &
            " values ({0}, {1}, {2}, '{3}', '{4}', 'H{0}', {5}, 1, {2}, 1, '2093-01-01')", cadastro, contribuinte, logradouro, numero, situacao, sequencia))
    End Sub

    Private Shared Sub Leitura(cadastro As Integer, ano As Integer, mes As Integer, leitura As Integer, consumo As Integer)
        Call New dbCadLeitura_Agua().Gravar(ano, mes, cadastro, New Date(ano, mes, 10), leitura, consumo, 0, 0, 0, 30, "", 0)
    End Sub

    Private Shared Function N(sql As String) As Integer
        Return CInt(DatabaseFixture.Scalar(sql))
    End Function

    ''' <summary>
    ''' Runs a job, closing each message box as it opens with Yes; an InputBox gets the text given. Returns the messages shown.
    ''' </summary>
    Private Shared Function Caixas(job As Action, Optional texto As String = "") As List(Of String)
        Dim textos As New List(Of String)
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

    Private Shared Sub Evento(f As Form, nome As String)
        f.GetType.GetMethod(nome, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    ' Leitura mensal: the previous month's reading comes up with the connection, the consumption is
    ' the difference, and the reading is saved with it.
    <Fact>
    Public Sub MonthlyReadingIsSavedWithItsConsumption()
        Leitura(970001, 2093, 1, 1200, 0)
        Dim f = Forms.FrmCadLeitura_Agua
        f.Show()
        f.Button2.PerformClick()
        f.TxtExercicio.Text = "2093"
        f.TxtMes.Text = "2"
        f.TxtCadastro.Text = "970001"
        Assert.Equal("1200", f.TxtLeitutaAnterior.Text)
        f.CmbLogradouro.SelectedValue = 9701
        f.TxtLeitura.Text = "1250"
        Evento(f, "TxtLeitura_LostFocus")
        Assert.Equal("50", f.TxtConsumo.Text)
        Caixas(Sub() f.BtIncluir.PerformClick())
        Assert.Equal(50, N("select consumo from tb_cadleitura_agua where exercicio = 2093 and mes = 2 and cadastro = 970001"))
        f.Close()
    End Sub

    ' Categorias: a category saved and opened again from the search is not added a second time
    ' when saved again, and deleting it reports success.
    <Fact>
    Public Sub CategoryOpenedAfterItsSaveIsNotAddedAgain()
        DatabaseFixture.Scalar("delete from tb_agua_categoria where descricao like 'Chafariz%' or codigo = 96;" &
            " insert into tb_agua_categoria (codigo, descricao) values (96, 'Chafariz antigo')")
        Dim f = Forms.FrmAguaCategoria
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtDescricao.Text = "Chafariz"
        Caixas(Sub() f.BtSalvar.PerformClick())
        f.BtPesquisar.PerformClick()
        f.OptDescricao.Checked = True
        f.TxtParam.Text = "Chafariz"
        f.BtnConsultar.PerformClick()
        f.DtGrid.Rows(0).Selected = True
        Evento(f, "DtGrid_DoubleClick")
        f.TxtDescricao.Text = "Chafariz público"
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal(2, N("select count(*) from tb_agua_categoria where descricao like 'Chafariz%'"))
        Assert.Contains("Registro excluído com sucesso", Caixas(Sub() f.BtExcluir.PerformClick()))
        Assert.Equal(1, N("select count(*) from tb_agua_categoria where descricao like 'Chafariz%'"))
        f.Close()
    End Sub

    ' A connection's first reading has none before it: the whole reading is its consumption.
    <Fact>
    Public Sub FirstReadingIsSavedWithTheWholeReadingAsConsumption()
        Dim f = Forms.FrmCadLeitura_Agua
        f.Show()
        f.Button2.PerformClick()
        f.TxtExercicio.Text = "2093"
        f.TxtMes.Text = "2"
        f.TxtCadastro.Text = "970002"
        f.CmbLogradouro.SelectedValue = 9701
        f.TxtLeitura.Text = "35"
        Evento(f, "TxtLeitura_LostFocus")
        Caixas(Sub() f.BtIncluir.PerformClick())
        Assert.Equal(35, N("select consumo from tb_cadleitura_agua where exercicio = 2093 and mes = 2 and cadastro = 970002"))
        f.Close()
    End Sub

    ' Inconsistências: a month's reading equal to the average of the three before passes with no
    ' variation, and a reading whose connection is gone is still checked.
    <Fact>
    Public Sub InconsistencyReportListsOnlyReadingsOffTheirAverage()
        For mes = 1 To 4
            Leitura(970001, 2093, mes, 100 * mes, 10)
        Next
        Leitura(970009, 2093, 4, 50, 50)
        Dim f = Forms.FrmAgua_RelInconsistencias
        f.Show()
        f.TxtAno.Text = "2093"
        f.TxtMes.Text = "4"
        f.TxtVariacao.Text = "0"
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        Caixas(Sub() f.btnGerar.PerformClick())
        Assert.Contains("970009", Stimulsoft.Report.StiReport.LastRenderedText)
        Assert.DoesNotContain("970001", Stimulsoft.Report.StiReport.LastRenderedText)
        f.Close()
    End Sub

    ' Alteração de consumo: the reading's consumption comes up as the one before, a reason is
    ' required, and saving records the change and corrects the reading.
    <Fact>
    Public Sub ConsumptionChangeIsRecordedAndCorrectsTheReading()
        Leitura(970002, 2093, 3, 400, 35)
        Dim f = Forms.Frm_Agua_AltConsumo
        f.Show()
        f.BtNovo.PerformClick()
        f.txtAno.Text = "2093"
        f.cmbMes.SelectedIndex = 2
        f.txtCadastroLigacao.Text = "970002"
        Assert.Equal("35", f.txtConsumoAnterior.Text)
        f.txtConsumo.Text = "20"
        Assert.Equal({"Motivo da Alteração Obrigatória!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.txtObservacao.Text = "Vazamento consertado"
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal(20, N("select consumo from tb_cadleitura_agua where exercicio = 2093 and mes = 3 and cadastro = 970002"))
        Assert.Equal(35, N("select consumo_ant from tb_agua_altconsumo where cadastro = 970002 and ano = 2093 and mes = 3"))
        f.BtUltimo.PerformClick()
        Assert.Equal("Vazamento consertado", f.txtObservacao.Text)
        f.Close()
    End Sub

    ' The average shown beside a correction is that of the last three readings before its month.
    <Fact>
    Public Sub AverageIsOfTheLastThreeReadingsBeforeTheMonth()
        Leitura(970001, 2093, 8, 100, 10)
        Leitura(970001, 2093, 9, 120, 20)
        Leitura(970001, 2093, 10, 150, 30)
        Leitura(970001, 2093, 11, 190, 40)
        Leitura(970001, 2093, 12, 200, 99)
        Dim db As New db_Agua_AltConsumo
        Assert.Equal("30", db.BuscaMediaConsumo(970001, 2093, 12))
        Assert.Equal("0", db.BuscaMediaConsumo(970003, 2093, 12))
    End Sub

    ' Boletim de leitura: a sheet in delivery order lists the working connections with their
    ' meters and last readings, and prints.
    <Fact>
    Public Sub ReadingSheetListsTheConnectionsAndPrints()
        Leitura(970002, 2093, 4, 777, 0)
        Dim f = Forms.FrmBoletimLeitura
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2093"
        f.CmbMes.SelectedIndex = 4
        f.Ra_Sequencia.Checked = True
        Assert.Equal({"Geração Concluida com Sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Dim id = CInt(f.TxtId.Text)
        Assert.Equal(0, N("select count(*) from tb_boletim_leitura_det where id_boletim_leitura = " & id & " and cadastro = 970003"))
        Assert.Equal(777, N("select leitura_anterior from tb_boletim_leitura_det where id_boletim_leitura = " & id & " and cadastro = 970002"))
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        f.ToolStripButton1.PerformClick()
        Assert.Contains("970001", Stimulsoft.Report.StiReport.LastRenderedText)
        Assert.Contains("H970002", Stimulsoft.Report.StiReport.LastRenderedText)
        f.Close()
    End Sub

    ' Disconnected connections go on a sheet only when asked; the street order takes only the
    ' ticked streets and refuses to go on with none.
    <Fact>
    Public Sub SheetRulesForDisconnectedConnectionsAndStreets()
        Dim db As New dbBoletimLeitura
        Dim f = Forms.FrmBoletimLeitura
        f.Show()
        Dim id = db.Gravar(2093, 5, "", "sequencia")
        Assert.Equal("", db.GerarBoletim(id, 2093, 5, "sequencia", "", "", True))
        Assert.Equal(1, N("select count(*) from tb_boletim_leitura_det where id_boletim_leitura = " & id & " and cadastro = 970003"))
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2093"
        f.CmbMes.SelectedIndex = 4
        f.Ra_CodLog_Numero.Checked = True
        db.CarregaLogradouros()
        Assert.Equal({"Operação Cancelada, Nenhum Logradouro Selecionado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        For Each row As DataGridViewRow In f.GridItens.Rows
            row.Cells("incluir").Value = (CInt(row.Cells("logradouro").Value) = 9702)
        Next
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal(0, N("select count(*) from tb_boletim_leitura_det where id_boletim_leitura = " & f.TxtId.Text))
        f.Close()
    End Sub

    ' The handheld exchange: a sheet exported to the app's SQLite file is read back once the reader
    ' has filled in the readings; a meter that reads lower gives no consumption, and an anomaly
    ' without reading keeps the previous reading.
    <Fact>
    Public Sub SheetExportedToTheHandheldIsImportedBack()
        Leitura(970001, 2093, 5, 1000, 0)
        Leitura(970002, 2093, 5, 500, 0)
        Dim db As New dbBoletimLeitura
        Forms.FrmBoletimLeitura.Show()
        Dim id = db.Gravar(2093, 6, "", "sequencia")
        db.GerarBoletim(id, 2093, 6, "sequencia", "", "", True)
        Dim arquivo = IO.Path.Combine(IO.Path.GetTempPath(), "agua1_coletor.db")
        IO.File.WriteAllBytes(arquivo, {})
        Assert.Equal("", New dbExportaLeituraAndroid().exportar(id, arquivo))
        Using cn As New SQLiteConnection("Data Source=" & arquivo)
            cn.Open()
            Assert.Equal(1000L, New SQLiteCommand("select leitura_anterior from tblCadastro where cadastro = 970001", cn).ExecuteScalar())
            Call New SQLiteCommand("update tblCadastro set leitura_atual = 1030, data_leitura = '2093-06-12' where cadastro = 970001;" &
                              "update tblCadastro set leitura_atual = 450, data_leitura = '2093-06-12' where cadastro = 970002;" &
                              "update tblCadastro set anormalidade = 4, data_leitura = '2093-06-12' where cadastro = 970003", cn).ExecuteNonQuery()
        End Using
        Assert.Equal("", New dbImportaLeitura().Importar(2093, 6, arquivo, 0))
        Assert.Equal(30, N("select consumo from tb_cadleitura_agua where exercicio = 2093 and mes = 6 and cadastro = 970001"))
        Assert.Equal(0, N("select consumo from tb_cadleitura_agua where exercicio = 2093 and mes = 6 and cadastro = 970002"))
        Assert.Equal(4, N("select codigo_anormalidade from tb_cadleitura_agua where exercicio = 2093 and mes = 6 and cadastro = 970003"))
        Assert.Equal(33, N("select total_dias from tb_cadleitura_agua where exercicio = 2093 and mes = 6 and cadastro = 970001"))
    End Sub

    ' Ordem de serviço: an order opened for a connection is closed with its conclusion.
    <Fact>
    Public Sub ServiceOrderIsOpenedAndClosed()
        Dim db As New dbAguaOS
        Forms.FrmAguaOS.Show()
        Caixas(Sub() db.Gravar("", "2093-07-01 09:00", "1", "2", "970001", "Vazamento no cavalete", 0D, "0", "1", "2093-07-05", 9701, "", "", "N"))
        Dim os = CInt(Forms.FrmAguaOS.txtID.Text)
        Assert.True(os > 0)
        Assert.Equal(True, db.EncerrarOS(os, New Date(2093, 7, 3), "Cavalete trocado"))
        Assert.Equal("Cavalete trocado", DatabaseFixture.Scalar("select conclusao from tb_agua_os where id = " & os))
        ' A charged order left without its billing month (Limpar leaves it blank) is refused whole.
        Assert.ThrowsAny(Of Exception)(Sub() db.Gravar("", "2093-07-02 09:00", "1", "2", "970001", "Religação sem mês", 30D, "2", "1", "2093-07-05", 9701, "2093", "", "N"))
        Assert.Equal(0, N("select count(*) from tb_agua_os where observacoes = 'Religação sem mês'"))
        Forms.FrmAguaOS.Close()
    End Sub

    ' Análise de tratamento: a sector is required unless the values go to every sector. Último goes
    ' to the latest year's analysis, so other tests' later years are removed first.
    <Fact>
    Public Sub TreatmentAnalysisForOneOrEverySector()
        DatabaseFixture.Scalar("delete from tb_analise_agua where exercicio >= 2093; delete from tb_setor_agua; insert into tb_setor_agua (codigo, descricao) values (1, 'Centro'), (2, 'Vila')")
        Dim f = Forms.FrmAnalise_Agua
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtMes.Text = "8"
        f.TxtValor1.Text = "0,8"
        Assert.Equal({"Informe o Setor!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.ChTodos.Checked = True
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal(2, N("select count(*) from tb_analise_agua where exercicio = 2093 and mes = 8 and valor1 = '0,8'"))
        f.BtUltimo.PerformClick()
        Assert.Equal("8", f.TxtMes.Text)
        Assert.Equal("0,8", f.TxtValor1.Text)
        f.Close()
    End Sub

    ' Dados estatísticos: the connections of the year by category and situation, with totals.
    <Fact>
    Public Sub StatisticsCountTheConnections()
        DatabaseFixture.Scalar("delete from tb_agua_categoria where codigo = 1; insert into tb_agua_categoria (codigo, descricao) values (1, 'Residencial')")
        Dim f = Forms.FrmAguaDadosEstatisticos
        f.Show()
        f.TxtExercicio.Text = "2093"
        f.BtConsultar.PerformClick()
        Assert.True(CInt(f.TxtQtd.Text) >= 3)
        Assert.Equal(N("select count(*) from tb_cadlig_agua where year(data_cadastro) <= 2093 or data_cadastro is null"), CInt(f.TxtQtdSituacoes.Text))
        f.Close()
    End Sub

    ' Consulta de notificações de corte: a notice is listed for its connection and excluded with a
    ' reason, which then shows in its status.
    <Fact>
    Public Sub CutNoticeIsListedAndExcludedWithAReason()
        DatabaseFixture.Scalar("delete from tb_agua_notificacao_corte where seqsistema = 970001; insert into tb_agua_notificacao_corte (data_geracao, usuario, seqsistema) values (getdate(), 1, 970001)")
        Dim f = Forms.FrmAguaConsultaNotificacaoCorte
        f.Show()
        f.TxtCadastro.Text = "970001"
        f.BtConsultar.PerformClick()
        Assert.Equal(1, f.DtGrid.Rows.Count)
        Assert.Equal({"Motivo da Exclusão Obrigatório!"}, Caixas(Sub() f.BtExcluir.PerformClick()))
        Caixas(Sub() f.BtExcluir.PerformClick(), "Pagamento comprovado")
        Assert.Equal("EXCLUIDA", f.DtGrid.Rows(0).Cells("STATUS").Value)
        Assert.Equal("Pagamento comprovado", DatabaseFixture.Scalar("select motivo_exclusao from tb_agua_notificacao_corte where seqsistema = 970001"))
        f.Close()
    End Sub

    ' Controle de corte: the extract of overdue bills takes only the connections left ticked.
    <Fact>
    Public Sub CutControlExtractTakesOnlyTickedConnections()
        DatabaseFixture.Scalar("delete from tb_cadastro_financeiro where sistema = 1 and seqsistema in (970001, 970002) and ano = 2093;" &
            " insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento)" &
            " values (9701, 1, 970001, 2093, 1, 1, 0, 0, 10, '2093-02-10'), (9702, 1, 970002, 2093, 1, 1, 0, 0, 20, '2093-02-10')")
        Dim f = Forms.FrmAgua_ControleCorte
        f.Show()
        Dim db As New dbAgua_ControleCorte
        db.DeletaDados(1)
        db.ConsultaDivida(New Date(2093, 2, 1), New Date(2093, 2, 28), 1, "", "")
        f.GridItens.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("cadastro").Value) = "970002").Cells("seleciona").Value = False
        Dim geracao = CInt(db.GravaExtrato(New Date(2093, 2, 1), New Date(2093, 2, 28)))
        f.Close()
        DatabaseFixture.Scalar("delete from tb_cadastro_financeiro where sistema = 1 and seqsistema in (970001, 970002) and ano = 2093")
        Assert.Equal(1, N("select count(*) from tb_consulta_debito where usuario = 1 and codigo_geracao = " & geracao & " and seqsistema = 970001"))
        Assert.Equal(0, N("select count(*) from tb_consulta_debito where usuario = 1 and codigo_geracao = " & geracao & " and seqsistema = 970002"))
    End Sub

    ' Outras Informações: a figure put in (its query, with @ANO and @MES) shows with its result.
    <Fact>
    Public Sub OtherInformationShowsAStoredFigure()
        DatabaseFixture.Scalar("insert into tb_dados_agua (tipo, descricao, consulta, medida) values ('Ligações', 'Ligações de teste AguaLeituras'," &
            " 'SELECT count(*) FROM tb_cadlig_agua WHERE cadastro BETWEEN 970001 AND 970009 AND year(data_cadastro) = @ANO', 'un')")
        Try
            Dim f = Forms.FrmDadosAgua
            f.Show()
            f.anoTextBox.Text = "2093"
            f.mesComboBox.SelectedIndex = 2
            f.certificadoButton.PerformClick()
            Dim linha = Enumerable.Range(0, f.GridView1.RowCount).First(Function(i) CStr(f.GridView1.GetRowCellValue(i, "descricao")) = "Ligações de teste AguaLeituras")
            Assert.Equal("3", CStr(f.GridView1.GetRowCellValue(linha, "resultado")))
            f.Close()
        Finally
            DatabaseFixture.Scalar("delete from tb_dados_agua where descricao = 'Ligações de teste AguaLeituras'")
        End Try
    End Sub

    ' Importação de imóveis: a taxpayer code mistyped with a letter is reported as not registered
    ' and cleared.
    <Fact>
    Public Sub MistypedTaxpayerCodeIsReportedAndCleared()
        Dim f = Forms.FrmAguaImportaImoveis
        f.TxtContribuinte.Text = "97O1"
        Assert.Equal({"Contribuinte não cadastrado!"}, Caixas(Sub() Evento(f, "TxtContribuinte_LostFocus")))
        Assert.Equal("", f.TxtContribuinte.Text)
        f.Close()
    End Sub

End Class
