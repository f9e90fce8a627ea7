Imports System.IO
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' The taxpayer web portal's data. The e-mail that answers a taxpayer's registration goes
''' through the SMTP stand-in (stubs/Smtp), which the "administracao" settings point at and which keeps
''' what it receives; the approvals' log prints its report. Against the SQL Server stand-in; these
''' tests keep to web taxpayers and taxpayers from 9500.
''' </summary>
<Collection("Database")>
Partial Public Class ServicosWebTests
    Implements IDisposable

    Private Const PortaSmtp As Integer = 25254
    Private Const PortaFtp As Integer = 25221
    Private servidor As Process
    Private Shared ReadOnly Caixa As String = Path.Combine(Path.GetTempPath(), "arrecadacao_smtp_" & PortaSmtp)

    Public Sub New()
        CadSis.WkCodUsuario = 7
        CadSis.WkUsuario = "ANA"
        CadSis.WkDescricaoFirma = "PREFEITURA DE TESTE"
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        Configurar("'adm@prefeitura.test'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        If servidor IsNot Nothing AndAlso Not servidor.HasExited Then servidor.Kill()
        LimparAprovacao()
        DatabaseFixture.Scalar("DELETE FROM tb_usuario WHERE usuario = 'aprovadora'; DELETE FROM tb_configuracao_web_adm WHERE nome = 'administracao'; DELETE FROM tb_contribuinte_log WHERE contribuinte >= 9500; DELETE FROM tb_contribuinte WHERE codigo >= 9500")
    End Sub

    ''' <summary>The portal's mail settings as FrmConfiguracaoWeb_Adm keeps them, the password through Crypt.</summary>
    Private Shared Sub Configurar(remetente As String)
        DatabaseFixture.Scalar("DELETE FROM tb_configuracao_web_adm WHERE nome = 'administracao'; " &
                               "INSERT INTO tb_configuracao_web_adm (nome, email_email, senha_email, porta_email, smtp_email) VALUES ('administracao', " &
                               remetente & ", '" & CadSis.Crypt("segredo") & "', '" & PortaSmtp & "', '127.0.0.1')")
    End Sub

    ''' <summary>Starts the stand-in server of stubs/ that nome names on its port, keeping its files in pasta.</summary>
    Private Sub NoAr(nome As String, porta As Integer, pasta As String)
        servidor = StandIns.NoAr(nome, porta, """" & pasta & """")
    End Sub

    ' The e-mail job: the approval's message screen opens with the approved wording for a new
    ' CPF/CNPJ, and Send hands it to the configured server, which keeps it for the taxpayer.
    <Fact>
    Public Sub ApprovalEmailReachesTheTaxpayer()
        If Directory.Exists(Caixa) Then Directory.Delete(Caixa, True)
        NoAr("Smtp", PortaSmtp, Caixa)
        Assert.True(New dbContribuinteEmail().VerificaConexao())
        Dim f As New FrmContribuinteEmail With {.destinatario = "joana@contribuinte.test", .aprovado = True, .nome = "JOANA", .contarcpfcnpj = 0}
        f.Show()
        Assert.Equal("Seu Credenciamento foi efetuado com sucesso na PREFEITURA DE TESTE", f.txtMensagem.Text)
        f.txtMensagem.AppendText(" Senha liberada")
        f.btnEnviar.PerformClick()
        Assert.True(f.IsDisposed)
        Dim recebidas = Directory.GetFiles(Caixa)
        Assert.Single(recebidas)
        Dim texto = File.ReadAllText(recebidas(0))
        Assert.Contains("X-Envelope-To: <joana@contribuinte.test>", texto)
        Assert.Contains("Credenciamento aprovado - PREFEITURA DE TESTE", texto)
        Assert.Contains("Prezado(a) JOANA", texto)
        Assert.Contains("Senha liberada", texto)
    End Sub

    ' Without the portal's mail settings, or with one of them blank, no mail goes and the reason is
    ' given; a server that does not answer holds the approval back.
    <Fact>
    Public Sub EmailNeedsTheMailSettingsAndTheServer()
        Dim email As New dbContribuinteEmail
        Configurar("''")
        Assert.Equal("EMAIL - Parâmetros de configuração inválido!", email.EnviarEmail("joana@contribuinte.test", "x", "JOANA", False))
        DatabaseFixture.Scalar("DELETE FROM tb_configuracao_web_adm WHERE nome = 'administracao'")
        Assert.Equal("Configurar Parâmetros para envio de email! - Nome: administracao", email.EnviarEmail("joana@contribuinte.test", "x", "JOANA", False))
        Assert.False(email.VerificaConexao())
        DatabaseFixture.Scalar("INSERT INTO tb_configuracao_web_adm (nome, email_email, senha_email, porta_email, smtp_email) VALUES ('administracao', 'adm@prefeitura.test', 's', '1', '127.0.0.1')")
        Assert.False(email.VerificaConexao())
    End Sub

    ' The approvals' report: the log of one taxpayer in the period, with the user who approved it.
    <Fact>
    Public Sub ApprovalLogPrintsTheTaxpayersEntries()
        DatabaseFixture.Scalar("DELETE FROM tb_contribuinte WHERE codigo >= 9500; INSERT INTO tb_contribuinte (codigo, nome, cpf) VALUES (9500, 'JOANA WEB', '11122233396'), (9501, 'PEDRO WEB', '22233344405')")
        DatabaseFixture.Scalar("DELETE FROM tb_usuario WHERE usuario = 'aprovadora'; INSERT INTO tb_usuario (usuario, nome) VALUES ('aprovadora', 'APROVADORA WEB')")
        Dim usuario = CInt(DatabaseFixture.Scalar("SELECT id FROM tb_usuario WHERE usuario = 'aprovadora'"))
        Dim log As New dbContribuinteLog
        log.InserirLog(Date.Now, usuario, 950001, 9500, "NOVO", "NOVO", "Aprovado pela web")
        log.InserirLog(Date.Now, usuario, 950002, 9501, "NOVO", "NOVO", "Outro aprovado")
        StiReport.LastRenderedText = ""
        Dim f As New FrmRelAprovaContribuinte
        f.Show()
        f.TxtContribuinte.Focus()
        f.TxtContribuinte.Text = "9500"
        f.btnImprimir.Focus()
        Assert.Equal("JOANA WEB", f.CmbContribuinte.Text)
        f.btnImprimir.PerformClick()
        Dim texto = StiReport.LastRenderedText
        Assert.Contains("9500 - JOANA WEB", texto)
        Assert.Contains("APROVADORA", texto)
        Assert.Contains("Aprovado pela web", texto)
        Assert.DoesNotContain("PEDRO WEB", texto)
    End Sub

    Private Const BaseWeb As String = "fisc_web_testes"
    Private Shared webPronta As Boolean

    ''' <summary>Runs SQL on MariaDB as this machine's database administrator (the mysql client).</summary>
    Private Shared Sub Mysql(base As String, comando As String)
        Dim psi As New ProcessStartInfo("mysql", If(base, "mysql")) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            p.StandardInput.Write(comando)
            p.StandardInput.Close()
            Dim erro = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, erro)
        End Using
    End Sub

    ' The administration panel's job: the opening requests a firm sent on the portal are brought
    ' from the web database (with their partners and CNAE) into the register's database, listed,
    ' marked as imported on the portal, and printed.
    <Fact>
    Public Sub WebOpeningRequestsAreImportedListedAndPrinted()
        If Not webPronta Then
            Mysql(Nothing, "DROP DATABASE IF EXISTS " & BaseWeb & "; CREATE DATABASE " & BaseWeb & "; GRANT ALL ON " & BaseWeb & ".* TO 'arrecadacao'@'localhost'")
            Mysql(BaseWeb, File.ReadAllText(Path.Combine(CadSis.wk_caminho_rel, "..", "Database", "ArrecadacaoWeb.sql")))
            webPronta = True
        End If
        Mysql(BaseWeb, "DELETE FROM tb_abertura; DELETE FROM tb_cnae_abertura; DELETE FROM tb_socios_abertura; " &
                       "INSERT INTO tb_abertura (cod_empresa, data_geracao, tipo_abertura, cpf_cnpj, nome_raz, email, status) VALUES (1, NOW(), 1, '11444777000161', 'PADARIA DO PORTAL', 'padaria@portal.test', 'aberto'); " &
                       "INSERT INTO tb_cnae_abertura (id, id_abertura) VALUES (1071600, LAST_INSERT_ID()); INSERT INTO tb_socios_abertura (id, id_abertura) SELECT 9501, max(id) FROM tb_abertura; " &
                       "INSERT INTO tb_abertura (cod_empresa, data_geracao, tipo_abertura, cpf_cnpj, nome_raz, status) VALUES (2, NOW(), 1, '22333444000155', 'OUTRA FIRMA', 'aberto')")
        DatabaseFixture.Scalar("DELETE FROM tb_web_abertura; DELETE FROM tb_web_cnae_abertura; DELETE FROM tb_web_socios_abertura; DELETE FROM tb_web_tipoabertura WHERE codigo = 1; " &
                               "INSERT INTO tb_web_tipoabertura (codigo, descricao) VALUES (1, 'ABERTURA DE EMPRESA'); " &
                               "UPDATE tb_configuracao_web_adm SET host_name = '127.0.0.1', data_base = '" & BaseWeb & "', usuario = 'arrecadacao', senha = '" & CadSis.Crypt("arrecadacao") & "', porta = '3306' WHERE nome = 'administracao'")
        CadSis.WkCodFirma = 1
        Dim f = Global.Arrecadacao.My.MyProject.Forms.FrmFiscalWeb
        f.Show()
        ' The panel points the program's one web connection at this database; the other parts' tests keep theirs.
        Dim webAntes = CadSis.conn_internet.ConnectionString
        Try
            Assert.Empty(Responder(Sub() f.Button4.PerformClick()))
        Finally
            CadSis.conn_internet.ConnectionString = webAntes
        End Try
        Assert.Equal(1, f.GridAbertura.Rows.Count)
        Assert.Equal("PADARIA DO PORTAL", CStr(f.GridAbertura.Rows(0).Cells(4).Value))
        Assert.Equal(1071600, CInt(DatabaseFixture.Scalar("SELECT id FROM tb_web_cnae_abertura")))
        Assert.Equal(9501, CInt(DatabaseFixture.Scalar("SELECT id FROM tb_web_socios_abertura")))
        Using c As New MySql.Data.MySqlClient.MySqlConnection("server=127.0.0.1;port=3306;user id=arrecadacao;password=arrecadacao;database=" & BaseWeb)
            c.Open()
            Assert.Equal("importado", New MySql.Data.MySqlClient.MySqlCommand("SELECT status FROM tb_abertura WHERE cod_empresa = 1", c).ExecuteScalar())
            Assert.Equal("aberto", New MySql.Data.MySqlClient.MySqlCommand("SELECT status FROM tb_abertura WHERE cod_empresa = 2", c).ExecuteScalar())
        End Using

        StiReport.LastRenderedText = ""
        f.GridAbertura.CurrentCell = f.GridAbertura.Rows(0).Cells(0)
        f.Button5.PerformClick()
        Dim texto = StiReport.LastRenderedText
        Assert.Contains("Nome/Razão Social: PADARIA DO PORTAL", texto)
        Assert.Contains("Tipo: ABERTURA DE EMPRESA", texto)
        f.Close()
    End Sub

    ' The open requests' attachments come from the portal's FTP server (stubs/Ftp): each file is
    ' downloaded, stored in tb_web_anexos and deleted there, and the request's emptied folder goes.
    ' A request that sent no attachment has no folder there; the next request's still come.
    <Fact>
    Public Sub OpenRequestAttachmentsComeFromTheFtpServer()
        Dim pasta = Path.Combine(Path.GetTempPath(), "arrecadacao_ftp_" & PortaFtp)
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        Directory.CreateDirectory(Path.Combine(pasta, "11444777000161"))
        File.WriteAllBytes(Path.Combine(pasta, "11444777000161", "contrato.pdf"), {37, 80, 68, 70, 0, 255})
        NoAr("Ftp", PortaFtp, pasta)
        DatabaseFixture.Scalar("DELETE FROM tb_web_anexos; DELETE FROM tb_web_abertura; INSERT INTO tb_web_abertura (cpf_cnpj, status) VALUES ('22333444000155', 'aberto'); INSERT INTO tb_web_abertura (cpf_cnpj, status) VALUES ('11444777000161', 'aberto'); " &
                               "UPDATE tb_configuracao_web_adm SET end_ftp_anexo = 'ftp://127.0.0.1:" & PortaFtp & "/', usuario_ftp_anexo = 'portal', senha_ftp_anexo = '" & CadSis.Crypt("segredo") & "'")
        Assert.Equal("", New dbFiscalWeb().ImportaAnexos())
        Assert.Equal(New Byte() {37, 80, 68, 70, 0, 255}, DatabaseFixture.Scalar("SELECT arquivo FROM tb_web_anexos WHERE cpfcnpj = '11444777000161' AND nome = 'contrato.pdf'"))
        Assert.False(Directory.Exists(Path.Combine(pasta, "11444777000161")))
        DatabaseFixture.Scalar("DELETE FROM tb_web_anexos; DELETE FROM tb_web_abertura")
    End Sub

End Class
