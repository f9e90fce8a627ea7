Imports Arrecadacao

''' <summary>
''' The CNAE, service item, lawsuit and Pix conversions of FrmConversao and the
''' web passwords and web invoices of FrmConversaoNota, each screen opened through MdiPrincipal's
''' routine as the menu opens it after its release password. Codes 9800-9899.
''' </summary>
Partial Public Class ConversaoTests

    Private Shared Function Conversao() As FrmConversao
        Return Abrir(Sub(m) m.Conversao(), Function() Global.Arrecadacao.My.MyProject.Forms.FrmConversao)
    End Function

    Private Shared Function ConversaoNota() As FrmConversaoNota
        Return Abrir(Sub(m) m.ConversaoNota(), Function() Global.Arrecadacao.My.MyProject.Forms.FrmConversaoNota)
    End Function

    ''' <summary>
    ''' Opens a screen through MdiPrincipal's routine, as its menu item does; the main window is not
    ''' shown here, so that child is closed and the screen shown (and its buttons clicked) on its own.
    ''' </summary>
    Private Shared Function Abrir(Of T As Form)(rotina As Action(Of MdiPrincipal), tela As Func(Of T)) As T
        Dim m = Global.Arrecadacao.My.MyProject.Forms.MdiPrincipal
        rotina(m)
        Assert.Same(m, tela().MdiParent)
        tela().Close()
        tela().Show()
        Return tela()
    End Function

    ''' <summary>Runs the given SQL and its own cleanup around a test.</summary>
    Private Shared Sub ComDados(sql As String, teste As Action)
        LimparC()
        Try
            If sql <> "" Then DatabaseFixture.Scalar(sql)
            teste()
        Finally
            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is FrmConversao OrElse TypeOf x Is FrmConversaoNota).ToList
                f.Close()
            Next
            LimparC()
        End Try
    End Sub

    ' CNAE: an active CNAE of the other system whose name is a known full code is linked to the
    ' register (a short code or an inactive one is not); the main one becomes the main activity.
    <Fact>
    Public Sub CnaesAndMainActivityAreConverted()
        ComDados("insert into tb_cadastro_fiscal (cadastro) values (9801), (9802);" &
            " insert into tb_cnae_fiscal (codigo, descricao) values ('9800101', 'CNAE CONV UM'), ('98002', 'CNAE CONV CURTO');" &
            " insert into [_Contribuinte-Cnae] (CodigoContribuinte, nome, principal, ativo) values (9801, 'CNAE CONV UM', 1, 1), (9802, 'CNAE CONV CURTO', 1, 1), (9802, 'CNAE CONV UM', 0, 0)",
            Sub()
                Dim f = Conversao()
                Assert.Equal({"fim"}, Executar(f.Button33))
                Assert.Equal({"fim"}, Executar(f.Button36))
                f.Close()
                Assert.Equal("9801-9800101", Lista("select cast(cadastro as varchar(10)) + '-' + cnae from tb_cadastro_fiscal_cnae where cadastro between 9800 and 9899"))
                Assert.Equal("CNAE CONV UM CNAE CONV CURTO", Lista("select atividade_principal from tb_cadastro_fiscal where cadastro in (9801, 9802) order by cadastro"))
            End Sub)
    End Sub

    ' Atividades: each active service of a provider becomes its item; each service becomes one
    ' service of the web list; then (Nota ver Local) a dotted item takes the four-digit form and
    ' its rate reaches the web list.
    <Fact>
    Public Sub ServiceItemsAndRatesAreConverted()
        Dim exercicio = CadSis.WkExercicio
        ComDados("insert into [_Contribuinte-AtividadeEconomica] (ativo, CodigoContribuinte, cpfcnpj, item, nome) values" &
            " (1, 9811, '98000000000111', '9801', 'SERVICO CONV UM'), (1, 9812, '98000000000112', '9801', 'SERVICO CONV UM'), (0, 9813, '98000000000113', '9802', 'SERVICO CONV INATIVO');" &
            " insert into tb_itens_prestador (cpfcnpj, item, aliquota) values ('98000000000114', '9.81', 3.5);" &
            " insert into web_tb_servico (grupo, subitemlista, exercicio) values (9, 981, 2022)",
            Sub()
                Dim f = Conversao()
                Assert.Equal({"fim"}, Executar(f.Button34))
                Assert.Equal({"fim"}, Executar(f.Button35))
                f.Close()
                Assert.Equal("98000000000111-9801-95 98000000000112-9801-95", Lista("select cpfcnpj + '-' + item + '-' + cast(usuario as varchar(5)) from tb_itens_prestador where cpfcnpj like '980000000001%' and data_inclusao = cast(getdate() as date) order by cpfcnpj"))
                Assert.Equal("9801 SERVICO CONV UM 2022", Lista("select cast(subitemlista as varchar(5)) + ' ' + DescItemLista + ' ' + cast(exercicio as varchar(5)) from web_tb_servico where grupo = 9801"))
                CadSis.WkExercicio = 2022
                Dim n = ConversaoNota()
                Assert.Equal({"final da operacao!"}, Executar(n.Button3))
                n.Close()
                Assert.Equal("0981", DatabaseFixture.Scalar("select item from tb_itens_prestador where cpfcnpj = '98000000000114'"))
                Assert.Equal(3.5D, CDec(DatabaseFixture.Scalar("select aliquota from web_tb_servico where subitemlista = 981 and exercicio = 2022")))
            End Sub)
        CadSis.WkExercicio = exercicio
    End Sub

    ' Processos: a lawsuit without debts takes those of its certificate (one reversed is left);
    ' then a debt held by an active instalment plan brings the plan's own debt into the lawsuit.
    <Fact>
    Public Sub LawsuitsTakeTheirCertificateAndPlanDebts()
        ComDados("set identity_insert tb_processo on; insert into tb_processo (najuizamento, ano_certidao, n_certidao, data_extorno) values (9801, 2044, 9801, null), (9802, 2044, 9802, '2044-05-01'); set identity_insert tb_processo off;" &
            " set identity_insert tb_parcelamento on; insert into tb_parcelamento (id, sistema, cadastro, cddivida_parc, cdsubdivida_parc) values (9801, 2, 9801, 98, 1); set identity_insert tb_parcelamento off;" &
            " insert into tb_parcelamento_det (id, sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida) values (9801, 2, 9801, 2044, 1, 1, 0, 0);" &
            " insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, ano_certidao, numero_certidao) values" &
            " (9801, 2, 9801, 2044, 1, 1, 0, 0, 100, 2044, 9801), (9801, 2, 9802, 2044, 1, 1, 0, 0, 70, 2044, 9802), (9801, 2, 9801, 2044, 1, 1, 98, 1, 50, null, null), (9801, 2, 9801, 2044, 2, 2, 98, 1, 50, null, null)",
            Sub()
                Dim f = Conversao()
                Assert.Equal({"fim"}, Executar(f.Button47))
                Assert.Equal("0-0-1-100,00", Processo(9801))
                Assert.Equal({"fim"}, Executar(f.Button42))
                f.Close()
                Assert.Equal("0-0-1-100,00 98-1-1-50,00 98-1-2-50,00", Processo(9801))
                Assert.Equal("", Processo(9802))
            End Sub)
    End Sub

    ' Two lawsuits with debts in one active plan both take the plan's own debt.
    <Fact>
    Public Sub LawsuitsSharingAPlanBothTakeItsDebt()
        ComDados("insert into tb_processo_parcelas (najuizamento, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor_parcela) values (9803, 2, 9803, 2044, 1, 1, 0, 0, 100), (9804, 2, 9804, 2044, 1, 1, 0, 0, 70);" &
            " set identity_insert tb_parcelamento on; insert into tb_parcelamento (id, sistema, cadastro, cddivida_parc, cdsubdivida_parc) values (9801, 2, 9803, 98, 1); set identity_insert tb_parcelamento off;" &
            " insert into tb_parcelamento_det (id, sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida) values (9801, 2, 9803, 2044, 1, 1, 0, 0), (9801, 2, 9804, 2044, 1, 1, 0, 0);" &
            " insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor) values (9801, 2, 9803, 2044, 1, 1, 98, 1, 50)",
            Sub()
                Dim f = Conversao()
                Assert.Equal({"fim"}, Executar(f.Button42))
                f.Close()
                Assert.Equal("0-0-1-100,00 98-1-1-50,00", Processo(9803))
                Assert.Equal("0-0-1-70,00 98-1-1-50,00", Processo(9804))
            End Sub)
    End Sub

    Private Shared Function Processo(najuizamento As Integer) As String
        Return Lista("select cast(cddivida as varchar(5)) + '-' + cast(cdsubdivida as varchar(5)) + '-' + cast(parcela as varchar(5)) + '-' + replace(cast(valor_parcela as varchar(20)), '.', ',') from tb_processo_parcelas where najuizamento = " & najuizamento & " order by cddivida, parcela")
    End Function

    ' Pix: each collection bar code without Pix gets the copy-and-paste code that the bank (its
    ' stand-in) returns for its value and due date, through collection type 11.
    <Fact>
    Public Sub CollectionBarCodesGetTheirPix()
        Dim hostAntes = GetSetting("BWarrecadacao", "Padrao", "host_internet", "")
        SaveSetting("BWarrecadacao", "Padrao", "host_internet", "127.0.0.1")
        Using bancos As New BancosNoAr
            Dim url = "http://127.0.0.1:" & bancos.Porta & "/"
            ComDados("insert into tb_cadbanc (banco, descricao) values ('001', 'BB CONV'); delete from tb_tipo_arrecadacao where id = 11;" &
                " set identity_insert tb_tipo_arrecadacao on; insert into tb_tipo_arrecadacao (id, banco, tipo, convenioPix, chaveAleatoria, clientId, clientSecret, tokenEndpoint, urlApi, appKey)" &
                " select 11, id, 'Arrecadação', '98001', 'chave-conv', 'conv-9801', 'segredo', '" & url & "oauth/token', '" & url & "pix-bb/v1/arrecadacao-qrcodes?gw-dev-app-key=', 'app-key' from tb_cadbanc where descricao = 'BB CONV'; set identity_insert tb_tipo_arrecadacao off;" &
                " insert into tb_codigo_barras (cadastro, nparcela, codigobarras, tipoParcela, urlPix) values ('9801', '1', '81690000001234500012046123100000000000009801', 1, null), ('9802', '1', '81690000000500000012046123100000000000009802', 1, 'pago')",
                Sub()
                    Dim f = Conversao()
                    Assert.Empty(Executar(f.Button46))
                    f.Close()
                    Dim pix = CStr(DatabaseFixture.Scalar("select urlPix from tb_codigo_barras where cadastro = '9801'"))
                    Assert.StartsWith("000201", pix)
                    Assert.Contains("5406123.45", pix)
                    Assert.Equal("pago", DatabaseFixture.Scalar("select urlPix from tb_codigo_barras where cadastro = '9802'"))
                End Sub)
        End Using
        SaveSetting("BWarrecadacao", "Padrao", "host_internet", hostAntes)
    End Sub

    ' Senhas web: a register that issues electronic invoices gives its taxpayer the first four
    ' digits of its document as web password (one already set stays) and invoice rights.
    <Fact>
    Public Sub InvoiceIssuersGetTheirWebPassword()
        ComDados("insert into tb_contribuinte (codigo, nome, senha) values (9821, 'CONV SEM SENHA', null), (9822, 'CONV COM SENHA', 'xyz');" &
            " insert into tb_cadastro_fiscal (cadastro, contribuinte, cpfcnpj, notaeletronica) values (9821, 9821, '98000000000121', 'Sim'), (9822, 9822, '98000000000122', 'Sim')",
            Sub()
                Dim f = ConversaoNota()
                Assert.Equal({"Conversão Gerada com Sucesso!"}, Executar(f.Button27))
                f.Close()
                Assert.Equal("9800 xyz", Lista("select senha from tb_contribuinte where codigo in (9821, 9822) order by codigo"))
                Assert.Equal(2, CInt(DatabaseFixture.Scalar("select count(*) from web_tb_DireitosAcesso where cpfcnpj like '980000000001%' and NotaFiscal = 1")))
                Assert.Equal("9800", DatabaseFixture.Scalar("select senha from web_tb_contribuinte_log where contribuinte = 9821"))
            End Sub)
    End Sub

    ' Notas web: the web database's invoices of a known provider become electronic invoices (a
    ' cancelled one with no value); one of an unknown provider is left out.
    <Fact>
    Public Sub WebInvoicesAreConverted()
        Dim base = "conv_web_" & If(Environment.GetEnvironmentVariable("ARRECADACAO_TESTES"), "testes")
        MysqlC(Nothing, "DROP DATABASE IF EXISTS " & base & "; CREATE DATABASE " & base & "; GRANT ALL ON " & base & ".* TO 'arrecadacao'@'localhost'")
        MysqlC(base, IO.File.ReadAllText(IO.Path.Combine(CadSis.wk_caminho_rel, "..", "Database", "ArrecadacaoWeb.sql")) &
            "; INSERT INTO cadfiscal (cpfcnpj, regime) VALUES ('98000000000131', 'OUTROS');" &
            " INSERT INTO notas_emitidas (codigonf, numerocontrole, cpfcnpj, dataemissao, datacancelamento, valordocumento, razaosocial, cpfcnpjdest, INSCREST, INSCRMUNICIPAL, ENDERECO, NUMERO) VALUES" &
            " (9831, 1, '98000000000131', '2023-04-05', NULL, 150.75, 'TOMADOR WEB', '12345678909', '', '77', 'RUA W', '5')," &
            " (9832, 2, '98000000000131', '2023-04-06', '2023-04-07', 80, 'TOMADOR WEB', '12345678909', '', '77', 'RUA W', '5')," &
            " (9833, 3, '98000000000139', '2023-04-06', NULL, 80, 'TOMADOR WEB', '12345678909', '', '77', 'RUA W', '5')")
        ComDados("insert into tb_configuracao_web (nome, host_name, data_base, porta, usuario, senha, versao) values ('notaeletronica', '127.0.0.1', '" & base & "', '3306', 'arrecadacao', '" & CadSis.Crypt("arrecadacao") & "', '001')",
            Sub()
                Dim f = ConversaoNota()
                Assert.Equal({"final da operação"}, Executar(f.Button1))
                f.Close()
                Assert.Equal("9831 05/04/2023 150,75 TOMADOR WEB 77|9832 06/04/2023 0,00 TOMADOR WEB 77", Lista("select cast(NumeroNfs as varchar(10)) + ' ' + convert(varchar(10), DataEmissaoNfs, 103) + ' ' + replace(cast(ValorServicos as varchar(20)), '.', ',') + ' ' + TomadorRazaoSocial + ' ' + TomadorInscricaoMunicipal + '|' from nfs_nota where PrestadorCpfCnpj like '980000000001%' order by NumeroNfs").TrimEnd("|"c).Replace("| ", "|"))
            End Sub)
        MysqlC(Nothing, "DROP DATABASE " & base)
    End Sub

    ''' <summary>Runs SQL on MariaDB as this machine's database administrator (the mysql client).</summary>
    Private Shared Sub MysqlC(base As String, comando As String)
        Dim psi As New ProcessStartInfo("mysql", If(base, "mysql")) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            p.StandardInput.Write(comando)
            p.StandardInput.Close()
            Dim erro = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, erro)
        End Using
    End Sub

    Private Shared Sub LimparC()
        DatabaseFixture.Scalar("delete from tb_cadastro_fiscal where cadastro between 9800 and 9899; delete from tb_cadastro_fiscal_cnae where cadastro between 9800 and 9899;" &
            " delete from tb_cnae_fiscal where descricao like 'CNAE CONV%'; delete from [_Contribuinte-Cnae] where CodigoContribuinte between 9800 and 9899;" &
            " delete from [_Contribuinte-AtividadeEconomica] where CodigoContribuinte between 9800 and 9899; delete from tb_itens_prestador where cpfcnpj like '980000000001%';" &
            " delete from web_tb_servico where grupo = 9801 or subitemlista = 981; delete from tb_processo where najuizamento between 9800 and 9899;" &
            " delete from tb_processo_parcelas where najuizamento between 9800 and 9899; delete from tb_parcelamento where id = 9801; delete from tb_parcelamento_det where id = 9801;" &
            " delete from tb_cadastro_financeiro where contribuinte = 9801 and ano = 2044; delete from tb_codigo_barras where cadastro in ('9801', '9802');" &
            " delete from tb_tipo_arrecadacao where convenioPix = '98001'; delete from tb_cadbanc where descricao = 'BB CONV';" &
            " delete from tb_contribuinte where codigo in (9821, 9822); delete from web_tb_contribuinte_log where contribuinte in (9821, 9822);" &
            " delete from web_tb_DireitosAcesso where cpfcnpj like '980000000001%'; delete from nfs_nota where PrestadorCpfCnpj like '980000000001%'; delete from tb_configuracao_web where nome = 'notaeletronica'")
    End Sub

End Class
