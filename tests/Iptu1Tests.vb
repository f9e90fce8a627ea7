Imports System.Data.SqlClient
Imports Arrecadacao

''' <summary>
''' Part IPTU-1: the property register and its tables through their data classes, as the screens
''' call them, against the SQL Server stand-in; SINTER through its stand-in.
''' </summary>
<Collection("Database")>
Public Class Iptu1Tests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Private Shared Function N(sql As String) As Integer
        Return CInt(DatabaseFixture.Scalar(sql))
    End Function

    ' Tipo do imóvel: a new code is the highest plus one; saving an existing code rewrites it; the
    ' next/previous buttons stop at the ends.
    <Fact>
    Public Sub PropertyTypesAreSavedRewrittenAndBrowsed()
        DatabaseFixture.Scalar("delete from tb_tipoimovel_iptu")
        Dim db As New dbTipoImovel_Iptu
        Assert.Equal("1", CStr(db.codigoautomatico))
        db.Gravar(1, "Casa", "")
        db.Gravar(2, "Terreno", "esquina")
        db.Gravar(1, "Casa térrea", "x")
        Assert.Equal("3", CStr(db.codigoautomatico))
        Assert.Equal(1, N("select count(*) from tb_tipoimovel_iptu where codigo = 1"))
        db.MovePrimeiro()
        Assert.Equal("Casa térrea", Forms.FrmTipoImovel_Iptu.TxtDescricao.Text)
        db.MoveProximo(1)
        Assert.Equal("2", Forms.FrmTipoImovel_Iptu.TxtCodigo.Text)
        db.MoveProximo(2)
        Assert.Equal("esquina", Forms.FrmTipoImovel_Iptu.TxtObservacao.Text)
        db.AlimentaGrid(Forms.FrmTipoImovel_Iptu.DtGrid, "terr", False)
        Assert.Equal(1, Forms.FrmTipoImovel_Iptu.DtGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
    End Sub

    ' Setor and tipo de construção are kept per year: moving on from the last key of a year goes
    ' to the first of the next; a duplicate key is seen only for the same year.
    <Fact>
    Public Sub YearTablesBrowseAcrossYears()
        DatabaseFixture.Scalar("delete from tb_setor_iptu")
        Dim db As New dbSetor_Iptu
        db.Gravar(2024, 1, "Centro", 10.5D, 20.25D)
        db.Gravar(2024, 2, "Vila", 5D, 6D)
        db.Gravar(2025, 1, "Centro", 11D, 21D)
        Assert.Equal(1, db.VerificaChave(2024, 2))
        Assert.Equal(0, db.VerificaChave(2025, 2))
        db.moveproximo(2024, 2)
        Assert.Equal("2025", Forms.FrmSetor_Iptu.TxtExercicio.Text)
        db.moveanterior(2025, 1)
        Assert.Equal("Vila", Forms.FrmSetor_Iptu.TxtDescricao.Text)
        db.Carregar(2024, 1)
        Assert.Equal(20.25D, CDec(Forms.FrmSetor_Iptu.TxtValor_Predial.Text))

        DatabaseFixture.Scalar("delete from tb_tipoconstrucao_iptu")
        Dim tc As New dbTipoConstrucao_Iptu
        tc.Gravar(2025, 3, "Alvenaria", 1, "Estrutura", 150.1234D)
        tc.Gravar(2025, 3, "Alvenaria", 2, "Cobertura", 10D)
        tc.DeletaRegistro(2025, 3, 1)
        tc.MovePrimeiro()
        Assert.Equal("Cobertura", Forms.FrmTipoConstrucao_Iptu.TxtDescricao_Ponto.Text)
        Assert.Equal(10D, CDec(Forms.FrmTipoConstrucao_Iptu.TxtValor_Predial.Text))
    End Sub

    ' The calculation reads a block's value by year, block and street (codigo_logradouro).
    <Fact>
    Public Sub BlockValueIsKeptPerStreet()
        DatabaseFixture.Scalar("delete from tb_quadra_iptu")
        Dim db As New dbQuadra_Iptu
        db.Gravar(2025, "A", 7, "Quadra A", FormatNumber(1250.5, 2))
        db.Gravar(2025, "A", 8, "Quadra A", "")
        Assert.Equal(1250.5D, CDec(DatabaseFixture.Scalar("select valor from tb_quadra_iptu where exercicio = 2025 and quadra = 'A' and codigo_logradouro = 7")))
        Assert.Equal(0D, CDec(DatabaseFixture.Scalar("select valor from tb_quadra_iptu where codigo_logradouro = 8")))
        db.moveproximo(2025, "A", 7)
        Assert.Equal("8", Forms.FrmQuadra_Iptu.TxtLogradouro.Text)
    End Sub

    ' Points: an empty calculation option is stored as NULL (the calculation skips such points);
    ' deleting a sub-point removes it for every construction type.
    <Fact>
    Public Sub PointsAndSubPoints()
        DatabaseFixture.Scalar("delete from tb_pontos_iptu; delete from tb_subpontos_iptu")
        Dim p As New dbPontos_Iptu
        p.Gravar(1, "Estrutura", "P", "P - Pontos Correcao")
        p.Gravar(2, "Muro", "T", "")
        Assert.Equal(1, N("select count(*) from tb_pontos_iptu where calculo is null"))
        p.Carregar(1)
        Assert.Equal("P - Predial", Forms.FrmPontos_Iptu.CmbTipo.Text)
        Dim s As New dbSubPontos_Iptu
        s.Gravar(1, 1, "Alvenaria", 10D, 0)
        s.Gravar(1, 1, "Alvenaria", 12D, 3)
        s.Gravar(1, 2, "Madeira", 5D, 0)
        Assert.Equal(1, s.VerificaChave(1, 1, 3))
        s.DeletaRegistro(1, 1)
        Assert.Equal(1, N("select count(*) from tb_subpontos_iptu where codigo_ponto = 1"))
    End Sub

    ' Itens de cobrança: the history keeps the item as it stood before a delete.
    <Fact>
    Public Sub ChargeItemHistorySurvivesDelete()
        DatabaseFixture.Scalar("delete from tb_itens_iptu; delete from tb_itens_iptu_alteracoes")
        CadSis.WkCodUsuario = 7
        Dim db As New dbItens_Iptu
        db.Gravar(2025, 1, 1, "terreno", FormatNumber(1.5, 4), "*", "1 - tb_setor_iptu", "", "", "S", "N", "", "")
        Assert.Equal(1, db.VerificaChave(2025, 1))
        db.GravarTabelaAlteracao(2025, 1)
        db.DeletaRegistro(2025, 1)
        Assert.Equal(0, db.VerificaChave(2025, 1))
        Assert.Equal("terreno", DatabaseFixture.Scalar("select item from tb_itens_iptu_alteracoes where exercicio = 2025 and tributo = 1 and usuario = 7"))
        Assert.Equal("S", DatabaseFixture.Scalar("select ufm from tb_itens_iptu_alteracoes where tributo = 1"))
    End Sub

    Private Shared Sub GravarImovel(db As dbCadastro_Iptu, exercicio As Integer, cadastro As Double, contribuinte As Integer, Optional seguinte As String = "")
        db.Gravar(exercicio, cadastro, "01.02.003", 1, 1, "M-1", "10/03/1990", contribuinte, "", 5, "120", 1, "", "Centro", "", "Q1", "L2", "", 35, 3550308,
                  "13000-000", "", "", "", "", "", "", "", "", "", "", "", "", FormatNumber(300, 2), "", FormatNumber(80, 2), "", FormatNumber(10, 2), "", "", "", "",
                  "", "", seguinte, "1", "A", "", "", "N", "predial", "0", "01 - Residencial")
    End Sub

    ' The register job: a property with its points saved, loaded back and its points totalled.
    <Fact>
    Public Sub PropertyIsSavedWithItsPointsAndLoadedBack()
        DatabaseFixture.Scalar("delete from tb_cadastro_iptu; delete from tb_cadastro_iptu_pontos; delete from tb_subpontos_iptu; delete from tb_socios")
        DatabaseFixture.Scalar("insert into tb_subpontos_iptu (codigo_ponto,codigo_subponto,descricao,peso,tipo_construcao) values (1,1,'Alvenaria',10,0)")
        DatabaseFixture.Scalar("insert into tb_subpontos_iptu (codigo_ponto,codigo_subponto,descricao,peso,tipo_construcao) values (2,3,'Laje',4,0)")
        Dim db As New dbCadastro_Iptu
        db.CriarTempPontos()
        db.limpar("")
        db.InserirPontos(1, 1)
        db.InserirPontos(2, 3)
        db.InserirPontos(2, 3)
        Forms.FrmCadastro_Iptu.GridItens.Rows.Add(44, "Sócio")
        GravarImovel(db, 2025, 100, 12)
        Assert.Equal(2, N("select count(*) from tb_cadastro_iptu_pontos where exercicio = 2025 and cadastro = 100"))
        Assert.Equal(1, N("select count(*) from tb_socios where sistema = 2 and cadastro = 100 and contribuinte = 44"))
        db.limpar("")
        db.Carregar(2025, 100)
        With Forms.FrmCadastro_Iptu
            Assert.Equal("100", .TxtCadastro.Text)
            Assert.Equal("12", .TxtContribuinte.Text)
            Assert.Equal("10/03/1990", .TxtData_Construcao.Text)
            Assert.Equal(300D, CDec(.TxtTerreno.Text))
            Assert.Equal("14", .TxtPontos.Text)
            Assert.Equal(1, .GridItens.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        End With
        Assert.Equal("101", db.codigoautomatico(2025))
    End Sub

    ' Saving with "update the following year" rewrites the same property there; the history
    ' keeps the version before the change.
    <Fact>
    Public Sub FollowingYearAndHistory()
        DatabaseFixture.Scalar("delete from tb_cadastro_iptu; delete from tb_cadastro_iptu_alteracoes")
        Dim db As New dbCadastro_Iptu
        db.CriarTempPontos()
        db.limpar("")
        GravarImovel(db, 2025, 200, 12)
        GravarImovel(db, 2026, 200, 12)
        Assert.Equal(1, db.VerificaExercicioSeguinte(2025))
        db.GravarTabelaAlteracao(2025, 200)
        GravarImovel(db, 2025, 200, 99, "S")
        Assert.Equal(99, N("select contribuinte from tb_cadastro_iptu where exercicio = 2026 and cadastro = 200"))
        Assert.Equal(12, N("select contribuinte from tb_cadastro_iptu_alteracoes where exercicio = 2025 and cadastro = 200"))
    End Sub

    ' Duplicating: copies with their points from the next free number, stepping by the increment;
    ' "Erro" when a target number is taken, and then nothing is written.
    <Fact>
    Public Sub DuplicatingProperties()
        DatabaseFixture.Scalar("delete from tb_cadastro_iptu; delete from tb_cadastro_iptu_pontos")
        Dim db As New dbCadastro_Iptu
        db.CriarTempPontos()
        db.limpar("")
        db.InserirPontos(1, 1)
        GravarImovel(db, 2025, 300, 12)
        Assert.Equal("305", db.DuplicarImovel(2025, 2025, 300, "0", "3", "2"))
        Assert.Equal(3, N("select count(*) from tb_cadastro_iptu_pontos where cadastro in (301,303,305)"))
        Assert.Equal("Erro", db.DuplicarImovel(2025, 2025, 300, "303", "1", ""))
        Assert.Equal("300", db.DuplicarImovel(2025, 2026, 300, "300", "", ""))
        Assert.Equal(5, N("select count(*) from tb_cadastro_iptu"))
    End Sub

    ' Links to water connections are saved from the grid and read back from either side.
    <Fact>
    Public Sub WaterLinksAreSavedAndEnded()
        DatabaseFixture.Scalar("delete from tb_vinculo_cadastros; delete from tb_cadlig_agua")
        DatabaseFixture.Scalar("insert into tb_cadlig_agua (cadastro, contribuinte, cod_logradouro, numero) values (55, 12, 5, '120')")
        Dim db As New dbCadastro_Iptu
        db.limpar("")
        db.AdicionaItem(55, "")
        db.GravarVinculos(400)
        Assert.Equal(1, N("select count(*) from tb_vinculo_cadastros where sistema_origem = 2 and cadastro_origem = 400 and cadastro_vinculado = 55 and data_exclusao is null"))
        db.DeletaRegistroVinculos(400)
        Assert.Equal(0, N("select count(*) from tb_vinculo_cadastros where data_exclusao is null"))
    End Sub

    ' Owner transfers of a register, as dbGeral records them, listed with both names.
    <Fact>
    Public Sub OwnerTransfersAreListed()
        DatabaseFixture.Scalar("delete from tb_transferencias_contribuinte; delete from tb_contribuinte where codigo in (12, 99)")
        DatabaseFixture.Scalar("insert into tb_contribuinte (codigo, nome) values (12, 'Ana'); insert into tb_contribuinte (codigo, nome) values (99, 'Bruno')")
        DatabaseFixture.Scalar("insert into tb_transferencias_contribuinte (sistema,cadastro,exercicio,contribuinte,novo_contribuinte,data_transferencia,wkusuario) values (2,100,2025,12,99,GETDATE(),1)")
        Dim db As New dbTransferencias_Contrib
        db.Consulta(Forms.FrmTransferencias_Contrib.DtGrid, 2, 100)
        Dim linha = Forms.FrmTransferencias_Contrib.DtGrid.Rows(0)
        Assert.Equal("Ana", linha.Cells("nome_anterior").Value)
        Assert.Equal("Bruno", linha.Cells("nome_novo").Value)
    End Sub

    ' The SINTER settings load back into the properties by their written names.
    <Fact>
    Public Sub SinterSettingsRoundTrip()
        DatabaseFixture.Scalar("delete from tb_parametros_sinter")
        Dim api As New dbSinterApi
        Dim config As New dbSinterApiMap.SinterApiConfig With {.urlApi = "http://127.0.0.1:18089", .tokenEndpoint = "http://127.0.0.1:18089/token", .clientId = "arrecadacao", .clientSecret = "s"}
        Assert.Equal(1, api.SalvarConfiguracao(config))
        Dim lida = api.CarregarConfiguracao()
        Assert.Equal("http://127.0.0.1:18089/token", lida.tokenEndpoint)
        Assert.Equal("arrecadacao", lida.clientId)
        config.clientId = "outro"
        Assert.Equal(1, api.SalvarConfiguracao(config))
        Assert.Equal(1, N("select count(*) from tb_parametros_sinter where data_exclusao is null"))
        Assert.Equal("outro", api.CarregarConfiguracao().clientId)
    End Sub

    ''' <summary>
    ''' Runs a job that ends in message boxes, closing each as it opens; returns their texts.
    ''' </summary>
    Private Shared Function Mensagens(job As Action) As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick, Sub()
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
            job()
        Finally
            relogio.Stop()
        End Try
        Return textos
    End Function

    Private Shared Function SinterNoAr(porta As Integer) As Process
        Dim raiz = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.Directory.Exists(IO.Path.Combine(raiz.FullName, "stubs", "Sinter"))
            raiz = raiz.Parent
        End While
        Dim projeto = IO.Path.Combine(raiz.FullName, "stubs", "Sinter")
        Dim dll = IO.Path.Combine(projeto, "bin", "Debug", "net10.0", "Sinter.dll")
        If Not IO.File.Exists(dll) Then Process.Start("dotnet", "build """ & projeto & """ -nologo -v q").WaitForExit()
        Dim servidor = Process.Start(New ProcessStartInfo("dotnet", """" & dll & """ " & porta) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        For i = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", porta)
                    Exit For
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Return servidor
    End Function

    ' SINTER job: a property of the year goes to the SINTER stand-in, which answers with a CIB that
    ' lands in the register; sent again, the unit is refused as already included.
    <Fact(Skip:="The SQL Server stand-in does not yet take the DECLARE of dbValidacaoImovel's grid query")>
    Public Sub PropertyIsSentToSinterAndGetsItsCib()
        Const porta As Integer = 18089
        Dim servidor = SinterNoAr(porta)
        Try
            DatabaseFixture.Scalar("delete from tb_parametros_sinter; delete from tb_log_sinter_imovel; delete from tb_cadastro_iptu; delete from tb_estados; delete from tb_cidades; delete from nfs_municipio_ibge; delete from tb_logradouro")
            DatabaseFixture.Scalar("insert into tb_estados (EstadoID, EstadoSigla) values (35, 'SP'); insert into tb_cidades (CidadeID, CidNome, EstadoID) values (3550308, 'São Paulo', 35); " &
                                   "insert into nfs_municipio_ibge (Cidade, Estado, IBGE) values ('SAO PAULO', 'SP', '3550308'); insert into tb_logradouro (codigo, tipo, nome) values (5, 'Rua', 'Rua A')")
            DatabaseFixture.Scalar("insert into tb_cadastro_iptu (exercicio, cadastro, classiImovel, terreno, codigo_logradouro, numero, bairro, cep, cidade, uf, lote_inscricao) values (2025, 500, 'territorial', 300, 5, '10', 'Centro', '13000-000', 3550308, 35, 'L1')")
            Dim api As New dbSinterApi
            api.SalvarConfiguracao(New dbSinterApiMap.SinterApiConfig With {.urlApi = "http://127.0.0.1:" & porta, .tokenEndpoint = "http://127.0.0.1:" & porta & "/token", .clientId = "arrecadacao", .clientSecret = "s"})
            CadSis.WkExercicio = 2025
            CadSis.WkCidade_Empresa = "3550308"
            Dim db As New dbValidacaoImovel
            Dim grade = Forms.FrmValidacaoImovel.imovelGridControl, vista = Forms.FrmValidacaoImovel.imovelGridView
            Assert.Empty(Mensagens(Sub() db.ALIMENTA_GRID(grade, vista, FiltroStatusSinter.Todos)))
            Dim resumo = Mensagens(Sub() db.SALVAR_SELECIONADOS(vista, {0}))
            Assert.Contains("Enviados: 1", String.Join(" ", resumo))
            Dim cib = CStr(DatabaseFixture.Scalar("select cib from tb_cadastro_iptu where cadastro = 500"))
            Assert.Equal(8, cib.Length)
            resumo = Mensagens(Sub() db.SALVAR_SELECIONADOS(vista, {0}))
            Assert.Contains("Erros: 1", String.Join(" ", resumo))
            Assert.Equal(cib, CStr(DatabaseFixture.Scalar("select cib from tb_cadastro_iptu where cadastro = 500")))
        Finally
            servidor.Kill()
        End Try
    End Sub

End Class
