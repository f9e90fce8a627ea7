Imports Arrecadacao

''' <summary>
''' The business register (FrmCadastro_Fiscal) and its registration receipt (see
''' FiscalTests.vb for the clean-up). Business 930001-930008, taxpayer 9301, street 93001.
''' </summary>
Partial Public Class FiscalTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Runs a job, closing each message box as it opens with the next answer (No when none is left) and giving an InputBox the day's release code; returns their texts.</summary>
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
                    ElseIf f.GetType Is GetType(Form) AndAlso f.AcceptButton IsNot Nothing Then
                        f.Controls.OfType(Of TextBox).First().Text = CStr(Now.Day * 9512)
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

    Private Shared Sub Cadastros()
        DatabaseFixture.Scalar("DELETE FROM tb_contribuinte WHERE codigo = 9301; DELETE FROM tb_cnae_fiscal WHERE codigo IN ('9399999', '9399998'); " &
                               "INSERT INTO tb_contribuinte (codigo, nome, cnpj) VALUES (9301, 'COMERCIAL FISC TESTE LTDA', '11444777000161'); " &
                               "INSERT INTO tb_logradouro (codigo, tipo, nome, bairro, cep) VALUES (93001, 'RUA', 'RUA DO COMERCIO FISC', 'CENTRO', '13000-000'); " &
                               "INSERT INTO tb_cnae_fiscal (codigo, descricao) VALUES ('9399999', 'ATIVIDADE FISC A'), ('9399998', 'ATIVIDADE FISC B')")
    End Sub

    ' The register job: a business without its street is refused, then saved with its two CNAE
    ' codes and loaded back; a second business under the same number is refused.
    <Fact>
    Public Sub BusinessIsRegisteredWithItsCnaes()
        Cadastros()
        Dim f = Forms.FrmCadastro_Fiscal
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtCadastro.Text = "930001"
        f.CmbContribuinte.SelectedValue = 9301
        Assert.Equal("9301", f.TxtContribuinte.Text)
        f.TxtRazaoSocial.Text = "COMERCIAL FISC TESTE LTDA"
        f.CmbPessoa.Text = "J - Jurídica"
        f.TxtCpfCnpj.Text = "11444777000161"
        f.TxtData_Abertura.Text = "10/02/2093"
        f.TxtArea_Predio.Text = "120"
        f.CmbRegime.Text = "FIXO ANUAL"
        f.CmbNotaEletronica.Text = "Sim"
        Assert.Equal({"Logradouro Obrigatório!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TabControl1.SelectedTab = f.TabPage2
        For Each cnae In {"9399999", "9399998"}
            f.cmbCNAE.SelectedValue = cnae
            f.btnCNAEAdd.PerformClick()
        Next
        f.cmbCNAE.SelectedValue = "9399999"
        Assert.Equal({"CNAE já incluído!"}, Caixas(Sub() f.btnCNAEAdd.PerformClick()))
        f.TabControl1.SelectedTab = f.TabPage1
        f.CmbLogradouro.SelectedValue = 93001
        Assert.Equal("CENTRO", f.TxtBairro.Text)
        Assert.Empty(Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal("COMERCIAL FISC TESTE LTDA", DatabaseFixture.Scalar("SELECT razaosocial FROM tb_cadastro_fiscal WHERE cadastro = 930001"))
        Assert.Equal(2, CInt(DatabaseFixture.Scalar("SELECT count(*) FROM tb_cadastro_fiscal_cnae WHERE cadastro = 930001")))

        ' The codes typed in their boxes choose the taxpayer and the street.
        f.BtNovo.PerformClick()
        f.TxtCadastro.Text = "930001"
        f.TxtContribuinte.Focus()
        f.TxtContribuinte.Text = "9301"
        f.TxtLogradouro.Focus()
        f.TxtLogradouro.Text = "93001"
        f.TxtNumero.Focus()
        Assert.Equal("COMERCIAL FISC TESTE LTDA", f.CmbContribuinte.Text)
        Assert.Equal("RUA DO COMERCIO FISC", f.CmbLogradouro.Text)
        f.TxtCpfCnpj.Text = "52998224725"
        f.CmbPessoa.Text = "F - Física"
        f.TxtData_Abertura.Text = "10/02/2093"
        f.TxtArea_Predio.Text = "0"
        f.CmbRegime.Text = "FIXO ANUAL"
        f.CmbNotaEletronica.Text = "Não"
        Assert.Equal({"Registro Duplicado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.BtCancela.PerformClick()

        Call (New dbCadastro_Fiscal).Carregar(930001)
        Assert.Equal("11444777000161", f.TxtCpfCnpj.Text)
        Assert.Equal("93001", f.TxtLogradouro.Text)
        Assert.Equal(2, f.GridCNAE.RowCount)
        f.Close()
    End Sub

    ' Importing the address of an individual taxpayer (CPF, no CNPJ) brings the CPF.
    <Fact>
    Public Sub AddressImportFromAnIndividualBringsTheCpf()
        Cadastros()
        DatabaseFixture.Scalar("UPDATE tb_contribuinte SET cpf = '52998224725', cnpj = NULL WHERE codigo = 9301")
        Dim f = Forms.FrmCadastro_Fiscal
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbContribuinte.SelectedValue = 9301
        f.Button4.PerformClick()
        Assert.Equal("52998224725", f.TxtCpfCnpj.Text)
        f.Close()
    End Sub

    ' The registration receipt prints the business chosen, with its CNAE codes.
    <Fact>
    Public Sub RegistrationReceiptPrintsTheBusinessAndItsCnaes()
        Cadastros()
        Empresa(930002, "FIXO ANUAL", "2093-03-01")
        DatabaseFixture.Scalar("UPDATE tb_cadastro_fiscal SET logradouro = 93001, razaosocial = 'RECIBO FISC LTDA' WHERE cadastro = 930002; " &
                               "INSERT INTO tb_cadastro_fiscal_cnae (cadastro, cnae) VALUES (930002, '9399998')")
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        Dim f = Forms.FrmRelComprovanteInscricao
        f.Show()
        f.TxtCadastro.Text = "930002"
        f.btnImprimir.PerformClick()
        Dim texto = Stimulsoft.Report.StiReport.LastRenderedText
        Assert.Contains("RECIBO FISC LTDA", texto)
        Assert.Contains("RUA DO COMERCIO FISC", texto)
        Assert.Contains("ATIVIDADE FISC B", texto)
        f.Close()
    End Sub

    ' A business's building area reads back as it was saved (50,00), so an edit and save keep it.
    <Fact>
    Public Sub BuildingAreaKeepsItsValueThroughEditAndSave()
        Cadastros()
        DatabaseFixture.Scalar("INSERT INTO tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, pessoa, cpfcnpj, logradouro, regime, notaeletronica, area_predio) " &
                               "VALUES (930003, 9301, 'AREA FISC LTDA', 'J - Jurídica', '11444777000161', 93001, 'FIXO ANUAL', 'Sim', 50)")
        Dim f = Forms.FrmCadastro_Fiscal
        f.Show()
        Call (New dbCadastro_Fiscal).Carregar(930003)
        Assert.Equal("50,00", f.TxtArea_Predio.Text)
        f.BtAlterar.PerformClick()
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal(50D, CDec(DatabaseFixture.Scalar("SELECT area_predio FROM tb_cadastro_fiscal WHERE cadastro = 930003")))
        f.Close()
    End Sub

    ' Deleting one of two businesses under the same CNPJ keeps the service items, which are kept
    ' by CNPJ, for the other.
    <Fact>
    Public Sub DeletingOneOfTwoBusinessesOfACnpjKeepsItsServiceItems()
        Cadastros()
        DatabaseFixture.Scalar("DELETE FROM tb_itens_prestador WHERE cpfcnpj = '11444777000161'; " &
                               "INSERT INTO tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, pessoa, cpfcnpj, logradouro, regime, notaeletronica, area_predio) VALUES " &
                               "(930003, 9301, 'PRIMEIRA FISC LTDA', 'J - Jurídica', '11444777000161', 93001, 'FIXO ANUAL', 'Sim', 0), (930004, 9301, 'SEGUNDA FISC LTDA', 'J - Jurídica', '11444777000161', 93001, 'FIXO ANUAL', 'Sim', 0); " &
                               "INSERT INTO tb_itens_prestador (cpfcnpj, item) VALUES ('11444777000161', '0701')")
        Dim f = Forms.FrmCadastro_Fiscal
        f.Show()
        Call (New dbCadastro_Fiscal).Carregar(930003)
        Caixas(Sub() f.BtExcluir.PerformClick(), DialogResult.Yes)
        Assert.Equal(0, CInt(DatabaseFixture.Scalar("SELECT count(*) FROM tb_cadastro_fiscal WHERE cadastro = 930003")))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("SELECT count(*) FROM tb_itens_prestador WHERE cpfcnpj = '11444777000161'")))
        DatabaseFixture.Scalar("DELETE FROM tb_itens_prestador WHERE cpfcnpj = '11444777000161'")
        f.Close()
    End Sub

    ' Alterar, then an item the business already has (ISS 0701) chosen again and Incluir: its own
    ' line is replaced and the business's other item (fee 10, the grid's current line) stays.
    <Fact>
    Public Sub ItemIncludedAgainReplacesItsOwnLine()
        Cadastros()
        Tabelas()
        DatabaseFixture.Scalar("INSERT INTO tb_tributos (exercicio, sistema, tributo, descricao) VALUES (2093, 3, 5, 'ISS FISC'); " &
                               "INSERT INTO tb_sistemas (codigo, descricao) SELECT 3, 'ISS' WHERE NOT EXISTS (SELECT 1 FROM tb_sistemas WHERE codigo = 3)")
        DatabaseFixture.Scalar("INSERT INTO tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, pessoa, cpfcnpj, logradouro, regime, notaeletronica, area_predio) " &
                               "VALUES (930004, 9301, 'ITENS FISC LTDA', 'J - Jurídica', '11444777000161', 93001, 'FIXO ANUAL', 'Sim', 0); " &
                               "INSERT INTO tb_cadastro_fiscal_receitas (cadastro, sistema, cod_tributo, item_atividade, calculo_piso) VALUES (930004, 4, 10, '1', 0), (930004, 3, 5, '0701', 0)")
        Dim f = Forms.FrmCadastro_Fiscal
        f.Show()
        Call (New dbCadastro_Fiscal).Carregar(930004)
        f.BtAlterar.PerformClick()
        f.CmbSistema.SelectedValue = 3
        f.CmbTributo.SelectedValue = 5
        f.CmbItem.SelectedValue = "0701"
        f.BtIncluirRec.PerformClick()
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("SELECT count(*) FROM tb_cadastro_fiscal_receitas WHERE cadastro = 930004 AND cod_tributo = 10")))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("SELECT count(*) FROM tb_cadastro_fiscal_receitas WHERE cadastro = 930004 AND cod_tributo = 5")))
        f.Close()
    End Sub

    ' Próximo after the next business was edited (PostgreSQL writes the row anew at the end of the
    ' table) lands on it, as SQL Server reads the register in the order of its key.
    <Fact>
    Public Sub NextAfterAnEditLandsOnTheFollowingBusiness()
        For Each cadastro In {930006, 930007, 930008}
            Empresa(cadastro, "FIXO ANUAL", "2093-03-01")
        Next
        DatabaseFixture.Scalar("UPDATE tb_cadastro_fiscal SET razaosocial = 'EMPRESA ALTERADA' WHERE cadastro = 930007")
        Dim f = Forms.FrmCadastro_Fiscal
        f.Show()
        Call (New dbCadastro_Fiscal).MoveProximo(930006)
        Assert.Equal("930007", f.TxtCadastro.Text)
        Assert.Equal("EMPRESA ALTERADA", f.TxtRazaoSocial.Text)
        f.Close()
    End Sub

    ' Relatórios > Cadastros with no code range lists every business, one without an exemption
    ' type (code 0, as Via Rápida imports them) among them.
    <Fact>
    Public Sub RegisterReportWithoutARangeListsTheBusinesses()
        Empresa(930004, "FIXO ANUAL", "2093-03-01")
        Empresa(930005, "FIXO ANUAL", "2093-03-01")
        DatabaseFixture.Scalar("UPDATE tb_cadastro_fiscal SET codigo_isencao = 0 WHERE cadastro = 930005")
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        Dim f = Forms.FrmRelCadastroFiscal
        f.Show()
        f.cmbTodas.Checked = True
        f.Button1.PerformClick()
        Assert.Contains("Cadastro 930004 - EMPRESA 930004", Stimulsoft.Report.StiReport.LastRenderedText)
        Assert.Contains("Cadastro 930005 - EMPRESA 930005", Stimulsoft.Report.StiReport.LastRenderedText)
        f.Close()
    End Sub

End Class
