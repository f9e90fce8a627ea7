Imports System.IO
Imports Arrecadacao
Imports Stimulsoft.Report

''' <summary>
''' System, users, utilities: the screens opened from Utilitários through MdiPrincipal's
''' routines, and the data classes behind them, against the SQL Server stand-in's test catalog.
''' Screens that end in a message box are driven through their data classes, as their handlers do.
''' </summary>
<Collection("Database")>
Public Class SistemaTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Private Shared Function NovoUsuario(usuario As String, Optional adm As String = "Não") As Integer
        DatabaseFixture.Scalar("delete from tb_usuario where usuario = '" & usuario & "'")
        Call New dbUsuario().Gravar(usuario, "1", "Nome " & usuario, "", "", adm, "Não", "N", "0")
        Return CInt(DatabaseFixture.Scalar("select id from tb_usuario where usuario = '" & usuario & "'"))
    End Function

    ' Utilitários: each routine and menu item opens its screen, loaded, as a child of the main window.
    <Fact>
    Public Sub UtilitiesScreensOpenAsChildrenOfTheMainWindow()
        CadSis.WkCodUsuario = NovoUsuario("joana")
        CadSis.WkUsuario = "joana"
        ' Yesterday's backup is logged, so the main window opens without offering one.
        DatabaseFixture.Scalar("delete from tb_backup_automatico; insert into tb_backup_automatico (data, ip, hostname) values ('" &
                               Today.AddDays(-1).ToString("yyyy-MM-dd") & "', '" & CadSis.ObtemEnderecoIP() & "', '" & Environment.MachineName & "')")
        Dim m = Forms.MdiPrincipal
        m.Show()
        Dim abertos As New List(Of Form)
        Dim abre = Sub(acao As Action, f As Func(Of Form))
                       acao()
                       Assert.Same(m, f().MdiParent)
                       Assert.True(f().Visible)
                       abertos.Add(f())
                   End Sub
        abre(AddressOf m.AlteraUsuario, Function() Forms.FrmAlterarUsuario)
        Assert.Equal("Nome joana", Forms.FrmAlterarUsuario.txt_Nome.Text)
        abre(AddressOf m.ControleUsuario, Function() Forms.FrmControleUsuario)
        abre(AddressOf m.ControleAcessoMenu, Function() Forms.FrmControleAcessoMenu)
        Assert.True(Forms.FrmControleAcessoMenu.treeMenus.Nodes.Count = m.MenuStrip1.Items.Count)
        abre(AddressOf m.AbrirBackup, Function() Forms.FrmBackup)
        abre(Sub() m.LogsOperaçõesToolStripMenuItem.PerformClick(), Function() Forms.FrmRelLogOperacoes)
        abre(AddressOf m.ConfigCoresConsulta, Function() Forms.FrmConfigCoresConsultaValores)
        abre(Sub() m.ParâmetrosDoSistemaToolStripMenuItem.PerformClick(), Function() Forms.FrmParametros)
        abre(Sub() m.ParâmetrosDeAberturaExercícioToolStripMenuItem.PerformClick(), Function() Forms.FrmAberturaExercicio)
        abre(Sub() m.UsuáriosToolStripMenuItem.PerformClick(), Function() Forms.FrmUsuario)
        abre(Sub() m.EmpresaToolStripMenuItem.PerformClick(), Function() Forms.FrmEmpresa)
        abre(Sub() m.LiberarChaveDeAcessoToolStripMenuItem.PerformClick(), Function() Forms.FrmLiberacaoChave)
        For Each f In abertos
            f.Close()
        Next
        ' Closing the main window would offer the backup on leaving; the test only lets it go.
        m.Dispose()
    End Sub

    ' Alterar Usuário: the user changes his own record; a name another user has is refused.
    <Fact>
    Public Sub UserChangesHisOwnRecordButNotToAnotherUsersName()
        Dim id = NovoUsuario("carlos")
        NovoUsuario("marta")
        DatabaseFixture.Scalar("delete from tb_usuario where usuario = 'carlos2'")
        Dim db As New dbAlterarUsuario
        db.Carregar("carlos")
        Assert.Equal("Nome carlos", Forms.FrmAlterarUsuario.txt_Nome.Text)
        db.Gravar(id, "carlos2", "nova", "Carlos Lima", "Fiscal", "99")
        Assert.True(New dbLogin().VerificaLogin("carlos2", "nova"))
        db.Gravar(id, "marta", "x", "Carlos Lima", "Fiscal", "99")
        Assert.Equal(1, DatabaseFixture.Scalar("select count(*) from tb_usuario where usuario = 'marta'"))
        Assert.Equal("carlos2", DatabaseFixture.Scalar("select usuario from tb_usuario where id = " & id))
    End Sub

    ' Controle de Usuário: the screens ticked for a user are what the login and the screens' checks read.
    <Fact>
    Public Sub PermissionsPerScreenAreSavedAndReadBack()
        Dim id = NovoUsuario("pedro")
        Dim db As New dbControleUsuario
        db.deletaFormularios()
        db.gravaFormularios("FrmCadastro_Iptu", "Cadastro Imobiliário")
        db.gravaFormularios("FrmContribuinte", "Contribuintes")
        db.alimentaGrid()
        Dim grid = Forms.FrmControleUsuario.GridItens
        Assert.Equal(2, grid.Rows.Count)
        grid.Rows(0).Cells("seleciona").Value = True
        grid.Rows(0).Cells("incluir").Value = True
        db.deletaDadosUsuario(id)
        Assert.Equal("Gravado com sucesso!", db.gravar(id))
        Assert.Equal("S", New dbLogin().VerificaControleFormulario(id))
        Assert.Equal(1, CadSis.VerificaFormularioAcao(id, "FrmCadastro_Iptu", "incluir"))
        Assert.Equal(0, CadSis.VerificaFormularioAcao(id, "FrmCadastro_Iptu", "excluir"))
        Assert.Equal("", CadSis.VerificaFormulario(id, "FrmContribuinte"))
        db.alimentaGrid()
        db.carregaPermissoes(id)
        db.contaSelecionado()
        Assert.Equal(True, grid.Rows(0).Cells("incluir").Value)
        Assert.Equal("1", Forms.FrmControleUsuario.txtQtdeSelecionada.Text)
    End Sub

    ' Controle Acesso Grupo Menu: a group's user sees only the released items and their parents;
    ' an administrator and a user in no group see the whole menu; with the database out of reach
    ' for the checks, nothing is confirmed released and nothing is shown.
    <Fact>
    Public Sub GroupMenusHideTheRestOfTheMenuForItsUsers()
        DatabaseFixture.Scalar("delete from tb_grupo_menu; delete from tb_usuario_grupo; delete from tb_grupo_usuario")
        Dim id = NovoUsuario("lia"), livre = NovoUsuario("rui")
        Dim db As New dbControleAcessoMenu
        Dim grupo = db.GravarGrupo(0, "Caixa", "", "S")
        db.GravarUsuariosDoGrupo(grupo, New List(Of Integer) From {id})
        ' The screen opens on the group with its user ticked, so saving the users keeps him.
        Using f As New FrmControleAcessoMenu
            f.Show()
            Assert.Equal({"Nome lia (lia)"}, f.lstUsuariosGrupo.CheckedItems.Cast(Of Object).Select(Function(u) u.ToString))
        End Using
        Using m As New MdiPrincipal
            Dim itens = {m.UsuáriosToolStripMenuItem, m.ParâmetrosDoSistemaToolStripMenuItem, m.BackupCópiaDeSegurançaToolStripMenuItem}
            db.GravarMenusDoGrupo(grupo, itens.Select(Function(i) New MenuPermissaoItem With {.MenuName = i.Name, .Liberado = True}).ToList)
            dbControleAcessoMenu.AplicarPermissaoMenu(m.MenuStrip1, livre, False)
            Assert.True(m.ContribuintesToolStripMenuItem.Available)
            dbControleAcessoMenu.AplicarPermissaoMenu(m.MenuStrip1, id, False)
            Assert.True(itens.All(Function(i) i.Available))
            Assert.True(m.CadastrosToolStripMenuItem.Available And m.UtilitáriosToolStripMenuItem.Available)
            Assert.False(m.ContribuintesToolStripMenuItem.Available Or m.MódulosToolStripMenuItem.Available)
            ' One separator between the two released groups of Utilitários, none at either end.
            Dim vistos = m.UtilitáriosToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Where(Function(i) i.Available).Select(Function(i) i.Name).ToList
            Assert.Equal({"ParâmetrosDoSistemaToolStripMenuItem", "ToolStripMenuItem28", "BackupCópiaDeSegurançaToolStripMenuItem"}, vistos)
        End Using
        Using m As New MdiPrincipal
            dbControleAcessoMenu.AplicarPermissaoMenu(m.MenuStrip1, id, True)
            Assert.True(m.ContribuintesToolStripMenuItem.Available)
        End Using
        Dim texto = CadSis.conn.ConnectionString
        Using m As New MdiPrincipal
            Try
                CadSis.conn.ConnectionString = "Data Source=127.0.0.1,1;Connect Timeout=2;User ID=sa;Password=testes"
                dbControleAcessoMenu.AplicarPermissaoMenu(m.MenuStrip1, id, False)
            Finally
                CadSis.conn.ConnectionString = texto
            End Try
            Assert.False(m.ContribuintesToolStripMenuItem.Available)
        End Using
    End Sub

    ' Parâmetros do Sistema: a year's parameters are saved once, loaded into the screen and put in
    ' force for the screens that read them.
    <Fact>
    Public Sub SystemParametersAreSavedShownAndPutInForce()
        DatabaseFixture.Scalar("delete from tb_parametros where exercicio = 2031")
        Dim db As New dbParametros
        For Each texto In {"primeira", "segunda"}
            db.Gravar(2031, 1, 2.5D, 1, "Lei 1", "", texto, "", "", "", "", "", "", "", "", "1 - Não", "", "Sim", "", 4, 12.5D, Nothing, 0D, "",
                      "Contribuinte", "S", "Pague em dia", "N", "Tabela Cobrança", "10", "Sim", "Sim", "Não", "Sim", "Sim", "6", "", "Não", "Não",
                      "Sim", "N", "Sim", "Não", 10D, "Não", "")
        Next
        Assert.Equal(1, db.VerificaChave("2031"))
        db.Carregar(2031)
        Dim f = Forms.FrmParametros
        Assert.Equal("segunda", f.TxtTexto_Certidao_Negativa.Text)
        Assert.Equal("1 - Não", f.CmbAcumulaMulta.Text)
        Assert.True(f.RaDAFContrib.Checked And f.RaSimDAM.Checked And f.RaClassItemFiscalN.Checked And f.rbSim.Checked)
        Assert.Equal("6", f.TxtAlvaraSistema.Text)
        dbParametros.BuscaParametrosSistema(2031)
        Assert.Equal(1, CadSis.WkTipoCorrecao)
        Assert.Equal("1 - Não", CadSis.WkAcumulaMulta)
        Assert.Equal("Sim", CadSis.WkCep_Unico)
        Assert.Equal(4, CadSis.WkGeralTribCertidao)
        Assert.Equal(12.5D, CadSis.WkGeralValorCertidao)
        Assert.Equal(0, CadSis.WkGeralTribAlvara)
    End Sub

    ' Abertura de Exercício: a table of the base year is copied into the new one raised by the index,
    ' to 2 places or to whole numbers; a year that has rows is reported ("10") and can be cleared.
    <Fact>
    Public Sub OpeningAYearCopiesATableRaisedByTheIndex()
        DatabaseFixture.Scalar("delete from tb_setor_iptu where exercicio in (2040, 2041); " &
                               "insert into tb_setor_iptu (codigo, descricao, exercicio, valor_predial, valor_territorial) values (1, 'Centro', 2040, 100, 33.33)")
        Dim db As New dbAberturaExercicio
        Assert.Equal("", db.GerarSetorIptu(2041, 10D, True, 2040))
        Assert.Equal(36.66D, CDec(DatabaseFixture.Scalar("select valor_territorial from tb_setor_iptu where exercicio = 2041")))
        Assert.Equal(110D, CDec(DatabaseFixture.Scalar("select valor_predial from tb_setor_iptu where exercicio = 2041")))
        Assert.StartsWith("10", db.GerarSetorIptu(2041, 10D, True, 2040))
        db.ExcluirSetorIptu(2041)
        Assert.Equal("", db.GerarSetorIptu(2041, 10D, False, 2040))
        Assert.Equal(37D, CDec(DatabaseFixture.Scalar("select valor_territorial from tb_setor_iptu where exercicio = 2041")))
        Assert.StartsWith("Não há registros", db.GerarSetorIptu(2043, 10D, True, 2042))
        ' Sections are numbered across the years: their copies take new codes. Their values are text with a decimal comma, as the screen stores them.
        DatabaseFixture.Scalar("delete from tb_iptu_secao where exercicio in (2040, 2041); insert into tb_iptu_secao (codigo, exercicio, logradouro, secao, face, valor_territorial) values (4001, 2040, 1, 'S1', 'F1', '10,00'), (4002, 2040, 1, 'S1', 'F2', '15,50')")
        Assert.Equal("", db.GerarSecaoFace(2041, 10D, True, 2040))
        Assert.Equal(2, CInt(DatabaseFixture.Scalar("select count(distinct codigo) from tb_iptu_secao where exercicio = 2041 and codigo > 4002")))
        Assert.Equal("17,05", DatabaseFixture.Scalar("select valor_territorial from tb_iptu_secao where exercicio = 2041 and face = 'F2'"))
    End Sub

    ' The new year's local plan and tributes point at the new year's accounts, not the old ones.
    <Fact>
    Public Sub OpeningAYearRelinksLocalPlanAndTributesToTheNewAccounts()
        DatabaseFixture.Scalar("delete from tb_planodecontas where exercicio in (2050, 2051); delete from tb_planolocal where exercicio in (2050, 2051); " &
                               "delete from tb_tributos where exercicio in (2050, 2051); insert into tb_planodecontas (exercicio, codigo, descricao) values (2050, '1.1', 'IPTU')")
        DatabaseFixture.Scalar("insert into tb_planolocal (exercicio, id_planodecontas, ficha, descricao) select 2050, id, 15, 'IPTU local' from tb_planodecontas where exercicio = 2050")
        DatabaseFixture.Scalar("insert into tb_tributos (exercicio, sistema, tributo, descricao, plano) select 2050, 1, 1, 'IPTU', id from tb_planolocal where exercicio = 2050")
        Dim db As New dbAberturaExercicio
        Assert.Equal("", db.GerarPlanodeContas(2051))
        Assert.Equal("", db.GerarPlanoLocal(2051))
        Assert.Equal("", db.GerarTributos(2051, 2050))
        Assert.Equal(DatabaseFixture.Scalar("select id from tb_planodecontas where exercicio = 2051"),
                     DatabaseFixture.Scalar("select id_planodecontas from tb_planolocal where exercicio = 2051"))
        Assert.Equal(DatabaseFixture.Scalar("select id from tb_planolocal where exercicio = 2051"),
                     DatabaseFixture.Scalar("select plano from tb_tributos where exercicio = 2051"))
    End Sub

    ' Backup: the folders are kept, and the daily backup writes a dump of the catalog into the
    ' weekday's folder of the server, compressed, and copies it to the shared folder.
    <Fact>
    Public Sub BackupWritesTheCompressedDumpInBothWeekdayFolders()
        Dim raiz = Path.Combine(Path.GetTempPath(), "sys_backup_" & Guid.NewGuid.ToString("N"))
        Dim servidor = Path.Combine(raiz, "servidor"), local = Path.Combine(raiz, "local")
        Directory.CreateDirectory(servidor)
        Try
            Dim db As New dbBackup
            db.Gravar(servidor & "\", local)
            db.Carregar()
            Assert.Equal(local, Forms.FrmBackup.txtCaminhoLocal.Text)
            Assert.Equal(servidor, BackupAutomatico.CAMINHO_SERVIDOR())
            Dim banco As String = BackupAutomatico.WkNameDataBase()
            Dim backup = GetType(FrmBackup).Assembly.GetType("Arrecadacao.BackupAutomatico").GetMethod("Backup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
            backup.Invoke(Nothing, {banco})
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False)
            For Each pasta In {servidor, local}
                Dim arquivos = Directory.GetFiles(pasta, banco & "_*.gz", SearchOption.AllDirectories)
                Assert.Single(arquivos)
                Using gz As New Compression.GZipStream(File.OpenRead(arquivos(0)), Compression.CompressionMode.Decompress), rd As New StreamReader(gz)
                    Assert.Contains("CREATE TABLE dbo.tb_usuario", rd.ReadToEnd())
                End Using
            Next
            Assert.Empty(Directory.GetFiles(servidor, "*.bak", SearchOption.AllDirectories))
        Finally
            Directory.Delete(raiz, True)
        End Try
    End Sub

    ' Logs Operações: the operations of the period (a day) are gathered and printed with who made them,
    ' those of the chosen kind only (Cancelada(s)), or of every kind (Todos).
    <Fact>
    Public Sub OperationsLogPrintsTheChosenKindOfThePeriod()
        Dim id = NovoUsuario("operador")
        CadSis.WkCodUsuario = id
        CadSis.WkUsuario = "operador"
        CadSis.rel_caminho = CadSis.StringConexao
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        DatabaseFixture.Scalar("delete from tb_cancelamento_divida where cadastro = 777; delete from tb_livro_divida where seqsistema = 777; delete from tb_cadastro_financeiro where seqsistema = 777; " &
                               "insert into tb_cancelamento_divida (data, hora, usuario, data_cancelamento, sistema, cadastro, ano, mes, parcela, coddivida, codsubdivida) " &
                               "values ('2024-03-05', '10:15', 'operador', '2024-03-05', 1, 777, 2024, 1, 1, 0, 0), ('2024-05-05', '10:15', 'operador', '2024-05-05', 1, 777, 2024, 2, 1, 0, 0); " &
                               "insert into tb_livro_divida (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, data_inscricao_divida, dt_geracao, usuario) " &
                               "values (1, 777, 2024, 3, 1, 0, 0, '2024-03-05', '2024-03-05 11:00', " & id & "); " &
                               "insert into tb_cadastro_financeiro (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor_pago, pagamento, data_inscricao_divida, id_usuario_baixa, hora_baixa) " &
                               "values (1, 777, 2024, 4, 1, 0, 0, 50, '2024-03-05', '2024-01-10', " & id & ", '2024-03-05 12:00')")
        Dim imprime = Function(tipo As String) As String
                          StiReport.LastRenderedText = ""
                          Dim f = Forms.FrmRelLogOperacoes
                          f.Show()
                          ' A one-day period, its end picked at an earlier hour than its start.
                          f.TxtDataInicial.Value = #3/5/2024 9:00:00 AM#
                          f.TxtDataFinal.Value = #3/5/2024 8:00:00 AM#
                          f.CmbTipo.SelectedItem = tipo
                          f.Button1.PerformClick()
                          f.Close()
                          For Each viewer In Application.OpenForms.Cast(Of Form).Where(Function(v) v.GetType.Namespace.StartsWith("Stimulsoft")).ToList()
                              viewer.Close()
                          Next
                          Return StiReport.LastRenderedText
                      End Function
        Dim texto = imprime("Cancelada(s)")
        Assert.Contains("1-777-2024-1-1-0-0", texto)
        Assert.DoesNotContain("1-777-2024-2-1-0-0", texto)
        Assert.Contains(id & " - operador", texto)
        Assert.DoesNotContain("1-777-2024-3-1-0-0", texto)
        Assert.DoesNotContain("1-777-2024-4-1-0-0", texto)
        texto = imprime("Todos")
        Assert.Contains("1-777-2024-1-1-0-0", texto)
        Assert.Contains("1-777-2024-3-1-0-0", texto)
        Assert.Contains("1-777-2024-4-1-0-0", texto)
    End Sub

    ' Atualização Banco de Dados Script: the commands of bw_arr_script.txt beside the program run in
    ' order, lines starting with "*" skipped, and the file goes.
    <Fact>
    Public Sub UpdateScriptRunsItsCommandsAndIsRemoved()
        DatabaseFixture.Scalar("delete from tb_lembrete")
        Dim arquivo = Path.Combine(Application.StartupPath, "bw_arr_script.txt")
        File.WriteAllLines(arquivo, {"* versão de teste", "insert into tb_lembrete (lembrete, prioridade) values ('um', 'Alta')",
                                     "update tb_lembrete set prioridade = 'Baixa' where lembrete = 'um'"})
        Using f As New FrmAtualizacao
            f.gerar()
        End Using
        Assert.False(File.Exists(arquivo))
        Assert.Equal("Baixa", DatabaseFixture.Scalar("select prioridade from tb_lembrete where lembrete = 'um'"))
        Assert.Equal(1, DatabaseFixture.Scalar("select count(*) from tb_lembrete"))
    End Sub

    ' Padrão de Cores: the screen shows each category's saved colour, its panel painted with it.
    <Fact>
    Public Sub ColourScreenShowsTheSavedColours()
        Dim db As New dbConfigCores
        Assert.Equal("sucesso", db.AtualizarCor("CDA", "Aqua"))
        Assert.Equal("sucesso", db.AtualizarCor("Parcelamento", " "))
        Using f As New FrmConfigCoresConsultaValores
            f.Show()
            Assert.Equal("Aqua", f.cmbCDA.SelectedValue)
            Assert.Equal(System.Drawing.Color.Aqua.ToArgb, f.pnCDA.BackColor.ToArgb)
            Assert.Equal(0, f.cmbParcelamento.SelectedIndex)
        End Using
    End Sub

    ' Lembretes: the notices of tb_lembrete, those with a link in bold.
    <Fact>
    Public Sub RemindersAreListedWithTheLinkedOnesInBold()
        DatabaseFixture.Scalar("delete from tb_lembrete; insert into tb_lembrete (lembrete, prioridade, link) values ('Cadastrar UFM', 'Alta', NULL), ('Nova lei', 'Média', 'www.exemplo.gov.br')")
        Dim f = Forms.FrmAvisos
        f.carregadados()
        Assert.Equal(2, f.GridItens.Rows.Count)
        Assert.False(f.GridItens.Rows(0).Cells(0).Style.Font.Bold)
        Assert.True(f.GridItens.Rows(1).Cells(0).Style.Font.Bold)
    End Sub

    ' Verifica Versão do Sistema (and the start's check): the version the site publishes is compared
    ' with the running one; the same version says nothing, a newer one is told to the user.
    <Fact>
    Public Sub VersionCheckTellsOfANewerPublishedVersion()
        Dim site = Path.Combine(Path.GetTempPath(), "site-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(site, "versao_sis"))
        Dim versao = Global.Arrecadacao.My.MyProject.Application.Info.Version
        File.WriteAllText(Path.Combine(site, "versao_sis", "versao.php"), versao.ToString)
        Dim porta As Integer
        Dim servidor = StandIns.NoAr("Versao", porta, """" & site & """")
        SaveSetting("BWarrecadacao", "Padrao", "url_versao", "http://127.0.0.1:" & porta & "/versao_sis/versao.php")
        DatabaseFixture.Scalar("delete from tb_backup_automatico; insert into tb_backup_automatico (data, ip, hostname) values ('" &
                               Today.AddDays(-1).ToString("yyyy-MM-dd") & "', '" & CadSis.ObtemEnderecoIP() & "', '" & Environment.MachineName & "')")
        Dim m = Forms.MdiPrincipal
        Dim textos As New List(Of String)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                         If f.GetType.Name.Contains("MessageBox") Then
                                             textos.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                             f.Close()
                                         End If
                                     Next
                                 End Sub
        Dim verifica = Sub(acao As Action)
                           acao()
                           While m.BackgroundWorker1.IsBusy
                               Application.DoEvents()
                               Threading.Thread.Sleep(20)
                           End While
                       End Sub
        relogio.Start()
        Try
            verifica(AddressOf m.Show)
            Assert.Empty(textos)
            Assert.False(CadSis.versaoUp)
            Dim nova = New Version(versao.Major, versao.Minor, versao.Build, versao.Revision + 1).ToString
            File.WriteAllText(Path.Combine(site, "versao_sis", "versao.php"), nova)
            verifica(AddressOf m.VerificaVersãoDoSistemaToolStripMenuItem.PerformClick)
            Assert.Equal({"Nova versão do sistema disponível: " & nova}, textos)
        Finally
            relogio.Stop()
            CadSis.versaoUp = False
            DeleteSetting("BWarrecadacao", "Padrao", "url_versao")
            servidor.Kill()
            m.Dispose()
            Directory.Delete(site, True)
        End Try
    End Sub

    ' Liberar Chave de Acesso: a key the entity's code does not yield is refused.
    <Fact>
    Public Sub AWrongAccessKeyReleasesNothing()
        Assert.Equal("", CadSis.GeradorSenha("7", "ZZZZZZZZ"))
        Assert.Equal("", CadSis.GeradorSenha("7", "12345678"))
    End Sub

    ' Logs Operações: clearing the log before a user gathers his operations leaves those another user gathered.
    <Fact>
    Public Sub ClearingTheOperationsLogKeepsOtherUsersRows()
        DatabaseFixture.Scalar("delete from tb_log_operacoes; insert into tb_log_operacoes (codigo_geracao, user_geracao, tipo_operacao) values (1, 901, 'Baixa'), (2, 902, 'Baixa')")
        Call New dbRelLogOperacoes().Deletar_LogOperacoes(901)
        Assert.Equal(0, CInt(DatabaseFixture.Scalar("select count(*) from tb_log_operacoes where user_geracao = 901")))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("select count(*) from tb_log_operacoes where user_geracao = 902")))
    End Sub

End Class
