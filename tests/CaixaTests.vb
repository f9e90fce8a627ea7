' Drives the program's cashier, movement, settlement, reversal and bank-file screens end to end
' against a test catalog and checks what they show in message boxes and what they write to the
' tables. Every test begins in the constructor, which points the program's shared CadSis settings
' at this station and its authenticator file, then runs the Limpeza deletes followed by the Dados
' inserts so each test sees the same rows. The helpers Divida and Dam write debts and DAMs,
' CodigoBarras and LinhaDigitavel turn them into the codes a payer brings, and Caixas runs a
' screen action while a timer answers and records each message box it opens. Bank files are
' written to the temp folder, and the cleanup list removes what their imports leave behind by the
' same file names.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' The day's movement, the cashier, manual settlements and their exclusion, and the bank
''' files, each job through its screen's default instance (as MdiPrincipal opens it) against the
''' SQL Server stand-in's test catalog. The debts are written by the program's own dbGeral and their
''' slips' codes by dbArrecadacao, so a bank file is made from slips the program issued. The
''' entity's access key is taken as released (WkLiberado a year ahead): the tries begin behind it.
''' </summary>
<Collection("Database")>
Public Class CaixaTests
    Implements IDisposable

    ''' <summary>
    ''' The screens' default instances, read through the program's My.Forms; each read returns the
    ''' live instance of that form, or a new one once the previous one has been disposed.
    ''' </summary>
    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Runs before Dados on every test, so the order matters: child rows go before their parents
    ''' (returns, DAM settlements and details before tb_dam, debts before the taxpayers and system
    ''' 81). Each delete is limited to the codes, systems and file names this class uses, except
    ''' tb_movimento, which is emptied completely so a movement count starts at zero.
    ''' </summary>
    Private Shared ReadOnly Limpeza As String() = {
        "DELETE FROM tb_movimento",
        "DELETE FROM tb_estorno_receitas WHERE tipo = 'DAM' AND seqsistema IN (SELECT id FROM tb_dam WHERE contribuinte IN (8801, 8802))",
        "DELETE FROM tb_estorno_receitas_seq WHERE sistema = 81",
        "DELETE FROM tb_estorno_receitas WHERE tipo = 'Baixa' AND sistema = 81",
        "DELETE FROM tb_dam_baixa WHERE id_dam IN (SELECT id FROM tb_dam WHERE contribuinte IN (8801, 8802))",
        "DELETE FROM tb_dam_detalhes WHERE contribuinte IN (8801, 8802)",
        "DELETE FROM tb_dam WHERE contribuinte IN (8801, 8802)",
        "DELETE FROM tb_cadastro_financeiro_seq WHERE sistema = 81 OR (sistema = 7 AND seqsistema = 88501)",
        "DELETE FROM tb_cadastro_financeiro WHERE sistema = 81 OR (sistema = 7 AND seqsistema = 88501)",
        "DELETE FROM tb_nossonumero WHERE sistema = 81",
        "DELETE FROM tb_extorno_baixa WHERE sistema = 81",
        "DELETE FROM tb_autenticacao WHERE nossonumero LIKE '88%'",
        "DELETE FROM tb_importa_naoimportado WHERE id_header IN (SELECT id FROM tb_importa_baixa_header WHERE nome_arquivo LIKE '%cx_retorno%')",
        "DELETE FROM tb_importa_baixa_detalhes WHERE id_header IN (SELECT id FROM tb_importa_baixa_header WHERE nome_arquivo LIKE '%cx_retorno%')",
        "DELETE FROM tb_importa_baixa_header WHERE nome_arquivo LIKE '%cx_retorno%'",
        "DELETE FROM tb_simplesnacional_daf_det WHERE id_daf IN (SELECT id FROM tb_simplesnacional_daf WHERE arquivo = 'cx_daf.ret')",
        "DELETE FROM tb_simplesnacional_daf WHERE arquivo = 'cx_daf.ret'",
        "DELETE FROM tb_retorno_remessa WHERE nome_arquivo = 'cx_remessa.ret'",
        "DELETE FROM tb_debitoautomatico_ocorrencias WHERE nome_arquivo = 'cx_cadastro_b.txt'",
        "DELETE FROM tb_debitoautomatico_cadastro_b WHERE nome_arquivo = 'cx_cadastro_b.txt'",
        "DELETE FROM tb_debitoautomatico_retorno WHERE id_header_retorno IN (SELECT id FROM tb_debitoautomatico_header_retorno WHERE nome_arquivo LIKE '%cx_retorno_debito%')",
        "DELETE FROM tb_debitoautomatico_header_retorno WHERE nome_arquivo LIKE '%cx_retorno_debito%'",
        "DELETE FROM tb_debito_automatico WHERE cadastro = 88601",
        "DELETE FROM tb_cadlig_agua WHERE cadastro = 88601",
        "DELETE FROM tb_cadastro_fiscal WHERE cadastro = 88501",
        "DELETE FROM tb_tipo_arrecadacao WHERE codigo IN (881, 882)",
        "DELETE FROM tb_cadbanc WHERE descricao IN ('CAIXA CX', 'BANCO CX')",
        "DELETE FROM tb_contribuinte WHERE codigo IN (8801, 8802)",
        "DELETE FROM tb_sistemas WHERE codigo = 81",
        "DELETE FROM tb_parametros WHERE daf_origem = 'Contribuinte'",
        "DELETE FROM tb_exportacao_arquivos WHERE convenio = '1234567'",
        "DELETE FROM tb_empresa WHERE exercicio_corrente = 2038"}

    ''' <summary>
    ''' Collection type 881 takes agreement '0123', the one CodigoBarras passes, and 882 takes
    ''' '1234567', the convention in the CNAB 240 headers below. Both use the 'BANCO CX' bank, whose
    ''' id the imports are expected to record as id_banco_baixa.
    ''' </summary>
    Private Shared ReadOnly Dados As String() = {
        "INSERT INTO tb_sistemas (codigo, descricao) VALUES (81, 'IPTU CX')",
        "INSERT INTO tb_contribuinte (codigo, nome, cpf) VALUES (8801, 'ANA CAIXA', '52998224725'), (8802, 'BRUNO CAIXA', '11144477735')",
        "INSERT INTO tb_cadbanc (banco, agencia, conta, descricao) VALUES ('881', '0001', '1', 'CAIXA CX'), ('001', '1234', '10000', 'BANCO CX')",
        "INSERT INTO tb_tipo_arrecadacao (codigo, banco, tipo, convenio_cedente, carteira, agencia, conta) SELECT 881, id, 'Arrecadação', '0123', '', '1234', '10000' FROM tb_cadbanc WHERE descricao = 'BANCO CX'",
        "INSERT INTO tb_tipo_arrecadacao (codigo, banco, tipo, convenio_cedente, carteira, agencia, conta, inativo) SELECT 882, id, 'Cobrança 240 Posições', '1234567', 'RG', '1234', '10000', 'N' FROM tb_cadbanc WHERE descricao = 'BANCO CX'"}

    ''' <summary>
    ''' The authenticator "port" is a plain file; authenticating at the cashier appends to it, and
    ''' the cashier test reads it back.
    ''' </summary>
    Private ReadOnly autenticadora As String = Path.Combine(Path.GetTempPath(), "cx_autenticadora.txt")

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this setup and Dispose run around
    ''' every test. The Database collection keeps these tests from running in parallel with others
    ''' that share the catalog and CadSis.
    ''' </summary>
    Public Sub New()
        ' With pt-BR, amounts typed as "200,00" and the screens' text read back through CDec and
        ' FormatNumber use a comma as the decimal separator.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = Today.Year
        CadSis.WkCodUsuario = 1
        CadSis.WkUsuario = "cx"
        CadSis.WkCodFirma = 0
        CadSis.WkAcumulaMulta = ""
        CadSis.WkTipoCorrecao = 0
        ' The access key expiry is set a year after today, so a movement for today may open;
        ' MovimentoNaoAbreComChaveVencida moves it to yesterday.
        CadSis.WkLiberado = Today.AddYears(1)
        CadSis.wautentic = 1
        CadSis.wautentic_tipo = 0
        CadSis.wautentic_terminal = "CX01"
        CadSis.wautentic_porta = autenticadora
        CadSis.wIni_AutenticaExt = 0
        ' Report templates are found by climbing four folders from the test binaries up to the
        ' repository's src\Relatorios.
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        ' Removing the previous run's authenticator file means the cashier test reads only what
        ' this test printed.
        File.Delete(autenticadora)
        ' One loop over cleanup and then data, so re-running after a failed test still starts from
        ' the same rows.
        For Each comando In Limpeza.Concat(Dados)
            DatabaseFixture.Scalar(comando)
        Next
        ' The current year's index row: multa 2 is what the cashier test checks as a 2% fine on
        ' value plus correction, and juros 1 gives the positive interest it expects.
        DatabaseFixture.Scalar("DELETE FROM tb_indice WHERE exercicio = " & Today.Year & "; INSERT INTO tb_indice (exercicio, divida, qtd_dias, multa, juros, multa_diaria, limite_multa) VALUES (" & Today.Year & ", 'Não', 1, 2, 1, 'Não', 0)")
        ' Set after Dados because it needs the id the insert gave the 'CAIXA CX' bank.
        CadSis.wIni_IdCaixa = Banco("CAIXA CX").ToString
    End Sub

    ''' <summary>
    ''' The station goes back to no authenticator, and the shared connection is left closed (the
    ''' remittance return's file check leaves it open) for the next test class.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Resets the station settings that the constructor set for this class.
        CadSis.wautentic = 0
        CadSis.wautentic_porta = ""
        CadSis.wIni_IdCaixa = ""
        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' Looks a bank's id up by its description, which is unique among the rows this class inserts.
    ''' </summary>
    Private Shared Function Banco(descricao As String) As Integer
        Return CInt(DatabaseFixture.Scalar("SELECT id FROM tb_cadbanc WHERE descricao = '" & descricao & "'"))
    End Function

    Private Shared Function N(sql As String) As Object
        Return DatabaseFixture.Scalar(sql)
    End Function

    ''' <summary>
    ''' Runs a job, closing each message box as it opens: a Yes/No box takes the next of the
    ''' answers (No when they run out). Returns the boxes' texts.
    ''' </summary>
    Private Shared Function Caixas(job As Action, ParamArray respostas() As DialogResult) As List(Of String)
        ' Texts come back in the order the boxes opened. The answers are dequeued by every box the
        ' timer finds, not only by Yes/No boxes, so they must be listed in the order the boxes
        ' appear.
        Dim textos As New List(Of String)
        Dim fila As New Queue(Of DialogResult)(respostas)
        ' A WinForms timer ticks on the UI thread; a modal message box pumps messages while it
        ' waits, so the ticks run while the job is blocked inside the box.
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                ' Takes a snapshot with ToList because closing a form changes
                ' Application.OpenForms during the loop.
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        ' Reads the box's private text field by reflection; if that field is not
                        ' found, the form's caption is recorded instead.
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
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
            ' The timer is stopped even when the job throws, so it does not go on closing boxes in
            ' later tests.
            relogio.Stop()
        End Try
        Return textos
    End Function

    ''' <summary>Raises a screen's own handler of a focus or key event, as the user's gesture does.</summary>
    Private Shared Sub Evento(f As Form, handler As String)
        ' The handler is invoked with the form as sender and empty arguments; a misspelled name
        ' makes GetMethod return Nothing and the Invoke call fail.
        f.GetType.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' The cashier reads a typed line when the field loses the focus, as when a scanner or the user
    ''' moves on. The message boxes' texts.
    ''' </summary>
    Private Shared Function Ler(caixa As FrmCaixa, linha As String) As List(Of String)
        ' The form is activated and the barcode field focused before its text is set, so moving
        ' the focus afterwards really leaves that field and fires its lost-focus reading.
        caixa.Activate()
        caixa.TxtCodigoBarra.Focus()
        caixa.TxtCodigoBarra.Text = linha
        ' The focus moves to TxtAcumulado inside Caixas, so any box raised while the line is read
        ' is answered and captured.
        Return Caixas(Sub() caixa.TxtAcumulado.Focus())
    End Function

    ''' <summary>
    ''' Closes the report viewers that the imports open, so they do not stay among the open forms
    ''' for later tests.
    ''' </summary>
    Private Shared Sub FecharRelatorios()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            ' Viewers are recognised by their window caption alone.
            If f.Text = "Visualizar relatório" Then f.Close()
        Next
    End Sub

    ''' <summary>An open movement of today, as the opening screen leaves it.</summary>
    Private Shared Sub AbrirMovimento()
        ' A dated row with no closing date; VerificaMovimento then loads it into CadSis, which the
        ' cashier and settlement screens use as the open movement.
        DatabaseFixture.Scalar("INSERT INTO tb_movimento (data_abertura, usuario_abertura) VALUES ('" & Format(Today, "yyyy-MM-dd") & "', 1)")
        CadSis.VerificaMovimento()
    End Sub

    ''' <summary>
    ''' A debt of taxpayer 8801 in system 81, written by the program (tb_cadastro_financeiro, its
    ''' nosso número and two taxes: 60% and the rest).
    ''' </summary>
    Private Shared Sub Divida(seqsistema As Double, parcela As Integer, valor As Decimal, vencimento As Date, nossonumero As Double)
        ' GravarFinanceiro and GravarFinanceiroSeq return "" on success, so each call is asserted
        ' against "" and a failure stops the test with the message returned.
        Dim geral As New dbGeral
        Assert.Equal("", geral.GravarFinanceiro(8801, 81, seqsistema, Today.Year, 0, parcela, 0, 0, valor, vencimento, nossonumero))
        ' Example: a debt of 150,00 splits into tax 1 of 90,00 and tax 2 of 60,00; the second part
        ' is valor minus the rounded first, so the parts always add up to valor.
        Dim imposto As Decimal = Math.Round(valor * 0.6D, 2)
        Assert.Equal("", geral.GravarFinanceiroSeq(81, seqsistema, Today.Year, 0, parcela, 0, 0, 1, imposto, vencimento))
        Assert.Equal("", geral.GravarFinanceiroSeq(81, seqsistema, Today.Year, 0, parcela, 0, 0, 2, valor - imposto, vencimento))
    End Sub

    ''' <summary>A DAM of taxpayer 8802 charging the given debts at their plain value; its number.</summary>
    Private Shared Function Dam(vencimento As Date, ParamArray chaves() As Double) As Integer
        ' The DAM's value is the sum of its debts' plain values, with no correction, fine,
        ' interest or discount; for debts of 60 and 40 it charges 100, the amount the DAM tests
        ' read back.
        Dim total As Decimal = 0
        For Each seq In chaves
            total += CDec(N("SELECT valor FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema = " & seq))
        Next
        ' Str always writes a point as decimal separator whatever the culture, which the SQL
        ' literal needs under pt-BR; SCOPE_IDENTITY returns the new DAM's id.
        Dim id As Integer = CInt(N("INSERT INTO tb_dam (contribuinte, vencimento_dam, valor_original, valor_correcao, valor_multa, valor_juros, valor_desconto, valor_sugerido, data_geracao) VALUES (8802, '" &
                                   Format(vencimento, "yyyy-MM-dd") & "', " & Str(total) & ", 0, 0, 0, 0, " & Str(total) & ", '" & Format(Today, "yyyy-MM-dd") & "'); SELECT SCOPE_IDENTITY()"))
        For Each seq In chaves
            ' One detail row per debt, copied from tb_cadastro_financeiro with zero charges and
            ' valor_sugerido equal to valor.
            N("INSERT INTO tb_dam_detalhes (id, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, valor_correcao, valor_multa, valor_juros, valor_sugerido, valor_desconto, valor_honorarios) " &
              "SELECT " & id & ", contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, 0, 0, 0, valor, 0, 0 FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema = " & seq)
        Next
        Return id
    End Function

    ''' <summary>The collection bar code of a slip the program issues (agreement 0123).</summary>
    Private Shared Function CodigoBarras(valor As Decimal, nossonumero As String, vencimento As Date) As String
        ' The same routine the program uses to print slips, so the imports and the cashier read
        ' codes exactly as issued.
        Return New dbArrecadacao().GERACODIGODEBARRA("0123", valor, nossonumero, vencimento, 1, "S", "Tributos")
    End Function

    Private Shared Function LinhaDigitavel(valor As Decimal, nossonumero As String, vencimento As Date) As String
        ' Dashes and spaces are stripped so the digits go into the barcode field as one typed
        ' string.
        Return New dbArrecadacao().LinhaDigitavel(CodigoBarras(valor, nossonumero, vencimento)).Replace("-", "").Replace(" ", "")
    End Function

    Private Shared Function NumeroDam(id As Integer) As String
        ' A DAM's nosso número is 9 followed by its id padded to sixteen digits; id 42 gives
        ' "90000000000000042".
        Return "9" & id.ToString.PadLeft(16, "0"c)
    End Function

    ' The day: a movement is opened (a second one is refused while it is open), closed, and the
    ' closing reversed with its reason; with nothing left to reverse the screen says so.
    <Fact>
    Public Sub MovimentoAbertoFechadoEEstornado()
        Dim abertura = Forms.FrmAbertura_Movimento
        abertura.Show()
        Assert.Equal({"Movimento Aberto com Sucesso!"}, Caixas(Sub() abertura.Button1.PerformClick()))
        ' The one movement with no closing date is the one just opened, since the constructor
        ' emptied tb_movimento.
        Dim aberto As Integer = CInt(N("SELECT movimento FROM tb_movimento WHERE data_fechamento IS NULL"))
        Assert.Equal(aberto, CadSis.WkCodigoMovimento)
        Assert.Equal(Today, CadSis.WkMovimento.Value)
        Dim outra = Forms.FrmAbertura_Movimento
        outra.Show()
        Assert.Equal({"Erro - Movimento consta em aberto!"}, Caixas(Sub() outra.Button1.PerformClick()))
        outra.Close()

        Dim fechamento = Forms.FrmFechamento_Movimento
        fechamento.Show()
        ' The closing screen shows the open movement's number when it opens.
        Assert.Equal(aberto.ToString, fechamento.TxtMovimento.Text)
        Assert.Equal({"Fechamento concluído com sucesso!"}, Caixas(Sub() fechamento.Button1.PerformClick()))
        Assert.Equal(Today, CDate(N("SELECT data_fechamento FROM tb_movimento WHERE movimento = " & aberto)))
        Assert.Equal(Today, CadSis.WkEncerrado.Value)

        Dim estorno = Forms.FrmExtornar_Movimento
        estorno.Show()
        Assert.Equal(aberto.ToString, estorno.TxtMovimento.Text)
        ' A click with an empty reason is refused first; filling TxtMotivo lets the second click
        ' reverse the closing.
        Assert.Equal({"Motivo Obrigatório para Estornar Fechamento!"}, Caixas(Sub() estorno.Button1.PerformClick()))
        estorno.TxtMotivo.Text = "Fechado antes da hora"
        Assert.Equal({"Operação Concluida!"}, Caixas(Sub() estorno.Button1.PerformClick()))
        Assert.Equal("Fechado antes da hora", N("SELECT motivo FROM tb_movimento WHERE movimento = " & aberto))
        Assert.Null(CadSis.WkEncerrado)
        ' Reversing the closing also clears the main window's status bar field.
        Assert.Equal("", Forms.MdiPrincipal.BarraEncerrado.Text)
        estorno.Close()

        Dim nada = Forms.FrmExtornar_Movimento
        nada.Show()
        ' After the reversal no movement is closed, so the screen shows no closing date and the
        ' click is refused.
        Assert.Equal("", nada.TxtFechamento.Text)
        Assert.Equal({"Fechamento não encontrado para estornar!"}, Caixas(Sub() nada.Button1.PerformClick()))
        nada.Close()
    End Sub

    ' The access key's release date stays in force: a movement dated after it is not opened.
    <Fact>
    Public Sub MovimentoNaoAbreComChaveVencida()
        ' The key expired yesterday, so opening a movement dated today must be refused.
        CadSis.WkLiberado = Today.AddDays(-1)
        Dim abertura = Forms.FrmAbertura_Movimento
        abertura.Show()
        Assert.Equal({"Chave de Acesso com vencimento atrasado!"}, Caixas(Sub() abertura.Button1.PerformClick()))
        ' No row is written when the opening is refused.
        Assert.Equal(0, CInt(N("SELECT count(*) FROM tb_movimento")))
        abertura.Close()
    End Sub

    ' A guide two months late read at the cashier from its typed line: correction, the 2% fine on
    ' value plus correction and interest, the change for the cash given; it is settled in the
    ' open movement and authenticated on the station's authenticator.
    <Fact>
    Public Sub CaixaRecebeGuiaComMultaEJurosEAutentica()
        AbrirMovimento()
        Dim vencimento As Date = Today.AddMonths(-2)
        ' Due two months ago, so the cashier adds correction, fine and interest.
        Divida(88001, 1, 150D, vencimento, 88000001)
        Dim caixa = Forms.FrmCaixa
        caixa.Show()
        ' The payment date is set before the line is read; the charges are worked out to that
        ' date.
        caixa.TxtPagamento.Text = Format(Today, "dd/MM/yyyy")
        Assert.Empty(Ler(caixa, LinhaDigitavel(150D, "88000001", vencimento)))
        Assert.Equal("GUIA", caixa.TxtTipo.Text)
        Assert.Equal("8801 - ANA CAIXA", caixa.TxtContribuinte.Text)
        Dim correcao As Decimal = CDec(caixa.TxtCorrecao.Text)
        Dim multa As Decimal = CDec(caixa.TxtMulta.Text)
        Dim juros As Decimal = CDec(caixa.TxtJuros.Text)
        ' Example: with no correction the fine is 150,00 × 2% = 3,00.
        Assert.Equal(Math.Round((150D + correcao) * 0.02D, 2), multa)
        Assert.True(juros > 0)
        Dim total As Decimal = 150D + correcao + multa + juros
        Assert.Equal(total, CDec(caixa.TxtValorCorrigido.Text))
        caixa.TxtDinheiro.Text = "200,00"
        ' The change is the cash given minus the corrected total, shown as soon as the amount is
        ' typed.
        Assert.Equal(200D - total, CDec(caixa.TxtDevolucao.Text))
        ' Raises the cash field's lost-focus handler as leaving that field would.
        Evento(caixa, "TxtDinheiro_LostFocus")
        Assert.Empty(Caixas(Sub() caixa.Button4.PerformClick()))
        Assert.Equal(total, CDec(caixa.TxtAcumulado.Text))
        ' The settlement must carry today's payment date and the open movement's number.
        Dim pago = DatabaseFixture.Scalar("SELECT valor_pago FROM tb_cadastro_financeiro WHERE nossonumero = 88000001 AND pagamento = '" & Format(Today, "yyyy-MM-dd") & "' AND codigo_movimento = " & CadSis.WkCodigoMovimento)
        Assert.Equal(total, CDec(pago))
        ' The tax parts together must hold the whole amount paid, charges included.
        Assert.Equal(total, CDec(N("SELECT sum(valor_pago + valor_correcao + valor_multa + valor_juros) FROM tb_cadastro_financeiro_seq WHERE sistema = 81 AND seqsistema = 88001")))

        ' Authenticating writes a 'Baixa' row and a line in the authenticator file formatted with
        ' a thousands separator and two decimals.
        caixa.Button6.PerformClick()
        Assert.Equal(total, CDec(N("SELECT valor_pago FROM tb_autenticacao WHERE tipo = 'Baixa' AND nossonumero = '88000001'")))
        Assert.Contains("BAIXA 88000001 R$ " & Format(total, "#,##0.00"), File.ReadAllText(autenticadora))
        caixa.Close()
    End Sub

    ' What the cashier refuses: a typed line with a wrong check digit, a slip already paid and a
    ' nosso número the program never issued; each clears the screen.
    <Fact>
    Public Sub CaixaRecusaLinhaErradaGuiaPagaENossoNumeroDesconhecido()
        AbrirMovimento()
        Dim vencimento As Date = Today.AddDays(10)
        Divida(88002, 1, 80D, vencimento, 88000002)
        ' Marks the slip as paid directly, so the cashier finds it already settled; the error text
        ' quotes this payment date as dd/MM/yyyy.
        DatabaseFixture.Scalar("UPDATE tb_cadastro_financeiro SET pagamento = '2026-01-05' WHERE nossonumero = 88000002")
        Dim caixa = Forms.FrmCaixa
        caixa.Show()
        Dim linha As String = LinhaDigitavel(80D, "88000002", vencimento)
        Dim casos As New Dictionary(Of String, String) From {
            {Left(linha, 3) & ((CInt(Mid(linha, 4, 1)) + 1) Mod 10) & Mid(linha, 5), "Código de barras inválido!"},
            {linha, "Erro - Guia já paga em 05/01/2026!"},
            {LinhaDigitavel(80D, "88999999", vencimento), "Erro - Nosso Número não encontrado!"}}
        For Each caso In casos
            Assert.Equal({caso.Value}, Ler(caixa, caso.Key))
            ' After each refusal the type and barcode fields must both be empty, ready for the
            ' next reading.
            Assert.Equal("", caixa.TxtTipo.Text)
            Assert.Equal("", caixa.TxtCodigoBarra.Text)
        Next
        caixa.Close()
    End Sub

    ' An overdue notice read at the cashier costs more than the notice charges, so its settlement is
    ' refused; the refused payment neither enters the total nor is released for authentication.
    <Fact>
    Public Sub NotificacaoRecusadaNaoEntraNoCaixa()
        AbrirMovimento()
        Dim vencimento As Date = Today.AddMonths(-2)
        ' The notice and its debt row are inserted directly; its corrected value of 200 is what
        ' the typed line encodes.
        Dim id As Integer = CInt(N("INSERT INTO tb_notificacao (vencimento) VALUES ('" & Format(vencimento, "yyyy-MM-dd") & "'); SELECT SCOPE_IDENTITY()"))
        N("INSERT INTO tb_notificacao_debitos (id_notificacao, notificacao_exercicio, notificacao_numero, contribuinte, valor_corrigido) VALUES (" & id & ", " & Today.Year & ", " & id & ", 8801, 200)")
        Dim caixa = Forms.FrmCaixa
        caixa.Show()
        caixa.TxtPagamento.Text = Format(Today, "dd/MM/yyyy")
        ' A notice's nosso número is 8, the notice id padded to fourteen digits and the year's
        ' last two digits; id 7 gives "8" followed by "00000000000007" and the two year digits.
        Assert.Empty(Ler(caixa, LinhaDigitavel(200D, "8" & id.ToString.PadLeft(14, "0"c) & Format(Today, "yy"), vencimento)))
        Assert.Equal("NOTIF", caixa.TxtTipo.Text)
        caixa.TxtDinheiro.Text = "300,00"
        Evento(caixa, "TxtDinheiro_LostFocus")
        Dim acumulado As String = caixa.TxtAcumulado.Text
        ' Paying must raise at least one box, and the accumulated total keeps its earlier value.
        Assert.NotEmpty(Caixas(Sub() caixa.Button4.PerformClick()))
        Assert.Equal(acumulado, caixa.TxtAcumulado.Text)
        ' The authenticate button stays disabled, since nothing was settled.
        Assert.False(caixa.Button6.Enabled)
        caixa.Close()
    End Sub

    ' A DAM of two debts paid at the cashier settles both at the value it charged and records the
    ' DAM's payment; read again it is refused; excluding its settlement returns both debts to unpaid.
    <Fact>
    Public Sub DamPagaNoCaixaEExcluida()
        AbrirMovimento()
        ' The debts fell due five days ago, but the DAM is due in five days at their plain value,
        ' so the cashier charges 100 with no additions.
        Divida(88011, 1, 60D, Today.AddDays(-5), 88000011)
        Divida(88012, 1, 40D, Today.AddDays(-5), 88000012)
        Dim id As Integer = Dam(Today.AddDays(5), 88011, 88012)
        Dim caixa = Forms.FrmCaixa
        caixa.Show()
        caixa.TxtPagamento.Text = Format(Today, "dd/MM/yyyy")
        Assert.Empty(Ler(caixa, LinhaDigitavel(100D, NumeroDam(id), Today.AddDays(5))))
        Assert.Equal("DAM", caixa.TxtTipo.Text)
        Assert.Equal(100D, CDec(caixa.TxtValorCorrigido.Text))
        caixa.TxtDinheiro.Text = "100,00"
        Evento(caixa, "TxtDinheiro_LostFocus")
        Assert.Empty(Caixas(Sub() caixa.Button4.PerformClick()))
        ' Both debts are settled with tipo_baixa '2', and the DAM's own payment row records the
        ' 100.
        Assert.Equal(2, CInt(N("SELECT count(*) FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema IN (88011, 88012) AND pagamento IS NOT NULL AND tipo_baixa = '2'")))
        Assert.Equal(100D, CDec(N("SELECT valor_pago FROM tb_dam_baixa WHERE id_dam = " & id)))
        ' Button5 is pressed before the same DAM is read again.
        caixa.Button5.PerformClick()
        Assert.Empty(Ler(caixa, LinhaDigitavel(100D, NumeroDam(id), Today.AddDays(5))))
        caixa.TxtDinheiro.Text = "100,00"
        Evento(caixa, "TxtDinheiro_LostFocus")
        ' A second payment is refused and the box counts the DAM's settled debts.
        Assert.Equal({"Erro - 2 registro(s) da DAM consta pagamento!"}, Caixas(Sub() caixa.Button4.PerformClick()))
        caixa.Close()

        Dim exclusao = Forms.FrmExclusaoBaixaDam
        exclusao.Show()
        exclusao.TxtDam.Text = id.ToString
        exclusao.Button1.PerformClick()
        ' The search finds the DAM's one settlement; its row must be current for btExcluir to act
        ' on it.
        Assert.Equal(1, exclusao.GridItens.Rows.Count)
        exclusao.GridItens.CurrentCell = exclusao.GridItens.Rows(0).Cells(0)
        ' The confirmation is answered Yes; the last box is the outcome.
        Dim textos = Caixas(Sub() exclusao.btExcluir.PerformClick(), DialogResult.Yes)
        Assert.Equal("Extorno da baixa concluído com sucesso!", textos.Last)
        Assert.Equal(0, CInt(N("SELECT count(*) FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema IN (88011, 88012) AND pagamento IS NOT NULL")))
        ' Each debt's reversal is logged in tb_extorno_baixa, and the DAM payment is dated as
        ' excluded rather than deleted.
        Assert.Equal(2, CInt(N("SELECT count(*) FROM tb_extorno_baixa WHERE sistema = 81 AND seqsistema IN (88011, 88012)")))
        Assert.Equal(Today, CDate(N("SELECT data_exclusao FROM tb_dam_baixa WHERE id_dam = " & id)))
        ' The excluded settlement leaves the grid.
        Assert.Equal(0, exclusao.GridItens.Rows.Count)
        exclusao.Close()
    End Sub

    ' Estorno Receitas Contabilidade by DAM: a DAM settled at the treasury is listed by its number,
    ' and its reversal returns its debt to unpaid and marks the DAM's payment excluded.
    <Fact>
    Public Sub EstornoDeReceitaDeDam()
        AbrirMovimento()
        Divida(88031, 1, 60D, Today.AddDays(5), 88000031)
        Dim id As Integer = Dam(Today.AddDays(5), 88031)
        Dim baixaDam As New dbBaixaDam
        ' Settles the DAM through dbBaixaDam at the 'CAIXA CX' bank with tipo 2, as the treasury
        ' would, then records the DAM's payment of 60 with DamBaixa.
        Assert.Equal("", baixaDam.BaixaDam(0, 0, id, Banco("CAIXA CX"), Today, Today, 2))
        baixaDam.DamBaixa(id, Today, Today, 60D)
        Dim estorno = Forms.FrmEstorno_Receitas
        estorno.Show()
        ' With rbDAM checked the search looks up TxtDam's number.
        estorno.rbDAM.Checked = True
        estorno.TxtDam.Text = id.ToString
        estorno.Button1.PerformClick()
        Assert.Equal(1, estorno.GridItens.Rows.Count)
        estorno.GridItens.CurrentCell = estorno.GridItens.Rows(0).Cells(0)
        Assert.Equal("Extorno da baixa concluído com sucesso!", Caixas(Sub() estorno.btExcluir.PerformClick(), DialogResult.Yes).Last)
        Assert.Equal(0, CInt(N("SELECT count(*) FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema = 88031 AND pagamento IS NOT NULL")))
        Assert.Equal(Today, CDate(N("SELECT data_exclusao FROM tb_dam_baixa WHERE id_dam = " & id)))
        estorno.Close()
    End Sub

    ' A payment recorded with no bank (id_banco_baixa null) is reversed by Estorno Receitas and by
    ' Exclusão de Baixa alike: logged, and the debt back to unpaid.
    <Fact>
    Public Sub BaixaSemBancoEstornada()
        AbrirMovimento()
        Divida(88041, 1, 50D, Today.AddDays(5), 88000041)
        Divida(88042, 1, 50D, Today.AddDays(5), 88000042)
        ' Writes payment and amount directly, leaving id_banco_baixa unset on both debts.
        N("UPDATE tb_cadastro_financeiro SET valor_pago = 50, pagamento = '" & Format(Today, "yyyy-MM-dd") & "' WHERE sistema = 81 AND seqsistema IN (88041, 88042)")
        ' The reversal through dbEstorno_Receitas takes the paid amounts and dates and returns ""
        ' when it succeeds.
        Assert.Equal("", New dbEstorno_Receitas().GravarExtornoBaixa(8801, 81, 88041, Today.Year, 0, 1, 0, 0, Today, 50D, 50D, Today))
        Dim retorno As Object = Nothing
        ' dbExclusao_Baixa's reversal runs inside Caixas and must raise no box; its result is
        ' captured by the closure and checked afterwards.
        Assert.Empty(Caixas(Sub() retorno = New dbExclusao_Baixa().GravarExtornoBaixa(8801, 81, 88042, Today.Year, 0, 1, 0, 0, Today)))
        Assert.Equal("", retorno)
        Assert.Equal(2, CInt(N("SELECT count(*) FROM tb_extorno_baixa WHERE sistema = 81 AND seqsistema IN (88041, 88042)")))
        Assert.Equal(0, CInt(N("SELECT count(*) FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema IN (88041, 88042) AND pagamento IS NOT NULL")))
    End Sub

    ' A late debt settled by hand from its nosso número: charges for the payment date, and 1,00
    ' paid over them kept as "outros" and shared over its taxes; a manual settlement (tipo 0).
    <Fact>
    Public Sub BaixaManualDeDivida()
        AbrirMovimento()
        ' A month late, so the suggested amount is above the plain 100.
        Divida(88021, 1, 100D, Today.AddMonths(-1), 88000021)
        Dim baixa = Forms.FrmBaixa
        baixa.Show()
        ' Consulting with neither a nosso número nor a full key is refused.
        Assert.Equal({"Informe o Nosso Número ou a chave completa da dívida!"}, Caixas(Sub() baixa.BtConsultar.PerformClick()))
        baixa.TxtNossoNumero.Text = "88000021"
        baixa.BtConsultar.PerformClick()
        ' The two rows are Divida's two tax parts.
        Assert.Equal(2, baixa.GridItens.Rows.Count)
        Dim sugerido As Decimal = CDec(baixa.TxtValorSugerido.Text)
        Assert.True(sugerido > 100D)
        ' Saving before a bank is chosen is refused.
        Assert.Equal({"Banco Inválido!"}, Caixas(Sub() baixa.BtGravar.PerformClick()))
        baixa.CmbBanco.SelectedValue = Banco("CAIXA CX")
        baixa.TxtValorPago.Text = "90,00"
        ' Paying 90,00, less than the suggested amount, makes the screen drop correction, fine and
        ' interest together.
        Evento(baixa, "TxtValorPago_Leave")
        Assert.Equal(0D, CDec(baixa.TxtCorrecao.Text) + CDec(baixa.TxtMulta.Text) + CDec(baixa.TxtJuros.Text))
        ' FormatNumber writes the amount with a comma under pt-BR, as the user would type it.
        baixa.TxtValorPago.Text = FormatNumber(sugerido + 1D, 2)
        Evento(baixa, "TxtValorPago_Leave")
        ' The 1,00 above the suggested amount goes to outros.
        Assert.Equal(1D, CDec(baixa.TxtOutros.Text))
        Assert.Equal({"Baixa efetuada com sucesso!"}, Caixas(Sub() baixa.BtGravar.PerformClick()))
        Assert.Equal(sugerido + 1D, CDec(N("SELECT valor_pago FROM tb_cadastro_financeiro WHERE nossonumero = 88000021 AND tipo_baixa = '0' AND id_banco_baixa = " & Banco("CAIXA CX"))))
        Assert.Equal(1D, CDec(N("SELECT sum(valor_outros) FROM tb_cadastro_financeiro_seq WHERE sistema = 81 AND seqsistema = 88021 AND pagamento IS NOT NULL")))
        ' The charges stored on the debt are exactly the part of the suggested amount above the
        ' plain 100.
        Assert.Equal(sugerido - 100D, CDec(N("SELECT valor_correcao + valor_multa + valor_juros FROM tb_cadastro_financeiro WHERE nossonumero = 88000021")))
        baixa.Close()
    End Sub

    ' A bank's collection return file (FEBRABAN A/G/Z) made from slips the program issued: two
    ' guides and a DAM are settled at the bank on their credit date; a DAM paid short and a nosso
    ' número never issued are left out with the reason, and the import's report is shown.
    <Fact>
    Public Sub ImportaRetornoDoBancoEBaixaOsDebitos()
        AbrirMovimento()
        Dim vencimento As Date = Today.AddDays(10)
        Divida(88031, 1, 100D, vencimento, 88000031)
        Divida(88032, 1, 80D, vencimento, 88000032)
        Divida(88033, 1, 50D, vencimento, 88000033)
        Divida(88034, 1, 30D, vencimento, 88000034)
        Dim pagaInteira As Integer = Dam(vencimento, 88033)
        Dim pagaAMenos As Integer = Dam(vencimento, 88034)
        Dim pagamento As String = Format(Today, "yyyyMMdd")
        ' Header record padded to 150 columns; the agreement '0123' ties it to collection type
        ' 881.
        Dim linhas As New List(Of String) From {("A2" & "0123".PadRight(20) & "PREFEITURA CX".PadRight(20) & "001" & "BANCO DO BRASIL".PadRight(20) & pagamento & "000001" & "05" & "CODIGO DE BARRAS").PadRight(150)}
        ' Each tuple is the value encoded in the bar code, the nosso número or DAM number, and the
        ' amount the bank says was paid; the fourth DAM is charged 30 but paid 29.
        Dim pagos = {Tuple.Create(100D, "88000031", 100D), Tuple.Create(80D, "88000032", 80D), Tuple.Create(50D, NumeroDam(pagaInteira), 50D),
                     Tuple.Create(30D, NumeroDam(pagaAMenos), 29D), Tuple.Create(45D, "88999999", 45D)}
        For i As Integer = 0 To pagos.Length - 1
            ' Detail records carry today as payment and credit date, the bar code, the paid amount
            ' in cents over twelve digits and a sequence 1 to 5 that matches sequencia_registro.
            linhas.Add(("G" & "00001234".PadRight(20) & pagamento & pagamento & CodigoBarras(pagos(i).Item1, pagos(i).Item2, vencimento) &
                        Format(pagos(i).Item3 * 100, "000000000000") & "0000000" & Format(i + 1, "00000000") & "00001234" & "1").PadRight(150))
        Next
        ' The trailer counts seven records (header, five details, itself) and the total 100 + 80 +
        ' 50 + 29 + 45 = 304, written in cents over seventeen digits as 30400.
        linhas.Add(("Z" & Format(linhas.Count + 1, "000000") & Format(304D * 100, "00000000000000000")).PadRight(150))
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), "cx_retorno.ret")
        File.WriteAllLines(arquivo, linhas)

        Dim importacao = Forms.FrmImportaBaixas
        importacao.Show()
        importacao.CmbArrecadacao.SelectedValue = CInt(N("SELECT id FROM tb_tipo_arrecadacao WHERE codigo = 881"))
        importacao.TxtArquivo.Text = arquivo
        ' The unknown nosso número raises its box during the import, before the closing box.
        Dim textos = Caixas(Sub() importacao.BtDeletar.PerformClick())
        Assert.Equal({"Nosso Número Não Encontrado!", "Importação Concluída, tecle <ENTER> para visualizar relatório!"}, textos)
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) f.Text = "Visualizar relatório")
        FecharRelatorios()
        importacao.Close()

        Dim bancoId As Integer = Banco("BANCO CX")
        ' The two guides and the fully paid DAM's debt are settled on today with today's credit
        ' date at the 'BANCO CX' bank.
        Assert.Equal(3, CInt(N("SELECT count(*) FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema IN (88031, 88032, 88033) AND pagamento = '" & Format(Today, "yyyy-MM-dd") & "' AND data_credito = '" & Format(Today, "yyyy-MM-dd") & "' AND id_banco_baixa = " & bancoId)))
        Assert.Equal(180D, CDec(N("SELECT sum(valor_pago) FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema IN (88031, 88032)")))
        Assert.Equal(50D, CDec(N("SELECT valor_pago FROM tb_dam_baixa WHERE id_dam = " & pagaInteira)))
        ' The debt behind the DAM paid short stays unpaid.
        Assert.Equal(DBNull.Value, N("SELECT pagamento FROM tb_cadastro_financeiro WHERE sistema = 81 AND seqsistema = 88034"))
        Dim detalhes As New Dictionary(Of Integer, String)
        For seq As Integer = 1 To 5
            detalhes(seq) = CStr(N("SELECT importado FROM tb_importa_baixa_detalhes d INNER JOIN tb_importa_baixa_header h ON d.id_header = h.id WHERE h.nome_arquivo = '" & arquivo & "' AND d.sequencia_registro = " & seq))
        Next
        ' Only the first three records are imported.
        Assert.Equal({"Sim", "Sim", "Sim", "Não", "Não"}, detalhes.Values.ToArray)
        Assert.Equal("Erro - Valor Pago Diferente da DAM Gerada", N("SELECT observacoes FROM tb_importa_baixa_detalhes d INNER JOIN tb_importa_baixa_header h ON d.id_header = h.id WHERE h.nome_arquivo = '" & arquivo & "' AND d.sequencia_registro = 4"))
    End Sub

    ' A bank's CNAB 240 collection return (segments T and U, Banco do Brasil): the title's nosso
    ' número (T, 45-54) is settled with the amount and dates of its U segment.
    <Fact>
    Public Sub ImportaRetornoCnab240DoBanco()
        AbrirMovimento()
        ' The nosso número has ten digits, the length of the T segment's field at 45.
        Divida(88061, 1, 90D, Today.AddDays(10), 8800000061)
        ' Builds a 240-column record of spaces and overwrites each field at its one-based start;
        ' Remove then Insert keeps the length at 240 as long as each field fits.
        Dim Linha = Function(partes As (Integer, String)()) As String
                        Dim l As New Text.StringBuilder(New String(" "c, 240))
                        For Each p In partes
                            l.Remove(p.Item1 - 1, p.Item2.Length).Insert(p.Item1 - 1, p.Item2)
                        Next
                        Return l.ToString
                    End Function
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), "cx_retorno_240.ret")
        ' File header, then a T segment with the nosso número and a U segment with the amount and
        ' dates, both on the same record code.
        File.WriteAllLines(arquivo, {
            Linha({(1, "00100000"), (59, "123456")}),
            Linha({(1, "00100013"), (9, "00001"), (14, "T"), (16, "06"), (45, "8800000061"), (199, "000000000000000")}),
            Linha({(1, "00100013"), (9, "00002"), (14, "U"), (16, "06"), (81, "000000009000"), (138, Format(Today, "ddMMyyyy")), (146, Format(Today, "ddMMyyyy"))})})
        Dim importacao = Forms.FrmImportaBaixas
        importacao.Show()
        ' Type 882 is the 240-column collection type.
        importacao.CmbArrecadacao.SelectedValue = CInt(N("SELECT id FROM tb_tipo_arrecadacao WHERE codigo = 882"))
        importacao.TxtArquivo.Text = arquivo
        Assert.Equal({"Importação Concluída, tecle <ENTER> para visualizar relatório!"}, Caixas(Sub() importacao.BtDeletar.PerformClick()))
        FecharRelatorios()
        importacao.Close()
        Assert.Equal(90D, CDec(N("SELECT valor_pago FROM tb_cadastro_financeiro WHERE nossonumero = 8800000061 AND pagamento = '" & Format(Today, "yyyy-MM-dd") & "' AND id_banco_baixa = " & Banco("BANCO CX"))))
    End Sub

    ' A Simples Nacional (DAF) file: a collection of a known CNPJ becomes a paid debt of its fiscal
    ' register in system 7; one of an unknown CNPJ would hold the whole file back.
    <Fact>
    Public Sub ImportaDafEGeraCreditos()
        ' A fiscal register for the CNPJ the detail record carries at column 75.
        DatabaseFixture.Scalar("INSERT INTO tb_cadastro_fiscal (cadastro, contribuinte, razaosocial, cpfcnpj) VALUES (88501, 8801, 'ANA CAIXA ME', '12345678000195')")
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), "cx_daf.ret")
        Dim detalhe As New Text.StringBuilder(New String(" "c, 500))
        ' Writes a field at its one-based column in the 500-column detail, as Linha does for the
        ' CNAB records.
        Dim Por = Sub(posicao As Integer, texto As String) detalhe.Remove(posicao - 1, texto.Length).Insert(posicao - 1, texto)
        Por(1, "2") : Por(10, Format(Today, "yyyyMMdd")) : Por(18, Format(Today.AddDays(5), "yyyyMMdd")) : Por(55, New String("0"c, 14))
        Por(75, "12345678000195") : Por(101, "2026") : Por(105, "11")
        ' The amounts 00000000000012000 are 12000 cents, the 120,00 debt checked below.
        Por(107, "00000000000012000") : Por(124, New String("0"c, 17)) : Por(141, New String("0"c, 17)) : Por(205, "00000000000012000")
        ' Header, one detail and a trailer; the trailer's total equals the detail's amount.
        File.WriteAllLines(arquivo, {("1" & New String(" "c, 28) & Format(Today, "yyyyMMdd")).PadRight(78) & Format(Today, "yyyyMMdd"), detalhe.ToString,
                                     "9" & "00000001" & "000003" & "00000000000012000"})
        Dim daf = Forms.FrmImportaDaf
        daf.Show()
        daf.TxtArquivo.Text = arquivo
        ' The path and name are set on the screen's fields as well as the text box; the name is
        ' what tb_simplesnacional_daf records, and the cleanup and checks match on it.
        daf.CAMINHO_ARQUIVO = arquivo
        daf.NOME_ARQUIVO = "cx_daf.ret"
        ' The import only loads the file; the credits are generated by the validation below, after
        ' a bank is chosen.
        Assert.Equal({"Importação com sucesso, favor validar o arquivo para geração do créditos!"}, Caixas(Sub() daf.btnImportarDaf.PerformClick()))
        daf.CmbBanco.SelectedValue = Banco("BANCO CX")
        ' The offer to view the report is answered No.
        Assert.Equal({"Importação com Sucesso, Visualizar Relatório de Importação?"}, Caixas(Sub() daf.Button1.PerformClick(), DialogResult.No))
        Assert.Equal(120D, CDec(N("SELECT valor FROM tb_cadastro_financeiro WHERE sistema = 7 AND seqsistema = 88501 AND pagamento = '" & Format(Today, "yyyy-MM-dd") & "'")))
        Assert.Equal("S", N("SELECT validado FROM tb_simplesnacional_daf WHERE arquivo = 'cx_daf.ret'"))
        daf.Close()
    End Sub

    ' The bank's return of a registered-slip remittance (CNAB 240, segments T, U and Y): the title
    ' registered with its Pix code is kept; the same file is not imported twice.
    <Fact>
    Public Sub ImportaRetornoDaRemessa()
        Dim Linha = Function(partes As (Integer, String)()) As String
                        Dim l As New Text.StringBuilder(New String(" "c, 240))
                        For Each p In partes
                            l.Remove(p.Item1 - 1, p.Item2.Length).Insert(p.Item1 - 1, p.Item2)
                        Next
                        Return l.ToString
                    End Function
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), "cx_remessa.ret")
        File.WriteAllLines(arquivo, {
            Linha({(1, "00100000"), (33, "1234567"), (143, "2"), (158, "000007")}),
            Linha({(1, "00100013"), (14, "T"), (16, "02"), (38, "88000041"), (59, "123456788000041"), (74, Format(Today.AddDays(10), "ddMMyyyy")), (82, "000000000015000"), (199, "000000000000000"), (214, "02")}),
            Linha({(1, "00100013"), (14, "U"), (16, "02")}),
            Linha({(1, "00100013"), (14, "Y"), (16, "02"), (82, "PIXQRCODE000123"), (159, "https://pix.exemplo/txid123")})})
        Dim retorno = Forms.FrmRetornoRemessa
        retorno.Show()
        retorno.CmbBanco.SelectedValue = CInt(N("SELECT id FROM tb_tipo_arrecadacao WHERE codigo = 882"))
        retorno.TxtArquivo.Text = arquivo
        retorno.CAMINHO_ARQUIVO = arquivo
        retorno.NOME_ARQUIVO = "cx_remessa.ret"
        Assert.Equal({"Importação Concluída!"}, Caixas(Sub() retorno.btnImportarDaf.PerformClick()))
        Assert.Equal(150D, CDec(N("SELECT valor_titulo FROM tb_retorno_remessa WHERE nome_arquivo = 'cx_remessa.ret' AND nossonumero = '88000041' AND url_qrcode = 'PIXQRCODE000123'")))
        ' PerformClick does nothing on a disabled button, so the button is re-enabled for the
        ' second attempt.
        retorno.btnImportarDaf.Enabled = True
        Assert.Equal({"Arquivo já Importado!"}, Caixas(Sub() retorno.btnImportarDaf.PerformClick()))
        retorno.Close()
    End Sub

    ' The bank's register updates of automatic debit (records B): a known water connection is put
    ' on automatic debit at its agency and account; an unknown one is kept as an occurrence for the
    ' return file.
    <Fact>
    Public Sub DebitoAutomaticoAtualizaCadastros()
        DatabaseFixture.Scalar("INSERT INTO tb_cadlig_agua (cadastro) VALUES (88601)")
        ' A B record: type, register code padded to 25, agency 1234, account and today's date,
        ' padded to 149 columns and ending in 2.
        Dim Registro = Function(tipo As String, cadastro As String, conta As String) (tipo & cadastro.PadRight(25) & "1234" & conta & Format(Today, "yyyyMMdd")).PadRight(149) & "2"
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), "cx_cadastro_b.txt")
        ' The header's bank code 001 matches the bank chosen in CmbNome_Banco.
        File.WriteAllLines(arquivo, {("A2" & "1234567".PadRight(20) & "BANCO DO BRASIL".PadRight(20) & "001").PadRight(150),
                                     Registro("B", "88601", "00000123456789"), Registro("B", "88699", "00000999999999"),
                                     ("Z" & "000004" & New String("0"c, 17)).PadRight(150)})
        Dim atualizacao = Forms.FrmDebitoAuto_AtuCad
        atualizacao.Show()
        atualizacao.CmbNome_Banco.SelectedValue = "001"
        atualizacao.TxtArquivo.Text = arquivo
        atualizacao.CAMINHO_ARQUIVO = arquivo
        atualizacao.NOME_ARQUIVO = "cx_cadastro_b.txt"
        ' The unknown register raises the question, answered No, so no occurrence file is
        ' generated and the occurrence stays pending (gerado NULL).
        Assert.Equal({"Cadastro(s) não localizado(s), gerar arquivo de ocorrências para o banco?"}, Caixas(Sub() atualizacao.BtImportar.PerformClick(), DialogResult.No))
        ' The grid lists one row.
        Assert.Equal(1, atualizacao.DtGrid.Rows.Count)
        Assert.Equal("Sim|001|00000123456789|1234", N("SELECT debito_automatico + '|' + banco + '|' + numero_conta + '|' + agencia_debito FROM tb_cadlig_agua WHERE cadastro = 88601"))
        Assert.Equal("88699", Trim(CStr(N("SELECT campo2 FROM tb_debitoautomatico_ocorrencias WHERE nome_arquivo = 'cx_cadastro_b.txt' AND gerado IS NULL"))))
        ' A file of another bank is refused and leaves that occurrence pending.
        File.WriteAllLines(arquivo, {("A2" & "1234567".PadRight(20) & "BRADESCO".PadRight(20) & "237").PadRight(150)})
        Assert.Equal({"Arquivo não pertence ao banco selecionado!"}, Caixas(Sub() atualizacao.BtImportar.PerformClick()))
        Assert.Equal(1, CInt(N("SELECT count(*) FROM tb_debitoautomatico_ocorrencias WHERE nome_arquivo = 'cx_cadastro_b.txt' AND gerado IS NULL")))
        atualizacao.Close()
    End Sub

    ' Automatic debit: the debits the program generates for the connections on automatic debit
    ' (records E) come back from the bank debited (records F, return 00, the program's own
    ' "uso da empresa"), and the import settles each debt on its debit date.
    <Fact>
    Public Sub DebitoAutomaticoGeradoEDebitadoPeloBanco()
        AbrirMovimento()
        ' The connection is already on automatic debit at the agency and account the F record will
        ' carry.
        DatabaseFixture.Scalar("INSERT INTO tb_cadlig_agua (cadastro, debito_automatico, banco, agencia_debito, numero_conta) VALUES (88601, 'Sim', '001', '1234', '00000123456789')")
        Dim geral As New dbGeral
        Dim vencimento As Date = Today.AddDays(3)
        Assert.Equal("", geral.GravarFinanceiro(8801, 81, 88601, Today.Year, 11, 1, 0, 0, 45.5D, vencimento, 88000051))
        Assert.Equal("", geral.GravarFinanceiroSeq(81, 88601, Today.Year, 11, 1, 0, 0, 1, 45.5D, vencimento))
        ' Generates the automatic debit records of system 81 for bank 001 under sequence 9 and
        ' returns "" on success.
        Assert.Equal("", New dbDebitoAutomatico().GerarRegistro(81, "001", Today.Year, 11, 9))
        Dim e As DataRow = Nothing
        ' Reads the generated row back so the F record reuses its agency, client account, value
        ' and uso_empresa exactly; Single also requires that exactly one row was generated.
        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM tb_debito_automatico WHERE cadastro = 88601 AND sequencia = 9", CadSis.conn)
            Dim dt As New DataTable
            da.Fill(dt)
            e = dt.Rows.Cast(Of DataRow).Single
        End Using
        Dim debito As String = Format(Today, "yyyyMMdd")
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), "cx_retorno_debito.txt")
        File.WriteAllLines(arquivo, {
            ("A2" & "1234567".PadRight(20) & "PREFEITURA CX".PadRight(20) & "001" & "BANCO DO BRASIL".PadRight(20) & debito & "000009" & "05" & "DEBITO AUTOMATICO").PadRight(150),
            ("F" & CStr(e("cadastro")).PadLeft(10, "0"c).PadRight(25) & CStr(e("agencia")) & CStr(e("cliente_banco")).PadRight(14) & debito &
             Format(CDec(e("valor")) * 100, "000000000000000") & "00" & CStr(e("uso_empresa")).PadRight(60)).PadRight(149) & "0",
            ("Z" & "000003" & Format(CDec(e("valor")) * 100, "00000000000000000")).PadRight(150)})
        Dim importacao = Forms.FrmImportaBaixas
        importacao.Show()
        importacao.CmbArrecadacao.SelectedValue = CInt(N("SELECT id FROM tb_tipo_arrecadacao WHERE codigo = 881"))
        importacao.TxtArquivo.Text = arquivo
        Assert.Equal({"Importação Concluída, tecle <ENTER> para visualizar relatório!"}, Caixas(Sub() importacao.BtDeletar.PerformClick()))
        FecharRelatorios()
        importacao.Close()
        Assert.Equal(45.5D, CDec(N("SELECT valor_pago FROM tb_cadastro_financeiro WHERE nossonumero = 88000051 AND pagamento = '" & Format(Today, "yyyy-MM-dd") & "'")))
        ' The return row's note begins with "Sim-".
        Assert.StartsWith("Sim-", N("SELECT r.observacao FROM tb_debitoautomatico_retorno r INNER JOIN tb_debitoautomatico_header_retorno h ON r.id_header_retorno = h.id WHERE h.nome_arquivo = '" & arquivo & "'"))
    End Sub

    ' A registered-slip remittance (CNAB 240, Banco do Brasil) of DAMs by their numbers: each DAM
    ' goes as its P, Q and R segments between the headers and trailers; made again under the same
    ' remittance number for one DAM, the file holds that run alone.
    <Fact>
    Public Sub RemessaCnab240DeDams()
        ' The exercise 2038 selects the tb_empresa row inserted here, which the cleanup removes by
        ' that year.
        CadSis.WkExercicio = 2038
        N("INSERT INTO tb_empresa (codigo, nome, cnpj, exercicio_corrente) VALUES (1, 'PREFEITURA CX', '12345678000190', 2038);" &
          "UPDATE tb_contribuinte SET logradouro = 'RUA UM', numero = '1', bairro = 'CENTRO', cep = '01001000', cidade = (SELECT min(CidadeID) FROM tb_cidades), uf = (SELECT EstadoID FROM tb_cidades WHERE CidadeID = (SELECT min(CidadeID) FROM tb_cidades)) WHERE codigo = 8802;" &
          "UPDATE tb_tipo_arrecadacao SET carteira = '17-019' WHERE codigo = 882")
        Divida(88071, 1, 40D, Today.AddDays(10), 8800000071)
        Divida(88072, 1, 60D, Today.AddDays(10), 8800000072)
        Dim primeira As Integer = Dam(Today.AddDays(10), 88071)
        Dim segunda As Integer = Dam(Today.AddDays(10), 88072)
        ' Gives each DAM of 8802 the nosso número 88000000 plus its id.
        N("UPDATE tb_dam SET nossonumero = 88000000 + id WHERE contribuinte = 8802")
        Dim caminho As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "cx_remessa")).FullName
        ' The expected path of the file the exporter writes under caminho.
        Dim arquivo As String = caminho & "\seq77_0nossonumero.txt"
        ' The remittance number and the DAM choice are set on the screen's default instance, since
        ' the export is called directly through dbRemessaCNAB240.
        Forms.FrmRemessaCNAB240.TxtRemessa.Text = "77"
        Forms.FrmRemessaCNAB240.CkDam.Checked = True
        Dim remessa As New dbRemessaCNAB240
        ' Exports from the first DAM up to the given one under remittance 77, returning the boxes
        ' raised.
        Dim Gerar = Function(ultima As Integer) Caixas(Sub() remessa.exportar(CInt(N("SELECT id FROM tb_tipo_arrecadacao WHERE codigo = 882")), CStr(primeira), "nossonumero", 0, "", "", Today, False, CStr(ultima), False, Today, caminho, False, False, "", ""))
        Assert.Equal({"Arquivo Gerado com Sucesso, caminho do arquivo: " & arquivo}, Gerar(segunda))
        ' After the two header lines come six segment records; column 8 holds the record type and
        ' column 14 the segment, so two DAMs read P, Q, R twice.
        Assert.Equal("3P3Q3R3P3Q3R", String.Concat(File.ReadAllLines(arquivo).Skip(2).Take(6).Select(Function(l) l.Substring(7, 1) & l.Substring(13, 1))))
        Assert.Equal({"Arquivo Gerado com Sucesso, caminho do arquivo: " & arquivo}, Gerar(primeira))
        Dim linhas = File.ReadAllLines(arquivo)
        ' One DAM gives seven lines: two headers, its three segments and two trailers, so the
        ' earlier file was replaced, not appended to.
        Assert.Equal(7, linhas.Length)
        ' Every record is exactly 240 columns.
        Assert.All(linhas, Sub(l) Assert.Equal(240, l.Length))
        ' Clears the check on the default instance, which stays alive after this test.
        Forms.FrmRemessaCNAB240.CkDam.Checked = False
    End Sub

    ' A collection type never marked inactive (inativo NULL) is offered for the remittance's return.
    <Fact>
    Public Sub RetornoDaRemessaOfereceTipoSemInativo()
        ' The type's inactive flag is set to NULL.
        N("UPDATE tb_tipo_arrecadacao SET inativo = NULL WHERE codigo = 882")
        Dim retorno = Forms.FrmRetornoRemessa
        retorno.Show()
        ' The combo is bound to rows, so its items are DataRowView and the type appears by its id.
        Assert.Contains(CInt(N("SELECT id FROM tb_tipo_arrecadacao WHERE codigo = 882")), retorno.CmbBanco.Items.Cast(Of DataRowView).Select(Function(r) CInt(r("id"))))
        retorno.Close()
    End Sub

End Class
