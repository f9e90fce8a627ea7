Imports System.Globalization
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' The general registers and tables, each job through its screen's default instance
''' (as MdiPrincipal opens it) and its data class, against the SQL Server stand-in's test catalog.
''' Message boxes are answered as a user would (see Caixas).
''' </summary>
<Collection("Database")>
Public Class CadastrosTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = 2026
        CadSis.WkCodUsuario = 1
        CadSis.WkControlaFormulario = ""
    End Sub

    Private Shared Function N(sql As String) As Integer
        Return CInt(DatabaseFixture.Scalar(sql))
    End Function

    ''' <summary>
    ''' Runs a job, closing each message box as it opens: a Yes/No box takes the next of the
    ''' answers (No when they run out). Returns the boxes' texts.
    ''' </summary>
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

    ' Standard messages: a new code is proposed, an empty description is refused, a repeated
    ' code is refused, and a saved message is found by part of its text.
    <Fact>
    Public Sub MensagensPadrao()
        DatabaseFixture.Scalar("delete from tb_mensagens; insert into tb_mensagens (codigo, descricao) values (4, 'Antiga')")
        Dim f = Forms.FrmMensagens
        f.Show()
        f.BtNovo.PerformClick()
        Assert.Equal("5", f.TxtCodigo.Text)
        Assert.Equal({"Informe a descrição da Mensagem!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtDescricao.Text = "Pagamento em qualquer agência até o vencimento"
        Caixas(Sub() f.BtSalvar.PerformClick())
        f.BtNovo.PerformClick()
        f.TxtCodigo.Text = "4"
        f.TxtDescricao.Text = "Outra"
        Assert.Equal({"Registro Duplicado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal("Antiga", DatabaseFixture.Scalar("select descricao from tb_mensagens where codigo = 4"))
        f.BtCancela.PerformClick()
        f.BtPesquisar.PerformClick()
        f.TxtParam.Text = "agência"
        f.Button1.PerformClick()
        Assert.Equal(1, f.DtGrid.Rows.Count)
        f.DtGrid.Rows(0).Selected = True
        f.Carregar()
        Assert.Equal("5", f.TxtCodigo.Text)
        f.Close()
    End Sub

    ' UFM: a month is saved, a second save of the same month asks before it rewrites it, and the
    ' program's own UFM follows a month of the working year when the user agrees.
    <Fact>
    Public Sub IndiceUfm()
        DatabaseFixture.Scalar("delete from tb_ufm")
        Dim f = Forms.FrmUfm
        f.Show()
        Assert.Equal({"Mês Obrigatório!"}, Caixas(Sub() f.BtIncluir.PerformClick()))
        f.TxtMes.Text = "1"
        f.TxtReferencia.Text = "3,8456"
        f.TxtObservacao.Text = "Janeiro"
        CadSis.WKUfm = 0
        Caixas(Sub() f.BtIncluir.PerformClick(), DialogResult.No)
        Assert.Equal(0D, CadSis.WKUfm)
        Assert.Equal(3.8456D, CDec(DatabaseFixture.Scalar("select referencia from tb_ufm where exercicio = 2026 and mes = 1")))
        f.TxtMes.Text = "1"
        f.TxtReferencia.Text = "3,9000"
        Dim textos = Caixas(Sub() f.BtIncluir.PerformClick(), DialogResult.Yes, DialogResult.Yes)
        Assert.Equal("Registro duplicado! Deseja realizar a alteração?", textos(0))
        Assert.Equal(3.9D, CadSis.WKUfm)
        Assert.Equal(1, N("select count(*) from tb_ufm"))
        Assert.Equal(1, f.DtGrid.Rows.Count)
        f.DtGrid.Rows(0).Selected = True
        f.Carregar()
        Assert.Equal("3,9000", f.TxtReferencia.Text)
        Caixas(Sub() f.BtDeletar.PerformClick(), DialogResult.Yes)
        Assert.Equal(0, N("select count(*) from tb_ufm"))
        f.Close()
    End Sub

    ' Web permissions are kept by document (CNPJ before CPF) and read back by taxpayer code as
    ' flags; the fiscal modules need a fiscal register of the taxpayer.
    <Fact>
    Public Sub PermissoesWebPeloDocumento()
        DatabaseFixture.Scalar("delete from web_tb_DireitosAcesso; delete from tb_contribuinte where codigo in (801, 802); delete from tb_cadastro_fiscal where contribuinte in (801, 802)")
        DatabaseFixture.Scalar("insert into tb_contribuinte (codigo, nome, cpf, cnpj) values (801, 'Empresa X', '12345678909', '11222333000181'), (802, 'Pessoa Y', '98765432100', '')")
        DatabaseFixture.Scalar("insert into tb_cadastro_fiscal (cadastro, contribuinte, razaosocial) values (5001, 801, 'Empresa X')")
        Dim web As New dbWebConfigs
        Assert.Equal("11222333000181", web.BuscarDocumentoContribuinte("801"))
        Assert.Equal("98765432100", web.BuscarDocumentoContribuinte("802"))
        Assert.Equal(0, web.BuscarPermissoes(801).Rows.Count)
        Assert.Equal(1, web.InserirPermissao(True, False, False, True, 1, "11222333000181", False))
        Dim linha = web.BuscarPermissoes(801).Rows(0)
        Assert.True(linha("ITBI"))
        Assert.False(linha("Escrituracao"))
        Assert.True(linha("NotaFiscal"))
        Assert.Equal(1, web.AtualizarPermissao(False, True, True, True, 1, "11222333000181", False))
        linha = web.BuscarPermissoes(801).Rows(0)
        Assert.False(linha("ITBI"))
        Assert.True(linha("EscrituracaoFinanceira"))
        Assert.Equal(0, web.BuscarPermissoes(802).Rows.Count)
        Assert.Equal(1, web.BuscarCadastroFiscal(801).Rows.Count)
        Assert.Equal(0, web.BuscarCadastroFiscal(802).Rows.Count)
        Dim nomes = web.BuscarContribuintesWeb.Rows.Cast(Of DataRow).Select(Function(r) r("nome").ToString).ToList
        Assert.True(nomes.IndexOf("Empresa X") < nomes.IndexOf("Pessoa Y"))
        ' On the screen, a taxpayer without a stored row shows no permission, not the previous one's.
        Dim f = Forms.FrmWeb_PermissaoUsuario
        f.Show()
        f.TxtContribuinte.Text = "801"
        Assert.True(f.ChkNotaFiscal.Checked)
        f.TxtContribuinte.Text = "802"
        Assert.False(f.ChkNotaFiscal.Checked)
        f.Close()
    End Sub

    ' The password asked before a repeated CPF/CNPJ is let through: the logged user is proposed,
    ' and only the right password gives "True".
    <Fact>
    Public Sub SenhaDeConfirmacao()
        DatabaseFixture.Scalar("delete from tb_usuario where usuario = 'conf'; insert into tb_usuario (usuario, senha, nome, adm) values ('conf', 'c0nf', 'Conferente', 'Sim')")
        CadSis.WkCodUsuario = N("select id from tb_usuario where usuario = 'conf'")
        For Each caso In {("errada", "False"), ("c0nf", "True")}
            Using f As New FrmSenhaLogin
                AddHandler f.Shown, Sub()
                                        Assert.Equal("conf", f.TxtUsuario.Text)
                                        f.TxtSenha.Text = caso.Item1
                                        f.BtConfirmar.PerformClick()
                                    End Sub
                f.ShowDialog()
                Assert.Equal(caso.Item2, f.TxtResultado.Text)
            End Using
        Next
    End Sub

    ' Banks: a bank code must have three digits, and the same bank, branch and account is not
    ' stored twice.
    <Fact>
    Public Sub CadastroBancario()
        DatabaseFixture.Scalar("delete from tb_cadbanc where banco in ('001', '104')")
        Dim f = Forms.FrmCadBanc
        f.Show()
        For Each caso In {("1", "Código do Banco Inválido, consultar febraban!"), ("001", "Cadastro Bancário salvo com sucesso!"), ("001", "Código do Banco ja Cadastrado!")}
            f.BtNovo.PerformClick()
            f.TxtBanco.Text = caso.Item1
            f.TxtAgencia.Text = "1234"
            f.TxtConta.Text = "5678-9"
            f.TxtDescricao.Text = "BANCO DO BRASIL"
            Assert.Equal({caso.Item2}, Caixas(Sub() f.BtSalvar.PerformClick()))
            f.BtCancela.PerformClick()
        Next
        f.BtNovo.PerformClick()
        f.TxtBanco.Text = "104"
        f.TxtAgencia.Text = "0001"
        f.TxtDescricao.Text = "CAIXA"
        f.CmbUf.SelectedValue = 35
        f.CmbCidade.SelectedValue = 3550308
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal(2, N("select count(*) from tb_cadbanc where banco in ('001', '104')"))
        Assert.Empty(Caixas(Sub() f.BtUltimo.PerformClick()))
        Assert.Equal({35, 3550308}, {CInt(f.CmbUf.SelectedValue), CInt(f.CmbCidade.SelectedValue)})
        DatabaseFixture.Scalar("insert into tb_cadbanc (banco, descricao) values ('104', 'SEM UF')")
        Assert.Empty(Caixas(Sub() f.BtUltimo.PerformClick()))
        Assert.Equal("SEM UF", f.TxtDescricao.Text)
        f.Close()
    End Sub

    ' Collection types: a bank must be chosen; saved with the proposed code.
    <Fact>
    Public Sub TipoDeArrecadacao()
        DatabaseFixture.Scalar("delete from tb_tipo_arrecadacao; delete from tb_cadbanc where banco = '237'; insert into tb_cadbanc (banco, agencia, conta, descricao) values ('237', '0101', '22', 'BRADESCO')")
        Dim f = Forms.FrmTipoArrecadacao
        f.Show()
        f.BtNovo.PerformClick()
        Assert.Equal("1", f.TxtCodigo.Text)
        f.CmbBanco.SelectedIndex = -1
        Assert.Equal({"Selecione o Banco!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.CmbBanco.SelectedValue = N("select id from tb_cadbanc where banco = '237'")
        f.TxtConvenio_Cedente.Text = "123456"
        f.TxtCarteira.Text = "09"
        Assert.Equal({"Tipo de arrecadação salvo com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal("123456", DatabaseFixture.Scalar("select convenio_cedente from tb_tipo_arrecadacao where codigo = 1"))
        f.Close()
    End Sub

    ' Systems: code and description are required; a repeated code is refused.
    <Fact>
    Public Sub Sistemas()
        DatabaseFixture.Scalar("delete from tb_sistemas where codigo in (61, 62)")
        Dim f = Forms.FrmSistema
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtCodigo.Text = "61"
        Assert.Equal({"Informe a Descrição!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtDescricao.Text = "TAXA DE LIXO"
        Caixas(Sub() f.BtSalvar.PerformClick())
        f.BtNovo.PerformClick()
        f.TxtCodigo.Text = "61"
        f.TxtDescricao.Text = "OUTRO"
        Assert.Equal({"Registro Duplicado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtCodigo.Text = "62"
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal("TAXA DE LIXO", DatabaseFixture.Scalar("select descricao from tb_sistemas where codigo = 61"))
        Assert.Equal(2, N("select count(*) from tb_sistemas where codigo in (61, 62)"))
        f.Close()
    End Sub

    ' Exemption types: every starred field is required, the coverage among them.
    <Fact>
    Public Sub TipoDeIsencao()
        DatabaseFixture.Scalar("delete from tb_tipoisencao where codigo <> 0; delete from tb_sistemas where codigo = 2; insert into tb_sistemas (codigo, descricao) values (2, 'IPTU')")
        Dim f = Forms.FrmTipoIsencao
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbSistema.SelectedValue = 2
        f.TxtDescricao.Text = "APOSENTADO"
        Assert.Equal({"Preencha todos os campos obrigatórios! *"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtObservacao.SelectedIndex = 1
        Assert.Equal({"Tipo de Isenção salvo com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal("1 - Impostos", DatabaseFixture.Scalar("select observacao from tb_tipoisencao where codigo_sistema = 2 and descricao = 'APOSENTADO'"))
        f.Close()
    End Sub

    ' Exemption types: Próximo and Anterior load the next and previous code with its own system.
    <Fact>
    Public Sub TipoDeIsencaoMoves()
        DatabaseFixture.Scalar("delete from tb_tipoisencao where codigo between 71 and 73; delete from tb_sistemas where codigo in (2, 3); insert into tb_sistemas (codigo, descricao) values (2, 'IPTU'), (3, 'ISS'); " &
            "insert into tb_tipoisencao (codigo, descricao, observacao, codigo_sistema) values (71, 'APOSENTADO', '1 - Impostos', 2), (72, 'RELIGIOSA', '1 - Impostos', 3), (73, 'DEFICIENTE', '1 - Impostos', 2)")
        Dim f = Forms.FrmTipoIsencao
        f.Show()
        Dim db As New dbTipoIsencao
        db.MoveProximo(71)
        Assert.Equal({"72", "RELIGIOSA", "3"}, {f.TxtCodigo.Text, f.TxtDescricao.Text, CStr(f.CmbSistema.SelectedValue)})
        db.MoveAnterior(72)
        Assert.Equal({"71", "APOSENTADO", "2"}, {f.TxtCodigo.Text, f.TxtDescricao.Text, CStr(f.CmbSistema.SelectedValue)})
        f.Close()
    End Sub

    ' Due dates: as many dates as instalments are required; one row a year and system.
    <Fact>
    Public Sub Vencimentos()
        DatabaseFixture.Scalar("delete from tb_vencimento; delete from tb_sistemas where codigo = 2; insert into tb_sistemas (codigo, descricao) values (2, 'IPTU')")
        Dim f = Forms.FrmVencimento
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtExercicio.Text = "2026"
        f.CmbSistema.SelectedValue = 2
        f.CmbQtd_Parcela.Text = "2"
        f.TxtVencto1.Text = "10/03/2026"
        Assert.Equal({"Informe até o 2º vencimento!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtVencto2.Text = "10/04/2026"
        f.TxtVencto_Unica.Text = "10/03/2026"
        f.TxtDesconto_Unica.Text = "10,00"
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Equal(New Date(2026, 4, 10), DatabaseFixture.Scalar("select vencto2 from tb_vencimento where exercicio = 2026 and cod_sistema = 2"))
        Assert.Equal(10D, CDec(DatabaseFixture.Scalar("select desconto_unica from tb_vencimento where exercicio = 2026 and cod_sistema = 2")))
        f.Close()
    End Sub

    ' Fine and interest indices: a rate is kept by year, debt kind and days; replacing it keeps
    ' the old one as history.
    <Fact>
    Public Sub CadastroDeIndice()
        DatabaseFixture.Scalar("delete from tb_indice where exercicio = 2026")
        Dim f = Forms.FrmIndice
        f.Show()
        f.TxtQtd_Dias.Text = ""
        Assert.Equal({"Favor preencher todos os campos para inclusão!"}, Caixas(Sub() f.BtIncluir.PerformClick()))
        For Each juros In {"1,00", "1,50"}
            f.CmbDivida.Text = "Sim"
            f.TxtQtd_Dias.Text = "30"
            f.TxtMulta.Text = "2,00"
            f.TxtJuros.Text = juros
            Caixas(Sub() f.BtIncluir.PerformClick(), DialogResult.Yes)
        Next
        Assert.Equal(1.5D, CDec(DatabaseFixture.Scalar("select juros from tb_indice where exercicio = 2026 and divida = 'Sim' and qtd_dias = 30 and dt_exclusao is null")))
        Assert.Equal(2, N("select count(*) from tb_indice where exercicio = 2026"))
        Assert.Equal(1, f.DtGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        f.Close()
    End Sub

    ' Correction references: one value a month, asked before it is rewritten.
    <Fact>
    Public Sub ReferenciaCorrecao()
        DatabaseFixture.Scalar("delete from tb_referencia where exercicio = 2026")
        Dim f = Forms.FrmReferencia
        f.Show()
        Assert.Equal({"Favor preencher todos os campos para inclusão!"}, Caixas(Sub() f.BtIncluir.PerformClick()))
        For Each caso In {("3", "1,0250"), ("4", "1,0300"), ("3", "1,0275")}
            f.TxtMes.Text = caso.Item1
            f.TxtReferencia.Text = caso.Item2
            Caixas(Sub() f.BtIncluir.PerformClick(), DialogResult.Yes)
        Next
        Assert.Equal(1.0275D, CDec(DatabaseFixture.Scalar("select referencia from tb_referencia where exercicio = 2026 and mes = 3")))
        Assert.Equal(2, N("select count(*) from tb_referencia where exercicio = 2026"))
        f.Close()
    End Sub

    ' Chart of accounts and the local plan under it: codes are required, a repeated account code
    ' of the year is refused, and the local plan needs an account and a form number; Próximo steps
    ' to the next sheet of the same account, and past the last entry keeps it on screen.
    <Fact>
    Public Sub PlanoDeContasEPlanoLocal()
        DatabaseFixture.Scalar("delete from tb_planolocal; delete from tb_planodecontas")
        Dim f = Forms.FrmPlanodeContas
        f.Show()
        f.BtNovo.PerformClick()
        Assert.Equal({"Informe o código!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtCodigo.Text = "1.1.1.2.01"
        f.TxtDescricao.Text = "IPTU"
        Caixas(Sub() f.BtSalvar.PerformClick())
        f.BtNovo.PerformClick()
        f.TxtCodigo.Text = "1.1.1.2.01"
        f.TxtDescricao.Text = "Outro"
        Assert.Equal({"Código do Plano de Contas ja Cadastrado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.BtCancela.PerformClick()
        f.BtUltimo.PerformClick()
        Assert.Empty(Caixas(Sub() f.BtProximo.PerformClick()))
        Assert.Equal("1.1.1.2.01", f.TxtCodigo.Text)
        f.Close()
        Dim l = Forms.FrmPlanoLocal
        l.Show()
        l.BtNovo.PerformClick()
        Assert.Equal({"Selecione o Plano de Contas!"}, Caixas(Sub() l.BtSalvar.PerformClick()))
        l.CmbPlanodeContas.SelectedIndex = 0
        l.TxtFicha.Text = "12"
        l.TxtDescricao.Text = "IPTU do exercício"
        Caixas(Sub() l.BtSalvar.PerformClick())
        Assert.Equal("12", DatabaseFixture.Scalar("select p.ficha from tb_planolocal p inner join tb_planodecontas c on c.id = p.id_planodecontas where c.codigo = '1.1.1.2.01'").ToString)
        DatabaseFixture.Scalar("insert into tb_planolocal (exercicio, id_planodecontas, ficha, descricao) select exercicio, id_planodecontas, 13, 'Taxas' from tb_planolocal")
        l.BtPrimeiro.PerformClick()
        l.BtProximo.PerformClick()
        Assert.Equal("13", l.TxtFicha.Text)
        l.BtProximo.PerformClick()
        Assert.Equal("13", l.TxtFicha.Text)
        l.Close()
    End Sub

    ' Taxes: system and tax code are required; one tax code a year and system; a stored tax is
    ' changed in place.
    <Fact>
    Public Sub Tributos()
        DatabaseFixture.Scalar("delete from tb_tributos where exercicio = 2026; delete from tb_sistemas where codigo = 2; insert into tb_sistemas (codigo, descricao) values (2, 'IPTU')")
        Dim f = Forms.FrmTributos
        f.Show()
        f.BtNovo.PerformClick()
        f.TxtTributo.Text = "1"
        Assert.Equal({"Sistema Obrigatório!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.CmbSistema.SelectedValue = 2
        f.TxtDescricao.Text = "IMPOSTO PREDIAL"
        f.TxtValor.Text = "12,50"
        Assert.Equal({"Tributos salvo com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.BtNovo.PerformClick()
        f.CmbSistema.SelectedValue = 2
        f.TxtTributo.Text = "1"
        Assert.Equal({"Registro Duplicado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        ' A save that fails (an amount too large for the column) reports no success.
        f.BtNovo.PerformClick()
        f.CmbSistema.SelectedValue = 2
        f.TxtTributo.Text = "2"
        f.TxtValor.Text = "10000000000000000"
        Assert.DoesNotContain("Tributos salvo com sucesso!", Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal(12.5D, CDec(DatabaseFixture.Scalar("select valor from tb_tributos where exercicio = 2026 and sistema = 2 and tributo = 1")))
        ' A stored tax loads with its system chosen, so it can be changed and saved again.
        f.BtCancela.PerformClick()
        Call (New dbTributos).Carregar(2026, 2, 1)
        Assert.Equal(2, f.CmbSistema.SelectedValue)
        f.BtAlterar.PerformClick()
        f.TxtValor.Text = "15,00"
        Assert.Equal({"Tributos salvo com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal(15D, CDec(DatabaseFixture.Scalar("select valor from tb_tributos where exercicio = 2026 and sistema = 2 and tributo = 1")))
        f.Close()
    End Sub

    ' Search panels of taxes and of the chart of accounts: a row found and double-clicked loads
    ' its record (the key read from the grid's cells after the id column).
    <Fact>
    Public Sub PesquisaDeTributosEPlanoDeContas()
        DatabaseFixture.Scalar("delete from tb_tributos where exercicio = 2026 and sistema = 2 and tributo = 7; insert into tb_tributos (exercicio, sistema, tributo, descricao) values (2026, 2, 7, 'TAXA DE LIXO'); " &
                               "delete from tb_planodecontas where exercicio = 2026 and codigo = '9.9.9'; insert into tb_planodecontas (exercicio, codigo, descricao) values (2026, '9.9.9', 'CONTA DE TESTE')")
        Dim f = Forms.FrmTributos
        f.Show()
        f.BtPesquisar.PerformClick()
        f.TxtConsExerc.Text = "2026"
        f.Button1.PerformClick()
        f.DtGrid.ClearSelection()
        f.DtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("descricao").Value) = "TAXA DE LIXO").Selected = True
        Assert.Empty(Caixas(Sub() f.Carregar()))
        Assert.Equal("TAXA DE LIXO", f.TxtDescricao.Text)
        f.Close()
        Dim c = Forms.FrmPlanodeContas
        c.Show()
        c.BtPesquisar.PerformClick()
        c.TxtConsExerc.Text = "2026"
        c.Button1.PerformClick()
        c.DtGrid.ClearSelection()
        c.DtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("codigo").Value) = "9.9.9").Selected = True
        Assert.Empty(Caixas(Sub() c.Carregar()))
        Assert.Equal("CONTA DE TESTE", c.TxtDescricao.Text)
        c.Close()
    End Sub

    ' Text bodies: a type and a text are required; the text is kept as marked-up HTML, one body
    ' a type, so saving a type again rewrites its body.
    <Fact>
    Public Sub CorpoDoTexto()
        DatabaseFixture.Scalar("delete from tb_corpotexto")
        Dim f = Forms.FrmEditorCorpoTexto
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbTipo.SelectedItem = "NOTIFICACAO_DIVERSA"
        Assert.Equal({"Informe o corpo do texto!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        For Each texto In {"Fica o contribuinte notificado.", "Fica o contribuinte NOTIFICADO."}
            f.BtNovo.PerformClick()
            f.CmbTipo.SelectedItem = "NOTIFICACAO_DIVERSA"
            f.textoRTxt.Text = texto
            f.textoRTxt.Select(texto.Length - 11, 10)
            f.textoRTxt.SelectionFont = New Drawing.Font(f.textoRTxt.Font, Drawing.FontStyle.Bold)
            Assert.Equal({"Gravado com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Next
        Assert.Equal(1, N("select count(*) from tb_corpotexto"))
        Dim html = CStr(DatabaseFixture.Scalar("select texto from tb_corpotexto where tipo = 'NOTIFICACAO_DIVERSA'"))
        Assert.StartsWith("Fica o contribuinte <b>NOTIFICADO", html)
        f.Close()
    End Sub

    ' A saved body loads back whole: a centred line and an "&" come back as typed, and saving the
    ' body again after Alterar keeps the "&" escaped once.
    <Fact>
    Public Sub CorpoDoTextoRecarregado()
        DatabaseFixture.Scalar("delete from tb_corpotexto")
        Dim f = Forms.FrmEditorCorpoTexto
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbTipo.SelectedItem = "NOTIFICACAO_DIVERSA"
        f.textoRTxt.Text = "Aviso" & vbLf & "Agua & Esgoto"
        f.textoRTxt.Select(0, 5)
        f.textoRTxt.SelectionAlignment = HorizontalAlignment.Center
        Caixas(Sub() f.BtSalvar.PerformClick())
        f.BtPrimeiro.PerformClick()
        Assert.StartsWith("Aviso", f.textoRTxt.Text)
        Assert.EndsWith("Agua & Esgoto", f.textoRTxt.Text)
        f.BtAlterar.PerformClick()
        Caixas(Sub() f.BtSalvar.PerformClick())
        Assert.Contains("Agua &amp; Esgoto", CStr(DatabaseFixture.Scalar("select texto from tb_corpotexto")))
        f.Close()
    End Sub

    ' Address matching: a water connection and a property of the year at the same street and
    ' number are paired in the grid and in the printed list.
    <Fact>
    Public Sub EquiparacaoDeCadastros()
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro in (7101, 7102); delete from tb_cadastro_iptu where cadastro = 7201; " &
                               "delete from tb_logradouro where codigo = 7001; delete from tb_contribuinte where codigo = 7301; delete from tb_sistemas where codigo in (1, 2)")
        DatabaseFixture.Scalar("insert into tb_sistemas (codigo, descricao) values (1, 'AGUA'), (2, 'IPTU'); insert into tb_logradouro (codigo, tipo, nome) values (7001, 'RUA', 'RUA DAS PALMEIRAS'); " &
                               "insert into tb_contribuinte (codigo, nome) values (7301, 'JOSE DA SILVA'); " &
                               "insert into tb_cadlig_agua (cadastro, contribuinte, cod_logradouro, numero) values (7101, 7301, 7001, '45'), (7102, 7301, 7001, '47'); " &
                               "insert into tb_cadastro_iptu (exercicio, cadastro, contribuinte, codigo_logradouro, numero) values (2026, 7201, 7301, 7001, '45')")
        Dim f = Forms.FrmEquiparacaoEndereco
        f.Show()
        f.RaAguaBase.Checked = True
        f.RaCompAgua.Checked = True
        Assert.Equal({"Não é possivel comparar as mesmas opções selecionadas!"}, Caixas(Sub() f.Button1.PerformClick()))
        f.RaCompIptu.Checked = True
        f.TxtCod_Logradouro.Text = "7001"
        Assert.Equal({"Geração concluida com sucesso, Deseja Alimentar GRID?"}, Caixas(Sub() f.Button1.PerformClick(), DialogResult.Yes))
        Assert.Equal(1, f.GridItens.Rows.Count)
        Assert.Equal("7101", f.GridItens.Rows(0).Cells(4).Value.ToString)
        Assert.Equal("7201", f.GridItens.Rows(0).Cells(7).Value.ToString)
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        Dim abertas = Application.OpenForms.Cast(Of Form).ToList()
        f.Button2.PerformClick()
        For Each janela In Application.OpenForms.Cast(Of Form).Except(abertas).ToList()
            janela.Close()
        Next
        Dim texto = Stimulsoft.Report.StiReport.LastRenderedText
        Assert.Contains("RUA DAS PALMEIRAS", texto)
        Assert.Contains("7201", texto)
        f.Close()
    End Sub

    ' Notes of a register: the note is loaded on opening and saved on demand.
    <Fact>
    Public Sub Observacoes()
        DatabaseFixture.Scalar("delete from tb_observacoes where sistema = 2 and cadastro = 7201")
        For Each nota In {"Imóvel de esquina", "Imóvel de esquina, muro caído"}
            Dim f = Forms.FrmObservacoes
            f.TxtSistema.Text = "2"
            f.TxtCadastro.Text = "7201"
            f.Show()
            f.TxtObservacoes.Text = nota
            Assert.Equal({"Alterações Salva com Sucesso!"}, Caixas(Sub() f.BtIncluir.PerformClick()))
            f.Close()
        Next
        Dim g = Forms.FrmObservacoes
        g.TxtSistema.Text = "2"
        g.TxtCadastro.Text = "7201"
        g.Show()
        Assert.Equal("Imóvel de esquina, muro caído", g.TxtObservacoes.Text)
        ' An edit made after saving is offered for saving on closing.
        Caixas(Sub() g.BtIncluir.PerformClick())
        g.TxtObservacoes.Text = "Imóvel de esquina, muro refeito"
        Assert.Equal({"Deseja Salvar as Alterações registrada?", "Alterações Salva com Sucesso!"}, Caixas(Sub() g.BtDeletar.PerformClick(), DialogResult.Yes))
        g.Close()
        Assert.Equal(1, N("select count(*) from tb_observacoes where sistema = 2 and cadastro = 7201"))
    End Sub

    ' PDF documents of a register go to the PDF store; a name is used once a register; a PDF
    ' being renamed is deleted by its stored name.
    <Fact>
    Public Sub ImportaPdf()
        Dim arquivo = IO.Path.Combine(IO.Path.GetTempPath(), "cad-escritura.pdf")
        IO.File.WriteAllBytes(arquivo, Text.Encoding.ASCII.GetBytes("%PDF-1.4 escritura"))
        Dim f = Forms.FrmImporta_PDF
        f.txtSistema.Text = "2"
        f.txtCadastro.Text = "7201"
        f.Show()
        Caixas(Sub() CadSis.connPDF.Open())
        Using cmd As New SqlClient.SqlCommand("delete from pdf where sistema = 2 and cadastro = 7201", CadSis.connPDF)
            cmd.ExecuteNonQuery()
        End Using
        CadSis.connPDF.Close()
        f.txtNome.Text = "escritura"
        Assert.Equal({"Informe o caminho do PDF!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.txtCaminho.Text = arquivo
        Assert.Equal({"Importado com sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.txtNome.Text = "escritura"
        f.txtCaminho.Text = arquivo
        Assert.Equal({"Já existe um arquivo salvo com esse nome!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.BtPesquisarPDF.PerformClick()
        Assert.Equal(1, f.DtGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        ' Picked for renaming and then deleted, the PDF goes by its stored name, even with the new
        ' name already typed.
        f.DtGrid.Rows(0).Selected = True
        f.BtAlterar.PerformClick()
        f.txtNome.Text = "escritura assinada"
        Assert.Equal({"Deletado com sucesso!"}, Caixas(Sub() f.BtExcluir.PerformClick()))
        f.BtPesquisarPDF.PerformClick()
        Assert.Equal(0, f.DtGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        f.Close()
    End Sub

    ' The water connection search hands back the connection the user double-clicks.
    <Fact>
    Public Sub PesquisaAgua()
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro in (7101, 7102); delete from tb_contribuinte where codigo = 7302; delete from tb_logradouro where codigo = 7001; " &
                               "insert into tb_logradouro (codigo, tipo, nome) values (7001, 'RUA', 'RUA DAS PALMEIRAS'); insert into tb_contribuinte (codigo, nome, cpf) values (7302, 'MARIA SOUZA', '52998224725'); " &
                               "insert into tb_cadlig_agua (cadastro, contribuinte, cod_logradouro, numero, cidade, uf) select 7102, 7302, 7001, '47', CidadeID, EstadoID from tb_cidades where CidadeID = (select min(CidadeID) from tb_cidades)")
        Dim f As New FrmPesquisaAgua
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler relogio.Tick,
            Sub()
                If Not f.Visible Then Return
                relogio.Stop()
                Dim dgv = f.GridContribuinte.Controls.Cast(Of Control)().SelectMany(Function(h) h.Controls.OfType(Of DataGridView)()).First()
                Dim linha = Enumerable.Range(0, f.GridView1.RowCount).First(Function(i) CStr(f.GridView1.GetRowCellValue(i, "nome")) = "MARIA SOUZA")
                dgv.CurrentCell = dgv(1, linha)
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, {EventArgs.Empty})
            End Sub
        relogio.Start()
        f.ShowDialog()
        relogio.Dispose()
        Assert.Equal("7102", f.codContribA)
        Assert.Equal("MARIA SOUZA", f.nomeContribA)
    End Sub

    ' Systems: a search by description lists the systems whose description holds the text.
    <Fact>
    Public Sub SistemasPesquisaPorDescricao()
        DatabaseFixture.Scalar("delete from tb_sistemas where codigo = 63; insert into tb_sistemas (codigo, descricao) values (63, 'TAXA DE ESGOTO')")
        Dim f = Forms.FrmSistema
        f.Show()
        f.BtPesquisar.PerformClick()
        f.OptDescricao.Checked = True
        f.TxtParam.Text = "ESGOTO"
        Assert.Empty(Caixas(Sub() f.Button1.PerformClick()))
        Assert.Contains("63", f.DtGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("codigo").Value)))
        f.Close()
    End Sub

    ' Collection types: Próximo loads the next code up, whatever order the rows were stored in.
    <Fact>
    Public Sub TipoDeArrecadacaoProximo()
        DatabaseFixture.Scalar("delete from tb_tipo_arrecadacao where codigo > 90; insert into tb_tipo_arrecadacao (codigo, tipo) values (91, 'A'), (93, 'C'), (92, 'B')")
        Dim f = Forms.FrmTipoArrecadacao
        f.Show()
        f.TxtCodigo.Text = "91"
        f.BtProximo.PerformClick()
        Assert.Equal("92", f.TxtCodigo.Text)
        f.Close()
    End Sub

End Class
