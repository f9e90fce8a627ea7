''' <summary>
''' Via Rápida: the API settings, the protocols' import, incorporation, details and
''' analysis, and the two company queries, against the Via Rápida stand-in (stubs/ViaRapida, on the
''' port of the program's app.config); the web-service settings and the import report; each through
''' its screen or the data class its screen calls, on the SQL Server stand-in's test catalog.
''' Protocols SPP2091*, CNPJ 97000000000123.
''' </summary>
<Collection("Database")>
Public Class ViaRapidaTests
    Implements IDisposable, IClassFixture(Of VrStandIn)

    Private Const Porta As Integer = VrStandIn.Porta
    Private Const Cnpj As String = "97000000000123"
    Private ReadOnly Base As String = "http://127.0.0.1:" & Porta & "/redesim/"

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
        CadSis.WkCodUsuario = 25
        CadSis.WkUsuario = "VR"
        CadSis.WkExercicio = 2091
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        DatabaseFixture.Scalar("delete from viarapida_config; delete from viarapida_protocolo; delete from tb_viarapida_log; delete from tb_viarapida_configs;" &
                               "delete from tb_cadastro_fiscal where cpfcnpj = '" & Cnpj & "'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name.StartsWith("FrmViaRapida") OrElse f.GetType().Name.StartsWith("StiViewer") Then f.Close()
        Next
    End Sub

    ''' <summary>A protocol as the REDESIM holds it, sent to the stand-in (a new number each call).</summary>
    Private Function NovoProtocolo(Optional data As String = "2091-03-10") As String
        Dim numero = "SPP2091" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim json = "{""solicitacao"":{""protocoloRedesim"":""" & numero & """,""cnpj"":""" & Cnpj & """,""nrInscricao"":"""",""fgBaixa"":""0"",""dataSolicitacao"":""" & data & """}," &
                   """dadosEmpresa"":{""nomeEmpresarial"":""Gama Comércio Ltda"",""nomeFantasia"":""Gama"",""cnpj"":""" & Cnpj & """,""dataSolicitacao"":""" & data & "T09:30:00"",""dataInicioOperacao"":""" & data & """,""dataCriacao"":""" & data & """,""matriz"":""True"",""opcaoSimei"":""false"",""opcaoSimplesNacional"":""false""}," &
                   """dadosEstabelecimento"":{""telefone"":""1933334444"",""email"":""gama@teste.br"",""enderecos"":[{""tipoLogradouro"":{""dsTipoLogradouro"":""RUA""},""logradouro"":""das Palmeiras"",""numero"":""45"",""cep"":""13010000"",""bairro"":""Centro"",""municipio"":{""dsMunicipio"":""CAMPINAS""},""estado"":""SP""}]}," &
                   """socios"":[{""nome"":""Ana Souza"",""cpf"":""11144477735"",""cpfCnpj"":""11144477735"",""qualificacao"":""Sócio-Administrador"",""capitalSocialSocio"":""10000"",""contato"":{""telefone1"":""1999990000"",""correioEletronico"":""ana@teste.br""}}]}"
        Using cliente As New Net.WebClient()
            cliente.Headers("Authorization") = "Bearer " & Token()
            cliente.Encoding = Text.Encoding.UTF8
            cliente.UploadString(Base & "protocolos", json)
        End Using
        Return numero
    End Function

    Private Function Token() As String
        Using cliente As New Net.WebClient()
            Dim resposta = cliente.UploadString(Base & "token", "{""usuario"":""prefeitura"",""senha"":""segredo""}")
            Return Newtonsoft.Json.Linq.JObject.Parse(resposta)("token").ToString()
        End Using
    End Function

    Private Sub Configurar(Optional senha As String = "segredo")
        Dim config As New dbViaRapidaApiMap.ViaRapidaConfig With {.id = "0", .usuario = "prefeitura", .senha = senha, .url_token = Base & "token",
            .url_inscricao = Base & "inscricoes", .url_consulta = Base & "consulta", .url_analise = Base & "analise", .user_criacao = CadSis.WkCodUsuario}
        Assert.Equal(1, New dbViaRapidaApi().SalvarConfiguracao(config))
    End Sub

    ''' <summary>
    ''' Runs a job that ends in message boxes, answering each Yes as it opens; returns their texts.
    ''' </summary>
    Private Shared Function Mensagens(job As Action) As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                         If f.GetType.Name.Contains("MessageBox") Then
                                             Dim campo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                             textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                                             f.DialogResult = DialogResult.Yes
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
    ''' Opens a screen through MdiPrincipal's routine, as its menu item does (the main window itself
    ''' is not shown, so the screen's Load waits for it).
    ''' </summary>
    Private Shared Function Abrir(Of T As Form)(rotina As Action(Of MdiPrincipal)) As T
        rotina(Global.Arrecadacao.My.MyProject.Forms.MdiPrincipal)
        Return Global.Arrecadacao.My.MyProject.Forms.MdiPrincipal.MdiChildren.OfType(Of T)().Last()
    End Function

    ' API settings job (Via Rápida API Importações > Configurações): a new setting is saved from the
    ' screen; saved by another user it retires the first and becomes the only active one.
    <Fact>
    Public Sub ApiSettingsAreSavedFromTheScreenAndAnotherUserReplacesThem()
        Dim f = Abrir(Of FrmViaRapidaApiConfig)(Sub(m) m.ViaRapidaApiConfig())
        f.BtNovo.PerformClick()
        f.txtUsuario.Text = "prefeitura" : f.txtSenha.Text = "segredo" : f.txtUrlToken.Text = Base & "token"
        f.txtUrlInscricao.Text = Base & "inscricoes" : f.txtUrlConsulta.Text = Base & "consulta" : f.txtUrlAnalise.Text = Base & "analise"
        Assert.Contains("Configuração salva com sucesso!", Mensagens(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal(Base & "consulta", New dbViaRapidaApi().CarregarConfiguracao().url_consulta)
        CadSis.WkCodUsuario = 26
        f.BtAlterar.PerformClick()
        f.txtUrlConsulta.Text = Base & "consulta2"
        Assert.Contains("Configuração salva com sucesso!", Mensagens(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal(2, CInt(DatabaseFixture.Scalar("select count(*) from viarapida_config")))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("select count(*) from viarapida_config where data_exclusao is null")))
        Assert.Equal(26, New dbViaRapidaApi().CarregarConfiguracao().user_criacao)
        f.Close()
    End Sub

    ' Protocol import job (Via Rapida API > Protocolos): the period's protocols come from the service,
    ' are kept once, and are listed with their action icons.
    <Fact>
    Public Sub ProtocolsOfThePeriodAreImportedKeptAndListed()
        Configurar()
        Dim numero = NovoProtocolo("2091-03-10")
        Dim db As New dbViaRapidaImportaProtocolos
        Dim lista = db.ImportaListaProtocolosDetalhados(#3/1/2091#, #3/31/2091#)
        Dim dados = lista.OfType(Of dbViaRapidaApiMap.DadosRetorno)().ToList()
        Assert.Contains(dados, Function(d) d.solicitacao.protocoloRedesim = numero)
        Dim protocolos = db.CarregarProtocolos(#3/1/2091#, #3/31/2091#, dados)
        Assert.Equal(protocolos.Count, db.SalvarListaProtocolos(protocolos))
        Assert.Equal(protocolos.Count, db.SalvarListaProtocolos(protocolos))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("select count(*) from viarapida_protocolo where protocolo = '" & numero & "'")))
        Dim grade = db.MontarListaGrid(protocolos).Single(Function(g) g.protocolo = numero)
        Assert.Equal("Gama Comércio Ltda", grade.nomeEmpresarial)
        Assert.Equal("Não", grade.incorporado)
        Assert.NotNull(grade.img_detalhar)
    End Sub

    ''' <summary>A click on a cell of a grid's row, as the mouse gives it.</summary>
    Private Shared Sub Clicar(grid As Control, linha As Integer, coluna As Integer)
        Dim dgv = Tabela(grid)
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(dgv, {New DataGridViewCellMouseEventArgs(coluna, linha, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
    End Sub

    Private Shared Function Tabela(grid As Control) As DataGridView
        Return If(TryCast(grid, DataGridView), grid.Controls.Cast(Of Control).Select(Function(c) Tabela(c)).FirstOrDefault(Function(d) d IsNot Nothing))
    End Function

    ''' <summary>The import screen after a search of March 2091, and the grid row of a protocol.</summary>
    Private Function Pesquisar(numero As String, ByRef linha As Integer) As FrmViaRapidaImportaProtocolos
        Dim f As New FrmViaRapidaImportaProtocolos
        f.Show()
        f.dtpDataInicial.Value = #3/1/2091# : f.dtpDataFinal.Value = #3/31/2091#
        Assert.Empty(Mensagens(Sub() f.btnPesquisar.PerformClick()))
        linha = Enumerable.Range(0, f.GridViewProtocolo.RowCount).First(Function(i) CStr(f.GridViewProtocolo.GetRowCellValue(i, f.GridViewProtocolo.Columns(3))) = numero)
        Return f
    End Function

    ' Protocol import and incorporation job (Via Rápida API Importações > Protocolos): the period's
    ' protocols fill the screen's grid; "Incorporar" writes the company as taxpayer, its fiscal
    ' register and its partner, and marks the protocol, which is then refused a second time.
    <Fact>
    Public Sub ProtocolIsFoundOnTheScreenAndIncorporated()
        Configurar()
        Dim numero = NovoProtocolo()
        DatabaseFixture.Scalar("delete from tb_contribuinte where cnpj in ('" & Cnpj & "', '11144477735'); delete from tb_socios where sistema = 3 and exercicio = 2091")
        Dim linha As Integer
        Dim f = Pesquisar(numero, linha)
        Dim textos = Mensagens(Sub() Clicar(f.GridControlProtocolo, linha, 1))
        Assert.Equal("Protocolo incorporado com sucesso!", textos.Last())
        Dim codigo = CInt(DatabaseFixture.Scalar("select codigo from tb_contribuinte where cnpj = '" & Cnpj & "'"))
        Assert.Equal("Gama Comércio Ltda", CStr(DatabaseFixture.Scalar("select razaosocial from tb_cadastro_fiscal where contribuinte = " & codigo)))
        Dim socio = CInt(DatabaseFixture.Scalar("select codigo from tb_contribuinte where cnpj = '11144477735'"))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("select count(*) from tb_socios where sistema = 3 and contribuinte = " & socio)))
        Assert.NotEqual(Date.MinValue, New dbViaRapidaImportaProtocolos().CarregarProtocoloMap(numero).data_incorporacao)
        Assert.Equal({"Protocolo já incorporado ao sistema!"}, Mensagens(Sub() Clicar(f.GridControlProtocolo, linha, 1)).ToArray())
        f.Close()
    End Sub

    ' The protocols' grid gets its columns after its list (PopulateColumns after DataSource): the
    ' row shows the protocol's number, not blank cells.
    <Fact>
    Public Sub ProtocolGridShowsItsRowsValues()
        Configurar()
        Dim numero = NovoProtocolo()
        Dim linha As Integer
        Dim f = Pesquisar(numero, linha)
        Assert.Contains(numero, Tabela(f.GridControlProtocolo).Rows(linha).Cells.Cast(Of DataGridViewCell)().Select(Function(c) Convert.ToString(c.FormattedValue)))
        f.Close()
    End Sub

    ' "Enviar Análise" on a protocol not yet incorporated is refused.
    <Fact>
    Public Sub AnalysisWaitsForTheIncorporation()
        Configurar()
        Dim numero = NovoProtocolo()
        Dim linha As Integer
        Dim f = Pesquisar(numero, linha)
        Assert.Equal({"É necessário realizar a incorporação do protocolo antes de realizar a análise!"}, Mensagens(Sub() Clicar(f.GridControlProtocolo, linha, 2)).ToArray())
        f.Close()
    End Sub

    ' Protocol details job: the details screen shows the kept protocol, the inscription found in the
    ' fiscal register when the protocol has none, and its partner, whose own screen opens from it.
    <Fact>
    Public Sub DetailsScreensShowTheKeptProtocolAndItsPartner()
        Configurar()
        Dim numero = NovoProtocolo()
        Dim db As New dbViaRapidaImportaProtocolos
        db.SalvarListaProtocolos(db.ImportaListaProtocolosDetalhados(#3/1/2091#, #3/31/2091#).OfType(Of dbViaRapidaApiMap.DadosRetorno)().ToList())
        DatabaseFixture.Scalar("insert into tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, cpfcnpj, inscr_municipal) values (970001, 970001, 'Gama Comércio Ltda', '" & Cnpj & "', '55123')")
        Dim f As New FrmViaRapidaProtocoloDetalhes With {.DadosProtocolo = db.CarregarProtocolo(numero)}
        f.Show()
        Assert.Equal(numero, f.txtSolicitacaoProtocolo.Text)
        Assert.Equal("55123", f.txtSolicitacaoNumInscricao.Text)
        Assert.Equal("13010-000", f.txtCEP.Text)
        Assert.Equal("CAMPINAS - SP", f.txtMunicipio.Text)
        Assert.Equal(1, f.GridViewSocios.RowCount)
        Dim s As New FrmViaRapidaSocioDetalhes With {.DadosSocio = f.DadosProtocolo.socios(0)}
        s.Show()
        Assert.Equal("Ana Souza", s.txtNome.Text)
        Assert.Equal("ana@teste.br", s.txtEmail.Text)
        s.Close()
        f.Close()
    End Sub

    ' Analysis job: the approval goes to the service, which takes it once; the protocol is marked
    ' analysed, and a second analysis of it is refused by the service.
    <Fact>
    Public Sub AnalysisIsSentFromTheScreenAndMarkedOnce()
        Configurar()
        Dim numero = NovoProtocolo()
        Dim db As New dbViaRapidaImportaProtocolos
        db.SalvarListaProtocolos(db.ImportaListaProtocolosDetalhados(#3/1/2091#, #3/31/2091#).OfType(Of dbViaRapidaApiMap.DadosRetorno)().ToList())
        DatabaseFixture.Scalar("insert into tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, cpfcnpj) values (970002, 970002, 'Gama Comércio Ltda', '" & Cnpj & "')")
        Dim f As New FrmViaRapidaAnaliseProtocolos With {.DadosProtocolo = db.CarregarProtocolo(numero)}
        f.Show()
        Assert.Equal("970002", f.txtSolicitacaoNumInscricao.Text)
        f.rbAprovada.Checked = True
        Assert.Equal("16", f.txtCodigoMotivo.Text)
        f.txtCodigoComplemento.Text = "1" : f.txtDescricaoComplemento.Text = "Inscrição concedida"
        Dim textos = Mensagens(Sub() f.btnEnviarAnalise.PerformClick())
        Assert.Contains(textos, Function(t) t.Contains("recebida: Aprovada"))
        Assert.Contains("Análise do protocolo enviada com sucesso!", textos)
        Assert.Equal(5, CInt(DatabaseFixture.Scalar("select resultado_analise from viarapida_protocolo where protocolo = '" & numero & "'")))
        Assert.NotEqual(Date.MinValue, db.CarregarProtocoloMap(numero).data_analise)
        Dim denovo = db.EnviarAnaliseProtocolo(numero, 6, "", "18", "1", "x")
        Assert.Contains(denovo.OfType(Of String)(), Function(t) t.Contains("já recebida"))
    End Sub

    ' Web-service settings job (Via Rápida Empresa > Configurações): the screen creates the four keys
    ' on first opening and keeps what is saved.
    <Fact>
    Public Sub WebServiceSettingsAreCreatedAndSaved()
        Dim f As New FrmViaRapida_Configuracoes
        f.Show()
        Assert.Equal(4, CInt(DatabaseFixture.Scalar("select count(*) from tb_viarapida_configs")))
        f.txtUsuarioWebService.Text = "ws" : f.txtPasswordWebService.Text = "p1" : f.txtUsuarioMunicipio.Text = "mun" : f.txtPasswordMunicipio.Text = "p2"
        Assert.Contains("Configuração Salva com sucesso!", Mensagens(Sub() f.btnSalvar.PerformClick()))
        Assert.Equal("mun", CStr(New dbViaRapida().BuscarConfig("usuarioMunicipio")))
        f.Close()
    End Sub

    ' Import report job: the period's import log lines print with the fiscal register's name.
    <Fact>
    Public Sub ImportReportListsThePeriodsLog()
        DatabaseFixture.Scalar("insert into tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, cpfcnpj) values (970003, 970003, 'Gama Comércio Ltda', '" & Cnpj & "');" &
                               "insert into tb_viarapida_log (data_importacao, cpfcnpj, cadastro, contribuinte, log_tipo, log) values ('2091-03-10 10:00', '" & Cnpj & "', 970003, 970003, 'OK', 'CADASTRO IMPORTADO')," &
                               "('2091-05-10 10:00', '" & Cnpj & "', 970003, 970003, 'ERRO', 'FORA DO PERIODO')")
        Dim f As New FrmViaRapida_RelatorioImportacao
        f.Show()
        f.txtPeriodoInicial.Value = #3/1/2091# : f.txtPeriodoFinal.Value = #3/31/2091#
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        f.btnImprimir.PerformClick()
        Assert.Contains("CADASTRO IMPORTADO", Stimulsoft.Report.StiReport.LastRenderedText)
        Assert.Contains("Gama Comércio", Stimulsoft.Report.StiReport.LastRenderedText)
        Assert.DoesNotContain("FORA DO PERIODO", Stimulsoft.Report.StiReport.LastRenderedText)
        f.Close()
    End Sub

    ''' <summary>Sends the stand-in a licensing request or a viability protocol to hold, as XML.</summary>
    Private Sub Semear(caminho As String, dados As Object)
        Dim texto As New IO.StringWriter
        If TypeOf dados Is SILOperacionais_webservice.Solicitacao Then
            Call New Xml.Serialization.XmlSerializer(dados.GetType()).Serialize(texto, dados)
        Else
            Using escritor = Xml.XmlWriter.Create(texto)
                Call New Runtime.Serialization.DataContractSerializer(dados.GetType()).WriteObject(escritor, dados)
            End Using
        End If
        Dim corpo = Xml.Linq.XDocument.Parse(texto.ToString()).Root.ToString()
        Using cliente As New Net.WebClient()
            cliente.Encoding = Text.Encoding.UTF8
            cliente.UploadString("http://127.0.0.1:" & Porta & "/" & caminho, "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body>" & corpo & "</s:Body></s:Envelope>")
        End Using
    End Sub

    Private Sub ConfigurarWebService(senhaMunicipio As String)
        Dim db As New dbViaRapida
        For Each chave In {"usuarioWebService", "passwordWebService", "usuarioMunicipio", "passwordMunicipio"}
            db.InserirConfig(chave)
        Next
        db.AtualizarConfigs("usuarioWebService", "ws") : db.AtualizarConfigs("passwordWebService", "ws1")
        db.AtualizarConfigs("usuarioMunicipio", "municipio") : db.AtualizarConfigs("passwordMunicipio", senhaMunicipio)
    End Sub

    ' Company query job (Via Rápida Empresa > Importação de Cadastros): the screen lists the licence
    ' situations and the period's licensing requests that the state service holds.
    <Fact>
    Public Sub CompaniesOfThePeriodComeFromTheLicensingService()
        ConfigurarWebService("mun1")
        Dim protocolo = "SIL" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Semear("licenciamento/solicitacoes", New SILOperacionais_webservice.Solicitacao With {
            .NumeroProtocolo = protocolo, .DataHoraInclusao = Date.Now, .NomeSolicitante = "Ana Souza",
            .StatusSolicitacao = New SILOperacionais_webservice.StatusSolicitacaoLicenca With {.Id = 5, .Status = "Concluída"},
            .Empresa = New SILOperacionais_webservice.Empresa With {.Cpnj = Cnpj, .NomeEmpresa = "Gama Comércio Ltda"},
            .Licencas = {New SILOperacionais_webservice.Licenca With {.Numero = "L-1", .SituacaoLicenca = New SILOperacionais_webservice.StatusInformarLicenca With {.Id = 5, .Descricao = "Deferida"}}}})
        Dim f As New FrmViaRapida_ConsultaEmpresas
        f.Show()
        Assert.Equal(5, CInt(f.cmbStatusLicenca.SelectedValue))
        Assert.Equal("Deferida", f.cmbStatusLicenca.Text)
        f.txtPeriodoInicial.Value = Date.Today.AddDays(-1) : f.txtPeriodoFinal.Value = Date.Today
        f.btnConsultar.PerformClick()
        Dim linhas = Enumerable.Range(0, f.GridView1.RowCount).Select(Function(i) DirectCast(f.GridView1.GetRow(i), SILOperacionais_webservice.Solicitacao)).ToList()
        Assert.Contains(linhas, Function(s) s.NumeroProtocolo = protocolo AndAlso s.Empresa.NomeEmpresa = "Gama Comércio Ltda")
        f.Close()
    End Sub

    ' Company import job ("Importar Empresas Selecionadas"): a ticked company of the municipality
    ' becomes taxpayer and fiscal register with its CNAE and partner; imported again, the register
    ' is updated, in the next exercise too. Its optante_simples goes out as Char Nothing and reads back
    ' as SQL Server keeps it.
    <Fact>
    Public Sub SelectedCompanyGetsItsFiscalRegisterAndIsUpdatedOnTheNextImport()
        ConfigurarWebService("mun1")
        Dim limpar = "delete from tb_cadastro_fiscal_cnae where cadastro in (select cadastro from tb_cadastro_fiscal where cpfcnpj = '" & Cnpj & "'); delete from tb_cadastro_fiscal where cpfcnpj = '" & Cnpj & "'; " &
            "delete from tb_contribuinte where cnpj = '" & Cnpj & "' or cpf = '11144477735'; delete from tb_socios where sistema = 3 and exercicio in (2091, 2092); delete from tb_empresa where exercicio_corrente = 2099"
        DatabaseFixture.Scalar(limpar & "; insert into tb_empresa (exercicio_corrente, cidade) values (2099, 3509502)")
        Try
            Semear("licenciamento/solicitacoes", New SILOperacionais_webservice.Solicitacao With {
                .NumeroProtocolo = "SIL" & Guid.NewGuid().ToString("N").Substring(0, 8), .DataHoraInclusao = Date.Now,
                .StatusSolicitacao = New SILOperacionais_webservice.StatusSolicitacaoLicenca With {.Id = 5, .Status = "Concluída"},
                .Empresa = New SILOperacionais_webservice.Empresa With {.Cpnj = Cnpj, .NomeEmpresa = "Gama Comércio Ltda", .HoraInclusao = Date.Now,
                    .Municipio = New SILOperacionais_webservice.Municipio With {.Nome = "Campinas", .Estado = New SILOperacionais_webservice.Estado With {.Sigla = "SP"}},
                    .TipoLogradouro = New SILOperacionais_webservice.TipoLogradouro With {.NomeLogradouro = "Rua"}, .Logradouro = "das Palmeiras", .Numero = "45",
                    .Bairro = "Centro", .Complemento = "", .Cep = "13010000", .DDD1 = "19", .Telefone1 = "33334444", .DDD2 = "", .Telefone2 = "", .Email = "gama@teste.br",
                    .AtividadesCNAE = {New SILOperacionais_webservice.AtividadeCNAE With {.Id = 4712100}},
                    .Socios = {New SILOperacionais_webservice.ResponsavelEmpresa With {.NomeResponsavel = "Ana Souza", .CPFResponsavel = "11144477735"}}}})
            Dim f As New FrmViaRapida_ConsultaEmpresas
            f.Show()
            f.txtPeriodoInicial.Value = Date.Today.AddDays(-1) : f.txtPeriodoFinal.Value = Date.Today
            f.btnConsultar.PerformClick()
            Dim linha = Enumerable.Range(0, f.GridView1.RowCount).Last(Function(i) DirectCast(f.GridView1.GetRow(i), SILOperacionais_webservice.Solicitacao).Empresa.Cpnj = Cnpj)
            Clicar(f.GridConsulta, linha, Tabela(f.GridConsulta).Columns.OfType(Of DataGridViewCheckBoxColumn)().First(Function(c) c.HeaderText = "").Index)
            f.btnImportar.PerformClick()
            Dim cadastro = CInt(DatabaseFixture.Scalar("select cadastro from tb_cadastro_fiscal where cpfcnpj = '" & Cnpj & "'"))
            Assert.Equal(vbNullChar, DatabaseFixture.Scalar("select optante_simples from tb_cadastro_fiscal where cadastro = " & cadastro))
            Assert.Equal("4712100", CStr(DatabaseFixture.Scalar("select cnae from tb_cadastro_fiscal_cnae where cadastro = " & cadastro)))
            Assert.Equal(1, CInt(DatabaseFixture.Scalar("select count(*) from tb_socios s inner join tb_contribuinte c on c.codigo = s.contribuinte where s.sistema = 3 and s.exercicio = 2091 and c.cpf = '11144477735'")))
            CadSis.WkExercicio = 2092
            f.btnImportar.PerformClick()
            Assert.Equal(cadastro, CInt(DatabaseFixture.Scalar("select cadastro from tb_cadastro_fiscal where cpfcnpj = '" & Cnpj & "' and viarapida_dataatualizacao is not null")))
            ' The update in a new exercise links the partner to the register again.
            Assert.Equal(cadastro, CInt(DatabaseFixture.Scalar("select cadastro from tb_socios where sistema = 3 and exercicio = 2092")))
            f.Close()
        Finally
            DatabaseFixture.Scalar(limpar)
        End Try
    End Sub

    ' A municipal password the state service refuses is reported when the screen opens.
    <Fact>
    Public Sub RefusedMunicipalPasswordIsReported()
        ConfigurarWebService("mun1")
        Dim f As New FrmViaRapida_ConsultaEmpresas
        Mensagens(Sub() f.Show())
        f.Close()
        ConfigurarWebService("outra")
        Dim g As New FrmViaRapida_ConsultaEmpresas
        Assert.Contains("Usuário ou Senha Inválida!", Mensagens(Sub() g.Show()))
        g.Close()
    End Sub

    ' RedeSim query job (Via Rápida Empresa > Importação de Cadastros Rede Sim): a viability protocol
    ' is found by its number; an unknown number is reported as not found. Imported for a company
    ' already in the fiscal register, the register is updated and its partner linked to it.
    <Fact>
    Public Sub ViabilityProtocolIsFoundByItsNumber()
        ConfigurarWebService("mun1")
        Dim limpar = "delete from tb_contribuinte where cnpj = '" & Cnpj & "' or cpf = '11144477735'; delete from tb_socios where sistema = 3 and exercicio = 2091; delete from tb_empresa where exercicio_corrente = 2099; delete from tb_cadastro_fiscal_cnae where cadastro = 919192"
        DatabaseFixture.Scalar(limpar & "; insert into tb_empresa (exercicio_corrente, cidade) values (2099, 3509502); insert into tb_cadastro_fiscal (cadastro, cpfcnpj) values (919192, '" & Cnpj & "')")
        Dim protocolo = "SPV" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Semear("jucesp/viabilidades", New JucespViabilidade.ConsultarDadosProtocoloViabilidadeOut With {
            .ProtocoloViabilidade = protocolo, .CNPJ = Cnpj, .RazaoSocial = "Gama Comércio Ltda", .Solicitante = New JucespViabilidade.Pessoa With {.Nome = "Ana Souza", .Telefone = 1933334444},
            .NaturezaJuridica = New JucespViabilidade.Item With {.Codigo = "2062", .Descricao = "Sociedade Empresária Limitada"}, .Enquadramento = New JucespViabilidade.Item With {.Codigo = "2"},
            .Socios = {New JucespViabilidade.Socio With {.Nome = "Ana Souza", .Identificacao = 11144477735, .TipoIdentificacao = 1}},
            .Estabelecimento = New JucespViabilidade.Estabelecimento With {.InformacoesImovel = {},
                .EnderecosViabilidade = Enumerable.Repeat(New JucespViabilidade.EnderecoViabilidade With {.TipoLogradouro = New JucespViabilidade.Item With {.Descricao = "Rua"}, .Logradouro = "das Palmeiras", .Numero = "45",
                    .Complementos = {}, .Bairro = "Centro", .CEP = "13010000", .Municipio = New JucespViabilidade.Item With {.Descricao = "Campinas"}, .UF = "SP"}, 2).ToArray(),
                .Cnaes = {New JucespViabilidade.Cnae With {.Codigo = 4712100, .Descricao = "Comércio varejista", .Principal = True}}}})
        Dim f As New FrmViaRapida_ConsultaEmpresas_RedeSim
        f.Show()
        Try
            f.rbProtocolo.Checked = True
            f.txtNumeroProtocolo.Text = protocolo
            Assert.Empty(Mensagens(Sub() f.btnConsultar.PerformClick()))
            Assert.Equal("Gama Comércio Ltda", DirectCast(f.gvProcotolo.GetRow(0), JucespViabilidade.ConsultarDadosProtocoloViabilidadeOut).RazaoSocial)
            ' The second address of the company shows the company's CNAE.
            f.gvEnderecosViabilidade.FocusedRowHandle = 1
            Assert.Equal(1, f.gvCnaes.RowCount)
            Clicar(f.GridProtocolos, 0, Tabela(f.GridProtocolos).Columns.OfType(Of DataGridViewCheckBoxColumn)().First(Function(c) c.HeaderText = "").Index)
            Assert.Equal({"Ja existe um cadastro fiscal para o CNPJ " & Cnpj & ". Deseja atualizar?"}, Mensagens(Sub() f.btnImportar.PerformClick()).ToArray())
            Assert.Equal(919192, CInt(DatabaseFixture.Scalar("select cadastro from tb_socios where sistema = 3 and exercicio = 2091")))
            f.txtNumeroProtocolo.Text = "SPV-DESCONHECIDO"
            Assert.Equal({"Nenhum registro encontrado!"}, Mensagens(Sub() f.btnConsultar.PerformClick()).ToArray())
        Finally
            f.Close()
            DatabaseFixture.Scalar(limpar)
        End Try
    End Sub

    ' Rules and error paths of the import and the analysis.

    ' A password the service refuses comes back as a message, and no protocol is read.
    <Fact>
    Public Sub RefusedPasswordIsReportedAndNothingIsImported()
        Configurar()
        NovoProtocolo()
        DatabaseFixture.Scalar("update viarapida_config set senha = 'errada'")
        Dim lista = New dbViaRapidaImportaProtocolos().ImportaListaProtocolosDetalhados(#3/1/2091#, #3/31/2091#)
        Assert.Empty(lista.OfType(Of dbViaRapidaApiMap.DadosRetorno)())
        Assert.Contains(lista.OfType(Of String)(), Function(t) t.Contains("Token não obtido") AndAlso t.Contains("401"))
    End Sub

    ' Without settings the import says so instead of calling anything.
    <Fact>
    Public Sub ImportWithoutSettingsSaysSo()
        Assert.Equal({"Configuração da API não encontrada!"}, New dbViaRapidaImportaProtocolos().ImportaListaProtocolosDetalhados(#3/1/2091#, #3/31/2091#).OfType(Of String)().ToArray())
    End Sub

    ' Protocols kept from earlier imports of the period join the list once; others stay out.
    <Fact>
    Public Sub KeptProtocolsOfThePeriodJoinTheListOnce()
        Configurar()
        NovoProtocolo()
        Dim db As New dbViaRapidaImportaProtocolos
        Dim lidos = db.ImportaListaProtocolosDetalhados(#3/1/2091#, #3/31/2091#).OfType(Of dbViaRapidaApiMap.DadosRetorno)().ToList()
        db.SalvarListaProtocolos(lidos)
        Dim hoje = Date.Today
        Assert.Equal(lidos.Count, db.CarregarProtocolos(hoje, hoje, New List(Of dbViaRapidaApiMap.DadosRetorno)).Count)
        Assert.Equal(lidos.Count, db.CarregarProtocolos(hoje, hoje, lidos).Count)
        Assert.Empty(db.CarregarProtocolos(hoje.AddDays(-10), hoje.AddDays(-1), New List(Of dbViaRapidaApiMap.DadosRetorno)))
    End Sub

    ' An approval without the municipal inscription is stopped by the screen; nothing is sent.
    <Fact>
    Public Sub ApprovalWithoutInscriptionIsStoppedByTheScreen()
        Configurar()
        Dim numero = NovoProtocolo()
        Dim db As New dbViaRapidaImportaProtocolos
        db.SalvarListaProtocolos(db.ImportaListaProtocolosDetalhados(#3/1/2091#, #3/31/2091#).OfType(Of dbViaRapidaApiMap.DadosRetorno)().ToList())
        Dim f As New FrmViaRapidaAnaliseProtocolos With {.DadosProtocolo = db.CarregarProtocolo(numero)}
        f.Show()
        Assert.Equal("", f.txtSolicitacaoNumInscricao.Text)
        f.rbAprovada.Checked = True
        Assert.Equal({"Número de inscrição municipal obrigatório para aprovação da análise!"}, Mensagens(Sub() f.btnEnviarAnalise.PerformClick()).ToArray())
        Assert.Equal(Date.MinValue, db.CarregarProtocoloMap(numero).data_analise)
        ' The service keeps the same rule: an approval without inscription is refused there too.
        Assert.Contains(db.EnviarAnaliseProtocolo(numero, 5, "", "16", "1", "x").OfType(Of String)(), Function(t) t.Contains("Inscrição municipal obrigatória"))
    End Sub

    ' A CNAE the register keeps with its punctuation is found, so the import does not add it again.
    <Fact>
    Public Sub CnaeKeptWithPunctuationIsFound()
        DatabaseFixture.Scalar("delete from tb_cadastro_fiscal_cnae where cadastro = 919191; insert into tb_cadastro_fiscal_cnae (cadastro, cnae) values (919191, '4711-3/02')")
        Try
            Assert.NotEqual(0, CInt(New dbViaRapida().BuscarCnae(919191, "4711-3/02")))
        Finally
            DatabaseFixture.Scalar("delete from tb_cadastro_fiscal_cnae where cadastro = 919191")
        End Try
    End Sub

End Class

''' <summary>The Via Rápida stand-in, on the port the program's app.config names, while ViaRapidaTests run.</summary>
Public Class VrStandIn
    Implements IDisposable

    Public Const Porta As Integer = 8097
    Private ReadOnly servidor As Process

    Public Sub New()
        servidor = StandIns.NoAr("ViaRapida", Porta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not servidor.HasExited Then servidor.Kill()
    End Sub
End Class
