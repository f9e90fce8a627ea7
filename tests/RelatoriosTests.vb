' Drives the program's report, consistency-check, export and import screens against a real
' database. Each test builds a screen, fills its boxes and clicks its button inside Executar, then
' checks the rendered report text, the screen's grid or boxes, the file written or the tables. The
' constructor sets the pt-BR culture and the login globals, then wipes and reseeds a fixed set of
' rows (Limpeza, then Dados). Dispose closes every open form, wipes the rows again and restores
' the culture, so each test starts from the same rows. The "Database" collection keeps xUnit from
' running these tests in parallel with others in that collection.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' The general and accounting reports: each screen's own print or generate button, the
''' report templates in src/Relatorios and the database, as the program joins them, with the
''' globals a login sets: the user, the exercise, and no access key (WkLiberado the earliest date).
''' The program's connection comes from its settings (DatabaseFixture).
''' </summary>
<Collection("Database")>
Public Class RelatoriosTests
    Implements IDisposable

    ''' <summary>
    ''' Read when the instance is built, before the constructor switches to pt-BR, so Dispose can
    ''' put it back. xUnit builds one instance per test, so each test saves and restores its own
    ''' culture.
    ''' </summary>
    Private ReadOnly culturaAnterior As CultureInfo = Thread.CurrentThread.CurrentCulture

    ' Two systems, three taxpayers, three banks and the exercise 2041 with its accounts and taxes.
    ' Taxpayer 99101 paid 100,00 (70,00 + 30,00) at bank 991, 99102 paid 190,00 at bank 992, whose
    ' breakdown (150,00 + 4,00 interest - 10,00 discount + 40,00) adds up to 184,00 only; both were
    ' credited on 11/03/2041.
    Private Shared ReadOnly Dados As String() = {
        "INSERT INTO tb_sistemas (codigo, descricao) VALUES (91, 'IPTU TESTE'), (93, 'TAXAS TESTE')",
        "INSERT INTO tb_contribuinte (codigo, nome, cpf, cnpj, logradouro, numero, bairro, cep, pessoa) VALUES (99101, 'ANA TESTE', '52998224725', NULL, 'RUA A', '10', 'CENTRO', '13000-000', 'F'), (99102, 'BRUNO TESTE', NULL, '11222333000181', 'RUA B', '20', 'VILA', '13000-001', 'J'), (99103, 'CARLA TESTE', '12345678900', NULL, 'RUA C', '30', 'JARDIM', '13000-002', 'F')",
        "INSERT INTO tb_cadbanc (banco, agencia, conta, descricao) VALUES ('991', '0001', '123-4', 'ZETA BANCO'), ('992', '0002', '567-8', 'ALFA BANCO'), ('993', '0003', '999-9', 'BETA BANCO')",
        "INSERT INTO tb_mensagens (codigo, descricao) VALUES (9901, 'PAGUE ATÉ O VENCIMENTO'), (9902, 'APÓS O VENCIMENTO COBRAR MULTA'), (9903, 'OUTRA MENSAGEM')",
        "INSERT INTO tb_tipoisencao (codigo, descricao, codigo_sistema) VALUES (9901, 'APOSENTADO', 91), (9902, 'ENTIDADE RELIGIOSA', 93)",
        "INSERT INTO tb_tipo_arrecadacao (codigo, banco, tipo, convenio_cedente, carteira, agencia, conta, inativo) SELECT 9901, MIN(id), 'BOLETO TESTE', '1234567', '17', '0001', '123-4', 'S' FROM tb_cadbanc WHERE banco = '991'",
        "INSERT INTO tb_planodecontas (exercicio, codigo, descricao) VALUES (2041, '1.1.1.2.01', 'IPTU PRINCIPAL'), (2041, '1.1.1.2.02', 'IPTU JUROS')",
        "INSERT INTO tb_planolocal (exercicio, id_planodecontas, ficha, descricao) SELECT 2041, id, CASE WHEN codigo = '1.1.1.2.01' THEN 501 ELSE 502 END, 'FICHA ' + codigo FROM tb_planodecontas WHERE exercicio = 2041",
        "INSERT INTO tb_tributos (exercicio, sistema, tributo, descricao, valor, plano, correcao, multa, juros, dividaativa, correcao_div, multa_div, juros_div) SELECT 2041, 91, t.tributo, t.descricao, 0, a.id, b.id, b.id, b.id, a.id, b.id, b.id, b.id FROM tb_planolocal a, tb_planolocal b, (SELECT 1 AS tributo, 'IMPOSTO PREDIAL' AS descricao UNION ALL SELECT 2, 'TAXA DE LIXO') t WHERE a.ficha = 501 AND b.ficha = 502 AND a.exercicio = 2041 AND b.exercicio = 2041",
        "INSERT INTO tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, valor_pago, valor_desconto, pagamento, data_credito, id_banco_baixa) VALUES " &
            "(99101, 91, 7001, 2041, 0, 1, 0, 0, 100.00, '2041-03-10', 100.00, 0, '2041-03-10', '2041-03-11', (SELECT MIN(id) FROM tb_cadbanc WHERE banco = '991')), " &
            "(99101, 91, 7001, 2041, 0, 2, 0, 0, 100.00, '2041-04-10', NULL, NULL, NULL, NULL, NULL), " &
            "(99102, 91, 7002, 2041, 0, 1, 0, 0, 200.00, '2041-03-10', 190.00, 10.00, '2041-03-09', '2041-03-11', (SELECT MIN(id) FROM tb_cadbanc WHERE banco = '992'))",
        "INSERT INTO tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, pagamento, valor, valor_pago, valor_desconto, valor_juros, valor_correcao, valor_multa, valor_outros, valor_honorarios) VALUES " &
            "(91, 7001, 2041, 0, 1, 0, 0, 1, '2041-03-10', '2041-03-10', 70.00, 70.00, 0, 0, 0, 0, 0, 0), " &
            "(91, 7001, 2041, 0, 1, 0, 0, 2, '2041-03-10', '2041-03-10', 30.00, 30.00, 0, 0, 0, 0, 0, 0), " &
            "(91, 7001, 2041, 0, 2, 0, 0, 1, '2041-04-10', NULL, 100.00, NULL, NULL, NULL, NULL, NULL, NULL, NULL), " &
            "(91, 7002, 2041, 0, 1, 0, 0, 1, '2041-03-10', '2041-03-09', 150.00, 150.00, 10.00, 4.00, 0, 0, 0, 0), " &
            "(91, 7002, 2041, 0, 1, 0, 0, 2, '2041-03-10', '2041-03-09', 40.00, 40.00, 0, 0, 0, 0, 0, 0)"}

    ''' <summary>
    ''' Child rows go before the rows they point to: export details before their headers, breakdown
    ''' rows before instalments, taxes before local accounts before the chart, and the collection
    ''' type (which stores a bank id) before the banks. It also covers the rows that single tests
    ''' add, so leftovers from a failed or interrupted run are removed too. Running it in the
    ''' constructor means Dados always inserts into an empty slice.
    ''' </summary>
    Private Shared ReadOnly Limpeza As String() = {
        "DELETE FROM tmp_conferencia_rubricas WHERE exercicio = 2041",
        "DELETE FROM tb_tse_prestador WHERE exercicio = 2041",
        "DELETE FROM tb_tse_permissionarios WHERE id_header IN (SELECT id FROM tb_tse_header WHERE cnpj = '12345678000190')",
        "DELETE FROM tb_tse_notasemitidas WHERE id IN (SELECT id FROM tb_tse_header WHERE cnpj = '12345678000190')",
        "DELETE FROM tb_tse_header WHERE cnpj = '12345678000190'",
        "DELETE FROM nfs_nota WHERE NumeroNfs = 99077",
        "DELETE FROM tb_cadastro_fiscal WHERE cadastro IN (990001, 990002)",
        "DELETE FROM tb_empresa WHERE exercicio_corrente = 2041",
        "DELETE FROM tb_resumo_exportacao_det WHERE id_resumo_exportacao IN (SELECT id FROM tb_resumo_exportacao WHERE data_credito BETWEEN '2041-01-01' AND '2041-12-31')",
        "DELETE FROM tb_resumo_exportacao WHERE data_credito BETWEEN '2041-01-01' AND '2041-12-31'",
        "DELETE FROM tb_movimento WHERE data_abertura BETWEEN '2041-01-01' AND '2041-12-31'",
        "DELETE FROM tb_rel_resumo WHERE exercicio = 2041",
        "DELETE FROM tb_tmp_posicao WHERE sistema IN (91, 93)",
        "DELETE FROM tb_cadastro_financeiro_seq WHERE sistema IN (91, 93)",
        "DELETE FROM tb_cadastro_financeiro WHERE sistema IN (91, 93)",
        "DELETE FROM tb_tributos WHERE exercicio = 2041",
        "DELETE FROM tb_planolocal WHERE exercicio = 2041",
        "DELETE FROM tb_planodecontas WHERE exercicio = 2041",
        "DELETE FROM tb_tipo_arrecadacao WHERE codigo = 9901",
        "DELETE FROM tb_tipoisencao WHERE codigo IN (9901, 9902)",
        "DELETE FROM tb_mensagens WHERE codigo BETWEEN 9901 AND 9903",
        "DELETE FROM tb_cadbanc WHERE banco IN ('991', '992', '993')",
        "DELETE FROM tb_contribuinte WHERE codigo BETWEEN 99101 AND 99103",
        "DELETE FROM tb_sistemas WHERE codigo IN (91, 93)"}

    Public Sub New()
        ' Screens and reports format amounts as "190,00" and read typed dates day first, and every
        ' assertion on amounts and dates is written for that format.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        ' Climbs four folders from the test output directory and then goes into src/Relatorios,
        ' where the .mrt templates live. The screens and the template theory both load templates
        ' from this path.
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        ' Together with WkUsuario, this code is what report headers print as "Usuário: 7-ANA",
        ' which many tests assert.
        CadSis.WkCodUsuario = 7
        CadSis.WkUsuario = "ANA"
        ' Matches the exercise that Dados seeds; the TSE import question and the exercise year-end
        ' in the permit line both come from it.
        CadSis.WkExercicio = 2041
        ' As dbLogin leaves it after a login with no access key stored.
        CadSis.WkLiberado = Date.MinValue
        ' Cleanup runs before seeding so rows left by an earlier run cannot clash with the
        ' inserts.
        Exec(Limpeza)
        Exec(Dados)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot because closing a form removes it from OpenForms during the
        ' loop. Closing also disposes the My.Forms default instances, so the next test that
        ' reaches one gets a fresh screen.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        ' Removes the rows this test added on top of Dados as well as the seed rows.
        Exec(Limpeza)
        Thread.CurrentThread.CurrentCulture = culturaAnterior
    End Sub

    ''' <summary>
    ''' Runs the statements in order on one connection, each on its own with no transaction. A
    ''' failing statement throws, keeps the earlier ones and skips the rest.
    ''' </summary>
    Private Shared Sub Exec(ParamArray sql As String())
        Using cn As New SqlConnection(CadSis.rel_caminho)
            cn.Open()
            For Each s In sql
                Using cmd As New SqlCommand(s, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Private Shared Function Tabela(sql As String) As DataTable
        Dim t As New DataTable
        ' Given a connection string, the adapter opens and closes its own connection. Values come
        ' back as database types, which is why callers convert with CDec or CLng and test for
        ' DBNull.
        Using da As New SqlDataAdapter(sql, CadSis.rel_caminho)
            da.Fill(t)
        End Using
        Return t
    End Function

    ''' <summary>
    ''' Runs a job of a screen as a user would: every message box is read and closed (a question is
    ''' answered Yes), an InputBox gets the given answer and a file dialog the given file. Returns
    ''' the messages shown.
    ''' </summary>
    Private Shared Function Executar(job As Action, Optional resposta As String = "") As List(Of String)
        Dim mensagens As New List(Of String)
        ' A Windows Forms timer ticks through the UI message loop. Modal boxes and dialogs run
        ' their own loop, so the ticks keep firing every 50 ms while job() is blocked inside
        ' ShowDialog.
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    ' Message boxes appear as a form whose type is named MessageBoxForm. The text
                    ' comes from its private field msgbox_text, or from the caption when that
                    ' field is missing.
                    If f.GetType.Name = "MessageBoxForm" Then
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        mensagens.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        ' Setting DialogResult closes a modal form. Yes answers a question, and an
                        ' OK-only box simply closes.
                        f.DialogResult = DialogResult.Yes
                    ElseIf f.GetType Is GetType(Form) AndAlso f.AcceptButton IsNot Nothing Then
                        f.Controls.OfType(Of TextBox).First().Text = resposta
                        f.AcceptButton.PerformClick()
                    ElseIf f.GetType.Name = "DialogForm" AndAlso f.Visible Then
                        ' The file dialog's name box is the first editable (DropDown) combo found
                        ' by the recursive walk; the answer becomes the file path. Only a dialog
                        ' already shown is filled.
                        Dim nome = Todos(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                        nome.Text = resposta
                        CType(f.AcceptButton, Button).PerformClick()
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            ' Cleared before the job, so an empty value afterwards means this job rendered
            ' nothing. Tests use that to prove a refusal stopped the report.
            StiReport.LastRenderedText = ""
            job()
        Finally
            ' Stopped in Finally so a failed job leaves no timer answering the next test's boxes.
            relogio.Stop()
        End Try
        ' Messages are returned in the order shown. Tests compare the whole list, so an extra or
        ' missing box fails them.
        Return mensagens
    End Function

    Private Shared Function Todos(c As Control) As IEnumerable(Of Control)
        ' Depth first, each control before its children. The control passed in is not part of the
        ' result.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Todos(x)))
    End Function

    ' The control of a screen by its name, for the checks that several screens share.
    Private Shared Function Controle(Of T As Control)(f As Form, nome As String) As T
        ' Find with True searches nested containers too. First throws when no control has the
        ' name, and CType throws when it has another type.
        Return CType(f.Controls.Find(nome, True).First(), T)
    End Function

    Private Shared Function Linha(texto As String, contendo As String) As String
        ' Splits on CRLF only and returns the first line holding the text, throwing when none
        ' does; the callers' ^…$ patterns then apply to that single line.
        Return texto.Split({vbCrLf}, StringSplitOptions.None).First(Function(l) l.Contains(contendo))
    End Function

    ' --- the register lists: a code range or all, by code or by name ---

    <Fact>
    Public Sub BanksOfTheRangePrintByNameWithTheirBranches()
        Dim f As New FrmRelBancos
        f.Show()
        ' Codes 991 to 992 leave out 993 (BETA). By name, ALFA comes before ZETA even though its
        ' code is higher.
        f.TxtCodigoIni.Text = "991" : f.TxtCodigoFin.Text = "992" : f.RaNome.Checked = True
        Executar(Sub() f.Button1.PerformClick())
        Dim texto = StiReport.LastRenderedText

        Assert.True(texto.IndexOf("ALFA BANCO") < texto.IndexOf("ZETA BANCO"))
        Assert.DoesNotContain("BETA BANCO", texto)
        ' One line per bank: code, branch, account and name.
        Assert.Matches("^992\s+0002\s+567-8\s+ALFA BANCO$", Linha(texto, "ALFA BANCO"))
        Assert.Contains("Usuário: 7-ANA", texto)
    End Sub

    <Fact>
    Public Sub MessagesOfTheRangePrintByCode()
        Dim f As New FrmRelMensagens
        f.Show()
        ' By code, 9901 prints before 9902; 9903 is outside the range, so the count is 2.
        f.TxtCodigoIni.Text = "9901" : f.TxtCodigoFin.Text = "9902"
        Executar(Sub() f.Button1.PerformClick())
        Dim texto = StiReport.LastRenderedText

        Assert.True(texto.IndexOf("PAGUE ATÉ O VENCIMENTO") < texto.IndexOf("APÓS O VENCIMENTO COBRAR MULTA"))
        Assert.DoesNotContain("OUTRA MENSAGEM", texto)
        Assert.Contains("Total de mensagens: 2", texto)
    End Sub

    <Fact>
    Public Sub CollectionTypePrintsWithItsBankAgreementAndSituation()
        Dim f As New FrmRelTiposArrecadacao
        f.Show()
        f.TxtCodigoIni.Text = "9901" : f.TxtCodigoFin.Text = "9901"
        Executar(Sub() f.Button1.PerformClick())

        ' The bank column joins code and description through the bank id that Dados stored (the
        ' lowest id of bank 991). Inactive 'S' prints as INATIVO.
        Assert.Matches("^\s+9901\s+BOLETO TESTE\s+991 ZETA BANCO\s+0001\s+123-4\s+1234567\s+INATIVO$", Linha(StiReport.LastRenderedText, "BOLETO TESTE"))
    End Sub

    <Fact>
    Public Sub ExemptionTypesPrintByNameWithTheirSystem()
        Dim f As New FrmRelTiposIsencoes
        f.Show()
        f.TxtCodigoIni.Text = "9901" : f.TxtCodigoFin.Text = "9902" : f.RaNome.Checked = True
        Executar(Sub() f.Button1.PerformClick())
        Dim texto = StiReport.LastRenderedText

        ' The system column joins the system code with its tb_sistemas description.
        Assert.Matches("^\s+9901\s+APOSENTADO\s+91 IPTU TESTE$", Linha(texto, "APOSENTADO"))
        Assert.True(texto.IndexOf("APOSENTADO") < texto.IndexOf("ENTIDADE RELIGIOSA"))
    End Sub

    ' One box filled, or the initial code above the final one, stops each list before it prints;
    ' the codes compare as numbers, so 9 to 10 prints.
    <Fact>
    Public Sub AListPrintsOnlyAFullRangeInOrder()
        ' The street list has no seeded rows, so its run only shows that the checks and the header
        ' behave like the others.
        For Each f As Form In {New FrmRelBancos, New FrmRelMensagens, New FrmRelTiposArrecadacao, New FrmRelTiposIsencoes, New FrmRelLogradouros}
            f.Show()
            Dim ini = Controle(Of TextBox)(f, "TxtCodigoIni"), fin = Controle(Of TextBox)(f, "TxtCodigoFin"), imprimir = Controle(Of Button)(f, "Button1")
            ini.Text = "5" : fin.Text = ""
            ' Only the initial box filled.
            Assert.Equal({"Código Inicial e Final Obrigatório!"}, Executar(Sub() imprimir.PerformClick()))
            ini.Text = "20" : fin.Text = "5"
            Assert.Equal({"Código Inicial deve ser menor que o Código Final!"}, Executar(Sub() imprimir.PerformClick()))
            ' Refers to the second refusal, since Executar clears the text on each run.
            Assert.Equal("", StiReport.LastRenderedText)
            ini.Text = "9" : fin.Text = "10"
            ' Even a range with no rows renders without any message.
            Assert.Empty(Executar(Sub() imprimir.PerformClick()))
            Assert.Contains("Usuário: 7-ANA", StiReport.LastRenderedText)
        Next
    End Sub

    ' --- accounting tables of an exercise ---

    <Fact>
    Public Sub ChartOfAccountsPrintsTheHeadingsOfTheExercise()
        Dim f As New FrmRelPlanodeContas
        f.Show()
        ' An empty exercise is refused before anything renders.
        Assert.Equal({"Exercício Obrigatório!"}, Executar(Sub() f.Button1.PerformClick()))
        f.TxtExercicio.Text = "2041"
        Executar(Sub() f.Button1.PerformClick())
        Dim texto = StiReport.LastRenderedText

        Assert.Contains("PLANO DE CONTAS - EXERCÍCIO 2041", texto)
        ' Only the two 2041 headings are listed, each as code and description.
        Assert.Matches("^1\.1\.1\.2\.01\s+IPTU PRINCIPAL$", Linha(texto, "IPTU PRINCIPAL"))
        Assert.Contains("Total de contas: 2", texto)
    End Sub

    <Fact>
    Public Sub LocalAccountsPrintWithTheHeadingTheyBookTo()
        Dim f As New FrmRelPlanoLocal
        f.Show()
        f.TxtExercicio.Text = "2041"
        Executar(Sub() f.Button1.PerformClick())

        ' Ficha 502 and its description, then the heading it books to through id_planodecontas.
        Assert.Matches("^\s+502\s+FICHA 1\.1\.1\.2\.02\s+1\.1\.1\.2\.02\s+IPTU JUROS$", Linha(StiReport.LastRenderedText, "IPTU JUROS"))
    End Sub

    <Fact>
    Public Sub TaxesPrintBySystemWithTheirAccountFichas()
        Dim f As New FrmRelTributos
        f.Show()
        f.TxtExercicio.Text = "2041"
        Executar(Sub() f.Button1.PerformClick())
        Dim texto = StiReport.LastRenderedText

        Assert.Contains("Sistema: 91 - IPTU TESTE", texto)
        ' The fichas follow the seeded columns plano, correcao, multa, juros and dividaativa.
        ' Plano and dívida ativa took ficha 501 (a), and the three charges took 502 (b), giving
        ' 501 / 502 / 502 / 502 / 501.
        Assert.Matches("^\s+2\s+TAXA DE LIXO\s+0,00\s+501 / 502 / 502 / 502 / 501$", Linha(texto, "TAXA DE LIXO"))
    End Sub

    ' --- taxpayers ---

    <Fact>
    Public Sub TaxpayersOfTheRangePrintWithDocumentsAndAddress()
        Dim f As New FrmRelContribuintes
        f.Show()
        ' 99103 is outside the range, so CARLA is absent and the count is 2.
        f.TxtCodigoIni.Text = "99101" : f.TxtCodigoFin.Text = "99102"
        Executar(Sub() f.Button1.PerformClick())
        Dim texto = StiReport.LastRenderedText

        ' ANA is a person ('F'), so her CPF is printed.
        Assert.Contains("CPF: 52998224725", texto)
        Assert.Contains("RUA B, 20  - VILA", texto)
        Assert.DoesNotContain("CARLA", texto)
        Assert.Contains("Total de contribuintes: 2", texto)
    End Sub

    ' The document check flags each taxpayer of the range whose CPF or CNPJ fails its check digits,
    ' and the report then lists the flagged ones only.
    <Fact>
    Public Sub TheDocumentCheckListsTheTaxpayersWithAnInvalidCpfOrCnpj()
        Dim f As New FrmRelContribuintes
        f.Show()
        f.TxtCodigoIni.Text = "99101" : f.TxtCodigoFin.Text = "99103"
        ' The summary layout gives one line per taxpayer: code, name and document.
        f.RaResumido.Checked = True
        f.ChCPF.Checked = True
        Executar(Sub() f.Button1.PerformClick())
        Dim texto = StiReport.LastRenderedText

        ' Only CARLA's CPF fails its digits; ANA's CPF and BRUNO's CNPJ pass, so neither is
        ' listed.
        Assert.Matches("^\s+99103\s+CARLA TESTE\s+12345678900$", Linha(texto, "CARLA"))
        Assert.DoesNotContain("ANA TESTE", texto)
        Assert.DoesNotContain("BRUNO TESTE", texto)
        ' The check writes its flag into tb_contribuinte, so it lasts beyond the report.
        Assert.Equal("S", Tabela("SELECT cpfcnpj_invalido FROM tb_contribuinte WHERE codigo = 99103").Rows(0)(0))
    End Sub

    ' --- financial statistics ---

    <Fact>
    Public Sub StatisticsSumTheInstalmentsOfTheSystemByMonthOfDueDate()
        ' The shared default instance of the screen; Dispose closes it.
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmRelEstatisticaFinanceira
        f.Show()
        Assert.Equal({"Exercício Obrigatório!"}, Executar(Sub() f.btnImprimir.PerformClick()))
        f.txtExercicio.Text = "2041"
        ' The combo's value is the system code.
        f.cmbSistema.SelectedValue = 91
        Executar(Sub() f.btnImprimir.PerformClick())
        Dim texto = StiReport.LastRenderedText

        Assert.Contains("Sistema: 91 - IPTU TESTE", texto)
        ' Month 3 holds 7001 parcel 1 (100,00) and 7002 parcel 1 (200,00): 300,00 due across 2
        ' instalments, both paid for 100,00 + 190,00 = 290,00.
        Assert.Matches("^\s+3\s+2\s+300,00\s+2\s+290,00\s+0,00\s+0,00$", Linha(texto, "300,00"))
        ' Month 4 holds only 7001 parcel 2, unpaid, so its 100,00 moves to the column after the
        ' paid total.
        Assert.Matches("^\s+4\s+1\s+100,00\s+0\s+0,00\s+100,00\s+0,00$", Linha(texto, " 4 "))
        ' The totals add the months: 3 instalments and 400,00 due, 2 paid for 290,00, and 100,00
        ' unpaid.
        Assert.Matches("^Total\s+3\s+400,00\s+2\s+290,00\s+100,00\s+0,00$", Linha(texto, "Total "))
    End Sub

    ' --- value inconsistencies between an instalment and its breakdown ---

    <Fact>
    Public Sub ValueInconsistencyListsTheInstalmentsWhoseBreakdownDiffers()
        ' System 93, parcel 1: 100,00 against a breakdown of 60,00 + 38,50 = 98,50, a difference
        ' of 1,50. Parcel 2 is 50,00 against 50,00, so it is never listed.
        Exec("INSERT INTO tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento) VALUES (99103, 93, 8001, 2041, 0, 1, 0, 0, 100.00, '2041-05-10'), (99103, 93, 8001, 2041, 0, 2, 0, 0, 50.00, '2041-06-10')",
             "INSERT INTO tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, valor) VALUES (93, 8001, 2041, 0, 1, 0, 0, 3, '2041-05-10', 60.00), (93, 8001, 2041, 0, 1, 0, 0, 5, '2041-05-10', 38.50), (93, 8001, 2041, 0, 2, 0, 0, 3, '2041-06-10', 50.00)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmInconsistenciaValor
        f.Show()
        f.cmbSistema.SelectedValue = 93
        ' The InputBox answer is the password; a wrong one is refused and nothing renders.
        Assert.Equal({"Senha Inválida!"}, Executar(Sub() f.btnGerar.PerformClick(), "1234"))
        Assert.Equal("", StiReport.LastRenderedText)

        Assert.Equal({"Inconsistência Gerada com Sucesso!"}, Executar(Sub() f.btnGerar.PerformClick(), "95129512"))
        Dim texto = StiReport.LastRenderedText
        ' Columns are system, sequence, year, month, parcel, debt/subdebt, taxpayer and the 1,50
        ' difference.
        Assert.Matches("^\s+93\s+8001\s+2041\s+0\s+1\s+0/0\s+99103 - CARLA TESTE\s+1,50$", Linha(texto, "CARLA"))
        Assert.Contains("Parcelas inconsistentes: 1", texto)

        ' No system chosen: the typed year alone filters the instalments.
        f.TxtAno.Text = "2041"
        ' The year is not passed but set on the screen's box, and the box is emptied afterwards to
        ' leave the screen as it was.
        Executar(Sub() Call New dbInconsistenciaValor().Gerar_Inconsistencia(Nothing, False, False, Today))
        f.TxtAno.Text = ""
        ' The generation writes its result into tb_tmp_posicao, where the same 1,50 is found.
        Assert.Equal(1.5D, CDec(Tabela("SELECT diferenca FROM tb_tmp_posicao WHERE seqsistema = 8001").Rows(0)(0)))
    End Sub

    ' "Atualizar valores" adds the difference to the breakdown row with the lowest tax, so the
    ' breakdown adds up to the instalment again.
    <Fact>
    Public Sub UpdatingValuesMakesTheBreakdownAddUpToTheInstalment()
        Exec("INSERT INTO tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento) VALUES (99103, 93, 8001, 2041, 0, 1, 0, 0, 100.00, '2041-05-10')",
             "INSERT INTO tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, valor) VALUES (93, 8001, 2041, 0, 1, 0, 0, 3, '2041-05-10', 60.00), (93, 8001, 2041, 0, 1, 0, 0, 5, '2041-05-10', 38.50)")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmInconsistenciaValor
        f.Show()
        f.cmbSistema.SelectedValue = 93
        f.ChAtualiza.Checked = True
        ' Two boxes in turn: the generation, then the update that ChAtualiza asked for.
        Assert.Equal({"Inconsistência Gerada com Sucesso!", "Atualização Concluida!"}, Executar(Sub() f.btnGerar.PerformClick(), "95129512"))

        Dim seq = Tabela("SELECT tributo, valor FROM tb_cadastro_financeiro_seq WHERE sistema = 93 ORDER BY tributo")
        ' Tax 3 is lower than tax 5, so it takes the 1,50: 60,00 + 1,50 = 61,50, and 61,50 + 38,50
        ' = 100,00.
        Assert.Equal(61.5D, CDec(seq.Rows(0)("valor")))
        Assert.Equal(38.5D, CDec(seq.Rows(1)("valor")))
    End Sub

    ' The paid comparisons with no payment date chosen read each instalment's breakdown on its own
    ' payment date: 7002, 190,00 paid on 200,00, has 190,00 of breakdown value paid, which
    ' rebuilds (less 10,00 discount, plus 4,00 interest) to 184,00 received.
    <Fact>
    Public Sub PaidInconsistenciesCompareEachInstalmentOnItsOwnPaymentDate()
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmInconsistenciaValor
        f.Show()
        f.cmbSistema.SelectedValue = 91
        ' Only 7002 is listed, with 10,00; 7001 parcel 1, paid 100,00 on a 70,00 + 30,00
        ' breakdown, shows no difference.
        Executar(Sub() f.Button1.PerformClick(), "95129512")
        Assert.Matches("^\s+91\s+7002\s+2041\s+0\s+1\s+0/0\s+99102 - BRUNO TESTE\s+10,00$", Linha(StiReport.LastRenderedText, "BRUNO"))
        Assert.Contains("Parcelas inconsistentes: 1", StiReport.LastRenderedText)

        ' Against the amount paid, the difference is paid less received.
        Executar(Sub() f.Button2.PerformClick(), "95129512")
        ' 190,00 paid less 184,00 received gives 6,00.
        Assert.Matches("^\s+91\s+7002\s+2041\s+0\s+1\s+0/0\s+99102 - BRUNO TESTE\s+6,00$", Linha(StiReport.LastRenderedText, "BRUNO"))
        Assert.Contains("Parcelas inconsistentes: 1", StiReport.LastRenderedText)
    End Sub

    ' The paid amount of each instalment against its breakdown (paid plus charges less discount);
    ' "somente com inconsistências", checked at first, keeps only the instalments where they differ.
    <Fact>
    Public Sub SummaryInconsistencyShowsThePaymentsWhoseBreakdownDiffers()
        Dim f As New FrmInconsistenciaResumoFinanceiro
        f.Show()
        ' The start date is checked first.
        Assert.Equal({"Data Inicial Obrigatória!"}, Executar(Sub() f.Button1.PerformClick()))
        f.TxtDataIni.Text = "01/03/2041" : f.TxtDataFin.Text = "31/03/2041"
        Assert.Equal({"Final da Operação!"}, Executar(Sub() f.Button1.PerformClick()))
        Dim linhas = f.Grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
        ' Only 7002 is kept: 190,00 paid against 184,00 rebuilt. 7001 parcel 1 matches, and the
        ' unpaid parcel 2 has no payment in the range.
        Assert.Single(linhas)
        Assert.Equal(7002L, CLng(linhas(0).Cells("seqsistema").Value))
        Assert.Equal("190,00", f.TxtTotalFinan.Text)
        Assert.Equal("184,00", f.TxtTotalSeq.Text)

        ' A new screen: Mono's grid keeps the rows it first bound when its DataSource is replaced.
        Dim todos As New FrmInconsistenciaResumoFinanceiro
        todos.Show()
        todos.TxtDataIni.Text = "01/03/2041" : todos.TxtDataFin.Text = "31/03/2041"
        ' Unchecked, every payment in the range stays, even when it matches its breakdown.
        todos.CkInconsistencia.Checked = False
        Executar(Sub() todos.Button1.PerformClick())
        Assert.Equal(2, todos.Grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        ' 100,00 + 190,00 across the two paid instalments.
        Assert.Equal("290,00", todos.TxtTotalFinan.Text)
    End Sub

    ' --- accounting summary exported to the accounting department ---

    ' The credit day's receipts go to their local accounts (fichas), bank by bank; the 10,00
    ' discount of 99102 takes its 4,00 interest first and the rest from the principal of tax 1.
    <Fact>
    Public Sub ExportOfACreditDayBooksItsReceiptsByFichaAndBankOnce()
        ' Seeds a movement period spanning the credit day's month.
        Exec("INSERT INTO tb_movimento (data_abertura, data_fechamento) VALUES ('2041-03-01', '2041-03-31')")
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmResumoExportacao
        f.Show()
        Assert.Equal({"Data do Crédito Obrigatória!"}, Executar(Sub() f.Button1.PerformClick()))
        f.TxtDataCredito.Text = "11/03/2041"
        Assert.Equal({"Exportação Concluída com Sucesso!"}, Executar(Sub() f.Button1.PerformClick()))

        ' Ordered by value so bank 991's smaller amount comes first.
        Dim fichas = Tabela("SELECT d.ficha, d.banco, d.valor FROM tb_resumo_exportacao e INNER JOIN tb_resumo_exportacao_det d ON d.id_resumo_exportacao = e.id WHERE e.data_credito = '2041-03-11' ORDER BY d.valor")
        Assert.Equal(2, fichas.Rows.Count)
        ' 7001 parcel 1: 70,00 + 30,00. Both taxes book their principal to ficha 501.
        Assert.Equal({"501", "ZETA BANCO", "100,00"}, fichas.Rows(0).ItemArray.Select(Function(v) v.ToString()))
        ' 150,00 + 40,00 = 190,00 of principal. The 4,00 interest (ficha 502) is wholly absorbed
        ' by the discount and 6,00 more comes off, so 501 gets 184,00 and no 502 row exists.
        Assert.Equal({"501", "ALFA BANCO", "184,00"}, fichas.Rows(1).ItemArray.Select(Function(v) v.ToString()))

        ' A credit day already exported is refused.
        Assert.Equal({"Operação Cancelada, movimento já exportado!"}, Executar(Sub() f.Button1.PerformClick()))
        ' The second button reverses the export: the row stays and gets data_estorno, as the next
        ' check shows.
        Assert.Equal({"Operação Concluída com Sucesso!"}, Executar(Sub() f.Button2.PerformClick()))
        Assert.False(IsDBNull(Tabela("SELECT data_estorno FROM tb_resumo_exportacao WHERE data_credito = '2041-03-11'").Rows(0)(0)))
    End Sub

    ' --- revenue headings of the exercise's taxes ---

    ' Each local account a tax books to appears once, with its heading; a tax whose account is
    ' missing from the local plan is named in a message.
    <Fact>
    Public Sub RevenueHeadingCheckListsEachAccountOfTheTaxesOnce()
        ' Ficha 999999 is absent from the local plan, which triggers the message naming system 93
        ' and tax 3.
        Exec("INSERT INTO tb_tributos (exercicio, sistema, tributo, descricao, plano) VALUES (2041, 93, 3, 'SEM FICHA', 999999)")
        Dim f As New FrmConferencia_Rubrica_da_Receita
        f.Show()
        Assert.Equal({"Exercício obrigatório!"}, Executar(Sub() f.btnPesquisar.PerformClick()))
        f.TxtExercicio.Text = "2041"
        Assert.Equal({"Erro de classificação de receita no Sistema: 93 Tributo: 3"}, Executar(Sub() f.btnPesquisar.PerformClick()))

        ' Cells are read by position (ficha, code, description), so reordering the grid's columns
        ' breaks this.
        Dim linhas = f.dtGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) r.Cells(1).Value.ToString() & " " & r.Cells(3).Value.ToString() & " " & r.Cells(4).Value.ToString()).ToList()
        ' Both seeded taxes book to 501 and 502, yet each ficha appears once. The lines are sorted
        ' because the grid order is not asserted.
        Assert.Equal({"501 1.1.1.2.01 FICHA 1.1.1.2.01", "502 1.1.1.2.02 FICHA 1.1.1.2.02"}, linhas.OrderBy(Function(l) l))
    End Sub

    ' --- electoral court (TSE) ---

    ' The candidates' file (text or CSV) goes into the exercise's list; importing again replaces the
    ' list when the user says so.
    <Fact>
    Public Sub CandidatesFileImportsIntoTheExerciseAndReplacesIt()
        Dim arquivo = Path.GetTempFileName()
        ' Fixed-width line: record "2", type "01", the 14-digit document, the name padded to 150,
        ' nature, CNAE, ten spaces, then a day-first date and time, which the data_insercao check
        ' reads back.
        Dim linha = Function(cnpj As String, nome As String) "2" & "01" & cnpj & nome.PadRight(150) & "2011" & "9492800" & Space(10) & "010820261030"
        ' The header line is not imported; only the two "2" lines become rows.
        File.WriteAllLines(arquivo, {"1HEADER", linha("11222333000181", "PARTIDO TESTE"), linha("52998224725000", "CANDIDATO TESTE")})
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmExportaTSE
        f.Show()
        ' The default instance may still hold a path from an earlier use.
        f.TxtArquivo.Text = ""
        Assert.Equal({"Favor Selecionar um Arquivo para Importação!"}, Executar(Sub() f.BtDeletar.PerformClick()))
        f.TxtArquivo.Text = arquivo
        ' The exercise has no rows yet, so no question comes first.
        Assert.Equal({"Arquivo importado com sucesso!"}, Executar(Sub() f.BtDeletar.PerformClick()))
        ' The replace question is answered Yes by Executar, and the list is rebuilt with the same
        ' two rows.
        Assert.Equal({"Consta registros incluidos no exercício de 2041, deseja substituir?", "Arquivo importado com sucesso!"}, Executar(Sub() f.BtDeletar.PerformClick()))

        Dim prestadores = Tabela("SELECT cnpj, nome, natureza, cnae, data_insercao FROM tb_tse_prestador WHERE exercicio = 2041 ORDER BY cnpj")
        Assert.Equal(2, prestadores.Rows.Count)
        Assert.Equal("11222333000181", prestadores.Rows(0)("cnpj"))
        Assert.Equal("PARTIDO TESTE", prestadores.Rows(0)("nome").ToString().Trim())
        Assert.Equal(New Date(2026, 8, 1, 10, 30, 0), CDate(prestadores.Rows(0)("data_insercao")))
        ' A CSV file (type;CNPJ;name;nature;CNAE;date and time, day first) replaces it the same way.
        Dim csv = Path.GetTempFileName()
        ' A header line, then type, a 16-digit CNPJ with leading zeros, name, nature, CNAE and a
        ' day-first date and time.
        File.WriteAllLines(csv, {"tipo;cnpj;nome;natureza;cnae;data", "01;0011222333000181;PARTIDO CSV;2011;9492800;02/08/2026 11:45"})
        f.TxtArquivo.Text = csv
        ' Selects the CSV layout.
        f.RaExcel.Checked = True
        Assert.Equal({"Consta registros incluidos no exercício de 2041, deseja substituir?", "Arquivo importado com sucesso!"}, Executar(Sub() f.BtDeletar.PerformClick()))
        prestadores = Tabela("SELECT nome, data_insercao FROM tb_tse_prestador WHERE exercicio = 2041")
        ' Single proves the replacement left only the CSV's one row.
        Assert.Equal("PARTIDO CSV", prestadores.Rows.Cast(Of DataRow).Single()("nome"))
        Assert.Equal(New Date(2026, 8, 2, 11, 45, 0), CDate(prestadores.Rows(0)("data_insercao")))
        ' Removed only after the asserts, so a failure leaves the temp files.
        File.Delete(csv)
        File.Delete(arquivo)
    End Sub

    ' Permit holders opened in the batch's period go to a fixed-width file: header (entity, batch),
    ' one 232-character line each, and a trailer with the count and the details' CRC-32. Notes of
    ' the period issued to a candidate go to the notes file with the candidate as their recipient.
    <Fact>
    Public Sub PermitHoldersOfTheBatchPeriodExportToTheCourtFile()
        ' Seeds the entity whose state and CNPJ open the header, and one permit holder ('S') of
        ' the exercise.
        Exec("INSERT INTO tb_empresa (codigo, nome, cnpj, uf, exercicio_corrente) VALUES (1, 'PREFEITURA TESTE', '12345678000190', 35, 2041)",
             "INSERT INTO tb_cadastro_fiscal (cadastro, razaosocial, pessoa, data_abertura, cpfcnpj, permissionario, atividade_principal) VALUES (990001, 'JOAO PERMISSIONARIO', 'F - Física', '2026-08-01', '52998224725', 'S', 'AMBULANTE')")
        Dim arquivo = Path.Combine(Path.GetTempPath(), "ArquivoTSE_teste.txt")
        ' Clears any file a previous run left at the fixed path.
        File.Delete(arquivo)
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmExportaTSE
        f.Show()
        f.RaPermissionarios.Checked = True
        ' The answer is the path typed into the save dialog.
        Assert.Equal({"Arquivo Gerado com sucesso!"}, Executar(Sub() f.BtConsulta.PerformClick(), arquivo))

        Dim linhas = File.ReadAllLines(arquivo)
        Assert.Equal(3, linhas.Length)
        Assert.All(linhas, Sub(l) Assert.Equal(232, l.Length))
        ' "1", the state, the entity's CNPJ, today's date day first, ten zeros, then today's year
        ' and month.
        Assert.StartsWith("1SP12345678000190" & Date.Today.ToString("ddMMyyyy") & "0000000000" & Date.Today.ToString("yyyyMM"), linhas(0))
        Assert.Equal("ATSEPER", linhas(0).Substring(58, 7))
        ' "2", the first letter of 'F - Física', the CPF left-padded with zeros to 14, then the
        ' name.
        Assert.StartsWith("2F00052998224725JOAO PERMISSIONARIO", linhas(1))
        ' The opening date, day first, then the exercise's year-end date in the same format, then
        ' the activity.
        Assert.Equal("0108202631122041AMBULANTE", linhas(1).Substring(116, 25))
        ' "9", the detail count in nine digits, then the CRC-32 in hex, padded with spaces to 232.
        Assert.Matches("^9000000001[0-9A-F]{1,8} +$", linhas(2))
        ' The candidate goes into the exercise's list, and the issuer into the fiscal register
        ' with note 99077 issued to the candidate.
        Exec("INSERT INTO tb_tse_prestador (registro, tipo, cnpj, nome, exercicio) VALUES (2, '01', '11222333000181', 'PARTIDO TESTE', 2041)",
             "INSERT INTO tb_cadastro_fiscal (cadastro, razaosocial, cpfcnpj) VALUES (990002, 'GRAFICA TESTE', '99888777000166')",
             "INSERT INTO nfs_nota (NumeroNfs, PrestadorCpfCnpj, TomadorCpfCnpj, TomadorEnderecoUF, DataEmissaoNfs, ValorServicos) VALUES (99077, '99888777000166', '11222333000181', 'SP', '2026-08-10', 1234.56)")
        File.Delete(arquivo)
        f.RaNotas.Checked = True
        Assert.Equal({"Arquivo Gerado com sucesso!"}, Executar(Sub() f.BtConsulta.PerformClick(), arquivo))
        ' The state comes from the note's recipient, then the candidate's CNPJ, "J", the issuer's
        ' CNPJ, "SERV" and the issue date. The note number is zero-padded, then "A", and 1234,56
        ' is written as the zero-padded cents 123456.
        Assert.StartsWith("2SP11222333000181J99888777000166SERV0110082026   000000000099077A00000000000000000000000000123456", File.ReadAllLines(arquivo)(1))
        File.Delete(arquivo)
    End Sub

    ' --- reports behind the access key ---

    ' A login with no access key stored leaves WkLiberado at the earliest date: each report of
    ' receipts and postings checks its fields, then refuses the period before it reads anything.
    <Fact>
    Public Sub ReceiptAndPostingReportsStopAtTheAccessKey()
        Dim telas As Form() = {New FrmRelBaixasFinan, New FrmRelBaixasFinanTributos, New FrmRelCadFinanceiro,
            New FrmRelLancamentos, New FrmRelPagamentoDesconto, New FrmRelPagamentoLancados, Global.Arrecadacao.My.MyProject.Forms.FrmRelResumo}
        For Each f In telas
            f.Show()
            ' Only the screens that have an exercise box get one.
            Dim exercicio = f.Controls.Find("TxtLancamento", True)
            If exercicio.Length > 0 Then exercicio(0).Text = "2041"
            Dim imprimir = Controle(Of Button)(f, "Button1")
            ' Fields are checked before the key, so empty dates still get the field message.
            Assert.Equal({"Data Inicial e Data Final Obrigatória!"}, Executar(Sub() imprimir.PerformClick()))
            Controle(Of TextBox)(f, "TxtDataIni").Text = "01/03/2041"
            Controle(Of TextBox)(f, "TxtDataFin").Text = "31/03/2041"
            ' With WkLiberado at the earliest date, the period is refused and nothing renders.
            Assert.Equal({"Erro - Chave de acesso vencida!"}, Executar(Sub() imprimir.PerformClick()))
            Assert.Equal("", StiReport.LastRenderedText)
        Next
    End Sub

    ' Each template the REL screens load renders with the variables the screen sets, and holds the
    ' bands the screen looks up by name.
    <Theory>
    <InlineData("rel_baixas_financeiro.mrt", "DataBand1,Text49", "usuario,wdataini,wdatafin")>
    <InlineData("rel_baixas_financeiro_data.mrt", "DataBand1,Text49", "usuario,wdataini,wdatafin")>
    <InlineData("rel_baixas_financeiro_tributos.mrt", "", "usuario,wdataini,wdatafin,tipo,dataini,datafin")>
    <InlineData("rel_cadastro_financeiro_seq.mrt", "DataBand1", "usuario,wdataini,wdatafin,wtipodescr")>
    <InlineData("rel_cadastro_financeiro_seq_exercicio.mrt", "DataBand1", "usuario,wdataini,wdatafin,wtipodescr")>
    <InlineData("rel_cadastro_financeiro_seq_tributo.mrt", "DataBand1", "usuario,wdataini,wdatafin,wtipodescr")>
    <InlineData("rel_lancados.mrt", "DataBand1,GroupHeaderBand3,GroupFooterBand1", "usuario,wdataini,wdatafin,wanovar,dataini,datafin,wano")>
    <InlineData("rel_pagamento_desconto.mrt", "", "usuario,wdataini,wdatafin,wanovar,tipo,dataini,datafin,wano")>
    <InlineData("rel_pagamento_lancados.mrt", "DataBand1,GroupHeaderBand3,GroupFooterBand1", "usuario,wdataini,wdatafin,wanovar,tipo,dataini,datafin,wano")>
    <InlineData("rel_resumo_contabil.mrt", "", "usuario,wdataini,wdatafin,tipo,wuser,wcodigogeracao")>
    <InlineData("rel_resumo_contabil_conf.mrt", "", "usuario,wdataini,wdatafin,tipo,wuser,wcodigogeracao")>
    <InlineData("rel_resumo_contabil_conf_sistema.mrt", "", "usuario,wdataini,wdatafin,tipo,wuser,wcodigogeracao")>
    Public Sub TemplatesBehindTheAccessKeyRenderWithTheScreensVariables(arquivo As String, componentes As String, variaveis As String)
        Dim report As New StiReport
        report.Load(Path.Combine(CadSis.wk_caminho_rel, arquivo))
        ' Replaces the template's own connection with "fonte_dados" on the program's connection
        ' string, so its sources query the test database.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' RemoveEmptyEntries makes an empty list check nothing. GetComponentByName returns Nothing
        ' for a missing band, which fails the check.
        For Each nome In componentes.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Assert.NotNull(report.GetComponentByName(nome))
        Next
        ' Holds a value for every variable name in the InlineData rows; a name missing here throws
        ' KeyNotFoundException.
        Dim valores As New Dictionary(Of String, Object) From {
            {"usuario", "7-ANA"}, {"wdataini", "01/03/2041"}, {"wdatafin", "31/03/2041"}, {"dataini", "01/03/2041"},
            {"datafin", "31/03/2041"}, {"tipo", 1}, {"wanovar", "2041"}, {"wano", "2041"}, {"wtipodescr", "Pago"},
            {"wuser", 7}, {"wcodigogeracao", 0}}
        For Each nome In variaveis.Split(","c)
            report(nome) = valores(nome)
        Next
        ' Compiled after the variables are set, then rendered; the header must show the user
        ' variable.
        report.Compile()
        report.Render()
        Assert.Contains("Usuário: 7-ANA", StiReport.LastRenderedText)
    End Sub

End Class
