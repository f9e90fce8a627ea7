Imports System.Globalization
Imports System.Threading
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' Slips and Pix charges through the banks' APIs (dbPixBB), driven from the program's own
''' screens and classes against the banks' stand-in (stubs/Bancos, started here on a free port) and
''' the SQL Server stand-in's test catalog. The collection types hold the stand-in's addresses, as a
''' user would type them; the online check pings this machine (setting host_internet). Year 2047,
''' taxpayers 2301 (with CPF) and 2302.
''' </summary>
<Collection("Database")>
Public Class BankTests
    Implements IDisposable, IClassFixture(Of BancosNoAr)

    Private Shared porta As Integer
    Private ReadOnly hostAntes As String

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New(bancos As BancosNoAr)
        porta = bancos.Porta
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = 2047
        CadSis.WkCodUsuario = 47
        CadSis.WkUsuario = "BANK"
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        hostAntes = GetSetting("BWarrecadacao", "Padrao", "host_internet", vbNullChar)
        SaveSetting("BWarrecadacao", "Padrao", "host_internet", "127.0.0.1")
        Sql("delete from tb_pix_controle where ano = 2047; delete from tb_codigo_de_barras where id_usuario = 47;" &
            "delete from tb_cadastro_financeiro where ano = 2047; delete from tb_contribuinte where codigo in (2301, 2302);" &
            "delete from tb_tipo_arrecadacao where convenioPix like '230470_' or convenio_cedente = '23047'; delete from tb_cadbanc where descricao in ('BB BANK', 'SICREDI BANK');" &
            "delete from tb_retorno_remessa where nossonumero_bw in ('2301001', '2301002'); delete from tb_nossonumero_depara where banco = 748 and exercicio = 2047;" &
            "delete from tb_sistemas where codigo = 2; insert into tb_sistemas (codigo, descricao) values (2, 'IPTU');" &
            "insert into tb_contribuinte (codigo, nome, cpf, cnpj) values (2301, 'PEDRO PIX', '12345678909', ''), (2302, 'SEM DOCUMENTO', '', '');" &
            "insert into tb_cadbanc (banco, agencia, conta, descricao) values ('001', '1234', '99999', 'BB BANK'), ('748', '0747', '12345', 'SICREDI BANK');" &
            "insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero) values " &
            "(2301, 2, 2301, 2047, 1, 1, 0, 0, 150, '2047-03-10', 2301001), (2301, 2, 2301, 2047, 2, 2, 0, 0, 160, '2047-04-10', 2301002), " &
            "(2302, 2, 2302, 2047, 1, 1, 0, 0, 170, '2047-03-10', 2302001)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
        If hostAntes = vbNullChar Then
            DeleteSetting("BWarrecadacao", "Padrao", "host_internet")
        Else
            SaveSetting("BWarrecadacao", "Padrao", "host_internet", hostAntes)
        End If
    End Sub

    Private Shared Sub Sql(comando As String)
        DatabaseFixture.Scalar(comando)
    End Sub

    Private Shared Function Valor(comando As String) As Object
        Return DatabaseFixture.Scalar(comando)
    End Function

    ''' <summary>
    ''' A Banco do Brasil collection type with its Pix credentials at the stand-in: a registered
    ''' slip ("Cobrança Sem Registro", segment HIBRIDO) or a collection agreement ("Arrecadação").
    ''' </summary>
    Private Shared Function TipoBB(tipo As String, convenio As String, convenioPix As String, segredo As String) As Integer
        Dim api = If(tipo = "Arrecadação", "pix-bb/v1/arrecadacao-qrcodes?gw-dev-app-key=", "cobrancas/v2/")
        Sql("insert into tb_tipo_arrecadacao (banco, tipo, convenio_cedente, carteira, agencia, conta, recebe_aposvencto, segmento, inativo, convenioPix, chaveAleatoria, clientId, clientSecret, tokenEndpoint, urlApi, appKey) " &
            "select id, '" & tipo & "', '" & convenio & "', '17', '1234', '99999', 'S', '" & If(tipo = "Arrecadação", "1", "HIBRIDO") & "', 'N', '" & convenioPix & "', 'chave-pix-prefeitura', " &
            "'prefeitura-" & convenioPix & "', '" & segredo & "', 'http://127.0.0.1:" & porta & "/oauth/token', 'http://127.0.0.1:" & porta & "/" & api & "', 'app-key' from tb_cadbanc where descricao = 'BB BANK'")
        Return CInt(Valor("select id from tb_tipo_arrecadacao where convenioPix = '" & convenioPix & "'"))
    End Function

    ''' <summary>
    ''' Runs a job as a user would: each message box is read and closed. Returns the messages; the
    ''' report it shows is in StiReport.LastRenderedText.
    ''' </summary>
    Private Shared Function Caixas(job As Action) As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        Dim campo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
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

    ''' <summary>The slip screen prints one debt of a taxpayer on a collection type.</summary>
    Private Shared Function Guia(tipo As Integer, contribuinte As Integer, mes As Integer) As List(Of String)
        Dim f = Forms.FrmEmissaoBoleto
        f.Show()
        f.CmbArrecadacao.SelectedValue = tipo
        f.TxtContribuinte.Text = CStr(contribuinte)
        f.TxtSistema.Text = "2"
        f.TxtSeqSistema.Text = CStr(contribuinte)
        f.TxtAno.Text = "2047"
        f.TxtMes.Text = CStr(mes)
        f.TxtParcela.Text = CStr(mes)
        f.TxtCdDivida.Text = "0"
        f.TxtCdSubDivida.Text = "0"
        Dim mensagens = Caixas(Sub() f.BtCarne.PerformClick())
        f.Close()
        Return mensagens
    End Function

    Private Shared Function Impresso() As String
        Return StiReport.LastRenderedText.Replace(vbCrLf, "").Replace(vbLf, "")
    End Function

    ' Slip with Pix: the debt is registered at Banco do Brasil (the stand-in), the slip prints the
    ' bank's copy-and-paste code, which points at the charge's location there, and the Pix control
    ' keeps it; printed again, the slip reuses that charge instead of registering the title twice.
    <Fact>
    Public Sub SlipWithPixIsRegisteredAtTheBankAndPrinted()
        Dim tipo = TipoBB("Cobrança Sem Registro", "2304701", "2304701", "segredo")
        Assert.Equal(New String() {}, Guia(tipo, 2301, 1))
        Dim pix = CStr(Valor("select codepix from tb_pix_controle where seqsistema = 2301 and ano = 2047 and parcela = 1 and banco = '001'"))
        Assert.StartsWith("000201010212", pix)
        Assert.Contains("br.gov.bcb.pix", pix)
        Assert.Contains("127.0.0.1:" & porta & "/pix/", pix)
        Assert.Contains("5406150.00", pix)
        Assert.Contains("Pix copia e cola:" & pix, Impresso())
        Assert.Equal(pix, CStr(Valor("select codepix from tb_codigo_de_barras where id_usuario = 47 and seqsistema = 2301")))
        Dim cobranca = New Net.WebClient().DownloadString("http://127.0.0.1:" & porta & "/pix/" & pix.Split({"/pix/"}, StringSplitOptions.None)(1).Substring(0, 32))
        Assert.Contains("""devedor"":""PEDRO PIX""", cobranca)

        Assert.Equal(New String() {}, Guia(tipo, 2301, 1))
        Assert.Contains("Pix copia e cola:" & pix, Impresso())
        Assert.Equal(1, CInt(Valor("select count(*) from tb_pix_controle where seqsistema = 2301 and ano = 2047")))
    End Sub

    ' The bank refuses: a taxpayer without CPF/CNPJ is refused at registration, and a collection type
    ' whose secret differs from the one the client first used gets no token. Either way the user is
    ' told, the slip still prints, without Pix, and the Pix control keeps nothing.
    <Fact>
    Public Sub RefusedRegistrationPrintsTheSlipWithoutPix()
        Dim tipo = TipoBB("Cobrança Sem Registro", "2304703", "2304703", "segredo")
        Assert.Equal({"Erro no registro\geração do pix da guia solicitada!"}, Guia(tipo, 2302, 1))
        Assert.Contains("Contribuinte: 2302", Impresso())
        Assert.Equal("", Valor("select codepix from tb_codigo_de_barras where id_usuario = 47").ToString())

        Sql("update tb_tipo_arrecadacao set clientSecret = 'outro' where id = " & tipo)
        Assert.Equal({"Erro no registro\geração do pix da guia solicitada!"}, Guia(tipo, 2301, 2))
        Assert.Contains("Contribuinte: 2301", Impresso())
        Assert.Equal(0, CInt(Valor("select count(*) from tb_pix_controle where ano = 2047")))

        Dim resposta = New dbPixBB().GerarBBCobranca(New dbCobrancaBBApi With {.numeroConvenio = 2304703, .dataEmissao = "01.01.2047", .dataVencimento = "10.03.2047", .valorOriginal = 10D,
            .numeroTituloCliente = "00023047030000000001", .pagador = New dbPagador With {.tipoInscricao = 0, .nome = "X"}}, #3/10/2047#, "prefeitura-2304703", "segredo",
            "http://127.0.0.1:" & porta & "/oauth/token", "http://127.0.0.1:" & porta & "/cobrancas/v2/", "app-key")
        Assert.StartsWith("Erro ao registrar e gerar qrCode: ", resposta)
        Assert.Contains("CPF/CNPJ do pagador inválido", resposta)
    End Sub

    ' A run over two registrations with no taxpayer given registers each charge with its own
    ' payer: Pedro's is registered, the one without CPF/CNPJ is refused.
    <Fact>
    Public Sub PixOfEachSlipOfARunHasItsOwnPayer()
        Dim tipo = TipoBB("Cobrança Sem Registro", "2304705", "2304705", "segredo")
        Dim f = Forms.FrmEmissaoBoleto
        f.Show()
        f.CmbArrecadacao.SelectedValue = tipo
        f.TxtContribuinte.Text = ""
        f.TxtSistema.Text = "2"
        f.TxtSeqSistema.Text = "2301"
        f.TxtSeqSistemaFinal.Text = "2302"
        f.TxtAno.Text = "2047"
        f.TxtMes.Text = "1"
        f.TxtParcela.Text = "1"
        f.TxtCdDivida.Text = "0"
        f.TxtCdSubDivida.Text = "0"
        Assert.Equal({"Erro no registro\geração do pix da guia solicitada!"}, Caixas(Sub() f.BtCarne.PerformClick()))
        f.Close()
        Assert.Equal(1, CInt(Valor("select count(*) from tb_pix_controle where ano = 2047")))
        Assert.Equal(2301, CInt(Valor("select seqsistema from tb_pix_controle where ano = 2047")))
    End Sub

    ' Geração URL Pix API: the open installments of the year on a collection agreement get their Pix
    ' charge at the bank (bar code of the guide, value, due date), one row each in the Pix control;
    ' those that already hold a Pix of the bank (the slip's) are left, and a second run finds none.
    ' An installment already past due gets no charge (the bank refuses it) and the run says so.
    <Fact>
    Public Sub PixControleCreatesTheChargesOfTheYear()
        Dim slip = TipoBB("Cobrança Sem Registro", "2304704", "2304704", "segredo")
        Assert.Equal(New String() {}, Guia(slip, 2301, 1))
        Dim tipo = TipoBB("Arrecadação", "2347", "2304702", "segredo")
        Dim f = Forms.FrmPixControle
        f.Show()
        f.CmbBanco.SelectedValue = tipo
        f.CmbSistema.SelectedValue = 2
        f.TxtExercicio.Text = "2047"
        Assert.Equal({"Geração Concluída com Sucesso!"}, Caixas(Sub() f.Button2.PerformClick()))
        Assert.Equal("2 de 2", f.LblGeracao.Text)
        Assert.Equal(3, CInt(Valor("select count(*) from tb_pix_controle where ano = 2047")))
        Dim pix = CStr(Valor("select codepix from tb_pix_controle where seqsistema = 2301 and parcela = 2"))
        Dim barras = CStr(Valor("select codigodebarras from tb_pix_controle where seqsistema = 2301 and parcela = 2"))
        Assert.StartsWith("000201010212", pix)
        Assert.Contains("5406160.00", pix)
        Assert.Equal(44, barras.Length)
        Assert.StartsWith("8", barras)
        Assert.Equal({"Não Foi Encontrado Registro para Geração!"}, Caixas(Sub() f.Button2.PerformClick()))

        Sql("insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero) values (2302, 2, 2302, 2047, 3, 3, 0, 0, 180, '2020-01-10', 2302003)")
        Assert.Equal({"Operação concluida com erros, favor REPETIR A OPERAÇÃO!"}, Caixas(Sub() f.Button2.PerformClick()))
        Assert.Equal(3, CInt(Valor("select count(*) from tb_pix_controle where ano = 2047")))
    End Sub

    ' Geração URL Pix API on a Caixa hybrid slip type (bank 104, carteira RG): each open installment of
    ' the year is registered at the bank (its stand-in, which knows the entity's beneficiary and checks
    ' the request's authentication), and the Pix control keeps the bank's copy-and-paste code with
    ' the slip's bar code; a second run finds none left.
    <Fact>
    Public Sub PixControleRegistersCaixaHybridSlips()
        Dim portaCaixa As Integer
        Dim caixa = StandIns.NoAr("Bancos", portaCaixa, "234705=12345678000190")
        SaveSetting("BWarrecadacao", "Padrao", "url_caixa", "http://127.0.0.1:" & portaCaixa & "/sibar/ManutencaoCobrancaBancaria/Boleto/Externo")
        Sql("delete from tb_empresa where exercicio_corrente = 2047; insert into tb_empresa (codigo, nome, cnpj, exercicio_corrente) values (1, 'PREFEITURA CAIXA', '12345678000190', 2047);" &
            "update tb_contribuinte set cnpj = '11222333000181' where codigo = 2302; insert into tb_cadbanc (banco, agencia, conta, descricao) values ('104', '1234', '99999', 'CAIXA BANK');" &
            "insert into tb_tipo_arrecadacao (banco, tipo, convenio_cedente, carteira, agencia, conta, recebe_aposvencto, segmento, inativo) " &
            "select id, 'Cobrança 240 Posições', '2347051', 'RG', '1234', '99999', 'S', 'HIBRIDO', 'N' from tb_cadbanc where descricao = 'CAIXA BANK'")
        Try
            Dim f = Forms.FrmPixControle
            f.Show()
            f.CmbBanco.SelectedValue = CInt(Valor("select id from tb_tipo_arrecadacao where convenio_cedente = '2347051'"))
            f.CmbSistema.SelectedValue = 2
            f.TxtExercicio.Text = "2047"
            Assert.Equal({"Geração Concluída com Sucesso!"}, Caixas(Sub() f.Button2.PerformClick()))
            Assert.Equal("Erro: 0 de 3", f.LblErro.Text)
            Assert.Equal(3, CInt(Valor("select count(*) from tb_pix_controle where ano = 2047 and banco = '104'")))
            Dim pix = CStr(Valor("select codepix from tb_pix_controle where seqsistema = 2301 and parcela = 2 and banco = '104'"))
            Assert.StartsWith("000201010212", pix)
            Assert.Contains("127.0.0.1:" & portaCaixa & "/pix/", pix)
            Assert.Contains("5406160.00", pix)
            Assert.StartsWith("1049", CStr(Valor("select codigodebarras from tb_pix_controle where seqsistema = 2301 and parcela = 2 and banco = '104'")))
            Assert.Equal({"Não Foi Encontrado Registro para Geração!"}, Caixas(Sub() f.Button2.PerformClick()))
        Finally
            DeleteSetting("BWarrecadacao", "Padrao", "url_caixa")
            caixa.Kill()
            Sql("delete from tb_empresa where exercicio_corrente = 2047; delete from tb_tipo_arrecadacao where convenio_cedente = '2347051'; delete from tb_cadbanc where descricao = 'CAIXA BANK'")
        End Try
    End Sub

    ' Sicredi slip: registered at the bank (token with the beneficiary's access code, then the slip
    ' with its number, due date, value and payer), the slip prints the Pix code of the bank's answer,
    ' kept as the title's return (P1); printed again it is not registered twice. With a wrong access
    ' code the bank gives no token: the user is told and the slip prints without Pix.
    <Fact>
    Public Sub SicrediSlipIsRegisteredAndPrintsItsPix()
        Sql("insert into tb_tipo_arrecadacao (banco, tipo, convenio_cedente, carteira, agencia, conta, inativo, registrowebservice, codigoacesso, tokenEndpoint, urlApi, appKey) " &
            "select id, 'Cob. Simples Com Registro 17/19', '23047', '01', '0747', '12345', 'N', 'S', 'acesso', 'http://127.0.0.1:" & porta & "/auth/openapi/token', " &
            "'http://127.0.0.1:" & porta & "/cobranca/boleto/v1/boletos', 'app-key' from tb_cadbanc where descricao = 'SICREDI BANK'")
        Dim tipo = CInt(Valor("select id from tb_tipo_arrecadacao where convenio_cedente = '23047'"))
        Assert.Equal(New String() {}, Guia(tipo, 2301, 1))
        Dim pix = CStr(Valor("select url_qrcode from tb_retorno_remessa where nossonumero_bw = '2301001' and ocorrencia = 'P1'"))
        Assert.StartsWith("000201010212", pix)
        Assert.Contains("127.0.0.1:" & porta & "/pix/", pix)
        Assert.Contains("5406150.00", pix)
        Assert.Contains("SICREDI | 748-X", Impresso())
        Assert.Contains(pix, Impresso())
        Assert.Equal(New String() {}, Guia(tipo, 2301, 1))
        Assert.Contains(pix, Impresso())

        Sql("update tb_tipo_arrecadacao set codigoacesso = 'errado' where id = " & tipo)
        Assert.Equal({"Erro no Registro do Boleto!"}, Guia(tipo, 2301, 2))
        Assert.Contains("Parcela 2", Impresso())
        Assert.Equal(1, CInt(Valor("select count(*) from tb_retorno_remessa where nossonumero_bw in ('2301001', '2301002')")))
    End Sub

    ' Caixa slip without registration (bank 104, carteira SR): the slip screen prints the debt on the
    ' Caixa's slip, with its typed line, bar code, carteira and espécie.
    <Fact>
    Public Sub CaixaSlipWithoutRegistrationPrints()
        Sql("insert into tb_cadbanc (banco, agencia, conta, descricao) values ('104', '1234', '99999', 'CAIXA SR BANK');" &
            "insert into tb_tipo_arrecadacao (banco, tipo, convenio_cedente, carteira, agencia, conta, recebe_aposvencto, inativo) " &
            "select id, 'Cobrança Sem Registro', '234706', 'SR', '1234', '99999', 'S', 'N' from tb_cadbanc where descricao = 'CAIXA SR BANK'")
        Try
            Assert.Equal(New String() {}, Guia(CInt(Valor("select id from tb_tipo_arrecadacao where convenio_cedente = '234706'")), 2301, 1))
            Dim linha = CStr(Valor("select linha_digitavel from tb_codigo_de_barras where id_usuario = 47 and seqsistema = 2301"))
            Assert.StartsWith("1049", linha.Replace(".", ""))
            Assert.Contains("Contribuinte: 2301 - PEDRO PIX", Impresso())
            Assert.Contains("Valor: 150,00", Impresso())
            Assert.Contains("CAIXA ECONÔMICA | 104-0 |", Impresso())
            Assert.Contains(linha, Impresso())
            Assert.Contains("Carteira: SR   Espécie doc.: RC-CI", Impresso())
        Finally
            Sql("delete from tb_tipo_arrecadacao where convenio_cedente = '234706'; delete from tb_cadbanc where descricao = 'CAIXA SR BANK'")
        End Try
    End Sub

End Class

''' <summary>The banks' stand-in (stubs/Bancos, built first if need be) on a free port while BankTests run.</summary>
Public Class BancosNoAr
    Implements IDisposable

    Public ReadOnly Porta As Integer
    Private ReadOnly servidor As Process

    Public Sub New()
        servidor = StandIns.NoAr("Bancos", Porta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not servidor.HasExited Then servidor.Kill()
    End Sub
End Class
