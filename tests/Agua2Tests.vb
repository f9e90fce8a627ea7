Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' Part AGUA-2: water billing parameters, the monthly calculation, bills, the handheld billing file
''' and its return, postings and reports, through the screens' default instances (as MdiPrincipal
''' opens them) and their data classes, against the SQL Server stand-in's test catalog. These tests
''' keep to connections 980001-980009, taxpayers and streets 9801-9802 and the year 2095.
''' </summary>
<Collection("Database")>
Public Class Agua2Tests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = 2095
        CadSis.WkCodUsuario = 1
        CadSis.WkCodFirma = 1
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        DatabaseFixture.Scalar("delete from tb_cadlig_agua where cadastro between 980001 and 980009; delete from tb_cadleitura_agua where exercicio = 2095;" &
            " delete from tb_calculo_agua where exercicio = 2095; delete from tb_cadastro_financeiro where sistema = 1 and ano = 2095;" &
            " delete from tb_cadastro_financeiro_seq where sistema = 1 and ano = 2095;" &
            " delete from tb_contribuinte where codigo in (9801, 9802); delete from tb_logradouro where codigo in (9801, 9802);" &
            " delete from tb_parametros where exercicio = 2095; delete from tb_cadminimo_agua where exercicio = 2095; delete from tb_cadexcesso_agua where exercicio = 2095;" &
            " insert into tb_contribuinte (codigo, nome) values (9801, 'Carla Cisterna'), (9802, 'Davi Represa');" &
            " insert into tb_logradouro (codigo, tipo, nome) values (9801, 'Rua', 'das Bicas'), (9802, 'Rua', 'do Açude');" &
            " insert into tb_parametros (exercicio, calculo_agua, minimo_agua) values (2095, 'Consumo', 10);" &
            " insert into tb_cadminimo_agua (exercicio, quantidade, valor_agua_resid, valor_esgoto_resid, valor_expediente) values (2095, 10, 20, 10, 2.5);" &
            " insert into tb_cadexcesso_agua (exercicio, qtd_minima, qtd_maxima, valor_agua_resid, valor_esgoto_resid) values (2095, 1, 10, 3, 1.5), (2095, 11, 50, 4, 2);" &
            " insert into tb_movimento (data_abertura, usuario_abertura) select getdate(), 1 where not exists (select 1 from tb_movimento where data_fechamento is null)")
        Call New dbAtualizacao().CriarControleNossoNumero()
        Ligacao(980001, 9801, 9801, 1)
        Ligacao(980002, 9802, 9801, 2)
        Ligacao(980003, 9801, 9802, 3)
    End Sub

    Private Shared Sub Ligacao(cadastro As Integer, contribuinte As Integer, logradouro As Integer, sequencia As Integer)
        DatabaseFixture.Scalar(String.Format("insert into tb_cadlig_agua (cadastro, contribuinte, cod_logradouro, numero, situacao, esgoto, categoria, numero_hidrometro, sequencia, razao, rota, data_cadastro)" &
            " values ({0}, {1}, {2}, '{3}', '0 - Funcionando', 'S', 0, 'H{0}', {3}, 1, 1, '2095-01-01')", cadastro, contribuinte, logradouro, sequencia))
    End Sub

    Private Shared Sub Leitura(cadastro As Integer, mes As Integer, leitura As Integer, consumo As Integer)
        Call New dbCadLeitura_Agua().Gravar(2095, mes, cadastro, New Date(2095, mes, 10), leitura, consumo, 0, 0, 0, 30, "", 0)
    End Sub

    Private Shared Function N(sql As String) As Decimal
        Return CDec(DatabaseFixture.Scalar(sql))
    End Function

    ''' <summary>
    ''' Runs a job, closing each message box as it opens with Yes; an InputBox gets the text given. Returns the messages shown.
    ''' </summary>
    Private Shared Function Caixas(job As Action, Optional texto As String = "") As List(Of String)
        Dim textos As New List(Of String)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        f.DialogResult = DialogResult.Yes
                        f.Close()
                    ElseIf f.GetType Is GetType(Form) AndAlso f.AcceptButton IsNot Nothing Then
                        f.Controls.OfType(Of TextBox).First().Text = texto
                        f.AcceptButton.PerformClick()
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

    ' Cálculo mensal, checked by hand (minimum 10 m³ at 20,00 water, 10,00 sewage, 2,50 fee;
    ' excess bands 1-10 at 3,00/1,50 and 11-50 at 4,00/2,00 a m³, the whole excess at the rate of
    ' its band): 4 m³ pays the minimum, 32,50; 16 m³ adds 6 × 3,00 and 6 × 1,50: 38 + 19 + 2,50 =
    ' 59,50; 35 m³ adds 25 × 4,00 and 25 × 2,00: 120 + 60 + 2,50 = 182,50. The posting then writes
    ' each bill to the ledger with its water, sewage and fee items.
    <Fact>
    Public Sub MonthIsCalculatedForMinimumNormalAndExcessConsumption()
        Leitura(980001, 3, 104, 4)
        Leitura(980002, 3, 216, 16)
        Leitura(980003, 3, 335, 35)
        Dim f = Forms.FrmCalculo_Agua
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        f.TxtVencimento.Value = New Date(2095, 4, 10)
        Assert.Equal({"Confirma Cálculo da Água Referente ao Exercício: 2095 Mês: 3?", "Concluído com Sucesso!"}, Caixas(Sub() f.BtIncluir.PerformClick()))
        Assert.Equal(3, f.DtGrid.Rows.Count)
        Assert.Equal(32.5D, N("select valor_agua + valor_esgoto + valor_expediente from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980001"))
        Assert.Equal(38D, N("select valor_agua from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980002"))
        Assert.Equal(19D, N("select valor_esgoto from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980002"))
        Assert.Equal(120D, N("select valor_agua from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980003"))
        Assert.Equal(60D, N("select valor_esgoto from tb_calculo_agua where exercicio = 2095 and mes = 3 and cadastro = 980003"))
        Assert.Equal({"Confirma Geração do Financeiro?", "Geração do Financeiro com Sucesso!"}, Caixas(Sub() f.Button1.PerformClick()))
        Assert.Equal(182.5D, N("select valor from tb_cadastro_financeiro where sistema = 1 and seqsistema = 980003 and ano = 2095 and mes = 3"))
        Assert.Equal(2.5D, N("select valor from tb_cadastro_financeiro_seq where sistema = 1 and seqsistema = 980003 and ano = 2095 and mes = 3 and tributo = 99"))
        f.Close()
    End Sub

    ''' <summary>Calculates and posts month 3 of 2095 for the three connections (4, 16 and 35 m³).</summary>
    Private Shared Sub MesCalculado()
        Leitura(980001, 3, 104, 4)
        Leitura(980002, 3, 216, 16)
        Leitura(980003, 3, 335, 35)
        Dim f = Forms.FrmCalculo_Agua
        f.Show()
        f.TxtExercicio.Text = "2095"
        f.TxtMes.Text = "3"
        f.TxtVencimento.Value = New Date(2095, 4, 10)
        Caixas(Sub() f.BtIncluir.PerformClick())
        Caixas(Sub() f.Button1.PerformClick())
        f.Close()
    End Sub

    ' Impressão térmica: the month's file for the reader's handheld ("Inovação" layout) carries a
    ' bill line (A11) a connection, with its nosso número; the handheld's return (D01 lines, in the
    ' positions the import reads) brings the reading, consumption and values back as the month's
    ' reading, calculation and ledger entry of each connection.
    <Fact>
    Public Sub HandheldFileIsExportedAndItsReturnImported()
        DatabaseFixture.Scalar("delete from tb_leiturista_agua where codigo = 98; insert into tb_leiturista_agua (codigo, nome) values (98, 'Leitor Dois');" &
            " delete from tb_agua_categoria where codigo = 0; insert into tb_agua_categoria (codigo, descricao) values (0, 'Residencial');" &
            " delete from tb_nossonumero where ano = 2095")
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath(), "agua2_termica") & IO.Path.DirectorySeparatorChar
        If IO.Directory.Exists(pasta) Then IO.Directory.Delete(pasta, True)
        Dim f = Forms.FrmAguaArquivoTexto
        f.Show()
        f.cmbTipo.SelectedIndex = 0
        f.txtCaminho.Text = pasta
        f.txtExercicio.Text = "2095"
        f.txtMes.Text = "4"
        f.txtVencimento.Value = New Date(2095, 5, 10)
        f.CmbLeiturista.SelectedValue = 98
        f.TxtRazao.Text = "1"
        f.TxtRota.Text = "1"
        f.Button4.PerformClick()
        Assert.Contains("Final Da Operação!", Caixas(Sub() f.btnGerar.PerformClick()))
        f.Close()
        Dim arquivo = IO.Directory.GetFiles(pasta, "*.REM").Single()
        Dim linhas = IO.File.ReadAllLines(arquivo)
        Assert.StartsWith("A01", linhas(0))
        Dim a11 = linhas.Where(Function(l) l.StartsWith("A11")).ToList
        Assert.Equal({"000000000980001", "000000000980002", "000000000980003"}, a11.Select(Function(l) l.Substring(3, 15)))
        Assert.Equal(3, N("select count(*) from tb_nossonumero where ano = 2095 and mes = 4 and vencimento = '2095-05-10'"))

        ' The handheld's return: connection 980002 read 230 (14 m³), water 28,00, sewage 14,00, total 44,50.
        Dim d01 = New String(" "c, 400).ToCharArray
        Dim campo = Sub(posicao As Integer, texto As String) texto.CopyTo(0, d01, posicao - 1, texto.Length)
        campo(1, "D01") : campo(4, "000000000980002") : campo(28, "12/04/2095") : campo(46, "0000") : campo(58, "N")
        campo(71, "000000002800") : campo(95, "000000001400") : campo(131, "000000004450") : campo(148, "00014")
        campo(153, "00000230") : campo(165, "04") : campo(168, "2095") : campo(223, "10/05/2095") : campo(304, "0098") : campo(372, "000098")
        Dim retorno = IO.Path.Combine(pasta, "retorno.txt")
        IO.File.WriteAllLines(retorno, {New String(d01)})
        Dim imp = Forms.FrmAguaArquivoTexto_Importacao
        imp.Show()
        imp.cmbTipo.SelectedIndex = 0
        imp.txtLocalArquivo.Text = retorno
        Assert.Equal({"Final da Importação!"}, Caixas(Sub() imp.btnImportar.PerformClick()))
        imp.Close()
        Assert.Equal(14D, N("select consumo from tb_cadleitura_agua where exercicio = 2095 and mes = 4 and cadastro = 980002"))
        Assert.Equal(230D, N("select leitura from tb_cadleitura_agua where exercicio = 2095 and mes = 4 and cadastro = 980002"))
        Assert.Equal(28D, N("select valor_agua from tb_calculo_agua where exercicio = 2095 and mes = 4 and cadastro = 980002"))
        Assert.Equal(44.5D, N("select valor from tb_cadastro_financeiro where sistema = 1 and seqsistema = 980002 and ano = 2095 and mes = 4"))
    End Sub

End Class
