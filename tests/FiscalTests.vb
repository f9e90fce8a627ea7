Imports System.IO
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' The ISS and fee calculation with its base table and items, the financial instalments,
''' the licences (numbering, documents, payment guide, print) and the accounting offices, through
''' their data classes and screens as the program joins them, against the SQL Server stand-in.
''' These tests keep to the year 2093, registers 930001-930009 and offices from 9300.
''' </summary>
<Collection("Database")>
Partial Public Class FiscalTests
    Implements IDisposable

    Private Shared ReadOnly Limpeza As String() = {
        "DELETE FROM tb_calculo_isstx WHERE exercicio = 2093",
        "DELETE FROM tb_tipo_arrecadacao WHERE nome = 'FISC TESTE'",
        "DELETE FROM tb_cadbanc WHERE descricao = 'BANCO FISC'",
        "DELETE FROM tb_cadastro_financeiro_seq WHERE ano = 2093 AND seqsistema BETWEEN 930001 AND 930009",
        "DELETE FROM tb_cadastro_financeiro WHERE ano = 2093 AND seqsistema BETWEEN 930001 AND 930009",
        "DELETE FROM tb_cadastro_fiscal_receitas WHERE cadastro BETWEEN 930001 AND 930009",
        "DELETE FROM tb_cadastro_fiscal_cnae WHERE cadastro BETWEEN 930001 AND 930009",
        "DELETE FROM tb_cadastro_fiscal WHERE cadastro BETWEEN 930001 AND 930009",
        "DELETE FROM tb_fiscal_documentos_alvara WHERE cadastro BETWEEN 930001 AND 930009",
        "DELETE FROM tb_cnae_fiscal_documentos WHERE cnae = '9399999'",
        "DELETE FROM tb_fiscal_tipodocumento WHERE codigo = 939",
        "DELETE FROM tb_fiscal_valor_area WHERE exercicio = 2093",
        "DELETE FROM tb_fiscal_alvara WHERE exercicio = 2093",
        "DELETE FROM tb_receitas_diversas_tributos WHERE numero_guia IN (SELECT numero_guia FROM tb_receitas_diversas WHERE descricao LIKE 'TESTE FISC%')",
        "DELETE FROM tb_receitas_diversas WHERE descricao LIKE 'TESTE FISC%'",
        "DELETE FROM tb_itens_fiscal WHERE exercicio = 2093",
        "DELETE FROM tb_basetab_fiscal WHERE exercicio = 2093",
        "DELETE FROM tb_vencimento WHERE exercicio = 2093",
        "DELETE FROM tb_tributos WHERE exercicio = 2093",
        "DELETE FROM tb_parametros WHERE exercicio = 2093",
        "DELETE FROM tb_escritorio_fiscal WHERE codigo >= 9300",
        "DELETE FROM tb_logradouro WHERE codigo = 93001",
        "DELETE FROM tb_contribuinte WHERE codigo = 9301",
        "DELETE FROM tb_cnae_fiscal WHERE codigo IN ('9399999', '9399998')"}

    Public Sub New()
        For Each comando In Limpeza
            DatabaseFixture.Scalar(comando)
        Next
        CadSis.WkExercicio = 2093
        CadSis.WkCodFirma = 1
        CadSis.WKUfm = 3.5D
        CadSis.WkCodUsuario = 7
        CadSis.WkUsuario = "ANA"
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        For Each comando In Limpeza
            DatabaseFixture.Scalar(comando)
        Next
    End Sub

    ' A business with its collection items (system, tributo, item) as its register screen saves them.
    Private Shared Sub Empresa(cadastro As Integer, regime As String, abertura As String, ParamArray receitas As String())
        DatabaseFixture.Scalar("INSERT INTO tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, cpfcnpj, regime, notaeletronica, data_abertura, area_predio) " &
                               "VALUES (" & cadastro & ", 1, 'EMPRESA " & cadastro & "', '11222333000181', '" & regime & "', 'Sim', '" & abertura & "', 0)")
        For Each r In receitas
            Dim p = r.Split("/"c)
            DatabaseFixture.Scalar("INSERT INTO tb_cadastro_fiscal_receitas (cadastro, sistema, cod_tributo, item_atividade, calculo_piso) VALUES (" &
                                   cadastro & ", " & p(0) & ", " & p(1) & ", '" & p(2) & "', 0)")
        Next
    End Sub

    ' The year's bases and items, entered as their screens pass them.
    Private Shared Sub Tabelas()
        Dim base As New dbBaseTab_Fiscal
        base.Gravar(2093, 200D, 80D, 0D, "6", 35D, "", 0D)
        Dim itens As New dbItens_Fiscal
        itens.Gravar(3, 5, "0701", "ENGENHARIA", "5,0000", "", 0, 2093, "0,00")
        itens.Gravar(4, 10, "1", "COMERCIO", "150,0000", "", 1, 2093, "0,00")
        itens.Gravar(4, 11, "2", "VIGILANCIA", "2,0000", "", 2, 2093, "0,00")
        itens.Gravar(4, 12, "3", "LOCALIZACAO", "10,0000", "", 0, 2093, "0,00")
    End Sub

    Private Shared Function Linhas(cadastro As Integer, sistema As Integer) As Dictionary(Of Integer, Decimal)
        Dim r As New Dictionary(Of Integer, Decimal)
        Dim t As New DataTable
        Using da As New SqlClient.SqlDataAdapter("SELECT tributo, valor FROM tb_calculo_isstx WHERE exercicio = 2093 AND data_exclusao IS NULL AND cadastro = " & cadastro & " AND sistema = " & sistema, CadSis.conn)
            da.Fill(t)
        End Using
        For Each row As DataRow In t.Rows
            r(CInt(row("tributo"))) = CDec(row("valor"))
        Next
        Return r
    End Function

    ' The calculation job: ISS at 5% of the year's ISS base (200,00), fees at a fixed value, at UFMs
    ' (2 x 3,50) and at 10% of the fee base (80,00), each business with the expediente and, unless
    ' autonomous or MEI, the publicity fee of the base table.
    <Fact>
    Public Sub CalculatesIssAndFeesByTheBaseTableAndItems()
        Tabelas()
        Empresa(930001, "AUTONOMO", "2090-01-10", "3/5/0701")
        Empresa(930002, "SIMPLES NACIONAL", "2090-01-10", "4/10/1", "4/11/2", "4/12/3")
        Dim calc As New dbCalculoIssTx
        calc.Calcular(2093, "930001", 3, 5D)
        calc.Calcular(2093, "930002", 4, 4D)

        Dim iss = Linhas(930001, 3)
        Assert.Equal(2, iss.Count)
        Assert.Equal(10D, iss(5))
        Assert.Equal(5D, iss(99))

        Dim taxas = Linhas(930002, 4)
        Assert.Equal(150D, taxas(10))
        Assert.Equal(7D, taxas(11))
        Assert.Equal(8D, taxas(12))
        Assert.Equal(4D, taxas(99))
        Assert.Equal(35D, taxas(6))
    End Sub

    ' A business with no electronic-invoice answer is calculated, and one with no item of the run's
    ' system still gets its publicity fee under that system.
    <Fact>
    Public Sub BlankInvoiceAnswerAndNoItemsStillCalculate()
        Tabelas()
        Empresa(930007, "SIMPLES NACIONAL", "2090-01-10", "4/10/1")
        Empresa(930009, "SIMPLES NACIONAL", "2090-01-10")
        DatabaseFixture.Scalar("UPDATE tb_cadastro_fiscal SET notaeletronica = NULL WHERE cadastro = 930007")
        Dim calc As New dbCalculoIssTx
        calc.Calcular(2093, "930007", 4, 0D)
        calc.Calcular(2093, "930009", 4, 0D)
        Assert.Equal(150D, Linhas(930007, 4)(10))
        Assert.Equal(35D, Linhas(930009, 4)(6))
    End Sub

    ' A MEI business is not charged; one opened in the year is charged for the months from its
    ' opening (April: 9/12 of 150,00) when the year's parameters say so.
    <Fact>
    Public Sub MeiIsNotChargedAndAnOpeningYearIsProportional()
        Tabelas()
        DatabaseFixture.Scalar("INSERT INTO tb_parametros (exercicio, calc_mobil_propor) VALUES (2093, 'S')")
        Empresa(930003, "MEI", "2090-01-10", "4/10/1")
        Empresa(930004, "AUTONOMO", "2093-04-15", "4/10/1")
        Dim calc As New dbCalculoIssTx
        calc.Calcular(2093, "930003", 4, 0D)
        calc.Calcular(2093, "930004", 4, 0D)
        Assert.Empty(Linhas(930003, 4))
        Assert.Equal(112.5D, Linhas(930004, 4)(10))
    End Sub

    ' The year's due dates split each tributo of the calculation into equal instalments; instalment
    ' 0 is the single payment of the whole. The carnê's cover then prints for the business.
    <Fact>
    Public Sub FinancialInstalmentsSplitTheCalculation()
        Tabelas()
        Empresa(930005, "AUTONOMO", "2090-01-10", "4/10/1")
        DatabaseFixture.Scalar("INSERT INTO tb_vencimento (exercicio, cod_sistema, qtd_parcela, vencto1, vencto2, vencto_unica, desconto_unica, vlr_expediente, vlr_expediente_finan) " &
                               "VALUES (2093, 4, 2, '2093-03-10', '2093-04-10', '2093-03-10', 10, 5, 0)")
        Dim calc As New dbCalculoIssTx
        calc.Calcular(2093, "930005", 4, calc.BuscaExpediente(2093, 4))
        Assert.Equal("", calc.GerarFinanceiro(2093, 4, "930005"))
        Assert.Equal(155D, CDec(DatabaseFixture.Scalar("SELECT valor FROM tb_cadastro_financeiro WHERE sistema = 4 AND seqsistema = 930005 AND ano = 2093 AND parcela = 0")))
        Assert.Equal(77.5D, CDec(DatabaseFixture.Scalar("SELECT valor FROM tb_cadastro_financeiro WHERE sistema = 4 AND seqsistema = 930005 AND ano = 2093 AND parcela = 2")))
        Assert.Equal(2.5D, CDec(DatabaseFixture.Scalar("SELECT valor FROM tb_cadastro_financeiro_seq WHERE sistema = 4 AND seqsistema = 930005 AND ano = 2093 AND parcela = 1 AND tributo = 99")))
        Assert.Equal(10D, New dbImpressaoIssTx().VerificaDesconto(2093, 4))
        ' Emissão de Carnê, Recibo / Capa, by a collection type of the arrecadação standard: the business's cover.
        DatabaseFixture.Scalar("INSERT INTO tb_cadbanc (banco, agencia, conta, descricao) VALUES ('001', '1234', '5678', 'BANCO FISC');" &
                               "INSERT INTO tb_tipo_arrecadacao (codigo, banco, tipo, convenio_cedente, carteira, agencia, conta, segmento, recebe_aposvencto, inativo, nome) " &
                               "SELECT 93, max(id), 'Arrecadação', '1234', '', '1234', '5678', '1', 'N', 'N', 'FISC TESTE' FROM tb_cadbanc WHERE descricao = 'BANCO FISC'")
        Dim tipo = CInt(DatabaseFixture.Scalar("SELECT id FROM tb_tipo_arrecadacao WHERE nome = 'FISC TESTE'"))
        Dim f = Forms.FrmImpressaoIssTx
        f.Show()
        f.TxtExercicio.Text = "2093"
        f.TxtCadastro.Text = "930005"
        f.TxtCadastroFinal.Text = "930005"
        f.CmbModulo.SelectedIndex = 1
        f.CmbModo.SelectedIndex = 0
        NoImpressorDeBoletos(tipo)
        StiReport.LastRenderedText = ""
        f.Button1.PerformClick()
        Assert.Contains("CARNÊ DO ISS / TAXAS 2093", StiReport.LastRenderedText)
        Assert.Contains("Cadastro: 930005 - EMPRESA 930005", StiReport.LastRenderedText)
        ' Instalment 1 paid: removing the unpaid ones keeps its tax lines.
        DatabaseFixture.Scalar("UPDATE tb_cadastro_financeiro SET pagamento = '2093-03-10' WHERE sistema = 4 AND seqsistema = 930005 AND ano = 2093 AND parcela = 1")
        CadSis.WkEncerrado = Nothing
        calc.DeletaFinanceiro(4, 930005, 2093, 0, 0, 0, 0)
        Assert.Equal(2, CInt(DatabaseFixture.Scalar("SELECT count(*) FROM tb_cadastro_financeiro_seq WHERE sistema = 4 AND seqsistema = 930005 AND ano = 2093 AND parcela = 1")))
    End Sub

    ' The conferência report lists each business's calculated lines with its total.
    <Fact>
    Public Sub CalculationCheckReportTotalsEachBusiness()
        Tabelas()
        Empresa(930006, "AUTONOMO", "2090-01-10", "4/10/1", "4/11/2")
        Dim calc As New dbCalculoIssTx
        calc.Calcular(2093, "930006", 4, 0D)
        StiReport.LastRenderedText = ""
        Dim f As New FrmRelConferenciaISSTX
        f.Show()
        f.TxtExercicio.Text = "2093"
        f.CmbModulo.SelectedIndex = 2
        f.Button1.PerformClick()
        Dim texto = StiReport.LastRenderedText
        Assert.Contains("Cadastro 930006 - EMPRESA 930006", texto)
        Assert.Contains("Total do cadastro: 157,00", texto)
    End Sub

    ' Vencto Opcional on a business whose instalments were generated: confirmed with the day's
    ' release code, the screen generates them again on the dates typed (May and June).
    <Fact>
    Public Sub OptionalDueDatesReplaceTheGeneratedInstalments()
        Tabelas()
        Empresa(930008, "AUTONOMO", "2090-01-10", "4/10/1")
        DatabaseFixture.Scalar("INSERT INTO tb_vencimento (exercicio, cod_sistema, qtd_parcela, vencto1, vencto2, vencto_unica, desconto_unica, vlr_expediente, vlr_expediente_finan) " &
                               "VALUES (2093, 4, 2, '2093-03-10', '2093-04-10', '2093-03-10', 10, 5, 0)")
        Dim calc As New dbCalculoIssTx
        calc.Calcular(2093, "930008", 4, 5D)
        calc.GerarFinanceiro(2093, 4, "930008")
        CadSis.WkEncerrado = Nothing
        Dim f = Forms.FrmCalculoIssTx
        f.Show()
        f.TxtExercicio.Text = "2093"
        f.TxtCadastro.Text = "930008"
        f.CmbModulo.SelectedIndex = 1
        f.Button1.PerformClick()
        f.TxtQtdParcela.Value = 2
        f.TxtVencimento1.Text = "10/05/2093"
        f.TxtVencimento2.Text = "10/06/2093"
        Dim avisos = Caixas(Sub() f.Button2.PerformClick(), DialogResult.Yes, DialogResult.Yes, DialogResult.OK)
        Assert.Equal("Geração do Financeiro com Sucesso!", avisos.Last())
        Assert.Equal(#5/10/2093#, CDate(DatabaseFixture.Scalar("SELECT vencimento FROM tb_cadastro_financeiro WHERE sistema = 4 AND seqsistema = 930008 AND ano = 2093 AND parcela = 1")))
        f.Close()
    End Sub

    ' Licences are numbered per year; one of each type may share a holder's code, and one taken out
    ' of force no longer counts but keeps its number.
    <Fact>
    Public Sub LicencesAreNumberedPerYearAndCheckedByType()
        Dim db As New dbFiscalAlvara
        Dim tela = Global.Arrecadacao.My.MyProject.Forms.FrmFiscalAlvara
        tela.CmbTipo.SelectedIndex = 0
        Assert.Equal("1", db.Gravar(2093, "", 930001, #12/31/2093#, "", 0, "08:00", "18:00", "", "", "", "", "", ""))
        Assert.Equal("2", db.Gravar(2093, "", 930001, #7/15/2093#, "FEIRA", 1, "", "", "", "", "", "", "", ""))
        Assert.Equal("1", db.Gravar(2093, "1", 930001, #11/30/2093#, "RENOVADO", 0, "08:00", "17:00", "", "", "", "", "", ""))
        Assert.Equal(1, db.VerificaChave(2093, 930001))
        tela.CmbTipo.SelectedIndex = 1
        Assert.Equal(1, db.VerificaChave(2093, 930001))
        Assert.Equal(0, db.VerificaChave(2093, 930002))
        db.DeletaRegistro(2093, 2, 930001)
        Assert.Equal(0, db.VerificaChave(2093, 930001))
        Assert.Equal("3", db.Gravar(2093, "", 930002, #12/31/2093#, "", 1, "", "", "", "", "", "", "", ""))
        Assert.Equal(#11/30/2093#, CDate(DatabaseFixture.Scalar("SELECT validade FROM tb_fiscal_alvara WHERE exercicio = 2093 AND numero_alvara = 1")))
    End Sub

    ' A "definitivo" licence needs, valid on its date, every document its business's CNAE codes
    ' require.
    <Fact>
    Public Sub LicenceNeedsTheDocumentsOfTheBusinessCnae()
        DatabaseFixture.Scalar("INSERT INTO tb_cadastro_fiscal_cnae (cadastro, cnae) VALUES (930007, '9399999')")
        DatabaseFixture.Scalar("INSERT INTO tb_cnae_fiscal_documentos (cnae, codigo_tipodocumento) VALUES ('9399999', 93)")
        Dim db As New dbFiscalAlvara
        Assert.Equal("N", db.VerificaCnaeAlvara(930007, #12/31/2093#))
        Dim docs As New dbFiscalDocumentosAlvara
        Assert.Equal("", docs.Gravar(2093, 930007, 93, #6/30/2093#, "LICENCA", ""))
        Assert.Equal("N", db.VerificaCnaeAlvara(930007, #12/31/2093#))
        Assert.Equal("S", db.VerificaCnaeAlvara(930007, #6/30/2093#))
        Assert.Equal("S", db.VerificaCnaeAlvara(930008, #12/31/2093#))
        ' Generation numbers from 1 again when every licence of the year was deleted.
        DatabaseFixture.Scalar("INSERT INTO tb_fiscal_alvara (exercicio, numero_alvara, cadastro, data_exclusao) VALUES (2093, 1, 930007, GETDATE())")
        Assert.Equal("", New dbFiscalGeracaoAlvara().Gravar(2093, 930008, #12/31/2093#, "", 0, "", "", "", "", "", "", "", ""))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("SELECT numero_alvara FROM tb_fiscal_alvara WHERE cadastro = 930008")))
    End Sub

    ' A new document type is saved with no old code; the businesses' CNAE codes stay as they are.
    <Fact>
    Public Sub NewDocumentTypeLeavesTheCnaeCodes()
        DatabaseFixture.Scalar("INSERT INTO tb_cadastro_fiscal_cnae (cadastro, cnae) VALUES (930009, '')")
        Call New dbFiscalTipoDocumento().Gravar("939", "ALVARA SANITARIO", "")
        Assert.Equal("ALVARA SANITARIO", DatabaseFixture.Scalar("SELECT descricao FROM tb_fiscal_tipodocumento WHERE codigo = 939"))
        Assert.Equal("", DatabaseFixture.Scalar("SELECT cnae FROM tb_cadastro_fiscal_cnae WHERE cadastro = 930009"))
    End Sub

    ' The area values step by year, then by code as a number: after code 9 comes code 10.
    <Fact>
    Public Sub AreaValuesStepFromNineToTen()
        DatabaseFixture.Scalar("INSERT INTO tb_fiscal_valor_area (exercicio, codigo, descricao) VALUES (2093, 9, 'NOVE'); INSERT INTO tb_fiscal_valor_area (exercicio, codigo, descricao) VALUES (2093, 10, 'DEZ')")
        Dim db As New dbFiscalValorArea
        db.moveproximo(2093, 9)
        Assert.Equal("DEZ", Global.Arrecadacao.My.MyProject.Forms.FrmFiscalValorArea.txtDescricao.Text)
        db.moveanterior(2093, 10)
        Assert.Equal("NOVE", Global.Arrecadacao.My.MyProject.Forms.FrmFiscalValorArea.txtDescricao.Text)
    End Sub

    ' The licence's payment guide is a sundry-revenue guide found again by its text.
    <Fact>
    Public Sub LicenceGuideIsFoundByItsText()
        Dim db As New dbFiscalAlvara
        Const Texto = "TESTE FISC alvara 2093 N.º 1"
        Assert.Equal(0, db.VerificaGuiaDiversa(Texto))
        Dim guia = db.GravarGuiaDiversa(Now, 1, 80D, Texto, #3/10/2093#, 1)
        db.GravarGuiaDiversaItens(guia, 10, 80D)
        Assert.Equal(1, db.VerificaGuiaDiversa(Texto))
        Assert.Equal(guia, db.VerificaNumeroGuiaDiversa(Texto))
        Assert.Equal(80D, CDec(DatabaseFixture.Scalar("SELECT valor FROM tb_receitas_diversas_tributos WHERE numero_guia = " & guia)))
    End Sub

    ' The bulk licence print hands the ticked licences to the licence report, which prints each.
    <Fact>
    Public Sub TickedLicencesPrintTogether()
        DatabaseFixture.Scalar("INSERT INTO tb_logradouro (codigo, tipo, nome) VALUES (93001, 'RUA', 'DAS PALMEIRAS')")
        DatabaseFixture.Scalar("INSERT INTO tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, cpfcnpj, logradouro, cidade, uf) " &
                               "VALUES (930009, 1, 'PADARIA TESTE', '11222333000181', 93001, 3509502, 35)")
        Dim db As New dbFiscalAlvara
        db.Gravar(2093, "", 930009, #12/31/2093#, "", 0, "", "", "", "", "", "", "", "")
        db.Gravar(2093, "", 930009, #12/31/2093#, "", 0, "", "", "", "", "", "", "", "")
        Dim ids = DatabaseFixture.Scalar("SELECT MIN(id) FROM tb_fiscal_alvara WHERE exercicio = 2093") & " " & DatabaseFixture.Scalar("SELECT MAX(id) FROM tb_fiscal_alvara WHERE exercicio = 2093")
        Dim p = ids.Split(" "c)
        StiReport.LastRenderedText = ""
        Dim rel = Global.Arrecadacao.My.MyProject.Forms.FrmRelRespEmissaoAlvara
        rel.Show()
        rel.TxtExercicio.Text = ""
        rel.TxtNumeroAlvara.Text = ""
        rel.TxtTipoAlvara.Text = "0"
        rel.TxtId.Text = " tb_fiscal_alvara.id = " & p(0) & " or tb_fiscal_alvara.id = " & p(1)
        rel.Button1.PerformClick()
        Dim texto = StiReport.LastRenderedText
        Assert.Contains("N.º 1/2093", texto)
        Assert.Contains("N.º 2/2093", texto)
        Assert.Contains("Razão Social: PADARIA TESTE", texto)
    End Sub

    ' Offices approved from the web portal are found by CPF or CNPJ; an empty document finds none.
    <Fact>
    Public Sub OfficesAreFoundByCpfOrCnpj()
        Dim db As New dbEscritorio_Fiscal
        db.Gravar(9301, "CONTABIL UM", "52998224725", "", "", "RUA A", "1", "CENTRO", "", 0, 0, "", "", "", Nothing, "", "", "x")
        db.Gravar(9302, "CONTABIL DOIS", "", "", "11444777000161", "RUA B", "2", "CENTRO", "", 3509502, 35, "", "", "", "19999", "", "", "y")
        Assert.Equal(9301, db.BuscarEscritorioCodigo("52998224725", ""))
        Assert.Equal(9302, db.BuscarEscritorioCodigo("", "11444777000161"))
        Assert.Equal(0, db.BuscarEscritorioCodigo("", ""))
        Assert.True(db.codigoautomatico() >= 9303)
        Assert.Equal(35, CInt(DatabaseFixture.Scalar("SELECT uf FROM tb_escritorio_fiscal WHERE codigo = 9302")))
    End Sub

End Class
