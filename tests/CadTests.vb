Imports System.Globalization
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' Part CAD: the general registers and tables, each job through its screen's default instance
''' (as MdiPrincipal opens it) and its data class, against the SQL Server stand-in's test catalog.
''' Message boxes are answered as a user would (see Caixas).
''' </summary>
<Collection("Database")>
Public Class CadTests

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
        Assert.Equal(3.8456D, DatabaseFixture.Scalar("select referencia from tb_ufm where exercicio = 2026 and mes = 1"))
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

End Class
