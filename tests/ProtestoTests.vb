' Drives the protest screens end to end against the test catalog: the constructor reseeds a
' municipality row for 2094, two taxpayers and four certificates, each test works the screens
' through their default instances, and Dispose removes the seeded rows again. Modal message boxes
' and save dialogs would block the test thread, so every click that can open one runs inside
' Caixas, whose timer answers them and collects their texts. Remessa is the common first step: it
' validates and generates a remittance so that later steps have a batch in the protest tables. The
' transmission test also starts a local server on Porta, the port written into the company's
' protest address.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' Protest of debt certificates. The remittance file, its web transmission to the notaries'
''' stand-in (stubs/Protesto), the confirmation, the withdrawal batch, the return file and the log,
''' through the screens' default instances (as MdiPrincipal opens them) and their data classes, against
''' the SQL Server stand-in's test catalog. These tests keep to the year 2094, certificates 701-799 and
''' taxpayers 9401-9402.
''' </summary>
<Collection("Database")>
Public Class ProtestoTests
    Implements IDisposable

    ''' <summary>
    ''' Shared by the seeded url_protesto in the constructor and the server started in the
    ''' transmission test, so both must keep the same number.
    ''' </summary>
    Private Const Porta As Integer = 18096

    ''' <summary>
    ''' My.Forms hands back the same instance until it is closed; after Close the next read creates
    ''' a fresh one, which is why the tests read it again rather than reuse a closed form.
    ''' </summary>
    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    Public Sub New()
        ' The screens parse and format with the thread culture, so pt-BR fixes the comma decimals
        ' and dd/MM/yyyy dates the assertions expect.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CadSis.WkExercicio = 2094
        CadSis.WkCodUsuario = 1
        ' Climbs four directories from the test output folder to reach src/Relatorios, where the
        ' print test's reports are loaded from.
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        ' Rows left by an earlier run are deleted before inserting, so the fixed keys never
        ' collide; the payment row on certificate 703 and the empty CEP on 704 are what the
        ' validation test expects to be refused.
        DatabaseFixture.Scalar("delete from tb_empresa where exercicio_corrente = 2094; delete from tb_contribuinte where codigo in (9401, 9402);" &
            " delete from tb_execucao_debitos where certidao_exercicio = 2094; delete from tb_cadastro_financeiro where ano_certidao = 2094;" &
            " delete from tb_protesto_log_detalhes where exercicio = 2094; delete from tb_protesto_detalhe where exercicio = 2094;" &
            " insert into tb_empresa (codigo, nome, cnpj, endereco, numero, cep, exercicio_corrente, ibge, ibge_comarca, praca_protesto, codigo_bp, url_protesto, usuario_protesto, senha_protesto)" &
            " values (1, 'Prefeitura de Teste', '12345678000199', 'Praça Central', '1', '01001000', 2094, '3550308', '3550308', 'SAO PAULO', '999', 'http://127.0.0.1:" & Porta & "/', 'teste', 'senha');" &
            " insert into tb_contribuinte (codigo, nome) values (9401, 'Paula Protesto'), (9402, 'Quirino & Filhos Cartório');" &
            " insert into tb_execucao_debitos (certidao_exercicio, certidao_numero, contribuinte, sistema, cadastro, valor_corrigido, cpf_cnpj, endereco, bairro, cep) values" &
            " (2094, 701, 9401, 2, 9401, 150.25, '12345678901', 'Rua A, 10', 'Centro', '01002000'), (2094, 702, 9402, 2, 9402, 80, '12345678000100', 'Rua B, 20', 'Vila', '01003000')," &
            " (2094, 703, 9401, 2, 9401, 50, '12345678901', 'Rua A, 10', 'Centro', '01002000'), (2094, 704, 9402, 2, 9402, 60, '12345678000100', 'Rua B, 20', 'Vila', '');" &
            " insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, parcela, valor, pagamento, ano_certidao, numero_certidao) values (9401, 2, 9401, 2090, 1, 50, '2094-01-10', 2094, 703)")
    End Sub

    ''' <summary>Runs a job, closing each message box with Yes; another modal dialog goes to dialogo. Returns the messages shown.</summary>
    Private Shared Function Caixas(job As Action, Optional dialogo As Action(Of Form) = Nothing) As List(Of String)
        Dim textos As New List(Of String)
        Dim tratados As New List(Of Form)
        ' A Forms timer ticks on the UI thread, and it keeps ticking while a modal dialog runs its
        ' own message loop, which is how the handler reaches dialogs that block job.
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                ' The list is copied first because closing a message box removes it from OpenForms
                ' during the loop.
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        ' The text is read from the box's non-public field when that field exists;
                        ' otherwise the window caption is recorded instead.
                        Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        f.DialogResult = DialogResult.Yes
                        f.Close()
                    ElseIf dialogo IsNot Nothing AndAlso f.Modal AndAlso f.Visible AndAlso Not tratados.Contains(f) Then
                        tratados.Add(f)
                        dialogo(f)
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            job()
        Finally
            ' Stopped in Finally so a failing job leaves no timer answering dialogs for the next
            ' test.
            relogio.Stop()
        End Try
        Return textos
    End Function

    ''' <summary>Answers a save dialog with the given path (the name field starts with the name the program offers).</summary>
    Private Shared Function Salvar(inicio As String, arquivo As String) As Action(Of Form)
        ' Deleting beforehand means a file left over from another run can't satisfy the reads that
        ' follow.
        IO.File.Delete(arquivo)
        Return Sub(d)
                   ' The file-name box is found by the name the program proposes, e.g. "B999" for
                   ' a remittance or "DP999" for a withdrawal, and overwritten with the full path.
                   Todos(d).OfType(Of ComboBox).First(Function(c) c.Text.StartsWith(inicio)).Text = arquivo
                   Todos(d).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Depth-first walk yielding each control and then all of its descendants, since dialog buttons
    ''' and boxes sit inside nested panels.
    ''' </summary>
    Private Shared Iterator Function Todos(c As Control) As IEnumerable(Of Control)
        For Each x As Control In c.Controls
            Yield x
            For Each y In Todos(x)
                Yield y
            Next
        Next
    End Function

    Private Shared Sub Marcar(grid As DataGridView, coluna As String, ParamArray certidoes As String())
        For Each row As DataGridViewRow In grid.Rows
            ' Every row is set, so rows not named are unticked as well as the named ones ticked.
            row.Cells("seleciona").Value = certidoes.Contains(row.Cells(coluna).Value.ToString)
        Next
    End Sub

    Private Shared Function Remessa(ParamArray certidoes As String()) As String
        Dim f = Forms.FrmProtesto
        f.Show()
        f.TxtExercicio.Text = "2094"
        f.btConsultar.PerformClick()
        Marcar(f.GridItens, "certidao", certidoes)
        ' Generation is only reached after validation answers with exactly one message, so any
        ' refusal fails here.
        Assert.Equal({"Arquivo Validado!"}, Caixas(Sub() f.Button1.PerformClick()))
        Dim arquivo = IO.Path.Combine(IO.Path.GetTempPath(), "prot_remessa.txt")
        Dim avisos = Caixas(Sub() f.btGerar.PerformClick(), Salvar("B999", arquivo))
        Assert.Equal({"Arquivo de Remessa Gerado: " & arquivo}, avisos)
        f.Close()
        Return arquivo
    End Function

    ' Remessa: two certificates go into a 600-column file (header, one line each, trailer) with the
    ' debtor's data, and into the batch's tables; the nosso número carries year and certificate
    ' where the return file reads them.
    <Fact>
    Public Sub RemittanceFileIsWrittenInTheNotariesLayout()
        ' Example from the seed: certificate 701 is worth 150.25, written as 15025 zero-padded to
        ' 14 columns at 247; the trailer sums 150.25 + 80 = 230.25, whose 18 columns from 58 are
        ' padded with "00" to compare as 20 digits.
        Dim linhas = IO.File.ReadAllLines(Remessa("701", "702"), Text.Encoding.Default)
        Assert.Equal(4, linhas.Length)
        Assert.All(linhas, Sub(l) Assert.Equal(600, l.Length))
        Assert.StartsWith("0999Prefeitura de Teste", linhas(0))
        Assert.Equal("2094", Mid(linhas(1), 199, 4))
        ' Columns 199-202 hold the year and 203-213 the certificate number, the same span the
        ' return test overwrites to fake an unknown certificate.
        Assert.Equal(701D, Convert.ToDouble(Mid(linhas(1), 203, 11)))
        Assert.Equal("00000000015025", Mid(linhas(1), 247, 14))
        Assert.Equal("Paula Protesto", Mid(linhas(1), 298, 45).Trim)
        Assert.Equal("12345678000100", Mid(linhas(2), 346, 14))
        Assert.Equal("002", Mid(linhas(2), 343, 3))
        Assert.Equal("00000000000000023025", "00" & Mid(linhas(3), 58, 18))
        Dim id = CInt(DatabaseFixture.Scalar("select max(id_protesto) from tb_protesto_detalhe where exercicio = 2094"))
        Assert.Equal(2, CInt(DatabaseFixture.Scalar("select count(*) from tb_protesto_transacao where id_protesto = " & id)))
        Assert.StartsWith("B999", CStr(DatabaseFixture.Scalar("select nome_arquivo from tb_protesto_controle where id = " & id)))
        ' Both titles are logged with an empty protocol, which the confirmation test later fills.
        Assert.Equal(2, CInt(DatabaseFixture.Scalar("select count(*) from tb_protesto_log_detalhes where numero_protocolo = '' and exercicio = 2094")))
    End Sub

    ' Validation before generation: a paid certificate and one whose debtor has no CEP stop it; one
    ' already sent is refused at generation.
    <Fact>
    Public Sub PaidIncompleteAndAlreadySentCertificatesAreRefused()
        Dim f = Forms.FrmProtesto
        f.Show()
        f.TxtExercicio.Text = "2094"
        f.btConsultar.PerformClick()
        Assert.Equal(4, f.GridItens.Rows.Count)
        ' Marcar leaves only 703 ticked, so the message names that certificate alone.
        Marcar(f.GridItens, "certidao", "703")
        Assert.Equal({"CDA 703/2094 possui pagamento!"}, Caixas(Sub() f.Button1.PerformClick()))
        ' A failed validation leaves generation disabled.
        Assert.False(f.btGerar.Enabled)
        Marcar(f.GridItens, "certidao", "704")
        Assert.Equal({"CDA 704/2094 sem CEP do devedor!"}, Caixas(Sub() f.Button1.PerformClick()))
        f.Close()
        Remessa("701")
        ' The form was closed, so a new instance is taken before querying again.
        f = Forms.FrmProtesto
        f.Show()
        f.TxtExercicio.Text = "2094"
        f.btConsultar.PerformClick()
        Marcar(f.GridItens, "certidao", "701")
        ' Validation of 701 still passes; the already-sent refusal only comes at generation.
        Caixas(Sub() f.Button1.PerformClick())
        Assert.Equal({"Alguma certidão selecionada ja consta como transmitida, operação cancelada!"}, Caixas(Sub() f.btGerar.PerformClick()))
        f.Close()
    End Sub

    ' Transmissão, confirmação, consulta, desistência: the batch goes to the notaries' stand-in (once:
    ' the same file again is refused), its confirmation brings office and protocol into the log, the
    ' query finds the protocolled title, and a withdrawal of one title (its debtor's name holds an &) is
    ' written to its file and transmitted.
    <Fact>
    Public Sub RemittanceIsTransmittedConfirmedAndWithdrawn()
        Remessa("701", "702")
        Dim id = CInt(DatabaseFixture.Scalar("select max(id_protesto) from tb_protesto_detalhe where exercicio = 2094"))
        Using servidor = StandIns.NoAr("Protesto", Porta)
            Try
                Dim tr As New dbProtesto_Transmissao
                ' Pattern B999 + day and month + "." + two-digit year + batch id; with id 12 it
                ' ends in ".yy12".
                Dim nome = "B999" & Now.ToString("ddMM") & "." & Now.ToString("yy") & id
                Assert.Equal("** REGISTROS OK - AGUARDANDO DISTRIBUICAO.... **", tr.CriaArquivoRemessa(nome, id, "3550308", 1))
                ' The second call with the same name is refused, so the batch is sent once.
                Assert.Equal("ARQUIVO " & nome & " JA ENVIADO", tr.CriaArquivoRemessa(nome, id, "3550308", 1))
                ' Recorded before the confirmation screen queries, and that screen then lists the
                ' batch's two titles.
                tr.AtualizaProtestoControle(id, nome, 1)

                Dim c = Forms.FrmProtestoConfirmacaoRemessa
                c.Show()
                ' The movement date is today because the transmission just above happened today.
                c.TxtDataMovimento.Text = Today.ToString("dd/MM/yyyy")
                c.Button1.PerformClick()
                Assert.Equal(2, c.GridItens.Rows.Count)
                Assert.Equal({"Deseja Iniciar a Importação dos Registros?", "Importação Realizada com Sucesso!"}, Caixas(Sub() c.Button2.PerformClick()))
                ' A repeated import is cancelled, so the log count checked next stays at 2.
                Assert.Equal({"Deseja Iniciar a Importação dos Registros?", "Arquivo ja importado! ** Operação Cancelada **"}, Caixas(Sub() c.Button2.PerformClick()))
                c.Close()
                Assert.Equal(2, CInt(DatabaseFixture.Scalar("select count(*) from tb_protesto_log_detalhes where exercicio = 2094 and codigo_cartorio = 1 and numero_protocolo <> ''")))

                Dim q = Forms.FrmProtestoConsulta
                q.Show()
                q.TxtNumeroCertidao.Text = "701"
                q.TxtAnoCertidao.Text = "2094"
                q.RaProtocolados.Checked = True
                q.buscarButton.PerformClick()
                ' The grid is bound to a DataSet, and its first table holds the rows found.
                Dim achados = CType(q.ProtestoGridControl.DataSource, DataSet).Tables(0)
                Assert.Equal(1, achados.Rows.Count)
                Assert.Equal("9401 - Paula Protesto", achados.Rows(0)("contribuinte"))
                q.Close()

                Dim f = Forms.FrmProtestoCancelamento
                f.Show()
                f.cmbTipoProcedimento.SelectedItem = "DESISTÊNCIA"
                ' The current year, not the certificates' 2094, is what finds the batch generated
                ' in this run.
                f.TxtExercicio.Text = CStr(Today.Year)
                f.btConsultar.PerformClick()
                Marcar(f.GridItens, "certidao", "702")
                ' The save dialog cancelled: no batch is kept and the ticked title stays.
                Dim lotes = DatabaseFixture.Scalar("select count(*) from tb_protesto_cancelamento_desis")
                Caixas(Sub() f.btnDesistencia.PerformClick(), Sub(d) Todos(d).OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick())
                Assert.Equal(lotes, DatabaseFixture.Scalar("select count(*) from tb_protesto_cancelamento_desis"))
                ' The ticked count stays 1 after the cancelled dialog.
                Assert.Equal("1", f.txtQtdeSelecionada.Text)
                Dim arquivo = IO.Path.Combine(IO.Path.GetTempPath(), "prot_desistencia.txt")
                Assert.Equal({"Arquivo de Desistência Gerado"}, Caixas(Sub() f.btnDesistencia.PerformClick(), Salvar("DP999", arquivo)))
                f.Close()
                Dim linhas = IO.File.ReadAllLines(arquivo, Text.Encoding.Default)
                ' The withdrawal file has five lines; the third is the title record, starting with
                ' "2" and carrying "S" at column 90.
                Assert.Equal(5, linhas.Length)
                Assert.StartsWith("2", linhas(2))
                Assert.Equal("S", Mid(linhas(2), 90, 1))
                Dim lote = CInt(DatabaseFixture.Scalar("select max(id) from tb_protesto_cancelamento_desis where tipo = 'D'"))
                Dim tc As New dbProtesto_Transmissao_Cancelamento
                ' The batch just written is sent under another name, and the reply's code element
                ' is checked.
                Assert.Contains("<codigo>00000</codigo>", tc.CriaArquivoRemessa("DP999X", lote, "3550308", 1, "D"))
                ' Transmissão de cancelamento/desistência: "Sel. Tudo" ticks the batches listed.
                Dim t = Forms.FrmProtesto_Transmissao_Cancelamento
                t.Show()
                t.RaDesistencia.Checked = True
                t.TxtExercicio.Text = CStr(Today.Year)
                t.btConsultar.PerformClick()
                ' CheckBox has no PerformClick; invoking its protected OnClick raises Click as a
                ' user click would and toggles Checked.
                GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t.ch_sel, {EventArgs.Empty})
                Assert.NotEqual("0", t.txtQtdeSelecionada.Text)
                Assert.Equal(CStr(t.GridItens.Rows.Count), t.txtQtdeSelecionada.Text)
                t.Close()
            Finally
                ' Killed in Finally so a failing assertion still frees the port for the next test.
                servidor.Kill()
            End Try
        End Using
    End Sub

    ' Transmissão WEB Service: "Sel. Tudo" ticks every remittance listed for transmission, and the count shows them.
    <Fact>
    Public Sub SelectAllTicksEveryRemittanceToTransmit()
        Remessa("701")
        Dim f = Forms.FrmProtesto_Transmissao
        f.Show()
        f.TxtExercicio.Text = CStr(Today.Year)
        f.btConsultar.PerformClick()
        Assert.NotEqual(0, f.GridItens.Rows.Count)
        ' Same reflection click as in the withdrawal test, here on the transmission screen's
        ' select-all box.
        GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ch_sel, {EventArgs.Empty})
        Assert.True(f.ch_sel.Checked)
        Assert.Equal(CStr(f.GridItens.Rows.Count), f.txtQtdeSelecionada.Text)
        f.Close()
    End Sub

    ' Cancelamento: a title without protocol is unticked with a message and nothing is written.
    <Fact>
    Public Sub CancellationOfTitleWithoutProtocolIsRefused()
        Remessa("702")
        Dim f = Forms.FrmProtestoCancelamento
        f.Show()
        f.cmbTipoProcedimento.SelectedItem = "CANCELAMENTO"
        f.TxtExercicio.Text = CStr(Today.Year)
        f.btConsultar.PerformClick()
        Marcar(f.GridItens, "certidao", "702")
        Dim antes = CInt(DatabaseFixture.Scalar("select count(*) from tb_protesto_cancelamento_desis"))
        ' Title 702 was never confirmed, so it has no office, protocol or protocol date, and the
        ' message names all three.
        Assert.Equal({"Cartório\N.º Protocolo\Dt. Protocolo inválido na cda: 702\2094"}, Caixas(Sub() f.btnCancelamento.PerformClick()))
        Assert.Equal(antes, CInt(DatabaseFixture.Scalar("select count(*) from tb_protesto_cancelamento_desis")))
        f.Close()
    End Sub

    ' Cancelamento: with one title ticked, "Sel. Tudo" ticks every title listed.
    <Fact>
    Public Sub SelectAllTicksEveryTitleToCancel()
        Remessa("701", "702")
        Dim f = Forms.FrmProtestoCancelamento
        f.Show()
        f.cmbTipoProcedimento.SelectedItem = "CANCELAMENTO"
        f.TxtExercicio.Text = CStr(Today.Year)
        f.btConsultar.PerformClick()
        ' Ticking 702 first shows select-all ticks every row, not just adds to what was ticked.
        Marcar(f.GridItens, "certidao", "702")
        GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ch_sel, {EventArgs.Empty})
        Assert.Equal(CStr(f.GridItens.Rows.Count), f.txtQtdeSelecionada.Text)
        f.Close()
    End Sub

    ' Importação de retorno and the log: the notaries' return file (the remittance's lines with office,
    ' protocol and occurrence filled in) is logged line by line; a certificate not sent is reported;
    ' the log screen lists the import and prints its lines.
    <Fact>
    Public Sub ReturnFileIsImportedAndItsLogPrinted()
        Dim linhas = IO.File.ReadAllLines(Remessa("701"), Text.Encoding.Default)
        Dim id = CInt(DatabaseFixture.Scalar("select max(id_protesto) from tb_protesto_detalhe where exercicio = 2094"))
        ' The log screen later shows this file name on the last imported line.
        Dim retorno = IO.Path.Combine(IO.Path.GetTempPath(), "R999" & id & ".txt")
        ' Columns 62-67 of the header are replaced with the batch id, zero-padded to six, keeping
        ' the line at 600 columns.
        Dim cabecalho = Left(linhas(0), 61) & id.ToString.PadLeft(6, "0"c) & Mid(linhas(0), 68)
        ' Pieces of 2, 10, 1, 8, 11, 8 and 2 columns replace 446-487, so the line stays 600 long;
        ' the "2" at 458 is the status read back for 701.
        Dim titulo = Left(linhas(1), 445) & "01" & "0000000042" & "2" & Today.ToString("ddMMyyyy") & Mid(linhas(1), 467, 11) & Today.ToString("ddMMyyyy") & "00" & Mid(linhas(1), 488)
        ' Columns 203-213 are set to 799, a certificate never sent, which is logged with status 99
        ' and makes the import report a failure.
        Dim estranho = Left(titulo, 202) & "00000000799" & Mid(titulo, 214)
        ' The trailer from the remittance is kept unchanged as the last line.
        IO.File.WriteAllLines(retorno, {cabecalho, titulo, estranho, linhas(2)}, Text.Encoding.Default)
        Dim f = Forms.FrmProtestoImportacao
        f.Show()
        f.txtLocalArquivo.Text = retorno
        Assert.Equal({"Fim da operação" & vbCrLf & "ATENÇÃO! Alguns arquivos não puderam ser importados"}, Caixas(Sub() f.btnImportarConfirmacao.PerformClick()))
        f.Close()
        Assert.Equal("2", CStr(DatabaseFixture.Scalar("select status from tb_protesto_log_detalhes where exercicio = 2094 and certidao = 701 and importado = 'SIM' and not status is null")))
        Assert.Equal("99", CStr(DatabaseFixture.Scalar("select status from tb_protesto_log_detalhes where exercicio = 2094 and certidao = 799")))

        Dim l = Forms.FrmProtestoLog
        l.Show()
        l.CmbTipo.SelectedValue = "IMPORTAÇÃO - ARQUIVO RETORNO"
        l.btConsultar.PerformClick()
        ' "Sel. Tudo" ticks every line; a new query lists them unticked and the count follows.
        GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l.ch_sel, {EventArgs.Empty})
        Assert.Equal(CStr(l.GridItens.Rows.Count), l.txtQtdeSelecionada.Text)
        l.btConsultar.PerformClick()
        ' The new query leaves nothing ticked, and the box shows unchecked.
        Assert.Equal("0", l.txtQtdeSelecionada.Text)
        Assert.False(l.ch_sel.Checked)
        Dim ultimo = l.GridItens.Rows(l.GridItens.Rows.Count - 1)
        Assert.Equal(IO.Path.GetFileName(retorno), ultimo.Cells("nome_arquivo").Value)
        ultimo.Cells("seleciona").Value = True
        ' Cleared first so the assertions see only text rendered by this print.
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        ' Run inside Caixas in case printing raises a message box; the texts returned are not
        ' checked.
        Caixas(Sub() l.btnImprimir.PerformClick())
        Assert.Contains("Paula Protesto", Stimulsoft.Report.StiReport.LastRenderedText)
        Assert.Contains("CERTIDÃO 799/2094", Stimulsoft.Report.StiReport.LastRenderedText)
        l.Close()
    End Sub

    ' The company, taxpayers and certificates go, so that other parts' tests don't meet them.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the seeded company, taxpayers, certificates and payment go; the protest log and
        ' detail rows for 2094 are cleared by the next constructor.
        DatabaseFixture.Scalar("delete from tb_empresa where exercicio_corrente = 2094; delete from tb_contribuinte where codigo in (9401, 9402);" &
            " delete from tb_execucao_debitos where certidao_exercicio = 2094; delete from tb_cadastro_financeiro where ano_certidao = 2094")
    End Sub

End Class
