Imports System.Data.SqlClient
Imports Arrecadacao

''' <summary>
''' The property register and its tables through their data classes, as the screens
''' call them, against the SQL Server stand-in; SINTER through its stand-in.
''' </summary>
<Collection("Database")>
Public Class IptuCadastroTests
    Implements IDisposable

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    ' The tests' catalog comes from the database fixture; these tests keep to years 2091-2092 and
    ' keys from 9100 (cadastros from 910000).
    Public Sub New()
        CadSis.WkCodUsuario = 7
    End Sub

    ' The register keeps conn_temp open while its screen is open (its points' temporary table).
    Public Sub Dispose() Implements IDisposable.Dispose
        CadSis.conn_temp.Close()
    End Sub

    Private Shared Function Scalar(sql As String) As Object
        Using cn As New SqlConnection(CadSis.conn.ConnectionString)
            cn.Open()
            Return New SqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    Private Shared Function N(sql As String) As Integer
        Return CInt(Scalar(sql))
    End Function

    ' Tipo do imóvel: a new code is the highest plus one; saving an existing code rewrites it; the
    ' next/previous buttons stop at the ends.
    <Fact>
    Public Sub PropertyTypesAreSavedRewrittenAndBrowsed()
        Scalar("delete from tb_tipoimovel_iptu where codigo between 9100 and 9199")
        Dim db As New dbTipoImovel_Iptu
        db.Gravar(9101, "Casa", "")
        db.Gravar(9102, "Terreno", "esquina")
        db.Gravar(9101, "Casa térrea", "x")
        Assert.True(CInt(db.codigoautomatico) >= 9103)
        Assert.Equal(1, N("select count(*) from tb_tipoimovel_iptu where codigo = 9101"))
        db.Carregar(9101)
        Assert.Equal("Casa térrea", Forms.FrmTipoImovel_Iptu.TxtDescricao.Text)
        db.MoveProximo(9101)
        Assert.Equal("9102", Forms.FrmTipoImovel_Iptu.TxtCodigo.Text)
        db.MoveAnterior(9102)
        Assert.Equal("9101", Forms.FrmTipoImovel_Iptu.TxtCodigo.Text)
        db.AlimentaGrid(Forms.FrmTipoImovel_Iptu.DtGrid, "9102", True)
        Assert.Equal("esquina", Forms.FrmTipoImovel_Iptu.DtGrid.Rows(0).Cells(2).Value)
    End Sub

    ' Setor and tipo de construção are kept per year: moving on from the last key of a year goes
    ' to the first of the next; a duplicate key is seen only for the same year.
    <Fact>
    Public Sub YearTablesBrowseAcrossYears()
        Scalar("delete from tb_setor_iptu where exercicio in (2091, 2092)")
        Dim db As New dbSetor_Iptu
        db.Gravar(2091, 1, "Centro", 10.5D, 20.25D)
        db.Gravar(2091, 2, "Vila", 5D, 6D)
        db.Gravar(2092, 1, "Centro", 11D, 21D)
        Assert.Equal(1, db.VerificaChave(2091, 2))
        Assert.Equal(0, db.VerificaChave(2092, 2))
        db.moveproximo(2091, 2)
        Assert.Equal("2092", Forms.FrmSetor_Iptu.TxtExercicio.Text)
        db.moveanterior(2092, 1)
        Assert.Equal("Vila", Forms.FrmSetor_Iptu.TxtDescricao.Text)
        db.Carregar(2091, 1)
        Assert.Equal(20.25D, CDec(Forms.FrmSetor_Iptu.TxtValor_Predial.Text))

        Scalar("delete from tb_tipoconstrucao_iptu where exercicio = 2091")
        Dim tc As New dbTipoConstrucao_Iptu
        tc.Gravar(2091, 3, "Alvenaria", 1, "Estrutura", 150.1234D)
        tc.Gravar(2091, 3, "Alvenaria", 2, "Cobertura", 10D)
        tc.DeletaRegistro(2091, 3, 1)
        tc.moveproximo(2091, 2, 9)
        Assert.Equal("Cobertura", Forms.FrmTipoConstrucao_Iptu.TxtDescricao_Ponto.Text)
        Assert.Equal(10D, CDec(Forms.FrmTipoConstrucao_Iptu.TxtValor_Predial.Text))
    End Sub

    ' The calculation reads a block's value by year, block and street (codigo_logradouro).
    <Fact>
    Public Sub BlockValueIsKeptPerStreet()
        Scalar("delete from tb_quadra_iptu where exercicio = 2091")
        Dim db As New dbQuadra_Iptu
        db.Gravar(2091, "A", 7, "Quadra A", FormatNumber(1250.5, 2))
        db.Gravar(2091, "A", 8, "Quadra A", "")
        Assert.Equal(1250.5D, CDec(Scalar("select valor from tb_quadra_iptu where exercicio = 2091 and quadra = 'A' and codigo_logradouro = 7")))
        Assert.Equal(0D, CDec(Scalar("select valor from tb_quadra_iptu where exercicio = 2091 and codigo_logradouro = 8")))
    End Sub

    ' Cadastro de Quadras: each button of the screen lands where it says, from the block shown.
    <Fact>
    Public Sub BlockButtonsMoveTheWayTheySay()
        Scalar("delete from tb_quadra_iptu where exercicio in (2091, 2092)")
        Dim db As New dbQuadra_Iptu
        db.Gravar(2091, "A", 7, "Quadra A", "")
        db.Gravar(2091, "A", 8, "Quadra A", "")
        db.Gravar(2092, "A", 7, "Quadra A", "")
        Dim f = Forms.FrmQuadra_Iptu
        f.Show()
        db.Carregar(2091, "A", 7)
        f.BtProximo.PerformClick()
        Assert.Equal("8", f.TxtLogradouro.Text)
        f.BtAnterior.PerformClick()
        Assert.Equal("7", f.TxtLogradouro.Text)
        f.BtPrimeiro.PerformClick()
        Assert.Equal(N("select min(exercicio) from tb_quadra_iptu"), CInt(f.TxtExercicio.Text))
        f.BtUltimo.PerformClick()
        Assert.Equal(N("select max(exercicio) from tb_quadra_iptu"), CInt(f.TxtExercicio.Text))
        f.Close()
    End Sub

    ' Cadastro de Quadras: a street code typed in its box and left picks the street, and Salvar
    ' stores the block with it.
    <Fact>
    Public Sub TypedStreetCodeIsSavedWithTheBlock()
        Scalar("delete from tb_quadra_iptu where exercicio = 2091; delete from tb_logradouro where codigo = 910006; " &
               "insert into tb_logradouro (codigo, tipo, nome) values (910006, 'RUA', 'RUA DAS QUADRAS')")
        Dim f = Forms.FrmQuadra_Iptu
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2091"
        f.TxtQuadra.Text = "Z"
        f.TxtLogradouro.Focus()
        f.TxtLogradouro.Text = "910006"
        f.TxtDescricao.Focus()
        f.TxtDescricao.Text = "Quadra Z"
        Assert.Empty(Mensagens(Sub() f.BtSalvar.PerformClick()))
        f.Close()
        Assert.Equal(910006, N("select codigo_logradouro from tb_quadra_iptu where exercicio = 2091 and quadra = 'Z'"))
    End Sub

    ' Points: an empty calculation option is stored as NULL (the calculation skips such points);
    ' deleting a sub-point from its screen removes it for the construction type shown alone.
    <Fact>
    Public Sub PointsAndSubPoints()
        Scalar("delete from tb_pontos_iptu where codigo between 9100 and 9199; delete from tb_subpontos_iptu where codigo_ponto between 9100 and 9199")
        Dim p As New dbPontos_Iptu
        p.Gravar(9101, "Estrutura", "P", "P - Pontos Correcao")
        p.Gravar(9102, "Muro", "T", "")
        Assert.Equal(1, N("select count(*) from tb_pontos_iptu where codigo between 9100 and 9199 and calculo is null"))
        p.Carregar(9101)
        Assert.Equal("P - Predial", Forms.FrmPontos_Iptu.CmbTipo.Text)
        Dim s As New dbSubPontos_Iptu
        s.Gravar(9101, 1, "Alvenaria", 10D, 0)
        s.Gravar(9101, 1, "Alvenaria", 12D, 3)
        s.Gravar(9101, 2, "Madeira", 5D, 0)
        Assert.Equal(1, s.VerificaChave(9101, 1, 3))
        Dim f = Forms.FrmSubPontos_Iptu
        f.Show()
        f.CmbPonto.SelectedValue = 9101
        s.Carregar(9101, 1, 0)
        Mensagens(Sub() f.BtDeletar.PerformClick(), DialogResult.Yes)
        f.Close()
        Assert.Equal(2, N("select count(*) from tb_subpontos_iptu where codigo_ponto = 9101"))
    End Sub

    ' Itens de cobrança: the history keeps the item as it stood before a delete.
    <Fact>
    Public Sub ChargeItemHistorySurvivesDelete()
        Scalar("delete from tb_itens_iptu where exercicio = 2091; delete from tb_itens_iptu_alteracoes where exercicio = 2091")
        Dim db As New dbItens_Iptu
        db.Gravar(2091, 1, 1, "terreno", FormatNumber(1.5, 4), "*", "1 - tb_setor_iptu", "", "", "S", "N", "", "")
        Assert.Equal(1, db.VerificaChave(2091, 1))
        db.GravarTabelaAlteracao(2091, 1)
        db.DeletaRegistro(2091, 1)
        Assert.Equal(0, db.VerificaChave(2091, 1))
        Assert.Equal("terreno", Scalar("select item from tb_itens_iptu_alteracoes where exercicio = 2091 and tributo = 1 and usuario = 7"))
        Assert.Equal("S", Scalar("select ufm from tb_itens_iptu_alteracoes where exercicio = 2091 and tributo = 1"))
    End Sub

    Private Shared Sub GravarImovel(db As dbCadastro_Iptu, exercicio As Integer, cadastro As Double, contribuinte As Integer, Optional seguinte As String = "")
        db.Gravar(exercicio, cadastro, "01.02.003", 1, 1, "M-1", "10/03/1990", contribuinte, "", 5, "120", 1, "", "Centro", "", "Q1", "L2", "", 35, 3550308,
                  "13000-000", "", "", "", "", "", "", "", "", "", "", "", "", FormatNumber(300, 2), "", FormatNumber(80, 2), "", FormatNumber(10, 2), "", "", "", "",
                  "", "", seguinte, "1", "A", "", "", "N", "predial", "0", "01 - Residencial")
    End Sub

    Private Shared Sub ApagarImoveis()
        Scalar("delete from tb_cadastro_iptu where exercicio in (2091, 2092); delete from tb_cadastro_iptu_pontos where exercicio in (2091, 2092); " &
               "delete from tb_cadastro_iptu_alteracoes where exercicio in (2091, 2092); delete from tb_socios where sistema = 2 and exercicio in (2091, 2092)")
    End Sub

    ' The register job: a property with its points and co-owner saved, loaded back and its points
    ' totalled.
    <Fact>
    Public Sub PropertyIsSavedWithItsPointsAndLoadedBack()
        ApagarImoveis()
        Scalar("delete from tb_subpontos_iptu where codigo_ponto in (9111, 9112)")
        Scalar("insert into tb_subpontos_iptu (codigo_ponto,codigo_subponto,descricao,peso,tipo_construcao) values (9111,1,'Alvenaria',10,0)")
        Scalar("insert into tb_subpontos_iptu (codigo_ponto,codigo_subponto,descricao,peso,tipo_construcao) values (9112,3,'Laje',4,0)")
        Dim db As New dbCadastro_Iptu
        db.CriarTempPontos()
        db.limpar("")
        db.InserirPontos(9111, 1)
        db.InserirPontos(9112, 3)
        db.InserirPontos(9112, 3)
        Forms.FrmCadastro_Iptu.GridItens.Rows.Add(44, "Sócio")
        GravarImovel(db, 2091, 910100, 12)
        Assert.Equal(2, N("select count(*) from tb_cadastro_iptu_pontos where exercicio = 2091 and cadastro = 910100"))
        Assert.Equal(1, N("select count(*) from tb_socios where sistema = 2 and exercicio = 2091 and cadastro = 910100 and contribuinte = 44"))
        db.limpar("")
        db.Carregar(2091, 910100)
        With Forms.FrmCadastro_Iptu
            Assert.Equal("910100", .TxtCadastro.Text)
            Assert.Equal("12", .TxtContribuinte.Text)
            Assert.Equal("10/03/1990", .TxtData_Construcao.Text)
            Assert.Equal(300D, CDec(.TxtTerreno.Text))
            Assert.Equal("14", .TxtPontos.Text)
            Assert.Equal(1, .GridItens.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        End With
        Assert.True(CDbl(db.codigoautomatico(2091)) > 910100)
    End Sub

    ' Saving with "update the following year" rewrites the same property there; the history
    ' keeps the version before the change.
    <Fact>
    Public Sub FollowingYearAndHistory()
        ApagarImoveis()
        Dim db As New dbCadastro_Iptu
        db.CriarTempPontos()
        db.limpar("")
        GravarImovel(db, 2091, 910200, 12)
        Assert.Equal(0, db.VerificaExercicioSeguinte(2091))
        GravarImovel(db, 2092, 910200, 12)
        Assert.Equal(1, db.VerificaExercicioSeguinte(2091))
        db.GravarTabelaAlteracao(2091, 910200)
        GravarImovel(db, 2091, 910200, 99, "S")
        Assert.Equal(99, N("select contribuinte from tb_cadastro_iptu where exercicio = 2092 and cadastro = 910200"))
        Assert.Equal(12, N("select contribuinte from tb_cadastro_iptu_alteracoes where exercicio = 2091 and cadastro = 910200"))
    End Sub

    ' Duplicating: copies with their points stepping by the increment, or the next free number;
    ' "Erro" when a target number is taken, and then nothing is written.
    <Fact>
    Public Sub DuplicatingProperties()
        ApagarImoveis()
        Dim db As New dbCadastro_Iptu
        db.CriarTempPontos()
        db.limpar("")
        db.InserirPontos(9111, 1)
        GravarImovel(db, 2091, 910300, 12)
        Assert.Equal("910305", db.DuplicarImovel(2091, 2091, 910300, "910301", "3", "2"))
        Assert.Equal(3, N("select count(*) from tb_cadastro_iptu_pontos where exercicio = 2091 and cadastro in (910301,910303,910305)"))
        Assert.Equal("Erro", db.DuplicarImovel(2091, 2091, 910300, "910303", "1", ""))
        Assert.Equal("910300", db.DuplicarImovel(2091, 2092, 910300, "910300", "", ""))
        Assert.Equal(5, N("select count(*) from tb_cadastro_iptu where exercicio in (2091, 2092) and cadastro between 910300 and 910399"))
        Dim proximo = CDbl(Scalar("select max(cadastro) from tb_cadastro_iptu")) + 1
        Assert.Equal(CStr(proximo), db.DuplicarImovel(2091, 2092, 910300, "0", "", ""))
        Scalar("delete from tb_cadastro_iptu where cadastro = " & proximo)
    End Sub

    ' Links to water connections are saved from the grid and ended from either side.
    <Fact>
    Public Sub WaterLinksAreSavedAndEnded()
        Scalar("delete from tb_vinculo_cadastros where cadastro_origem = 910400 or cadastro_vinculado = 910400")
        Dim db As New dbCadastro_Iptu
        db.limpar("")
        db.AdicionaItem(910055, "")
        db.GravarVinculos(910400)
        Assert.Equal(1, N("select count(*) from tb_vinculo_cadastros where sistema_origem = 2 and cadastro_origem = 910400 and cadastro_vinculado = 910055 and data_exclusao is null"))
        db.DeletaRegistroVinculos(910400)
        Assert.Equal(0, N("select count(*) from tb_vinculo_cadastros where cadastro_origem = 910400 and data_exclusao is null"))
    End Sub

    ' Owner transfers of a register, as dbGeral records them, listed with both names.
    <Fact>
    Public Sub OwnerTransfersAreListed()
        Scalar("delete from tb_transferencias_contribuinte where cadastro = 910100; delete from tb_contribuinte where codigo in (910012, 910099)")
        Scalar("insert into tb_contribuinte (codigo, nome) values (910012, 'Ana'); insert into tb_contribuinte (codigo, nome) values (910099, 'Bruno')")
        Scalar("insert into tb_transferencias_contribuinte (sistema,cadastro,exercicio,contribuinte,novo_contribuinte,data_transferencia,wkusuario) values (2,910100,2091,910012,910099,GETDATE(),1)")
        Dim db As New dbTransferencias_Contrib
        db.Consulta(Forms.FrmTransferencias_Contrib.DtGrid, 2, 910100)
        Dim linha = Forms.FrmTransferencias_Contrib.DtGrid.Rows(0)
        Assert.Equal("Ana", linha.Cells("nome_anterior").Value)
        Assert.Equal("Bruno", linha.Cells("nome_novo").Value)
    End Sub

    ' The SINTER settings load back into the properties by their written names; a new client
    ' retires the old row.
    <Fact>
    Public Sub SinterSettingsRoundTrip()
        Scalar("delete from tb_parametros_sinter")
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
        Scalar("delete from tb_parametros_sinter")
    End Sub

    ''' <summary>
    ''' Runs a job that ends in message boxes, closing each as it opens (answered resposta when
    ''' given); returns their texts.
    ''' </summary>
    Private Shared Function Mensagens(job As Action, Optional resposta As DialogResult = DialogResult.None) As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                         If f.GetType.Name.Contains("MessageBox") Then
                                             Dim campo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                             textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                                             If resposta <> DialogResult.None Then f.DialogResult = resposta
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

    ' SINTER job: a property of the year goes to the SINTER stand-in, which answers with a CIB that
    ' lands in the register; sent again, the unit is refused as already included.
    <Fact>
    Public Sub PropertyIsSentToSinterAndGetsItsCib()
        Const porta As Integer = 18089
        Dim servidor = StandIns.NoAr("Sinter", porta)
        Try
            Scalar("delete from tb_parametros_sinter; delete from tb_log_sinter_imovel where exercicio = 2091; delete from tb_cadastro_iptu where exercicio = 2091; " &
                   "delete from nfs_municipio_ibge where IBGE = '3550308'; delete from tb_logradouro where codigo = 910005")
            Scalar("insert into nfs_municipio_ibge (Cidade, Estado, IBGE) values ('SAO PAULO', 'SP', '3550308'); insert into tb_logradouro (codigo, tipo, nome) values (910005, 'Rua', 'Rua A')")
            Scalar("insert into tb_cadastro_iptu (exercicio, cadastro, classiImovel, terreno, codigo_logradouro, numero, bairro, cep, cidade, uf, lote_inscricao) values (2091, 910500, 'territorial', 300, 910005, '10', 'Centro', '13000-000', 3550308, 35, 'L1')")
            Dim api As New dbSinterApi
            api.SalvarConfiguracao(New dbSinterApiMap.SinterApiConfig With {.urlApi = "http://127.0.0.1:" & porta, .tokenEndpoint = "http://127.0.0.1:" & porta & "/token", .clientId = "arrecadacao", .clientSecret = "s"})
            CadSis.WkExercicio = 2091
            CadSis.WkCidade_Empresa = "3550308"
            Dim db As New dbValidacaoImovel
            Dim grade = Forms.FrmValidacaoImovel.imovelGridControl, vista = Forms.FrmValidacaoImovel.imovelGridView
            Assert.Empty(Mensagens(Sub() db.ALIMENTA_GRID(grade, vista, FiltroStatusSinter.Todos)))
            Assert.Contains("Enviados: 1", String.Join(" ", Mensagens(Sub() db.SALVAR_SELECIONADOS(vista, {0}))))
            Dim cib = CStr(Scalar("select cib from tb_cadastro_iptu where exercicio = 2091 and cadastro = 910500"))
            Assert.Equal(8, cib.Length)
            Assert.Contains("Erros: 1", String.Join(" ", Mensagens(Sub() db.SALVAR_SELECIONADOS(vista, {0}))))
            Assert.Equal(cib, CStr(Scalar("select cib from tb_cadastro_iptu where exercicio = 2091 and cadastro = 910500")))
        Finally
            servidor.Kill()
            Scalar("delete from tb_parametros_sinter")
        End Try
    End Sub

    ''' <summary>Types text into the find box of a grid's view, which filters its rows.</summary>
    Private Shared Sub Procurar(grade As Control, texto As String)
        grade.Controls.Cast(Of Control).SelectMany(Function(h) h.Controls.Cast(Of Control)).SelectMany(Function(p) p.Controls.OfType(Of TextBox)).First().Text = texto
    End Sub

    ' SINTER code mapping: a code picked for a row whose stored mapping is inactive is saved active;
    ' a pick the find text hides is saved too; an inactive mapping left blank stays stored.
    <Fact>
    Public Sub SinterCodeMappingKeepsInactiveRowsAndHiddenPicks()
        Scalar("delete from tb_depara_codigo where codigo_antigo in (9191, 9192, 9193); delete from tb_tipoimovel_iptu where codigo in (9191, 9192, 9193); " &
               "insert into tb_tipoimovel_iptu (codigo, descricao) values (9191, 'Casa'), (9192, 'Loja'), (9193, 'Sala'); " &
               "insert into tb_depara_codigo (tipo_validacao, codigo_antigo, codigo_novo, usuario, ativo) values (0, 9191, 1, 'x', 0), (0, 9193, 5, 'x', 0)")
        Dim f = Forms.FrmValidacaoCamposImovel, vista = f.imovelGridView
        f.Show()
        f.btnPesquisar.PerformClick()
        Dim linha = Function(codigo As Integer) Enumerable.Range(0, vista.RowCount).First(Function(i) CInt(vista.GetRowCellValue(i, "codigoId")) = codigo)
        vista.SetRowCellValue(linha(9191), "codigoNovoId", 2)
        vista.SetRowCellValue(linha(9192), "codigoNovoId", 7)
        Procurar(f.imovelGridControl, "9193")
        Mensagens(Sub() f.btnSalvar.PerformClick())
        Assert.Equal(1, N("select count(*) from tb_depara_codigo where codigo_antigo = 9191 and codigo_novo = 2 and ativo = 1"))
        Assert.Equal(1, N("select count(*) from tb_depara_codigo where codigo_antigo = 9192 and codigo_novo = 7 and ativo = 1"))
        Assert.Equal(1, N("select count(*) from tb_depara_codigo where codigo_antigo = 9193 and ativo = 0"))
        f.Close()
    End Sub

    ' Street type check: a type picked for a street, then hidden by the find text, is still saved.
    <Fact>
    Public Sub StreetTypeHiddenByTheFindTextIsSaved()
        Scalar("delete from tb_logradouro where codigo in (9194, 9195); insert into tb_logradouro (codigo, nome) values (9194, 'Rua Alfa'), (9195, 'Rua Beta')")
        Dim f = Forms.FrmValidacaoLogradouro, vista = f.logradouroGridView
        f.Show()
        vista.SetRowCellValue(Enumerable.Range(0, vista.RowCount).First(Function(i) CInt(vista.GetRowCellValue(i, "codigo")) = 9194), "tipo", "Avenida")
        Procurar(f.logradouroGridControl, "9195")
        Mensagens(Sub() f.btnSalvar.PerformClick())
        Assert.Equal("Avenida", CStr(Scalar("select tipo from tb_logradouro where codigo = 9194")))
        f.Close()
    End Sub

End Class
