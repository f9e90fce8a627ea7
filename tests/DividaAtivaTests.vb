Imports System.IO
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' Active debt through its data classes and screens as the program joins them, against
''' the SQL Server stand-in's test catalog: inclusion, cancellation and its reversal, exclusion,
''' the debt book, certificates and their reports. These tests keep to system 2, registrations
''' from 919000, taxpayers from 91900 and the years 2076-2077.
''' </summary>
<Collection("Database")>
Public Class DividaAtivaTests
    Implements IDisposable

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
        CadSis.WkExercicio = 2077
        For Each t In {"tb_cadastro_financeiro", "tb_cadastro_financeiro_seq", "tb_livro_divida", "tb_cancelamento_divida", "tb_inclusao_divida", "tb_exclusao_divida"}
            Exec("delete from " & t & " where " & If(t = "tb_cancelamento_divida", "cadastro", "seqsistema") & " between 919000 and 919999")
        Next
        Exec("delete from tb_livro_divida where exercicio in (2076, 2077)")
        Exec("delete from tb_contribuinte where codigo between 91900 and 91999")
        Exec("insert into tb_contribuinte(codigo,nome,cpf) values (91901,'ANA DEVEDORA CONCEIÇÃO','11111111111'),(91902,'BRUNO DEVEDOR','22222222222')")
        If Scalar("select count(*) from tb_sistemas where codigo = 2") = 0 Then Exec("insert into tb_sistemas(codigo,descricao) values (2,'IPTU')")
        Exec("delete from tb_tributos where exercicio in (2076, 2077) and sistema = 2")
        Exec("insert into tb_tributos(exercicio,sistema,tributo,descricao) values (2076,2,1,'IMPOSTO PREDIAL'),(2076,2,3,'EXPEDIENTE'),(2077,2,1,'IMPOSTO PREDIAL'),(2077,2,3,'EXPEDIENTE')")
    End Sub

    Private Shared Sub Exec(sql As String)
        DatabaseFixture.Scalar(sql)
    End Sub

    Private Shared Function Scalar(sql As String) As Object
        Return DatabaseFixture.Scalar(sql)
    End Function

    ''' <summary>A debt included as FrmInclusao_Divida's save writes it: inclusion, installment, its taxes.</summary>
    Private Shared Sub Incluir(contribuinte As Integer, cadastro As Integer, ano As Integer, mes As Integer, ParamArray tributos() As Decimal)
        Dim total = tributos.Where(Function(v, i) i Mod 2 = 1).Sum()
        Dim vencimento As New Date(ano, mes, 10)
        Assert.Equal("", New dbInclusao_Divida().Gravar(Now, "10:00:00", "ANA", New Date(2077, 12, 1), contribuinte, 2, cadastro, ano, mes, 1, 0, 0, total, "teste"))
        Dim geral As New dbGeral
        Assert.Equal("", geral.GravarFinanceiroInclusao(contribuinte, 2, cadastro, ano, mes, 1, 0, 0, total, vencimento, New Date(2077, 12, 1), "", 0))
        For i = 0 To tributos.Length - 1 Step 2
            Assert.Equal("", geral.GravarFinanceiroSeq(2, cadastro, ano, mes, 1, 0, 0, CInt(tributos(i)), tributos(i + 1), vencimento))
        Next
    End Sub

    Private Shared Function Financeiro(cadastro As Integer, coluna As String) As Object
        Return Scalar("select " & coluna & " from tb_cadastro_financeiro where sistema = 2 and seqsistema = " & cadastro)
    End Function

    ''' <summary>Runs a job, answering its message boxes in turn (then No), and returns their texts.</summary>
    Private Shared Function Caixas(job As Action, ParamArray respostas() As DialogResult) As List(Of String)
        Dim textos As New List(Of String)
        Dim fila As New Queue(Of DialogResult)(respostas)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        textos.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                        f.DialogResult = If(fila.Count > 0, fila.Dequeue(), DialogResult.No)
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

    ''' <summary>Clicks a print button on the shown screen and returns the text of what it printed.</summary>
    Private Shared Function Imprimir(f As Form, botao As Control) As String
        StiReport.LastRenderedText = ""
        f.Show()
        CType(botao, Object).PerformClick()
        Return StiReport.LastRenderedText
    End Function

    ' Inclusion and its report: the debt, its taxes and its inscription (a past year is inscribed at
    ' once), and the year's inclusion report lists it.
    <Fact>
    Public Sub IncludedDebtIsWrittenAndListedInTheInclusionReport()
        Incluir(91901, 919001, 2076, 3, 1, 100D, 3, 20D)
        Assert.Equal(120D, CDec(Financeiro(919001, "valor")))
        Assert.Equal(2, CInt(Scalar("select count(*) from tb_cadastro_financeiro_seq where seqsistema = 919001")))
        Dim f = Forms.FrmRelInclusaoDivida
        f.TxtExercicio.Text = "2077"
        Dim texto = Imprimir(f, f.btnImprimir)
        Assert.Contains("ANA DEVEDORA", texto)
        Assert.Contains("919001", texto)
    End Sub

    ' Cancellation of some taxes keeps the installment open with their value cancelled; cancelling
    ' the rest later settles the installment. The cancellation report lists both records.
    <Fact>
    Public Sub CancellingTaxesOneByOneSettlesTheInstallmentAtTheEnd()
        Incluir(91901, 919010, 2076, 3, 1, 100D, 3, 20D)
        Dim db As New dbCancelamento_Divida
        Dim grid = Forms.FrmCancelamento_Divida.GridItens
        db.ConsultaDivida(2, "919010", "2076", "2076", "", "", "", "")
        Assert.Equal(2, grid.Rows.Count)
        grid.Rows(0).Cells(0).Value = False
        db.SomarValorGrid()
        Assert.Equal("20,00", Forms.FrmCancelamento_Divida.TxtValorTotal.Text)
        Assert.Equal("Sim", db.VerificaSelecao())
        Assert.Equal("", db.Gravar(Now, "10:00:00", "ANA", New Date(2077, 12, 5), 2, 2, "919010", "2076", "2076", "", "", "", "", 20D, "duplicado"))
        Assert.Equal("", db.GravaCancelamentoFinan(2, "919010", "2076", "2076", "", "", "", "", 20D, "", "2"))
        Assert.Equal("", db.GravaCancelamentoFinanSeq(2, "919010", "2076", "2076", "", "", "", "", "05/12/2077", "2"))
        Assert.Equal("", db.GravaValorCancelamentoFinan(2))
        Assert.Equal(20D, CDec(Financeiro(919010, "valor_cancelado")))
        Assert.True(IsDBNull(Financeiro(919010, "pagamento")))

        db.ConsultaDivida(2, "919010", "2076", "2076", "", "", "", "")
        Assert.Equal(1, grid.Rows.Count)
        Assert.Equal("", db.VerificaSelecao())
        Assert.Equal("", db.Gravar(Now, "10:00:00", "ANA", New Date(2077, 12, 6), 1, 2, "919010", "2076", "2076", "", "", "", "", 100D, ""))
        Assert.Equal("", db.GravaCancelamentoFinan(2, "919010", "2076", "2076", "", "", "", "", 100D, "", "1"))
        Assert.Equal("", db.GravaCancelamentoFinanSeq(2, "919010", "2076", "2076", "", "", "", "", "06/12/2077", "1"))
        Assert.Equal("", db.GravaValorCancelamentoFinan(1))
        Assert.Equal(120D, CDec(Financeiro(919010, "valor_cancelado")))
        Assert.Equal(New Date(2077, 12, 6), CDate(Financeiro(919010, "pagamento")))
        Assert.Equal(New Date(2077, 12, 6), CDate(Financeiro(919010, "data_cancelamento")))
        Assert.Equal("20.00;100.00", String.Join(";", Enumerable.Range(0, 2).Select(Function(i) CDec(Scalar("select valor_cancelado from tb_cancelamento_divida where cadastro = 919010 order by id limit 1 offset " & i)).ToString("0.00", Globalization.CultureInfo.InvariantCulture))))

        Dim f = Forms.FrmRelCancelamento_Debitos
        f.dtpDataInicial.Value = New Date(2077, 12, 1)
        f.dtpDataFinal.Value = New Date(2077, 12, 31)
        Dim texto = Imprimir(f, f.btnImprimir)
        Assert.Contains("ANA DEVEDORA", texto)
        Assert.Contains("120,00", texto)
    End Sub

    ' A whole cancellation, found by its nosso número, then reversed: the installment is open again
    ' with nothing cancelled, and the reversal is recorded.
    <Fact>
    Public Sub ReversedCancellationReopensTheInstallment()
        Incluir(91902, 919020, 2077, 4, 1, 50D, 3, 5D)
        Exec("update tb_cadastro_financeiro set nossonumero = 9190200 where seqsistema = 919020")
        Dim db As New dbCancelamento_Divida
        Assert.Equal("Erro", db.BuscaNossoNumero(9190299, ""))
        Assert.Equal("", db.BuscaNossoNumero(9190200, ""))
        Assert.Equal("919020", Forms.FrmCancelamento_Divida.TxtCadastro.Text)
        db.ConsultaDivida(2, "919020", "2077", "2077", "", "", "", "")
        Assert.Equal("", db.GravaCancelamentoFinan(2, "919020", "2077", "2077", "", "", "", "", 55D, "07/12/2077", "1"))
        Assert.Equal("", db.GravaCancelamentoFinanSeq(2, "919020", "2077", "2077", "", "", "", "", "07/12/2077", "1"))
        Assert.Equal(55D, CDec(Financeiro(919020, "valor_cancelado")))

        Dim ex As New dbExtorno_Cancelamento
        ex.ConsultaDivida(2, "919020", "2077", "2077", "", "", "", "")
        Assert.Equal(2, Forms.FrmExtorno_Cancelamento.GridItens.Rows.Count)
        Assert.Equal("", ex.VerificaSelecao())
        Assert.Equal("", ex.Gravar(Now, "10:00:00", "ANA", New Date(2077, 12, 8), "engano", 2, "919020", 2077, "", "", "", "", 55D))
        Assert.Equal("", ex.GravaCancelamentoFinan(2, "919020", "2077", "2077", "", "", "", "", 55D, "08/12/2077"))
        Assert.Equal("", ex.GravaCancelamentoFinanSeq(2, "919020", "2077", "2077", "", "", "", "", "08/12/2077"))
        Assert.Equal(0D, CDec(Financeiro(919020, "valor_cancelado")))
        Assert.True(IsDBNull(Financeiro(919020, "pagamento")))
        Assert.True(IsDBNull(Financeiro(919020, "data_cancelamento")))
        Assert.Equal(0, CInt(Scalar("select count(*) from tb_cadastro_financeiro_seq where seqsistema = 919020 and not pagamento is null")))
        Assert.Equal(1, CInt(Scalar("select count(*) from tb_extorno_cancelamento where cadastro = 919020")))
    End Sub

    ' Reversing some taxes of a whole cancellation reopens the installment but keeps the other
    ' taxes cancelled.
    <Fact>
    Public Sub PartialReversalKeepsTheOtherTaxesCancelled()
        Incluir(91902, 919021, 2077, 4, 1, 50D, 3, 5D)
        Dim db As New dbCancelamento_Divida
        db.ConsultaDivida(2, "919021", "2077", "2077", "", "", "", "")
        db.GravaCancelamentoFinan(2, "919021", "2077", "2077", "", "", "", "", 55D, "07/12/2077", "1")
        db.GravaCancelamentoFinanSeq(2, "919021", "2077", "2077", "", "", "", "", "07/12/2077", "1")
        Dim ex As New dbExtorno_Cancelamento
        ex.ConsultaDivida(2, "919021", "2077", "2077", "", "", "", "")
        Forms.FrmExtorno_Cancelamento.GridItens.Rows(1).Cells(0).Value = False
        Assert.Equal("Sim", ex.VerificaSelecao())
        ex.GravaCancelamentoFinan(2, "919021", "2077", "2077", "", "", "", "", 50D, "")
        ex.GravaCancelamentoFinanSeq(2, "919021", "2077", "2077", "", "", "", "", "08/12/2077")
        Assert.Equal(5D, CDec(Financeiro(919021, "valor_cancelado")))
        Assert.True(IsDBNull(Financeiro(919021, "pagamento")))
        Assert.Equal(3, CInt(Scalar("select tributo from tb_cadastro_financeiro_seq where seqsistema = 919021 and not data_cancelamento is null")))
    End Sub

    ' Bulk cancellation of one registration's staged debts, and the exclusion of another debt.
    <Fact>
    Public Sub BulkCancellationAndExclusion()
        Incluir(91901, 919030, 2077, 5, 1, 80D)
        Incluir(91902, 919031, 2077, 5, 1, 30D)
        Exec("delete from tb_consulta_debito where usuario = 7")
        Dim db As New dbCancelamentoParametros
        Forms.FrmCancelamentoParametros.Show()
        Forms.FrmCancelamentoParametros.TxtVencimento.Value = New Date(2077, 12, 9)
        db.ConsultaDivida("", "2", "919030", "919030", "", "", "", "", "", False, False, False, New Date(2077, 12, 9), False, False, False, False, "", 1)
        db.DeletaDivida("valor", 0, 1, False)
        Assert.Equal(1, Forms.FrmCancelamentoParametros.GridItens.Rows.Count)
        db.GerarCancelamentoCadastro(91901, 2, 919030, New Date(2077, 12, 9), 1)
        Assert.Equal(New Date(2077, 12, 9), CDate(Financeiro(919030, "data_cancelamento")))
        Assert.Equal(1, CInt(Scalar("select count(*) from tb_cancelamento_divida where cadastro = 919030")))

        Dim ex As New dbExclusao_Divida
        Assert.Equal("", ex.SalvaDadosExcluidos("2", "919031", "2077", "5", "1", "0", "0", "duplicidade"))
        ex.ExcluiDividas("2", "919031", "2077", "5", "1", "0", "0")
        Assert.Equal(0, CInt(Scalar("select count(*) from tb_cadastro_financeiro where seqsistema = 919031")))
        Assert.Equal(1, CInt(Scalar("select count(*) from tb_exclusao_divida where seqsistema = 919031")))
    End Sub

    ' Listed by its corrected value without the charges brought up to date, a debt shows its
    ' balance, which the limit is compared with. Confirming a bulk cancellation with no row ticked
    ' cancels nothing and says so; the confirm button stays on.
    <Fact>
    Public Sub BulkCancellationWithNoRowTickedCancelsNothing()
        Incluir(91901, 919033, 2077, 5, 1, 80D)
        Exec("delete from tb_consulta_debito where usuario = 7")
        Dim f = Forms.FrmCancelamentoParametros
        f.Show()
        Dim db As New dbCancelamentoParametros
        db.ConsultaDivida("", "2", "919033", "919033", "", "", "", "", "", False, False, False, New Date(2077, 12, 9), False, False, False, False, "", 1)
        db.DeletaDivida("", 0, 1, False)
        Assert.Equal(80D, CDec(f.GridItens.Rows(0).Cells("valor").Value))
        f.GridItens.Rows(0).Cells("seleciona").Value = False
        Assert.Equal("Nenhum Registro Selecionado para o Cancelamento!", Caixas(Sub() f.Button3.PerformClick(), DialogResult.Yes).Last())
        Assert.True(f.Button3.Enabled)
        Assert.True(IsDBNull(Financeiro(919033, "data_cancelamento")))
    End Sub

    ' A debt cancelled in bulk records what was cancelled, and its reversal brings it back to nothing
    ' cancelled (not a negative amount that the slips would add to the debt).
    <Fact>
    Public Sub BulkCancelledDebtRecordsItsValueAndIsReversedToNothing()
        Incluir(91901, 919032, 2077, 5, 1, 80D)
        Exec("delete from tb_consulta_debito where usuario = 7")
        Dim db As New dbCancelamentoParametros
        Forms.FrmCancelamentoParametros.Show()
        db.ConsultaDivida("", "2", "919032", "919032", "", "", "", "", "", False, False, False, New Date(2077, 12, 9), False, False, False, False, "", 1)
        db.GerarCancelamentoCadastro(91901, 2, 919032, New Date(2077, 12, 9), 1)
        Assert.Equal(80D, CDec(Financeiro(919032, "valor_cancelado")))
        Dim ex As New dbExtorno_Cancelamento
        ex.ConsultaDivida(2, "919032", "2077", "2077", "", "", "", "")
        ex.GravaCancelamentoFinan(2, "919032", "2077", "2077", "", "", "", "", 80D, "10/12/2077")
        ex.GravaCancelamentoFinanSeq(2, "919032", "2077", "2077", "", "", "", "", "10/12/2077")
        Assert.Equal(0D, CDec(Financeiro(919032, "valor_cancelado")))
    End Sub

    ' The book of an exercise takes its open installments, eleven registrations a page, copies book
    ' and page onto them, prints, and is reversed; the next book takes the freed number.
    <Fact>
    Public Sub BookIsGeneratedPagedPrintedAndReversed()
        For i = 0 To 11
            Incluir(91901, 919100 + i, 2077, 6, 1, 10D)
        Next
        Incluir(91902, 919120, 2076, 6, 1, 10D)
        Dim db As New dbLivroDivida
        Assert.Equal(1, db.NumeroLivro(2077))
        Assert.Equal(12, db.Gerar(1, 2077, New Date(2077, 12, 31), 2, "livro de teste", "", False, "2 - IPTU"))
        db.ATUALIZAR_CADASTRO_FINANCEIRO(2077, 1)
        Assert.Equal(1, CInt(Financeiro(919110, "livro_folha")))
        Assert.Equal(2, CInt(Financeiro(919111, "livro_folha")))
        Assert.Equal(New Date(2077, 12, 31), CDate(Financeiro(919105, "data_inscricao_divida")))
        Assert.True(IsDBNull(Financeiro(919120, "livro_numero")))
        Assert.Equal(2, db.NumeroLivro(2077))

        Dim f = Forms.FrmRelLivroDivida
        f.Show()
        f.AlimentaGrid(f.DtGrid, "2077")
        f.DtGrid.Rows(0).Selected = True
        Dim texto = Imprimir(f, f.btnImprimir)
        Assert.Contains("LIVRO DE INSCRIÇÃO DA DÍVIDA ATIVA Nº 1", texto)
        Assert.Contains("Folha 2", texto)
        Assert.Contains("919111", texto)

        Dim ex As New dbLivroDividaExtorno
        ex.EXTORNO_CADASTRO_FINANCEIRO(2077, 1)
        ex.GerarExtorno(2077, 1)
        Assert.True(IsDBNull(Financeiro(919105, "livro_numero")))
        Assert.True(IsDBNull(Financeiro(919105, "data_inscricao_divida")))
        Assert.Equal(1, db.NumeroLivro(2077))
    End Sub

    ' Earlier years go only into a book of earlier years, and the manual one takes the debts included
    ' by hand even when already inscribed at inclusion.
    <Fact>
    Public Sub EarlierYearsAndManualInclusionsGoIntoTheirOwnBook()
        Incluir(91901, 919200, 1901, 7, 1, 10D)
        Incluir(91902, 919201, 1900, 7, 1, 10D)
        Exec("update tb_cadastro_financeiro set data_inscricao_divida = '2077-12-01' where seqsistema = 919201")
        Dim db As New dbLivroDivida
        Assert.Equal(0, db.Gerar(1, 1901, New Date(2077, 12, 31), 2, "", "S", False, ""))
        Assert.Equal(1, db.Gerar(1, 1901, New Date(2077, 12, 31), 2, "", "S", True, ""))
        Assert.Equal(919201, CInt(Scalar("select seqsistema from tb_livro_divida where exercicio = 1901 and livro = 1")))
    End Sub

    ' Inscription of chosen debts (FrmLivroDividaParametro) and the change of their book and page
    ' on a certificate (FrmExecucao_LivroFolha), and the book exported to text: each debt's line
    ' holds its own taxes and location only, though the debt before it had more. The screen asks
    ' again for a year that is not a number.
    <Fact>
    Public Sub InscriptionByParametersPageUpdateAndExport()
        Incluir(91902, 919299, 2077, 8, 1, 100D, 3, 20D)
        Incluir(91901, 919300, 2077, 8, 1, 40D)
        Dim db As New dbLivroDividaParametro
        Assert.Equal(1, db.BuscaDebitos(2, "919300", "", "", "", "", ""))
        Dim p = Forms.FrmLivroDividaParametro
        p.Show()
        p.CmbSistema.SelectedValue = 2
        p.TxtCadastro.Text = "919300"
        p.TxtExercicio.Text = "2O77"
        Assert.Equal({"Exercício Obrigatório!"}, Caixas(Sub() p.BtGerar.PerformClick()))
        p.Close()
        db.Gerar(5, 2077, New Date(2077, 12, 20), 2, "919299", "", "", "", "", "", "manual", "")
        db.Gerar(5, 2077, New Date(2077, 12, 20), 2, "919300", "", "", "", "", "", "manual", "")
        db.ATUALIZAR_CADASTRO_FINANCEIRO(2077, 5)
        Assert.Equal(5, CInt(Financeiro(919300, "livro_numero")))

        Dim livro = Path.Combine(Application.StartupPath, "LivroDivida20775.txt")
        Exec("insert into tb_logradouro (codigo, tipo, nome) values (91929, 'RUA', 'RUA DO LIVRO'); insert into tb_cadastro_iptu (exercicio, cadastro, codigo_logradouro) values (2077, 919299, 91929)")
        Try
            Dim tx As New dbExportaLivroDividaTxt
            Assert.Equal(2, CInt(tx.ContarLivro(2077, 5)))
            Assert.Equal("", tx.Gerar(2077, 5))
            ' Written in the system's code page (Windows-1252 for pt-BR), accents and all.
            Dim linhas = File.ReadAllLines(livro, Text.Encoding.GetEncoding(1252))
            Assert.Contains("ANA DEVEDORA CONCEIÇÃO", linhas(1))
            ' Ten tax slots of 70 after 723 characters: code, description, value; free ones blank.
            Dim livre = "00000" & Space(50) & New String("0"c, 15)
            Assert.Equal("00003" & "EXPEDIENTE".PadRight(50) & "000000000002000", linhas(0).Substring(793, 70))
            Assert.Equal("00001" & "IMPOSTO PREDIAL".PadRight(50) & "000000000004000" & String.Concat(Enumerable.Repeat(livre, 9)), linhas(1).Substring(723, 700))
            ' The location, last, is the debt's own: none for a property with no record.
            Assert.StartsWith("91929-RUA DO LIVRO", linhas(0).Substring(1423))
            Assert.Equal(Space(200), linhas(1).Substring(1423))
        Finally
            File.Delete(livro)
            Exec("delete from tb_logradouro where codigo = 91929; delete from tb_cadastro_iptu where cadastro = 919299")
        End Try

        NovaCertidao(919310)
        Exec("update tb_execucao_debitos_det set folha = 5 where numero_certidao = 919310")
        Dim lf As New dbExecucao_LivroFolha
        lf.ConsultaDivida(2077, 919310)
        Assert.Equal(1, Forms.FrmExecucao_LivroFolha.GridItens.Rows.Count)
        ' A page already written is found though the book is empty, so saving asks first.
        Assert.Equal("S", lf.VerificaLivroFolha())
        Assert.Equal("", lf.AtualizarRegistros(9, 12))
        Assert.Equal(12, CInt(Financeiro(919310, "livro_folha")))
        Assert.Equal(12, CInt(Scalar("select folha from tb_execucao_debitos_det where numero_certidao = 919310")))
    End Sub

    ' The debt position of inscribed debts (FrmPosicaoDivida, its "Inscrições" menu entry) lists the
    ' debts included by hand and inscribed in the period.
    <Fact>
    Public Sub PositionOfInscribedDebtsListsThem()
        Incluir(91902, 919400, 2076, 9, 1, 75D)
        Exec("update tb_cadastro_financeiro set data_inscricao_divida = '2077-12-02' where seqsistema = 919400")
        Dim f = Forms.FrmPosicaoDivida
        f.Show()
        f.CmbTipo.Text = "Inscrita(s)"
        f.TxtDataInicial.Value = New Date(2077, 12, 1)
        f.TxtDataFinal.Value = New Date(2077, 12, 31)
        f.ChAgrupado.Checked = False : f.ChExercicio.Checked = False : f.ChAtualizado.Checked = False
        Dim texto = Imprimir(f, f.Button1)
        Assert.Contains("INSCRIÇÕES", texto)
        Assert.Contains("919400", texto)
        Assert.Contains("BRUNO DEVEDOR", texto)
    End Sub

    ' The debt position of paid debts lists those paid with a value, not those closed without one;
    ' brought up to the final date (Atualizar Débitos), a tax not yet due carries no fine.
    <Fact>
    Public Sub PositionOfPaidAndUpdatedDebts()
        Exec("delete from tb_indice where exercicio = 2077")
        Exec("insert into tb_indice(exercicio,divida,qtd_dias,multa,juros,multa_diaria) values (2077,'Sim',1,10,0,'Não')")
        Incluir(91902, 919410, 2076, 9, 1, 100D, 3, 20D)
        Incluir(91902, 919411, 2076, 9, 1, 100D)
        Exec("update tb_cadastro_financeiro set data_inscricao_divida = '2077-12-02', pagamento = '2077-12-05', valor_pago = 0 where seqsistema in (919410, 919411)")
        Exec("update tb_cadastro_financeiro set valor_pago = 100 where seqsistema = 919411")
        Exec("update tb_cadastro_financeiro_seq set vencimento = '2078-01-10' where seqsistema = 919410 and tributo = 3")
        Dim f = Forms.FrmPosicaoDivida
        f.Show()
        f.ChAtualizado.Checked = False
        Dim db As New dbPosicaoDivida
        Assert.Empty(Caixas(Sub() db.GerarDivida(New Date(2077, 12, 1), New Date(2077, 12, 31), "", "Paga(s)", "", False, False, "", False)))
        Assert.Equal(0, CInt(Scalar("select count(*) from tb_tmp_posicao where usuario = 7 and seqsistema = 919410")))
        Assert.Equal(1, CInt(Scalar("select count(*) from tb_tmp_posicao where usuario = 7 and seqsistema = 919411")))
        f.TxtDataFinal.Value = New Date(2077, 12, 31)
        f.ChAtualizado.Checked = True
        Assert.Empty(Caixas(Sub() db.GerarDivida(New Date(2077, 12, 1), New Date(2077, 12, 31), "", "Inscrita(s)", "", False, False, "", False)))
        Assert.Equal(10D, CDec(Scalar("select multa from tb_tmp_posicao_detalhada where usuario = 7 and seqsistema = 919410 and tributo = 1")))
        Assert.Equal(0D, CDec(Scalar("select multa from tb_tmp_posicao_detalhada where usuario = 7 and seqsistema = 919410 and tributo = 3")))
    End Sub

    ' The payment slip of an open debt carries what is left after a partial cancellation.
    <Fact>
    Public Sub PaymentSlipCarriesTheBalanceLeftAfterCancellation()
        Incluir(91902, 919500, 2077, 10, 1, 100D, 3, 20D)
        Exec("update tb_cadastro_financeiro set valor_cancelado = 20 where seqsistema = 919500")
        Dim db As New dbGuiaPagamento
        db.ConsultaDivida("91902", "2", "919500", "", "", "", "", "", New Date(2077, 12, 20), False, False, False)
        Assert.Equal(1, Forms.FrmGuiaPagamento.GridItens.Rows.Count)
        db.DeletaDados(7)
        Dim id = db.GerarGuias("91902")
        Assert.NotEqual("Erro", CStr(id))
        Assert.Equal(100D, CDec(Scalar("select valor from tb_tmp_guias_pagto where usuario = 7 and seqsistema = 919500")))
    End Sub

    ' Certificates: the update of a certificate brings its entries up to a date with the fine of
    ' the year's index; the generation's petitions and the list of certificates print.
    <Fact>
    Public Sub CertificateIsUpdatedAndItsPetitionAndListPrint()
        Exec("delete from tb_indice where exercicio = 2077")
        Exec("insert into tb_indice(exercicio,divida,qtd_dias,multa,juros,multa_diaria) values (2077,'Sim',1,10,0,'Não')")
        Dim wid = NovaCertidao(919600)
        Dim f = Forms.FrmExecucao_AlteracaoDivida
        f.ChCorrecao.Checked = False : f.ChMulta.Checked = True : f.ChJuros.Checked = False
        Dim db As New dbExecucao_AlteracaoDivida
        Assert.Equal("", db.AtualizaCertidaoDet(2077, 919600, wid, New Date(2077, 12, 31), False, True, False, False))
        Dim dt As DataTable = f.GridConsulta.DataSource
        Assert.Equal(20D, CDec(dt.Rows(0)("multa")))
        Assert.Equal(220D, CDec(dt.Rows(0)("valor_sugerido")))

        Dim c = Forms.FrmConsultaCertidaoDivida
        SelecionarGeracao(c, wid)
        Dim texto = Imprimir(c, c.Button5)
        Assert.Contains("PETIÇÃO INICIAL", texto)
        Assert.Contains("919600", texto)

        Dim r = Forms.FrmRelCertidoesDivAt
        r.Show()
        r.TxtDataIni.Text = "01/12/2077" : r.TxtDataFin.Text = "31/12/2077"
        texto = Imprimir(r, r.btImprimir)
        Assert.Contains("919600/2077", texto)
        ' The change log holds the entry's own fine, though another registration's entry of the
        ' certificate has the same instalment.
        Exec("delete from tb_execucao_debitos_alt where numero_certidao = 919600; insert into tb_execucao_debitos_det(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_sugerido,ano_certidao,numero_certidao,id_execucao) values (91901,2,919601,2076,3,1,0,0,'2076-03-10',100,0,7,0,107,2077,919600," & wid & ")")
        db.InserirDebito_Alteracao(wid, 2077, 919600, 91901, 2, 919601, 2076, 3, 1, 0, 0, #3/10/2076#, 100D, 0D, 7D, 0D, 107D, #12/31/2076#, #12/15/2077#, Now, 7, 200D, 7, "ATUALIZADO")
        Assert.Equal(7D, CDec(Scalar("select multa from tb_execucao_debitos_alt where numero_certidao = 919600")))
    End Sub

    ' The certificate itself and its reissue set their query with @wid, which the report's data
    ' source binds as a parameter.
    <Fact>
    Public Sub CertificatePrints()
        Dim wid = NovaCertidao(919700)
        Dim c = Forms.FrmConsultaCertidaoDivida
        SelecionarGeracao(c, wid)
        c.RaDetalhada.Checked = True
        Dim texto = Imprimir(c, c.Button3)
        Assert.Contains("CERTIDÃO DE DÍVIDA ATIVA Nº 919700/2077", texto)
        ' Reissued as PDF, saved as certidao.pdf in a folder with a dot in its name: the file
        ' takes the certificate's number in that folder.
        Dim pasta = Path.Combine(Path.GetTempPath(), "cda.2077")
        Directory.CreateDirectory(pasta)
        Dim salvar As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim campo = Function(d As Object, nome As String) GetType(FileDialog).GetField(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d)
        AddHandler salvar.Tick,
            Sub()
                For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "DialogForm").ToList
                    Dim dialogo = d.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d)
                    CType(campo(dialogo, "fileNameComboBox"), ComboBox).Text = Path.Combine(pasta, "certidao.pdf")
                    CType(campo(dialogo, "openSaveButton"), Button).PerformClick()
                Next
            End Sub
        Dim re = Forms.FrmReemissaoCDA
        re.Show()
        re.TxtExercicio.Text = "2077" : re.TxtCDA.Text = "919700" : re.ChPDF.Checked = True
        salvar.Start()
        Assert.Equal({"Geração dos Arquivos Concluída com Sucesso!"}, Caixas(Sub() re.Button3.PerformClick(), DialogResult.Yes).Skip(1))
        salvar.Stop()
        Assert.True(File.Exists(Path.Combine(pasta, "certidao919700.pdf")))
        Directory.Delete(pasta, True)
    End Sub

    ' A cancelled certificate is left out of its generation's detail, as out of its count.
    <Fact>
    Public Sub GenerationDetailLeavesOutACancelledCertificate()
        Dim wid = NovaCertidao(919800)
        Exec("delete from tb_execucao_debitos where certidao_numero = 919801")
        Exec("insert into tb_execucao_debitos(id_execucao,certidao_exercicio,certidao_numero,contribuinte,sistema,cadastro,valor_corrigido,data_exclusao) values (" & wid & ",2077,919801,91901,2,919801,50,'2077-12-20')")
        Dim c = Forms.FrmConsultaCertidaoDivida
        SelecionarGeracao(c, wid)
        c.Button4.PerformClick()
        Assert.Equal({"919800"}, c.DtGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)))
    End Sub

    ''' <summary>Lists the generations on FrmConsultaCertidaoDivida and makes wid the current one.</summary>
    Private Shared Sub SelecionarGeracao(c As FrmConsultaCertidaoDivida, wid As Integer)
        c.Show()
        c.Button1.PerformClick()
        Dim linha = c.DtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = wid)
        c.DtGrid.CurrentCell = linha.Cells(1)
    End Sub

    ''' <summary>A generation (tb_execucao) with one certificate of one entry and one tax.</summary>
    Private Shared Function NovaCertidao(numero As Integer) As Integer
        Incluir(91901, numero, 2076, 3, 1, 200D)
        Exec("delete from tb_execucao_debitos where certidao_numero = " & numero)
        Exec("delete from tb_execucao_debitos_det where numero_certidao = " & numero)
        Exec("delete from tb_execucao_tributos where numero_certidao = " & numero)
        If Scalar("select count(*) from tb_usuario where id = 7") = 0 Then Exec("insert into tb_usuario(usuario,senha,nome) values ('da1','x','ANA')")
        Dim usuario = Scalar("select min(id) from tb_usuario")
        Exec("insert into tb_execucao(data_geracao,usuario,sistema,exercicio_inicial,exercicio_final,tipo_execucao) values ('2077-12-15'," & usuario & ",2,'2076','2076','por cadastro')")
        Dim wid As Integer = Scalar("select max(id) from tb_execucao")
        Exec("insert into tb_execucao_debitos(id_execucao,certidao_exercicio,certidao_numero,contribuinte,sistema,cadastro,valor_corrigido,cidade,estado) values (" & wid & ",2077," & numero & ",91901,2," & numero & ",200,3509502,35)")
        Exec("insert into tb_execucao_debitos_det(data_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,data_inscricao,valor,correcao,multa,juros,valor_sugerido,ano_certidao,numero_certidao,id_execucao,cidade,estado) values ('2077-12-15',91901,2," & numero & ",2076,3,1,0,0,'2076-03-10','2076-12-31',200,0,0,0,200,2077," & numero & "," & wid & ",3509502,35)")
        Exec("insert into tb_execucao_tributos(id_execucao,ano_certidao,numero_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor) values (" & wid & ",2077," & numero & ",2," & numero & ",2076,3,1,0,0,1,200)")
        Return wid
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The screens these tests showed and their report viewers; the main window, if another test
        ' opened it, stays (closing it offers the daily backup).
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Name <> "MdiPrincipal").ToList()
            f.Close()
        Next
    End Sub
End Class
