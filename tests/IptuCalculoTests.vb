' Integration tests drive the program's own screens and data classes against a real database and
' check the rows they write and the text of the reports they render. Before each test the
' constructor deletes and re-seeds fixed key ranges, so each test starts from the same five
' properties, tables and rates. Exec and Valor run raw SQL, Calcula runs the calculation through
' its screen, Calculado turns one property's result into a comparable string, Imprime returns the
' text of whatever report an action shows, and Caixas answers message boxes while an action runs.
' The tests share the CadSis static fields and the program's default form instances, so they rely
' on the "Database" collection to keep them from running in parallel.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' The IPTU calculation and its financial posting, the carnê, the IPTU reports, ITBI
''' and the rural roads, through the program's screens and data classes against the SQL Server
''' stand-in's test catalog. The tests keep to the years 2081-2083, properties from 810001, firm 7
''' (no firm-specific rule) and the tables' codes from 81.
''' </summary>
<Collection("Database")>
Public Class IptuCalculoTests
    Implements IDisposable

    ''' <summary>
    ''' Gives the program's My.Forms default instances. Each access returns the same form object
    ''' until that form is disposed, which is how tests read grids and text boxes that data classes
    ''' such as dbCadastro_Estrada or dbItbi filled on their own.
    ''' </summary>
    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            ' Qualified from Global so the program's My namespace is used rather than the test
            ' project's own.
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Runs a statement batch through the fixture and discards the scalar it returns; several
    ''' statements may be joined with semicolons in one call.
    ''' </summary>
    Private Shared Sub Exec(sql As String)
        ' Only the first column of the first row comes back from Scalar, so a batch of deletes and
        ' inserts returns nothing useful here and is ignored.
        DatabaseFixture.Scalar(sql)
    End Sub

    ''' <summary>
    ''' Returns the first cell of a query as an Object, so callers convert it with CDec, CInt or
    ''' IsDBNull, or compare it to a boxed value directly.
    ''' </summary>
    Private Shared Function Valor(sql As String) As Object
        Return DatabaseFixture.Scalar(sql)
    End Function

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this reset and seed runs before each one;
    ''' leftovers from an earlier or failed run are removed first.
    ''' </summary>
    Public Sub New()
        ' The pt-BR culture makes the program read and write decimals with a comma ("24,20",
        ' "335,00"), which the report and text-box asserts expect.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkCodFirma = 7
        CadSis.WkExercicio = 2081
        CadSis.WkCodUsuario = 81
        CadSis.WkUsuario = "TESTE"
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        ' Climbs four folders from the test binaries to src\Relatorios, so it depends on how deep
        ' the build output sits under the test project.
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        ' All the deletes run before any insert, so a rerun never meets the primary keys it seeded
        ' last time; only the years, codes and record ranges listed are touched.
        Exec("delete from tb_cadastro_iptu where exercicio between 2080 and 2083; delete from tb_calculo_iptu where exercicio between 2080 and 2083; " &
             "delete from tb_itens_iptu where exercicio = 2081; delete from tb_setor_iptu where exercicio = 2081; " &
             "delete from tb_tipoconstrucao_iptu where exercicio = 2081; delete from tb_estadoconservacao_iptu where exercicio = 2081; " &
             "delete from tb_vencimento where exercicio between 2081 and 2083; delete from tb_tributos where exercicio between 2081 and 2083; " &
             "delete from tb_tipoisencao where codigo between 81 and 82; delete from tb_contribuinte where codigo between 8101 and 8103; " &
             "delete from tb_logradouro where codigo between 8101 and 8102; delete from tb_ufm where exercicio = 2081; " &
             "delete from tb_cadastro_financeiro where sistema = 2 and seqsistema between 810001 and 810099; " &
             "delete from tb_cadastro_financeiro_seq where sistema = 2 and seqsistema between 810001 and 810099; delete from tb_inconsistencia where exercicio = 2081")
        ' Seed rates behind the worked values: the setor gives 50 per m² of bare land and 40 per
        ' m² of built lot, construction type 1 gives 500 per m², and the expediente fee is 5 with
        ' a 10% discount on the single payment.
        Exec("insert into tb_contribuinte (codigo, nome, cpf) values (8101, 'ANA LIMA', '11111111111'), (8102, 'BRUNO COSTA', '22222222222'), (8103, 'CARLA DIAS', '33333333333'); " &
             "insert into tb_logradouro (codigo, tipo, nome) values (8101, 'RUA', 'DAS FLORES'), (8102, 'AVENIDA', 'BRASIL'); " &
             "insert into tb_tributos (exercicio, sistema, tributo, descricao) values (2081, 2, 1, 'IPTU'), (2081, 2, 2, 'TAXA DE LIXO'), (2081, 2, 99, 'EXPEDIENTE'); " &
             "insert into tb_setor_iptu (codigo, descricao, exercicio, valor_predial, valor_territorial) values (1, 'CENTRO', 2081, 40, 50); " &
             "insert into tb_tipoconstrucao_iptu (codigo, descricao, exercicio, valor_predial) values (1, 'ALVENARIA', 2081, 500); " &
             "insert into tb_estadoconservacao_iptu (codigo, descricao, exercicio, valor) values (1, 'BOM', 2081, 1); " &
             "insert into tb_tipoisencao (codigo, descricao, observacao, codigo_sistema) values (81, 'ISENCAO TOTAL', '0 - Todos', 2), (82, 'ISENCAO DO IPTU', '1 - IPTU', 2); " &
             "insert into tb_ufm (exercicio, mes, referencia) values (2081, 1, 4); " &
             "insert into tb_sistemas (codigo, descricao) select v.c, v.d from (values (1, 'AGUA'), (2, 'IPTU'), (3, 'ISSQN'), (4, 'TAXAS')) v(c, d) where not exists (select 1 from tb_sistemas s where s.codigo = v.c); " &
             "insert into tb_itens_iptu (exercicio, tributo, tipo, item, tabela_calculo, valor, valor_predial, ufm) values " &
             "(2081, 1, 1, 'terreno', '1 ', 2, 1, 'N'), (2081, 1, 1, 'edificacao', '2 ', 0, 1, 'N'), (2081, 2, 2, 'testada_imovel', '', 3, 2.5, 'N'); " &
             "insert into tb_vencimento (exercicio, cod_sistema, qtd_parcela, vencto1, vencto2, vencto3, vencto_unica, desconto_unica, vlr_expediente, vlr_expediente_finan, valor_minimo) " &
             "values (2081, 2, 3, '2081-03-10', '2081-04-10', '2081-05-10', '2081-03-10', 10, 5, 0, 0)")
        ' Land only, built, exempt from everything, exempt from IPTU alone, 10% IPTU discount.
        Exec("insert into tb_cadastro_iptu (exercicio, cadastro, inscricao, contribuinte, codigo_logradouro, numero, bairro, quadra, loteamento, codigo_setor, " &
             "codigo_tipodeconstrucao, codigo_estadoconservacao, terreno, edificacao, testada_imovel, codigo_isencao, desconto_iptu, inativo, uf, cidade) values " &
             "(2081, 810001, '81010010001', 8101, 8101, '10', 'CENTRO', 'A', 'VILA A', 1, 1, 1, 300, 0, 10, NULL, NULL, 'N', 35, 3550308), " &
             "(2081, 810002, '81010020001', 8102, 8102, '200', 'JARDIM', 'B', 'VILA A', 1, 1, 1, 250, 80, 12, NULL, NULL, 'N', 35, 3550308), " &
             "(2081, 810003, '81010030001', 8103, 8101, '30', 'CENTRO', 'A', 'VILA B', 1, 1, 1, 300, 0, 10, 81, NULL, 'N', 35, 3550308), " &
             "(2081, 810004, '81010040001', 8103, 8101, '40', 'CENTRO', 'A', 'VILA B', 1, 1, 1, 300, 0, 10, 82, NULL, 'N', 35, 3550308), " &
             "(2081, 810005, '81010050001', 8101, 8101, '50', 'CENTRO', 'C', 'VILA B', 1, 1, 1, 300, 0, 10, NULL, 10, 'N', 35, 3550308)")
    End Sub

    ''' <summary>The calculation screen's Calcular for the test properties of 2081.</summary>
    Private Shared Sub Calcula()
        Dim f = Forms.FrmCalculoIptu
        f.Show()
        f.TxtExercicio.Text = "2081"
        f.TxtCadastro.Text = "810001"
        f.TxtCadastro1.Text = "810005"
        f.BtCalcular.PerformClick()
    End Sub

    ''' <summary>The active calculated values of one property, "tributo:valor" in tributo order.</summary>
    Private Shared Function Calculado(cadastro As Integer) As String
        ' Ordering by tributo and then valor makes the result deterministic when a tributo has
        ' more than one item, as with 810002's "1:100.00 1:400.00".
        Dim dt As New DataTable
        ' Only rows with no data_exclusao are read, so rows retired by an earlier calculation
        ' never show up in the fingerprint.
        Call New SqlClient.SqlDataAdapter("select tributo, valor from tb_calculo_iptu where exercicio = 2081 and cadastro = " & cadastro &
                                          " and data_exclusao is null order by tributo, valor", CadSis.conn).Fill(dt)
        ' The values are formatted with the invariant culture, giving "300.00" with a dot even
        ' though the thread culture is pt-BR.
        Return String.Join(" ", dt.Rows.Cast(Of DataRow).Select(Function(r) r("tributo").ToString & ":" & CDec(r("valor")).ToString("0.00", CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>
    ''' Rendered text is read from StiReport.LastRenderedText, so it is cleared first to keep text
    ''' from an earlier report out of the result.
    ''' </summary>
    Private Shared Function Imprime(imprimir As Action) As String
        StiReport.LastRenderedText = ""
        imprimir()
        ' The preview windows are closed so later tests, which look up open forms by title, do not
        ' find them; ToList copies the list before Close changes OpenForms.
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Text = "Visualizar relatório").ToList()
            f.Close()
        Next
        Return StiReport.LastRenderedText
    End Function

    ''' <summary>Runs a job, answering its message boxes No (or resposta), and returns their texts.</summary>
    Private Shared Function Caixas(job As Action, Optional resposta As DialogResult = DialogResult.No) As List(Of String)
        ' Each text a message box shows is added here in the order the boxes appeared; a job that
        ' raises no box gives an empty list.
        Dim textos As New List(Of String)
        ' A WinForms timer fires on the UI thread, and a modal message box keeps pumping messages,
        ' so the Tick handler runs while job is blocked inside the box.
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick, Sub()
                                     ' Boxes are found by their type name, so any open form whose
                                     ' type name contains "MessageBox" is answered.
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name.Contains("MessageBox")).ToList()
                                         ' The text is read from the non-public field msgbox_text
                                         ' by reflection; if the form type has no such field,
                                         ' GetField returns Nothing and GetValue throws.
                                         textos.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                         f.DialogResult = resposta
                                         f.Close()
                                     Next
                                 End Sub
        ' The timer starts before job runs, so a box raised at once is still caught on the next 50
        ' ms tick.
        relogio.Start()
        job()
        relogio.Stop()
        Return textos
    End Function

    ' Hand-checked values: land only, 300 m² x 50 (setor's land value) = 15.000,00 at 2% = 300,00,
    ' 10 m of frontage x 3,00 = 30,00 and the 5,00 fee; built, 250 m² x 40 (built-lot value) = 10.000,00
    ' at 1% = 100,00 and 80 m² x 500 = 40.000,00 at 1% = 400,00, frontage 12 x 2,50 = 30,00; a total
    ' exemption ("0") keeps the amounts only as calculated values, an IPTU exemption ("1") clears the
    ' IPTU items, and both (codes above 1) write the fee as 0; a 10% IPTU discount takes 30,00 off.
    <Fact>
    Public Sub CalculationChargesEachKindOfPropertyByItsRules()
        ' Calcula covers cadastros 810001 to 810005, so every seeded property is calculated once
        ' before the checks.
        Calcula()
        Assert.Equal("1:300.00 2:30.00 99:5.00", Calculado(810001))
        Assert.Equal("1:100.00 1:400.00 2:30.00 99:5.00", Calculado(810002))
        Assert.Equal("1:0.00 2:0.00 99:0.00", Calculado(810003))
        ' For the total exemption, valor is 0 but valor_calculado keeps the full amount: 300 + 30
        ' + 5 = 335.
        Assert.Equal(335D, CDec(Valor("select sum(valor_calculado) from tb_calculo_iptu where exercicio = 2081 and cadastro = 810003 and data_exclusao is null")))
        Assert.Equal("1:0.00 2:30.00 99:0.00", Calculado(810004))
        Assert.Equal("1:270.00 2:30.00 99:5.00", Calculado(810005))
        ' The assessed values are stored back on the property row: 250 m² x 40 = 10.000
        ' territorial and 80 m² x 500 = 40.000 predial.
        Assert.Equal(10000D, CDec(Valor("select valor_venal_territorial from tb_cadastro_iptu where exercicio = 2081 and cadastro = 810002")))
        Assert.Equal(40000D, CDec(Valor("select valor_venal_predial from tb_cadastro_iptu where exercicio = 2081 and cadastro = 810002")))
        ' The screen lists what it calculated; calculating again retires the former rows.
        Assert.Equal(CInt(Valor("select count(*) from tb_calculo_iptu where exercicio = 2081 and data_exclusao is null")), Forms.FrmCalculoIptu.DtGrid.Rows.Count)
        ' A second run retires 810001's three active rows (tributos 1, 2 and 99) and writes new
        ' ones with the same values.
        Calcula()
        Assert.Equal("1:300.00 2:30.00 99:5.00", Calculado(810001))
        ' The three retired rows are counted by usuario_exclusao = 81, which comes from
        ' CadSis.WkCodUsuario set in the constructor.
        Assert.Equal(3, Valor("select count(*) from tb_calculo_iptu where exercicio = 2081 and cadastro = 810001 and data_exclusao is not null and usuario_exclusao = 81"))
    End Sub

    ' A record number typed and left selects its property in the combo valued by the bigint cadastro,
    ' and the combo's change handler keeps the number in the box.
    <Fact>
    Public Sub TypedRecordNumberSelectsItsProperty()
        Dim f = Forms.FrmCalculoIptu
        f.Show()
        f.TxtExercicio.Text = "2081"
        Sair(f.TxtExercicio)
        f.TxtCadastro.Text = "810002"
        Sair(f.TxtCadastro)
        Assert.Equal("BRUNO COSTA", f.CmbContribuinte.Text)
        Assert.Equal("810002", f.TxtCadastro.Text)
    End Sub

    ' A property with no land area and no frontage is still calculated, and the inconsistencies are
    ' logged for the calculation's report.
    <Fact>
    Public Sub MissingAreasAreLoggedAsInconsistencies()
        ' Zero land area and zero frontage are the two gaps expected to be logged; the property is
        ' still calculated.
        Exec("update tb_cadastro_iptu set terreno = 0, testada_imovel = 0 where exercicio = 2081 and cadastro = 810005")
        ' The arguments are year, first record, the expediente value of 5 and an empty end of
        ' range; here one property is calculated.
        Call New dbCalculoIptu().Calcular(2081, "810005", 5D, "")
        ' Two tipo 2 rows are expected, one for the land area and one for the frontage.
        Assert.Equal(2, Valor("select count(*) from tb_inconsistencia where tipo = 2 and exercicio = 2081 and cadastro = 810005"))
        Dim texto = Imprime(Sub()
                                Dim r As New StiReport
                                ' The report definition is loaded from the folder set in the
                                ' constructor, given a SQL database named fonte_dados on the test
                                ' connection and the exercicio parameter, then compiled and shown.
                                r.Load(CadSis.wk_caminho_rel & "\rel_calculo_inconsistencias.mrt")
                                r.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                                r("exercicio") = "2081"
                                r.Compile()
                                r.Show()
                            End Sub)
        Assert.Contains("Terreno: 0", texto)
        Assert.Contains("Total de inconsistências: 2", texto)
    End Sub

    ' Reference items with no UFM quantity or percentage store no reference value, and the run goes on.
    <Fact>
    Public Sub ReferenceItemsWithoutUfmFiguresDoNotStopTheCalculation()
        ' Turning calculo_valor_referencia on for every item of the year brings in the
        ' reference-value path, although the seeded items have no UFM figures for it.
        Exec("update tb_itens_iptu set calculo_valor_referencia = 'S' where exercicio = 2081")
        Assert.Equal("", New dbCalculoIptu().Calcular(2081, "810001", 5D, "810002"))
    End Sub

    ' Without a unit area, the unit-share land item takes the whole lot (250 m² x 40 at 1%).
    <Fact>
    Public Sub UnitShareLandItemTakesTheWholeLotWithoutAUnitArea()
        ' Renaming the land item switches it to the unit-share rule; 810002 has no unit area, so
        ' the expected values equal the plain land item's.
        Exec("update tb_itens_iptu set item = 'Terreno_Proporcional_Unid' where exercicio = 2081 and item = 'terreno'")
        Call New dbCalculoIptu().Calcular(2081, "810002", 5D, "")
        ' Same result as the first test: 250 x 40 = 10.000 at 1% = 100,00, next to the 400,00
        ' building item.
        Assert.Equal("1:100.00 1:400.00 2:30.00 99:5.00", Calculado(810002))
    End Sub

    ' A building item by m² (code 11) takes no land share that another property's item left:
    ' built like 810002, 810001 and 810002 pay the same 80 m² x 500 at 1%.
    <Fact>
    Public Sub BuildingItemTakesNoLandShareOfAnotherProperty()
        ' 810001 becomes built (80 m²), and a second building-based land item is added under
        ' tributo 2, so one run covers two built properties and three building items.
        Exec("update tb_itens_iptu set tabela_calculo = '11' where exercicio = 2081 and item = 'edificacao'; update tb_cadastro_iptu set edificacao = 80 where exercicio = 2081 and cadastro = 810001; " &
             "insert into tb_itens_iptu (exercicio, tributo, tipo, item, tabela_calculo, valor, valor_predial, ufm) values (2081, 2, 1, 'edificacao_terreno', '2 ', 0, 1, 'N')")
        Call New dbCalculoIptu().Calcular(2081, "810001", 5D, "810002")
        ' Once built, 810001's land is charged at the built-lot value: 300 m² x 40 = 12.000 at 1%
        ' = 120,00, beside 80 x 500 = 40.000 at 1% = 400,00.
        Assert.StartsWith("1:120.00 1:400.00", Calculado(810001))
        ' 810002's items do not change when it is calculated together with 810001: 250 x 40 at 1%
        ' = 100,00 and 400,00.
        Assert.StartsWith("1:100.00 1:400.00", Calculado(810002))
    End Sub

    ' An exemption code with no exemption type clears no item.
    <Fact>
    Public Sub ExemptionCodeWithoutATypeClearsNoItem()
        ' The seed creates exemption types 81 and 82 only, so code 83 has no tb_tipoisencao row to
        ' match.
        Exec("update tb_cadastro_iptu set codigo_isencao = 83 where exercicio = 2081 and cadastro = 810001")
        Call New dbCalculoIptu().Calcular(2081, "810001", 5D, "")
        ' StartsWith checks the IPTU and lixo items and leaves the fee out of the assert.
        Assert.StartsWith("1:300.00 2:30.00 ", Calculado(810001))
    End Sub

    ' The posting splits each tributo into the year's parcels (the first takes the rounding) and a
    ' single payment on its own due date; a property with nothing to pay gets no debt.
    <Fact>
    Public Sub FinancialPostingSplitsEachTributoIntoParcelsAndASinglePayment()
        Calcula()
        ' The range 810001 to 810003 takes in the exempt 810003, whose active values are all 0.
        Assert.Equal("", New dbCalculoIptu().GerarFinanceiro(2081, 2, "810001", "810003"))
        ' Parcel 0 is the single payment and holds the full calculated total, 300 + 30 + 5 = 335;
        ' the 10% discount shows only on the carnê (301,50).
        Assert.Equal(335D, CDec(Valor("select valor from tb_cadastro_financeiro where sistema = 2 and seqsistema = 810001 and ano = 2081 and parcela = 0")))
        ' Each tributo is split on its own: 300/3 = 100, 30/3 = 10, and the 5 fee rounds to 1,67,
        ' so the first parcel takes 5 - 2 x 1,67 = 1,66 and its total is 111,66.
        Assert.Equal(111.66D, CDec(Valor("select valor from tb_cadastro_financeiro where sistema = 2 and seqsistema = 810001 and parcela = 1")))
        ' The later parcels keep the rounded share: 100 + 10 + 1,67 = 111,67.
        Assert.Equal(111.67D, CDec(Valor("select valor from tb_cadastro_financeiro where sistema = 2 and seqsistema = 810001 and parcela = 3")))
        ' The third parcel's due date comes from vencto3 of the tb_vencimento row.
        Assert.Equal(#2081-05-10#, Valor("select vencimento from tb_cadastro_financeiro where sistema = 2 and seqsistema = 810001 and parcela = 3"))
        ' The fee's three shares add back to exactly 5: 1,66 + 1,67 + 1,67.
        Assert.Equal(5D, CDec(Valor("select sum(valor) from tb_cadastro_financeiro_seq where sistema = 2 and seqsistema = 810001 and tributo = 99 and parcela > 0")))
        ' 810003's amounts are all zero, so no debt row is written for it.
        Assert.Equal(0, Valor("select count(*) from tb_cadastro_financeiro where sistema = 2 and seqsistema = 810003"))
    End Sub

    ' Posting again from the screen and declining at the confirmation keeps the unpaid debts
    ' posted before.
    <Fact>
    Public Sub DecliningAPostingAgainKeepsTheDebtsPostedBefore()
        Calcula()
        ' The first posting is made through the data class so that the screen's button finds debts
        ' already there.
        Call New dbCalculoIptu().GerarFinanceiro(2081, 2, "810001", "810002")
        ' The only box raised is the confirmation; answering No leaves the earlier posting as it
        ' was.
        Assert.Equal({"Confirma Geração do Financeiro?"}, Caixas(Sub() Forms.FrmCalculoIptu.Button1.PerformClick()))
        Assert.Equal(335D, CDec(Valor("select valor from tb_cadastro_financeiro where sistema = 2 and seqsistema = 810001 and ano = 2081 and parcela = 0")))
        ' Clearing the unpaid debts keeps a paid parcel's tributos.
        Exec("update tb_cadastro_financeiro set pagamento = '2081-03-10' where sistema = 2 and seqsistema = 810001 and parcela = 1")
        Call New dbCalculoIptu().DeletaFinan()
        ' Parcel 1 keeps its three tributo rows because it is paid, while the unpaid parcel 2
        ' loses all of its rows.
        Assert.Equal({3, 0}, {Valor("select count(*) from tb_cadastro_financeiro_seq where sistema = 2 and seqsistema = 810001 and parcela = 1"),
                              Valor("select count(*) from tb_cadastro_financeiro_seq where sistema = 2 and seqsistema = 810001 and parcela = 2")})
    End Sub

    ' A minimum parcel value lowers the number of parcels; due dates that don't match the number of
    ' parcels stop the posting with a message.
    <Fact>
    Public Sub PostingKeepsTheMinimumParcelAndChecksTheDueDates()
        ' With a minimum of 150, three parcels of 335/3 ≈ 111,67 would fall below it, so the
        ' posting uses fewer parcels.
        Exec("update tb_vencimento set valor_minimo = 150 where exercicio = 2081 and cod_sistema = 2")
        Calcula()
        Assert.Equal("", New dbCalculoIptu().GerarFinanceiro(2081, 2, "810001", ""))
        Assert.Equal(2, Valor("select count(*) from tb_cadastro_financeiro where sistema = 2 and seqsistema = 810001 and parcela > 0"))
        ' Two parcels of 335/2 = 167,50 clear the minimum; the first would take any rounding, and
        ' none is needed here.
        Assert.Equal(167.5D, CDec(Valor("select valor from tb_cadastro_financeiro where sistema = 2 and seqsistema = 810001 and parcela = 2")))
        ' qtd_parcela stays 3 while only two due dates remain, which sets off the check on the
        ' next line.
        Exec("update tb_vencimento set vencto3 = NULL where exercicio = 2081 and cod_sistema = 2")
        Assert.Equal("Vencimentos Não Conferem com a quantidade de Parcelas!", New dbCalculoIptu().GerarFinanceiro(2081, 2, "810002", ""))
    End Sub

    ' Conferência de cálculo: the items and a total a property, the summary form without the items.
    <Fact>
    Public Sub CalculationCheckReportTotalsEachProperty()
        Calcula()
        ' The same screen is run twice, detailed and summarised, and each run returns its rendered
        ' text.
        Dim relatorio = Function(resumido As Boolean) Imprime(Sub()
                                                                  Using f As New frmRelCalculoIPTU
                                                                      f.Show()
                                                                      f.TxtExercicio.Text = "2081"
                                                                      f.TxtCodigoIni.Text = "810001"
                                                                      f.TxtCodigoFin.Text = "810002"
                                                                      f.RaResumido.Checked = resumido
                                                                      f.Button1.PerformClick()
                                                                  End Using
                                                              End Sub)
        Dim texto = relatorio(False)
        ' The lixo row of 810001 reads rate 3,00, nothing predial, and 10 m x 3,00 = 30,00 in both
        ' value columns.
        Assert.Matches("2 - TAXA DE LIXO\s+3,00\s+0,00\s+30,00\s+30,00", texto)
        Assert.Matches("Total do cadastro:\s+335,00", texto)
        ' 810002's total: 100 + 400 + 30 + 5 = 535.
        Assert.Matches("Total do cadastro:\s+535,00", texto)
        ' Seven items are 810001's three plus 810002's four, and 335 + 535 = 870.
        Assert.Matches("Total lançado \(7 itens\):\s+870,00", texto)
        texto = relatorio(True)
        Assert.DoesNotContain("TAXA DE LIXO", texto)
        Assert.Matches("Total lançado \(7 itens\):\s+870,00", texto)
    End Sub

    ' Relação de lançamentos by sector: what the posting charges each property, and by tributo.
    <Fact>
    Public Sub PostingListTotalsBySectorAndTributo()
        Calcula()
        ' Both properties are posted first, since this report lists what the posting charges.
        Call New dbCalculoIptu().GerarFinanceiro(2081, 2, "810001", "810002")
        Dim texto = Imprime(Sub()
                                Using f As New FrmRolLancamento
                                    f.Show()
                                    f.TxtExercicio.Text = "2081"
                                    f.RaSetor.Checked = True
                                    f.Button1.PerformClick()
                                End Using
                            End Sub)
        Assert.Contains("(POR SETOR) do Exercício de 2081", texto)
        ' The row shows three parcels and the total of 335,00 for 810001.
        Assert.Matches("810001\s+ANA LIMA\s+DAS FLORES, 10\s+3\s+335,00", texto)
        Assert.Matches("Total do setor \(2\):\s+870,00", texto)
        ' The IPTU line of the sector adds 300 + 100 + 400 = 800.
        Assert.Matches("1 - IPTU\s+800,00", texto)
    End Sub

    ' Índice de aumento: this year's calculation against last year's posting, in percent; a property
    ' with nothing last year counts as 100%.
    <Fact>
    Public Sub IncreaseCheckComparesWithLastYearsPosting()
        Calcula()
        ' One parcel of 250 is inserted for the year before, to serve as 810001's base for the
        ' comparison.
        Exec("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor) values (8101, 2, 810001, 2080, 3, 1, 0, 0, 250)")
        Forms.FrmIndiceAumento.Show()
        ' The call fills the grid of the shared FrmIndiceAumento instance shown just before, which
        ' is why the grid is read from Forms afterwards.
        Call New dbIndiceAumento().consulta(2, 2080, 2081, False)
        Dim linhas = Forms.FrmIndiceAumento.GridItens.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
        Dim l1 = linhas.First(Function(r) CDbl(r.Cells(0).Value) = 810001)
        ' 335 against 250 is 335 / 250 = 1,34, so the increase shows as 34.
        Assert.Equal({250D, 335D, 34D}, {CDec(l1.Cells(1).Value), CDec(l1.Cells(2).Value), CDec(l1.Cells(3).Value)})
        Assert.Equal("Terreno", l1.Cells(4).Value)
        Dim l2 = linhas.First(Function(r) CDbl(r.Cells(0).Value) = 810002)
        ' 810002 has no row for the year before, so it counts as 100, and it is classed as built.
        Assert.Equal({100D, "Edificado"}, {CDec(l2.Cells(3).Value), l2.Cells(4).Value})
    End Sub

    ' Estatística: land and built properties counted by sector and neighbourhood.
    <Fact>
    Public Sub StatisticsCountLandAndBuiltPropertiesByGroup()
        Dim f = Forms.FrmEstatistica
        f.Show()
        f.txtExercicio.Text = "2081"
        f.cbSetor.Checked = True
        f.cbBairro.Checked = True
        f.btPesquisa.PerformClick()
        ' Each row is reduced to sector, neighbourhood and the counts in columns 4 and 5, which
        ' the expected rows give as land and built.
        Dim linhas = f.GridItens.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells(0).Value, r.Cells(1).Value, r.Cells(4).Value, r.Cells(5).Value)).ToList()
        ' CENTRO holds 810001, 810003, 810004 and 810005, all with no built area (4 land); JARDIM
        ' holds only the built 810002.
        Assert.Equal({"1 - CENTRO|CENTRO|4|0", "1 - CENTRO|JARDIM|0|1"}, linhas)
    End Sub

    ''' <summary>
    ''' Emissão de Carnê of property 810001, calculated and posted for 2081, in the given mode, printed by the slip
    ''' printer with a new collection type of the bank, kind, agreement and carteira given; the rendered text.
    ''' </summary>
    Private Shared Function CarneImpresso(banco As String, tipoCobranca As String, convenio As String, carteira As String, modo As Integer, Optional mensagem As String = Nothing) As String
        ' Each call calculates and posts 810001 again, so the carnê always prints from a fresh
        ' debt.
        Calcula()
        Call New dbCalculoIptu().GerarFinanceiro(2081, 2, "810001", "810001")
        ' The bank row is found by its description, so earlier rows with that description are
        ' deleted before a new one is inserted with the given bank code.
        Exec("delete from tb_tipo_arrecadacao where nome = 'IPTU2 TESTE'; delete from tb_cadbanc where descricao = 'BANCO IPTU2'; " &
             "insert into tb_cadbanc (banco, agencia, conta, descricao) values ('" & banco & "', '1234', '5678', 'BANCO IPTU2')")
        ' max(id) links the new collection type to the bank row inserted just before.
        Exec("insert into tb_tipo_arrecadacao (codigo, banco, tipo, convenio_cedente, carteira, agencia, conta, segmento, recebe_aposvencto, inativo, nome) " &
             "select 81, max(id), '" & tipoCobranca & "', '" & convenio & "', '" & carteira & "', '1234', '5678', '1', 'N', 'N', 'IPTU2 TESTE' from tb_cadbanc where descricao = 'BANCO IPTU2'")
        Dim f = Forms.FrmImpressaoIptu
        f.Show()
        f.TxtExercicio.Text = "2081"
        f.TxtCadastro.Text = "810001"
        f.TxtCadastroFinal.Text = "810001"
        f.CmbModo.SelectedIndex = modo
        ' The collection type is picked by its id and handed to the slip printer together with the
        ' optional message.
        NoImpressorDeBoletos(CInt(Valor("select id from tb_tipo_arrecadacao where nome = 'IPTU2 TESTE'")), mensagem)
        Return Imprime(Sub() f.Button1.PerformClick())
    End Function

    ' Emissão de carnê: the carnê screen hands the year, range and mode to the slip printer, which
    ' gives each parcel its typed line and bar code; the single payment carries the year's discount.
    <Fact>
    Public Sub CarnePrintsEachParcelWithItsBarCode()
        ' Mode 3 prints the single payment and the parcels, which is why four bar codes are
        ' counted below.
        Dim texto = CarneImpresso("001", "Arrecadação", "1234", "", 3, "PAGAVEL EM QUALQUER AGENCIA")
        Assert.Contains("IPTU 2081 - PARCELA 0", texto)
        ' The single payment takes the year's 10% discount: 335 - 33,50 = 301,50.
        Assert.Matches("Valor: 301,50", texto)
        Assert.Matches("Valor: 111,66", texto)
        ' One 44-digit collection bar code starting with 8 for each of parcels 0 to 3.
        Assert.Equal(4, Regex.Matches(texto, "Código de barras: 8\d{43}").Count)
        ' The typed line shows four groups of eleven digits, each with its check digit.
        Assert.Matches("\d{11}-\d \d{11}-\d \d{11}-\d \d{11}-\d", texto)
        Assert.Matches("810001 / 2081 / 1\s+1 - IPTU\s+100,00", texto)
    End Sub

    ' Emissão de carnê, parcels, by a Caixa (104) collection type without registration: each parcel
    ' prints as the bank's slip, with the carteira and espécie the slip printer sets.
    <Fact>
    Public Sub CarneParcelsOfACaixaCollectionTypePrintTheBanksSlip()
        ' Mode 2 prints only the parcels, through the bank-slip layout of the given bank code.
        Dim texto = CarneImpresso("104", "Cobrança Sem Registro", "1234567", "SR", 2)
        Assert.Contains("IPTU 2081 - PARCELA 1", texto)
        Assert.Contains("Contribuinte: 8101 - ANA LIMA", texto)
        ' The bank header is the bank code with its check digit, followed by the start of the
        ' typed line.
        Assert.Matches("CAIXA \| 104-0 \|\s+\d{5}\.\d{5}", texto)
        Assert.Contains("Carteira: SR   Espécie: RC-CI", texto)
        ' The bank slip's bar code starts with the bank code, and 104 plus 41 digits makes 44.
        Assert.Matches("Código de barras: 104\d{41}", texto)
    End Sub

    ' The parameter tables of the year: sectors, construction types, blocks and conservation states.
    <Fact>
    Public Sub ParameterTablesPrintTheYearsValues()
        Exec("delete from tb_quadra_iptu where exercicio = 2081; insert into tb_quadra_iptu (codigo_logradouro, exercicio, quadra, valor) values (8101, 2081, 'A', 12.5)")
        ' The controls are found by name and searched recursively, so one lambda serves four forms
        ' whose fields share the names; each form is disposed after printing.
        Dim imprimeAno = Function(f As Form) Imprime(Sub()
                                                         f.Show()
                                                         f.Controls.Find("TxtExercicio", True)(0).Text = "2081"
                                                         CType(f.Controls.Find("Button1", True)(0), Button).PerformClick()
                                                         f.Dispose()
                                                     End Sub)
        ' The sector row prints the land value before the built-lot value, 50,00 and 40,00.
        Assert.Matches("1\s+CENTRO\s+50,00\s+40,00", imprimeAno(New frmRelSetorIPTU))
        Assert.Matches("1\s+ALVENARIA\s+500,00", imprimeAno(New frmRelTipoConstrucaoIPTU))
        Assert.Matches("A\s+8101 - DAS FLORES\s+12,50", imprimeAno(New frmRelQuadraIPTU))
        Assert.Matches("1\s+BOM\s+1,00", imprimeAno(New frmRelEstadoConservacaoIPTU))
    End Sub

    ' The register reports: the property list, by neighbourhood, by block, the areas by exemption,
    ' the exempt properties and the built ones in a range of built area.
    <Fact>
    Public Sub RegisterReportsListTheYearsProperties()
        ' Records 810001 and 810002 are printed in the full layout chosen by RaCompletoSPontos.
        Dim cadastro = Imprime(Sub()
                                   Using f As New FrmRelCadastroImobiliario
                                       f.Show()
                                       f.TxtExercicio.Text = "2081"
                                       f.TxtCodigoIni.Text = "810001"
                                       f.TxtCodigoFin.Text = "810002"
                                       f.RaCompletoSPontos.Checked = True
                                       f.Button1.PerformClick()
                                   End Using
                               End Sub)
        Assert.Contains("Cadastro: 810002  Inscrição: 81010020001", cadastro)
        Assert.Contains("Construção: ALVENARIA", cadastro)
        Assert.Contains("Total de imóveis: 2", cadastro)
        Dim bairro = Imprime(Sub()
                                 Using f As New FrmRelCadastroImobiliarioBairro
                                     f.Show()
                                     f.TxtExercicio.Text = "2081"
                                     f.Button1.PerformClick()
                                 End Using
                             End Sub)
        Assert.Matches("BAIRRO: JARDIM\s+810002\s+81010020001\s+BRUNO COSTA", bairro)
        ' The four CENTRO properties each have 300 m² of land, so 4 x 300 = 1.200,00 m².
        Assert.Matches("Imóveis: 4\s+Terreno: 1.200,00 m²", bairro)
        Dim quadra = Imprime(Sub()
                                 Using f As New FrmRelCadastroImobiliarioQuadra
                                     f.Show()
                                     f.TxtExercicio.Text = "2081"
                                     ' A ComboBox bound to a DataSource will not accept Items.Add,
                                     ' so the binding is removed before block C is added by hand.
                                     f.CmbQuadra.DataSource = Nothing
                                     f.CmbQuadra.Items.Add("C")
                                     f.CmbQuadra.SelectedIndex = 0
                                     f.Button1.PerformClick()
                                 End Using
                             End Sub)
        Assert.Contains("QUADRA: C", quadra)
        ' Block C holds only 810005, so 810001 (block A) must not appear.
        Assert.Contains("810005", quadra)
        Assert.DoesNotContain("810001", quadra)
        Dim informacoes = Imprime(Sub()
                                      Using f As New FrmRelCadastroImobiliario_Informacoes
                                          f.Show()
                                          f.TxtExercicio.Text = "2081"
                                          f.BtnImprimir.PerformClick()
                                      End Using
                                  End Sub)
        ' The row totals the areas of the properties with exemption 81: 300 of land, 0 built and
        ' 10 m of frontage, all from 810003.
        Assert.Matches("2081\s+81-ISENCAO TOTAL\s+300,00\s+0,00\s+10,00", informacoes)
        Dim isentos = Imprime(Sub()
                                  Using f As New FrmRelImobiliarioIsentos
                                      f.Show()
                                      f.TxtExercicio.Text = "2081"
                                      ' Exemption code 82 is typed into TxtContribuinte; 810004 is
                                      ' the only property seeded with it, hence one property in
                                      ' the total.
                                      f.TxtContribuinte.Text = "82"
                                      f.Button1.PerformClick()
                                  End Using
                              End Sub)
        Assert.Contains("Isenção: 82 - ISENCAO DO IPTU", isentos)
        Assert.Contains("Total de imóveis: 1", isentos)
        Dim metros = Imprime(Sub()
                                 Using f As New FrmRelImovelMetros
                                     f.Show()
                                     f.TxtExercicio.Text = "2081"
                                     ' The built-area range is typed here; only 810002 is listed,
                                     ' and it is the one built property of the seed.
                                     f.txtContrucaoInicial.Text = "5000"
                                     f.txtContrucaoFinal.Text = "10000"
                                     f.Btimprimir.PerformClick()
                                 End Using
                             End Sub)
        Assert.Matches("810002\s+BRUNO COSTA\s+BRASIL, 200", metros)
        Assert.Contains("Imóveis: 1", metros)
    End Sub

    ' Seção/face register: an edit that takes another section's fields is refused; one that keeps
    ' its own is saved.
    <Fact>
    Public Sub SectionEditCannotTakeAnotherSectionsFields()
        ' Two sections on the same street: 8102 (S2) is later edited to take S1, which 8101
        ' already holds.
        Exec("delete from tb_iptu_secao where exercicio = 2081; insert into tb_iptu_secao (codigo, exercicio, logradouro, secao, face, valor_territorial, valor_predial) values " &
             "(8101, 2081, 8101, 'S1', '01 - Direita', '55,00', '44,00'), (8102, 2081, 8101, 'S2', '01 - Direita', '60,00', '40,00')")
        Dim f = Forms.Frmiptu_secao
        f.Show()
        ' Carregar fills the shared Frmiptu_secao instance with record 8102 before editing starts.
        Call New dbIptu_secao().Carregar(8102)
        f.cmbLogradouro.SelectedValue = 8101
        f.BtAlterar.PerformClick()
        ' Both saves run inside Caixas, so each result message is captured in order.
        Dim textos = Caixas(Sub()
                                f.txtSecao.Text = "S1"
                                f.BtSalvar.PerformClick()
                                ' Back to its own section S2 with a new territorial value, the
                                ' second save goes through.
                                f.txtSecao.Text = "S2"
                                f.txtVrTerritorial.Text = "61,00"
                                f.BtSalvar.PerformClick()
                            End Sub)
        f.Close()
        Assert.Equal({"Registro ja foi gravado anteriormente!", "Gravado com sucesso!"}, textos)
        ' The value is stored as text with a comma, matching how it was typed.
        Assert.Equal("61,00", Valor("select valor_territorial from tb_iptu_secao where codigo = 8102 and secao = 'S2'"))
    End Sub

    ' Seção/face, sub-points, owner transfers and the paid-up list.
    <Fact>
    Public Sub OtherIptuReportsPrintTheirRows()
        Exec("delete from tb_iptu_secao where exercicio = 2081; insert into tb_iptu_secao (codigo, exercicio, logradouro, secao, face, valor_territorial, valor_predial) values (8101, 2081, 8101, 'S1', 'F2', '55,00', '44,00')")
        Dim secao = Imprime(Sub()
                                Dim f = Forms.FrmRelIptuSecao
                                f.Show()
                                f.txtExercicio.Text = "2081"
                                ' No street selected, so the report covers every street of the
                                ' year.
                                f.cmbLogradouro.SelectedIndex = -1
                                f.btnImprimir.PerformClick()
                                f.Close()
                            End Sub)
        Assert.Matches("8101 - DAS FLORES\s+S1\s+F2\s+55,00\s+44,00", secao)
        ' Point 81 and its two sub-points are recreated; both sub-points use construction type 1,
        ' which prints as ALVENARIA.
        Exec("delete from tb_subpontos_iptu where codigo_ponto = 81; delete from tb_pontos_iptu where codigo = 81; " &
             "insert into tb_pontos_iptu (codigo, descricao, tipo, calculo) values (81, 'COBERTURA', 'P', 'P - Pontos Correcao'); " &
             "insert into tb_subpontos_iptu (codigo_ponto, codigo_subponto, descricao, peso, tipo_construcao) values (81, 1, 'TELHA', 12, 1), (81, 2, 'LAJE', 20, 1)")
        Dim subpontos = Imprime(Sub()
                                    Using f As New FrmRelIptuSubpontos
                                        f.Show()
                                        f.ImprimirRelatorio(81)
                                    End Using
                                End Sub)
        Assert.Matches("Ponto 81 - COBERTURA\s+1\s+TELHA\s+12,00\s+ALVENARIA\s+2\s+LAJE", subpontos)
        ' One transfer of 810002 between two seeded taxpayers is recreated before the report runs.
        Exec("delete from tb_transferencias_contribuinte where cadastro = 810002; insert into tb_transferencias_contribuinte (sistema, cadastro, exercicio, contribuinte, novo_contribuinte, data_transferencia) " &
             "values (2, 810002, 2081, 8101, 8102, '2081-02-01')")
        Dim transferencia = Imprime(Sub()
                                        Dim f = Forms.FrmRelTransfProprietario
                                        f.Show()
                                        f.txtCadastro.Text = "810002"
                                        f.CmbSistema.SelectedIndex = 1
                                        f.btnImprimir.PerformClick()
                                        f.Close()
                                    End Sub)
        Assert.Matches("01/02/2081\s+2081\s+8101 - ANA LIMA\s+8102 - BRUNO COSTA", transferencia)
        ' The current owner printed is the new owner of the latest transfer.
        Assert.Contains("Proprietário atual: BRUNO COSTA", transferencia)
        Exec("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento) values (8102, 2, 810002, 2081, 1, 1, 0, 0, 10, '2081-01-10')")
        CadSis.WkExercicio = 2081
        Dim quites = Imprime(Sub()
                                 Using f As New FrmIptuRelQuitesDebitos
                                     f.Show()
                                     f.TxtDataIni.Text = "31/01/2081"
                                     f.btnImprimir.PerformClick()
                                 End Using
                             End Sub)
        Assert.Contains("810001", quites)
        Assert.DoesNotContain("810002", quites)
        Assert.DoesNotContain("810003", quites)
    End Sub

    ' Service orders: an order opened in a year whose service has no tributo row (2082) is listed and
    ' printed beside one of 2081, with no service name.
    <Fact>
    Public Sub ServiceOrderWithoutServiceRowOfItsYearIsListed()
        ' The second order falls in 2082, for which the constructor deleted every tributo row and
        ' added none back.
        Exec("delete from tb_iptu_os where cadastro_iptu = 810001; insert into tb_iptu_os (data_hora_abertura, codigo_servico, codigo_ocorrencia, cadastro_iptu, valor_servico, sistema, contribuinte_requerente) " &
             "values ('2081-02-01 10:00', 1, 0, 810001, 20, 2, 8101), ('2082-02-01 10:00', 1, 0, 810001, 30, 2, 8101)")
        Dim relacao = Imprime(Sub()
                                  Using f As New FrmIptuOSConsulta
                                      f.Show()
                                      f.txtCadastro.Text = "810001"
                                      f.btnImprimir.PerformClick()
                                      ' The grid count is checked inside the Using block, before
                                      ' the form is disposed.
                                      Assert.Equal(2, f.GridView1.RowCount)
                                  End Using
                              End Sub)
        Assert.Contains("1 - IPTU", relacao)
        ' 30,00 is the value of the 2082 order, which shows it was printed even without its
        ' service row.
        Assert.Contains("30,00", relacao)
    End Sub

    ' Service orders: a miscellaneous order, with no property, is deleted from its screen.
    <Fact>
    Public Sub MiscellaneousServiceOrderIsDeleted()
        ' The order has sistema 6 and no cadastro_iptu; a tb_movimento row with no data_fechamento
        ' is added only when none is already open, so repeated runs do not pile up open movements.
        Exec("delete from tb_iptu_os where contribuinte_requerente = 8101 and sistema = 6; insert into tb_iptu_os (data_hora_abertura, codigo_servico, codigo_ocorrencia, valor_servico, sistema, contribuinte_requerente, prioridade, previsao_conclusao, parcela) " &
             "values ('2081-02-01 10:00', 1, 1, 20, 6, 8101, '0', '2081-02-10', 1); " &
             "insert into tb_movimento (data_abertura, usuario_abertura) select getdate(), 81 where not exists (select 1 from tb_movimento where data_fechamento is null)")
        Dim f = Forms.FrmIptuOS
        f.Show()
        ' The newest such order is loaded into the shared FrmIptuOS instance.
        Call New dbIptuOS().Carregar(CInt(Valor("select max(id) from tb_iptu_os where contribuinte_requerente = 8101 and sistema = 6")))
        ' Yes answers the delete confirmation; the order is kept with dtexclusao set, as the
        ' assert shows.
        Caixas(Sub() f.BtExcluir.PerformClick(), DialogResult.Yes)
        f.Close()
        Assert.False(IsDBNull(Valor("select dtexclusao from tb_iptu_os where contribuinte_requerente = 8101 and sistema = 6")))
    End Sub

    ' TCEM: a rural property saved through the register screen, found again, and listed.
    <Fact>
    Public Sub RuralPropertyIsSavedReloadedAndListed()
        Exec("delete from tb_cadastro_estrada where cadastro between 810001 and 810099")
        Dim f = Forms.FrmCadastro_Estrada
        f.Show()
        ' BtNovo readies the form for a new record before its fields are filled.
        f.BtNovo.PerformClick()
        f.TxtCadastro.Text = "810001"
        f.CmbContribuinte.SelectedValue = 8103
        f.TxtNome_Propriedade.Text = "SITIO BOA VISTA"
        f.TxtLocalizacao.Text = "ESTRADA DO MORRO KM 3"
        ' The area is typed with a comma, as the pt-BR culture reads it.
        f.TxtHectares.Text = "24,20"
        f.BtSalvar.PerformClick()
        ' A second BtNovo is used to show that the screen clears its fields and combo after a
        ' save.
        f.BtNovo.PerformClick()
        Assert.Equal("", f.TxtNome_Propriedade.Text)
        Assert.Equal(-1, f.CmbContribuinte.SelectedIndex)
        ' Carregar fills the shared FrmCadastro_Estrada instance, which is why f shows the saved
        ' record afterwards.
        Call New dbCadastro_Estrada().Carregar(810001)
        Assert.Equal({"8103", "CARLA DIAS", "SITIO BOA VISTA", "24,20"}, {f.TxtContribuinte.Text, f.CmbContribuinte.Text, f.TxtNome_Propriedade.Text, f.TxtHectares.Text})
        f.BtCancela.PerformClick()
        ' A second property is inserted directly so the list holds two owners to sort by name.
        Exec("insert into tb_cadastro_estrada (cadastro, contribuinte, nome_propriedade, localizacao, hectares, alqueires) values (810002, 8101, 'FAZENDA RIO', 'BAIRRO ALTO', 48.4, 20)")
        Dim texto = Imprime(Sub()
                                Using r As New FrmRelCadastroEstradas
                                    r.Show()
                                    r.TxtCodigoIni.Text = "810001"
                                    r.TxtCodigoFin.Text = "810002"
                                    r.RaNome.Checked = True
                                    r.Button1.PerformClick()
                                End Using
                            End Sub)
        ' With name order chosen, the taxpayer whose name sorts first is printed first, though
        ' their record number is not the lowest.
        Assert.True(texto.IndexOf("8101 - ANA LIMA") < texto.IndexOf("8103 - CARLA DIAS"))
        ' 24,20 + 48,40 = 72,60 hectares over two properties; 20,00 is the alqueires total.
        Assert.Matches("Propriedades: 2\s+72,60\s+20,00", texto)
    End Sub

    ' TCEM base: one value a year; a year already saved is seen as taken.
    <Fact>
    Public Sub RoadChargeBaseKeepsOneValueAYear()
        Exec("delete from tb_valorbase_estrada where exercicio between 2081 and 2082")
        Dim db As New dbValorBase_Estrada
        ' Values are passed as pt-BR text with four decimals.
        db.Gravar("2081", "12,5000")
        db.Gravar("2082", "13,0000")
        ' A second save for 2081 replaces the first value, which is why the key check returns 1.
        db.Gravar("2081", "12,7500")
        Assert.Equal(1, db.VerificaChave("2081"))
        ' MoveAnterior from 2082 shows the year before on the shared FrmValorBase_Estrada, with
        ' the value saved last.
        db.MoveAnterior("2082")
        Assert.Equal({"2081", "12,7500"}, {Forms.FrmValorBase_Estrada.TxtExercicio.Text, Forms.FrmValorBase_Estrada.TxtValor_Base.Text})
        ' After the delete, the key check returns 0 for 2081.
        db.DeletaRegistro("2081")
        Assert.Equal(0, db.VerificaChave("2081"))
    End Sub

    ' ITBI: the guides issued in a period.
    <Fact>
    Public Sub ItbiGuidesOfAPeriodArePrinted()
        ' One guide dated inside the period is recreated for 810002.
        Exec("delete from tb_itbi where cadastro = 810002; insert into tb_itbi (tipo_itbi, cadastro, natureza_transacao, logradouro, numero, contribuinte_vendedor, contribuinte_comprador, " &
             "valor_transacao, valor_recolher, data) values (0, 810002, 1, 'BRASIL', '200', 8102, 8103, 60000, 1200, '2081-06-15')")
        Dim texto = Imprime(Sub()
                                Using f As New FrmRelITBI
                                    f.Show()
                                    ' The range covers the whole month of the guide's date.
                                    f.dtpDataInicial.Value = #2081-06-01#
                                    f.dtpDataFinal.Value = #2081-06-30#
                                    f.btnImprimir.PerformClick()
                                End Using
                            End Sub)
        ' The buyer is printed before the seller, followed by the transaction value and the amount
        ' to pay.
        Assert.Matches("15/06/2081\s+CARLA DIAS\s+BRUNO COSTA\s+60.000,00\s+1.200,00", texto)
        Assert.Contains("1 - Imóvel com lançamento de IPTU  Cadastro: 810002", texto)
    End Sub

    ' ITBI: a stored guide loads into Emissão de Guia, its transaction date and the fields after it, the
    ' rural area with the six decimals its boxes show.
    <Fact>
    Public Sub ItbiStoredGuideLoads()
        ' A guide for 810003 with only the transaction data, a matricula and a rural area in
        ' hectares.
        Exec("delete from tb_itbi where cadastro = 810003; insert into tb_itbi (tipo_itbi, cadastro, natureza_transacao, contribuinte_vendedor, contribuinte_comprador, " &
             "tipo_financiamento, data_transacao, tipo_instrumento, totalidade_imovel, intermediacao, matricula, hectares) values (0, 810003, 1, 8102, 8103, 0, '2081-06-15', 1, 1, 1, 'M-81', 1250.5)")
        Forms.FrmItbi.Show()
        ' The highest guide number for 810003 is the one just inserted.
        Dim guia = Valor("select max(numero_guia) from tb_itbi where cadastro = 810003")
        Call New dbItbi().Carregar(guia)
        ' The area 1250,5 is shown with pt-BR grouping and six decimals, "1.250,500000".
        Assert.Equal({#2081-06-15#, "M-81", "1.250,500000"}, {Forms.FrmItbi.TxtData_Transacao.Value, Forms.FrmItbi.TxtMatricula.Text, Forms.FrmItbi.TxtHectares.Text})
        ' The search by its number lists it too, though nothing of it is posted yet.
        Call New dbItbi().AlimentaGrid(Forms.FrmItbi.DtGrid, CStr(guia), "")
        Assert.Equal(1, Forms.FrmItbi.DtGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Forms.FrmItbi.Close()
    End Sub

    ''' <summary>
    ''' Closes any report preview left open, for example when an assert failed inside an Imprime
    ''' action before its own closing loop ran.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Text = "Visualizar relatório").ToList()
            f.Close()
        Next
    End Sub
End Class
