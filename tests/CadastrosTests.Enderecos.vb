''' <summary>
''' The street register and its address maintenance (see CadastrosTests.vb for the helpers).
''' </summary>
Partial Public Class CadastrosTests

    Private Shared Sub Ruas()
        DatabaseFixture.Scalar("delete from tb_logradouro_bairro where codigo_logradouro between 7001 and 7003; delete from tb_logradouro where codigo between 7001 and 7003; " &
                               "delete from tb_logradouro_manutencao; delete from tb_cadlig_agua where cadastro in (7101, 7102); delete from tb_contribuinte where codigo = 7301")
        DatabaseFixture.Scalar("insert into tb_logradouro (codigo, tipo, nome) values (7001, 'RUA', 'RUA DAS PALMEIRAS'), (7002, 'AVENIDA', 'AVENIDA BRASIL'); " &
                               "insert into tb_contribuinte (codigo, nome) values (7301, 'JOSE DA SILVA'); " &
                               "insert into tb_cadlig_agua (cadastro, contribuinte, cod_logradouro, numero, bairro) values (7101, 7301, 7001, '45', 'VELHO'), (7102, 7301, 7001, '47', 'VELHO')")
    End Sub

    ' Streets: a name is required, a repeated name is asked about, the neighbourhoods typed in the
    ' grid are saved with the street, and a street in use by a register is not deleted.
    <Fact>
    Public Sub Logradouros()
        Ruas()
        Dim f = Forms.FrmLogradouro
        f.Show()
        f.BtNovo.PerformClick()
        Dim codigo = CInt(f.TxtCodigo.Text)
        Assert.Equal({"Informe o nome!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtNome.Text = "AVENIDA BRASIL"
        f.TxtBairro.Text = "CENTRO"
        f.btnAdicionarBairro.PerformClick()
        f.TxtBairro.Text = "centro"
        Assert.Equal({"Este bairro já foi informado para o logradouro!"}, Caixas(Sub() f.btnAdicionarBairro.PerformClick()))
        f.TxtBairro.Text = "VILA NOVA"
        f.btnAdicionarBairro.PerformClick()
        Dim textos = Caixas(Sub() f.BtSalvar.PerformClick(), DialogResult.Yes)
        Assert.Equal({"Existe um Logradouro Cadastrado com essa Descrição, deseja continuar?", "Logradouro salvo com sucesso!"}, textos)
        Assert.Equal(2, N("select count(*) from tb_logradouro_bairro where codigo_logradouro = " & codigo))
        f.BtPesquisar.PerformClick()
        f.TxtParam.Text = "7001"
        f.Button1.PerformClick()
        f.DtGrid.Rows(0).Selected = True
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DtGrid, {EventArgs.Empty})
        Assert.Equal("RUA DAS PALMEIRAS", f.TxtNome.Text)
        Assert.Equal({"Confirma Exclusão do Registro Atual?", "Consta cadastro de Ligação vinculado nesse código de logradouro!"},
                     Caixas(Sub() f.BtExcluir.PerformClick(), DialogResult.Yes))
        Assert.Equal(1, N("select count(*) from tb_logradouro where codigo = 7001 and dt_exclusao is null"))
        ' Another user saves a street under the same new code while the repeated name is asked about:
        ' this save does not overwrite it.
        f.BtNovo.PerformClick()
        Dim outro = CInt(f.TxtCodigo.Text)
        f.TxtNome.Text = "AVENIDA BRASIL"
        Dim usuario2 As New System.Windows.Forms.Timer With {.Interval = 10}
        AddHandler usuario2.Tick, Sub()
                                      usuario2.Stop()
                                      DatabaseFixture.Scalar("insert into tb_logradouro (codigo, tipo, nome) values (" & outro & ", 'RUA', 'RUA DO OUTRO')")
                                  End Sub
        usuario2.Start()
        Caixas(Sub() f.BtSalvar.PerformClick(), DialogResult.Yes)
        Assert.Equal("RUA DO OUTRO", DatabaseFixture.Scalar("select nome from tb_logradouro where codigo = " & outro))
        f.Close()
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro in (7101, 7102)")
    End Sub

    ' Logradouros: a neighbourhood's CEP is asked of the CEP service (its stand-in, holding one CEP):
    ' the CEP it knows goes in with the neighbourhood and is saved, one it does not know is refused.
    <Fact>
    Public Sub NeighbourhoodCepIsCheckedAtTheCepService()
        Ruas()
        Dim lista = IO.Path.GetTempFileName()
        IO.File.WriteAllText(lista, "13000-100;Rua dos Ipes;Centro;Cidade Teste;SP;3500000" & vbLf)
        Dim porta As Integer
        Dim servidor = StandIns.NoAr("Cep", porta, """" & lista & """")
        SaveSetting("BWarrecadacao", "Padrao", "url_cep", "http://127.0.0.1:" & porta & "/ws/")
        Try
            Dim f = Forms.FrmLogradouro
            f.Show()
            f.BtNovo.PerformClick()
            f.TxtCodigo.Text = "7003"
            f.TxtNome.Text = "RUA DOS IPES"
            f.TxtBairro.Text = "CENTRO"
            f.TxtCep.Text = "13000100"
            Assert.Empty(Caixas(Sub() f.btnAdicionarBairro.PerformClick()))
            f.TxtBairro.Text = "VILA NOVA"
            f.TxtCep.Text = "13000999"
            Assert.Equal({"CEP inválido! Verifique o CEP informado."}, Caixas(Sub() f.btnAdicionarBairro.PerformClick()))
            Assert.Equal({"Logradouro salvo com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
            Assert.Equal("13000-100", DatabaseFixture.Scalar("select cep from tb_logradouro_bairro where codigo_logradouro = 7003 and bairro = 'CENTRO'"))
            Assert.Equal(1, N("select count(*) from tb_logradouro_bairro where codigo_logradouro = 7003"))
            f.Close()
        Finally
            DeleteSetting("BWarrecadacao", "Padrao", "url_cep")
            servidor.Kill()
            IO.File.Delete(lista)
        End Try
    End Sub

    ' The web approval and ViaRápida save a street with one neighbourhood given as text.
    <Fact>
    Public Sub LogradouroComUmBairro()
        Ruas()
        Dim db As New dbLogradouro
        db.Gravar(7003, "RUA", "RUA NOVA", "JARDIM", "13000-100")
        Assert.Equal("13000-100", DatabaseFixture.Scalar("select cep from tb_logradouro_bairro where codigo_logradouro = 7003 and bairro = 'JARDIM'"))
        db.Gravar(7003, "RUA", "RUA NOVA", "", "")
        Assert.Equal(0, N("select count(*) from tb_logradouro_bairro where codigo_logradouro = 7003"))
        Assert.Equal("RUA NOVA", DatabaseFixture.Scalar("select nome from tb_logradouro where codigo = 7003"))
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro in (7101, 7102)")
    End Sub

    ' Street maintenance: the registers of one street move to another, and the old street is
    ' retired when asked.
    <Fact>
    Public Sub ManutencaoDeLogradouro()
        Ruas()
        Dim f = Forms.FrmAlteracaoRuas
        f.Show()
        Assert.Equal({"Favor todos os campos obrigatório!"}, Caixas(Sub() f.Button2.PerformClick()))
        f.CmbLogradouro.SelectedValue = 7001
        f.CmbLogradouro1.SelectedValue = 7002
        f.CmbExcluir.Text = "1 - Sim"
        Assert.Equal({"Operação Concluída!"}, Caixas(Sub() f.Button2.PerformClick()))
        Assert.Equal(2, N("select count(*) from tb_cadlig_agua where cadastro in (7101, 7102) and cod_logradouro = 7002"))
        Assert.Equal(0, N("select count(*) from tb_logradouro where codigo = 7001 and dt_exclusao is null"))
        ' The same street on both sides keeps it, with the registers now on it.
        f.CmbLogradouro.SelectedValue = 7002
        Assert.Equal({"Operação Concluída!"}, Caixas(Sub() f.Button2.PerformClick()))
        Assert.Equal(1, N("select count(*) from tb_logradouro where codigo = 7002 and dt_exclusao is null"))
        f.Close()
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro in (7101, 7102)")
    End Sub

    ' Address update: the chosen water connections of a street get the new neighbourhood.
    <Fact>
    Public Sub AtualizacaoDeEnderecos()
        Ruas()
        Dim f = Forms.FrmAtualizaEnderecos
        f.Show()
        f.RaAgua.Checked = True
        f.TxtCod_Logradouro.Text = "7001"
        f.Button1.PerformClick()
        Assert.Equal(2, f.GridView1.RowCount)
        Assert.Equal({"Favor selecionar algum item para atualização!"}, Caixas(Sub() f.Button2.PerformClick()))
        Dim dados = CType(f.GridContribuinte.DataSource, DataSet).Tables(0)
        dados.Rows.Cast(Of DataRow).First(Function(r) r("cadastro").ToString = "7102")("selecao") = False
        f.ChBairro.Checked = True
        f.TxtBairro.Text = "JARDIM DAS FLORES"
        Assert.Equal({"Operação Concluída!"}, Caixas(Sub() f.Button2.PerformClick()))
        Assert.Equal("JARDIM DAS FLORES", DatabaseFixture.Scalar("select bairro from tb_cadlig_agua where cadastro = 7101"))
        Assert.Equal("VELHO", DatabaseFixture.Scalar("select bairro from tb_cadlig_agua where cadastro = 7102"))
        f.Close()
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro in (7101, 7102)")
    End Sub

End Class
