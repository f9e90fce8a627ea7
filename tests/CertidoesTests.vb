' Drives the certificate screens as a user would, through the application's default form
' instances, and checks their message boxes, database rows and printed text. Each test runs in the
' shared "Database" collection; the constructor sets the session globals, wipes the reserved rows
' and seeds taxpayers, properties, body texts, messages and an open cash movement, and Dispose
' closes the screens and wipes again. Debito adds financial rows, Caixas runs a click while a
' timer answers and records any message box it opens, and Impresso does the same while capturing
' the last rendered report text. Screens are used in a fixed order: Show, a New click, field
' values, then Save, Print or Search.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Arrecadacao

''' <summary>
''' The negative debt certificate (refused with overdue debts, issued without, positive
''' with negative effect over instalments not yet due), the address-update and sale-value
''' certificates, through the screens' default instances as MdiPrincipal opens them, against the
''' SQL Server stand-in's test catalog. These tests keep to taxpayers 9501-9502, registers
''' 950001-950002 and the working year 2096.
''' </summary>
<Collection("Database")>
Public Class CertidoesTests
    Implements IDisposable

    ''' <summary>
    ''' VB's My.Forms hands back the same instance on every access until that form is disposed, so
    ''' within a test each screen keeps its state, and after Dispose closes it the next test gets a
    ''' fresh one.
    ''' </summary>
    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Removes every row these tests can create, keyed on the reserved taxpayers, registers,
    ''' street, city, state, message code and year. It also removes every body text whose type
    ''' starts with CERTIDAO_, so only the seeded texts can be found. It runs before and after each
    ''' test, so leftovers from an aborted run cannot change the certificate numbers or debt checks
    ''' asserted below.
    ''' </summary>
    Private Const Limpeza As String = "delete from tb_certidao_positiva where seqsistema between 950001 and 950002; delete from tb_certidao_negativa where cadastro between 950001 and 950002;" &
        " delete from tb_certidao where cadastro between 950001 and 950002; delete from tb_certidao_valorvenal where cadastro between 950001 and 950002;" &
        " delete from tb_cadastro_financeiro where seqsistema between 950001 and 950002; delete from tb_vinculo_cadastros where cadastro_origem between 950001 and 950002;" &
        " delete from tb_cadastro_iptu where cadastro between 950001 and 950002; delete from tb_contribuinte where codigo in (9501, 9502); delete from tb_logradouro where codigo = 9501;" &
        " delete from tb_cidades where cidadeid = 9501; delete from tb_estados where estadoid = 95;" &
        " delete from tb_corpotexto where tipo like 'CERTIDAO_%'; delete from tb_mensagens where codigo = 95;" &
        " delete from tb_certidao_pagamento_det where contribuinte = 9501; delete from tb_certidao_pagamento where ano = 2096"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this setup runs before every test.
    ''' </summary>
    Public Sub New()
        ' pt-BR formatting is what the asserts expect, e.g. 75500.50 shown as "75.500,50" and
        ' dates as "10/03/2020".
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        ' The working year is the one the certificates are numbered in, hence "Nº 1/2096".
        CadSis.WkExercicio = 2096
        CadSis.WkCodUsuario = 1
        CadSis.WkUsuario = "ANA"
        CadSis.WkGeralTribCertidao = 0
        CadSis.WkGeralValorCertidao = 0
        CadSis.rel_caminho = CadSis.conn.ConnectionString
        ' Resolves the report folder four levels above the test output directory, into
        ' src/Relatorios.
        CadSis.wk_caminho_rel = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        DatabaseFixture.Scalar(Limpeza)
        For Each s In {"1 - Água", "2 - IPTU", "3 - ISS", "6 - Contribuinte"}
            ' Inserts each system only if its code is missing. For "2 - IPTU", Split gives "2 " as
            ' the code, which SQL reads as the number 2, and "IPTU" after Trim.
            DatabaseFixture.Scalar("insert into tb_sistemas (codigo, descricao) select " & s.Split("-"c)(0) & ", '" & s.Split("-"c)(1).Trim & "' where not exists (select 1 from tb_sistemas where codigo = " & s.Split("-"c)(0) & ")")
        Next
        ' Register 950001 has sale values 30000 + 45500.50 = 75500.50 and register 950002 has 1000
        ' + 0 = 1000, the totals the tests assert. A cash movement is opened only when no movement
        ' without a closing date exists.
        DatabaseFixture.Scalar("insert into tb_contribuinte (codigo, nome) values (9501, 'Eva Certa'), (9502, 'Ivo Vizinho'); insert into tb_logradouro (codigo, tipo, nome) values (9501, 'Rua', 'das Certidões');" &
            " insert into tb_estados (estadoid, estadosigla) values (95, 'CT'); insert into tb_cidades (cidadeid, cidnome, estadoid) values (9501, 'Vila Certa', 95);" &
            " insert into tb_cadastro_iptu (exercicio, cadastro, contribuinte, codigo_logradouro, cidade, uf, numero, bairro, inscricao, quadra, lote_escritura, valor_venal_territorial, valor_venal_predial, terreno, edificacao, testada_imovel)" &
            " values (2096, 950001, 9501, 9501, 9501, 95, '12', 'Centro', '01.02.003', 'Q4', 'L7', 30000, 45500.50, 300, 120, 12), (2096, 950002, 9502, 9501, 9501, 95, '14', 'Centro', '01.02.004', 'Q4', 'L8', 1000, 0, 300, 0, 12);" &
            " insert into tb_corpotexto (tipo, texto) values ('CERTIDAO_NEGATIVA_IMOBILIARIO', 'Certificamos que nada consta.'), ('CERTIDAO_POSITIVA_IMOBILIARIO', 'Constam parcelas a vencer.');" &
            " insert into tb_mensagens (codigo, descricao) values (95, 'Certificamos a mudança de endereço do imóvel.');" &
            " insert into tb_movimento (data_abertura, usuario_abertura) select getdate(), 1 where not exists (select 1 from tb_movimento where data_fechamento is null)")
    End Sub

    ''' <summary>
    ''' Closing every screen except the main MDI window disposes the default instances, so no typed
    ''' state carries into the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot, because closing a form changes Application.OpenForms while it
        ' is being iterated.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Not TypeOf f Is MdiPrincipal Then f.Close()
        Next
        DatabaseFixture.Scalar(Limpeza)
    End Sub

    ' A debt of register 950001 (system 2): year, due date, agreement code (0: none).
    Private Shared Sub Debito(ano As Integer, vencimento As String, Optional cddivida As Integer = 0, Optional cadastro As Integer = 950001)
        ' Every row is for taxpayer 9501, month 3, instalment 1 and value 100, even when it is
        ' placed on register 950002. The due date is passed as an ISO string.
        DatabaseFixture.Scalar("insert into tb_cadastro_financeiro (sistema, seqsistema, contribuinte, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento)" &
            " values (2, " & cadastro & ", 9501, " & ano & ", 3, 1, " & cddivida & ", 0, 100, '" & vencimento & "')")
    End Sub

    ' Certidões de valor venal de vários imóveis: a range of one register is refused; a range gives
    ' one certificate a property, numbered in turn, which the print screen prints by number.
    <Fact>
    Public Sub SaleValueCertificatesOfARangePrintByNumber()
        ' Leaves register 950002 without a street code, so the range also covers a property with
        ' no street.
        DatabaseFixture.Scalar("update tb_cadastro_iptu set codigo_logradouro = null where cadastro = 950002")
        Dim f = Forms.FrmCertidaoValorVenalVarios
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbContribuinte.SelectedValue = 9501
        f.TxtCadastro.Text = "950001"
        f.TxtCadastroFinal.Text = "950001"
        ' A range whose first and last register are equal is refused.
        Assert.Equal({"Favor Digitar Intervalo de Cadastro para geração!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtCadastroFinal.Text = "950002"
        f.TxtExercicio_Base.Text = "2096"
        Assert.Equal({"Certidões Gravada com Sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        ' Two properties give two certificates, numbered 1 and 2 within 2096, so the maximum is 2.
        Assert.Equal(2, CInt(DatabaseFixture.Scalar("select max(nr_certidao) from tb_certidao_valorvenal where exercicio = 2096 and cadastro between 950001 and 950002")))
        Dim r = Forms.FrmRelCertidaoValorVenal
        r.Show()
        r.TxtExercicio.Text = "2096"
        r.TxtCetidaoIni.Text = "1"
        r.TxtCertidaoFin.Text = "2"
        Dim texto = Impresso(Sub() r.Button1.PerformClick())
        Assert.Contains("CERTIDÃO DE VALOR VENAL Nº 2/2096", texto)
        ' 1.000,00 is register 950002 (1000 + 0), and 75.500,50 is register 950001.
        Assert.Contains("total 1.000,00", texto)
        Assert.Contains("total 75.500,50", texto)
    End Sub

    ' Certidão de pagamento: the taxpayer's paid instalments are listed; with none ticked nothing is
    ' issued; the ticked payment is kept under the year's next number and printed.
    <Fact>
    Public Sub PaymentCertificateOfTheTickedPayments()
        Debito(2095, "2020-03-10")
        ' A separate user is created, and made current below, so its name can be looked for in the
        ' printed certificate.
        DatabaseFixture.Scalar("update tb_cadastro_financeiro set pagamento = '2020-03-09', valor_pago = 100 where seqsistema = 950001;" &
                               " delete from tb_usuario where usuario = 'cert'; insert into tb_usuario (usuario, senha, nome, cargo) values ('cert', 'c', 'Célia Certa', 'Escriturária')")
        CadSis.WkCodUsuario = CInt(DatabaseFixture.Scalar("select id from tb_usuario where usuario = 'cert'"))
        Dim f = Forms.FrmCertidaoPagamento
        f.Show()
        f.TxtContribuinte.Text = "9501"
        Sair(f.TxtContribuinte)
        Assert.Equal("Eva Certa", f.CmbContribuinte.Text)
        f.CmbSistema.SelectedValue = 2
        f.Button1.PerformClick()
        ' Only the one paid instalment seeded above is listed.
        Assert.Equal(1, f.GridItens.Rows.Count)
        Assert.Equal({"Nenhum registro selecionado para geração da certidão!"}, Caixas(Sub() f.Button3.PerformClick()))
        f.GridItens.Rows(0).Cells("seleciona").Value = True
        Dim texto = Impresso(Sub() f.Button3.PerformClick())
        ' The ticked payment is stored with its paid value of 100.
        Assert.Equal(100D, CDec(DatabaseFixture.Scalar("select valor_pago from tb_certidao_pagamento_det where contribuinte = 9501")))
        Assert.Contains("CERTIDÃO DE PAGAMENTO Nº 1/2096", texto)
        Assert.Contains("Célia Certa", texto)
        DatabaseFixture.Scalar("delete from tb_usuario where usuario = 'cert'")
    End Sub

    ''' <summary>Runs a job, answering its message boxes in turn (then No), and returns their texts.</summary>
    Private Shared Function Caixas(job As Action, ParamArray respostas() As DialogResult) As List(Of String)
        ' Texts are collected in the order the boxes appear.
        Dim textos As New List(Of String)
        Dim fila As New Queue(Of DialogResult)(respostas)
        ' A Windows Forms timer ticks on the UI thread. It still fires while a modal box runs its
        ' own message loop, which is what lets it close boxes opened inside job.
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    ' Any open form whose type name contains "MessageBox" counts as a box, and its
                    ' text is read from the non-public instance field msgbox_text.
                    If f.GetType.Name.Contains("MessageBox") Then
                        textos.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                        f.DialogResult = If(fila.Count > 0, fila.Dequeue(), DialogResult.No)
                        f.Close()
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            job()
        Finally
            ' Stopping the timer in Finally keeps it from closing boxes after job has thrown.
            relogio.Stop()
        End Try
        Return textos
    End Function

    ''' <summary>
    ''' Runs a job like Caixas, discards the message texts and returns the text of the report
    ''' rendered last.
    ''' </summary>
    Private Shared Function Impresso(job As Action, ParamArray respostas() As DialogResult) As String
        ' Clearing the shared static first means text left over from an earlier print cannot
        ' satisfy the asserts.
        Stimulsoft.Report.StiReport.LastRenderedText = ""
        Caixas(job, respostas)
        Return Stimulsoft.Report.StiReport.LastRenderedText
    End Function

    ''' <summary>
    ''' Opens a new negative certificate for a register of system 2. The register is typed before
    ''' Sair(f.TxtCadastro) is called, and the asserts that follow read the taxpayer fields that
    ''' then show.
    ''' </summary>
    Private Shared Function NovaNegativa(cadastro As Integer) As FrmCertidaoNegativa
        Dim f = Forms.FrmCertidaoNegativa
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastro.Text = cadastro.ToString
        Sair(f.TxtCadastro)
        Return f
    End Function

    ' Certidão negativa: refused while the register has an overdue debt, issued once it is paid,
    ' numbered in the year and printed with the register's data and the standard text.
    <Fact>
    Public Sub NegativeCertificateIsRefusedWithOverdueDebtsAndIssuedWithout()
        ' The 2095 debt falls due on 2020-03-10, long before the working year, so it counts as
        ' overdue.
        Debito(2095, "2020-03-10")
        Dim f = NovaNegativa(950001)
        Assert.Equal("Eva Certa", f.TxtNomeContribuinte.Text)
        Assert.Equal("9501", f.TxtCod_Contrib_Requerente.Text)
        Assert.Equal({"Consta divida em atraso para o cadastro, Emissão Cancelada!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        ' A refused emission writes no certificate row.
        Assert.Equal(0, CInt(DatabaseFixture.Scalar("select count(*) from tb_certidao_negativa where cadastro = 950001")))

        ' Once the single debt has a payment date, it no longer counts and the same click
        ' succeeds.
        DatabaseFixture.Scalar("update tb_cadastro_financeiro set pagamento = '2020-03-09' where seqsistema = 950001")
        Assert.Equal({"Certidao Gravada com Sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal(1, CInt(DatabaseFixture.Scalar("select nr_certidao from tb_certidao_negativa where cadastro = 950001 and exercicio = 2096")))
        ' The stored total is 30000 + 45500.50 for register 950001.
        Assert.Equal(75500.5D, CDec(DatabaseFixture.Scalar("select valor_venal_total from tb_certidao_negativa where id = " & f.TxtId.Text)))

        ' After BtImprimir, the body holds the CERTIDAO_NEGATIVA_IMOBILIARIO text seeded in the
        ' constructor, which Button2 then prints.
        f.BtImprimir.PerformClick()
        Assert.Equal("Certificamos que nada consta.", f.TxtCorpoTexto.Text)
        Dim texto = Impresso(Sub() f.Button2.PerformClick())
        Assert.Contains("CERTIDÃO NEGATIVA DE DÉBITOS Nº 1/2096", texto)
        Assert.Contains("9501 - Eva Certa", texto)
        Assert.Contains("Certificamos que nada consta.", texto)
    End Sub

    ' The rules the refusal rests on: a debt of the working year counts only when the screen asks
    ' to include the year; an overdue debt of a linked register refuses too; instalments of an
    ' agreement not yet due give, when the clerk agrees, a positive certificate with negative
    ' effect that lists them.
    <Fact>
    Public Sub WorkingYearLinkedRegistersAndInstalmentsNotYetDue()
        ' A debt of the working year 2096 itself, already past due.
        Debito(2096, "2020-03-10")
        Dim f = NovaNegativa(950001)
        ' Ticked, the working year is included and the 2096 debt refuses the emission.
        f.ChExercicio.Checked = True
        Assert.Equal({"Consta divida em atraso para o cadastro, Emissão Cancelada!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        ' Unticked, the 2096 debt is left out, so the next refusal comes only from the linked
        ' register's debt.
        f.ChExercicio.Checked = False
        DatabaseFixture.Scalar("insert into tb_vinculo_cadastros (sistema_origem, cadastro_origem, sistema_vinculado, cadastro_vinculado) values (2, 950001, 2, 950002)")
        Debito(2095, "2020-05-10", cadastro:=950002)
        Assert.Equal({"Consta divida em atraso para o cadastro vinculado!, Emissão Cancelada!"}, Caixas(Sub() f.BtSalvar.PerformClick()))

        DatabaseFixture.Scalar("update tb_cadastro_financeiro set pagamento = '2020-05-09' where seqsistema = 950002")
        ' Agreement 5 with an instalment due in 2099 is not overdue, so it leads to the question
        ' rather than a refusal.
        Debito(2096, "2099-01-10", cddivida:=5)
        Assert.Equal({"Consta Parcelamento para vencer, Emitir Certidão Positiva com Efeito Negativa?", "Certidao Gravada com Sucesso!"},
                     Caixas(Sub() f.BtSalvar.PerformClick(), DialogResult.Yes))
        ' "P" marks the positive certificate with negative effect, and the instalment it lists is
        ' kept in tb_certidao_positiva.
        Assert.Equal("P", CStr(DatabaseFixture.Scalar("select tipo from tb_certidao_negativa where id = " & f.TxtId.Text)))
        Assert.Equal(5, CInt(DatabaseFixture.Scalar("select cddivida from tb_certidao_positiva where id_certidao = " & f.TxtId.Text)))
        f.BtImprimir.PerformClick()
        Dim texto = Impresso(Sub() f.Button2.PerformClick())
        Assert.Contains("CERTIDÃO POSITIVA COM EFEITO DE NEGATIVA", texto)
        Assert.Contains("10/01/2099", texto)
    End Sub

    ' Certidão positiva: refused for a register without debts; issued with the overdue debts listed,
    ' brought up to date to its validity, and printed.
    <Fact>
    Public Sub PositiveCertificateListsTheOverdueDebts()
        Dim f = Forms.FrmCertidaoPositiva
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbContribuinte.SelectedValue = 9501
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastro.Text = "950001"
        Sair(f.TxtCadastro)
        Assert.Equal("Eva Certa", f.TxtNomeContribuinte.Text)
        ' With no debt yet seeded, the positive certificate has nothing to list and is refused.
        Assert.Equal({"Débitos não encontrado para geração da certidão, Emissão Cancelada!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Debito(2095, "2020-03-10")
        Assert.Equal({"Certidao Gravada com Sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.Equal("D", f.TxtTipo.Text)
        ' Brought up to date, the listed debt is never below its face value of 100.
        Assert.True(CDec(DatabaseFixture.Scalar("select valor_atualizado from tb_certidao_positiva where id_certidao = " & f.TxtId.Text)) >= 100D)
        Dim texto = Impresso(Sub() f.BtImprimir.PerformClick())
        Assert.Contains("CERTIDÃO POSITIVA", texto)
        Assert.Contains("10/03/2020", texto)
    End Sub

    ' A register on the linked side of a link within its own system counts the overdue debts of
    ' the register on the other side.
    <Fact>
    Public Sub LinkWithinTheSystemCountsTheOtherRegistersDebts()
        ' Here 950002 is the origin and 950001 the linked register, the reverse of the link used
        ' earlier.
        DatabaseFixture.Scalar("insert into tb_vinculo_cadastros (sistema_origem, cadastro_origem, sistema_vinculado, cadastro_vinculado) values (2, 950002, 2, 950001)")
        Debito(2095, "2020-05-10", cadastro:=950002)
        ' Asked about 950001 with 2096-05-02 as the reference date, both data classes count the
        ' one overdue debt of 950002.
        Assert.Equal(1, CInt(New dbCertidaoNegativaVarios().ConsultaDebitoVinculado(2, 950001, New Date(2096, 5, 2))))
        Assert.Equal(1, CInt(New dbCertidaoPositiva().ConsultaDebitoVinculado(2, 950001, New Date(2096, 5, 2), True)))
    End Sub

    ' Certidões negativas de vários cadastros: a register with overdue debts gets a positive
    ' certificate; the negative ones of the range print together, the positive ones apart.
    <Fact>
    Public Sub NegativeCertificatesOfARange()
        ' Only register 950002 has an overdue debt, so the range yields a negative certificate for
        ' 950001 and a positive one for 950002.
        Debito(2095, "2020-03-10", cadastro:=950002)
        Dim f = Forms.FrmCertidaoNegativaVarios
        f.Show()
        f.BtNovo.PerformClick()
        f.CmbContribuinte.SelectedValue = 9501
        f.CmbSistema.SelectedValue = 2
        f.TxtCadastro.Text = "950001"
        f.TxtCadastroFinal.Text = "950002"
        ' Earlier boxes may appear, so only the closing success message is checked.
        Assert.Equal("Certidao Gravada com Sucesso!", Caixas(Sub() f.BtSalvar.PerformClick()).Last())
        Assert.Equal("D", CStr(DatabaseFixture.Scalar("select tipo from tb_certidao_negativa where cadastro = 950002")))
        f.BtImprimir.PerformClick()
        ' btnImpirmir prints the negative certificates of the range and Button2 the positive ones,
        ' so each register appears in only one of the two prints.
        Dim negativas = Impresso(Sub() f.btnImpirmir.PerformClick())
        Assert.Contains("Cadastro: 950001", negativas)
        Assert.DoesNotContain("Cadastro: 950002", negativas)
        Assert.Contains("Cadastro: 950002", Impresso(Sub() f.Button2.PerformClick()))
    End Sub

    ' Certidão de atualização de endereço: the body comes from a standard message, the certificate
    ' is saved with it and printed; a certificate without a protocol number is refused.
    <Fact>
    Public Sub AddressCertificateIsIssuedWithAStandardMessage()
        Dim f = Forms.FrmCertidao
        f.Show()
        f.BtNovo.PerformClick()
        ' A new address certificate starts on system 2.
        Assert.Equal(2, CInt(f.CmbSistema.SelectedValue))
        f.TxtCadastro.Text = "950002"
        Sair(f.TxtCadastro)
        ' Typing message code 95 fills the body from tb_mensagens.
        f.TxtCodigo_Mensagem.Text = "95"
        Assert.Equal("Certificamos a mudança de endereço do imóvel.", f.txtCorpoTexto.Text)
        ' The protocol is still empty, so saving is refused before the protocol is typed.
        Assert.Equal({"Número do Protocolo Inválido!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtNumero_Protocolo.Text = "P-77"
        Assert.Equal({"Certidao Gravada com Sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Dim texto = Impresso(Sub() f.BtImprimir.PerformClick())
        Assert.Contains("CERTIDÃO DE ATUALIZAÇÃO DE ENDEREÇO Nº 1/2096", texto)
        Assert.Contains("9502 - Ivo Vizinho", texto)
        Assert.Contains("Certificamos a mudança de endereço do imóvel.", texto)
    End Sub

    ' Certidão de valor venal: choosing the requester finds his property of the year, whose values
    ' are saved and printed; the base year is required.
    <Fact>
    Public Sub SaleValueCertificateOfTheRequestersProperty()
        Dim f = Forms.FrmCertidaoValorVenal
        f.Show()
        f.BtNovo.PerformClick()
        ' Choosing the requester fills in his property of the working year, 950001, and its total
        ' sale value.
        f.CmbContribuinte.SelectedValue = "9501"
        Assert.Equal("950001", f.TxtCadastro.Text)
        Assert.Equal("75.500,50", f.TxtValorVenalTotal.Text)
        f.TxtExercicio_Base.Text = ""
        Assert.Equal({"Exercício Base Obrigatório!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtExercicio_Base.Text = "2096"
        Assert.Equal({"Certidao Gravada com Sucesso!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        ' The building value is stored separately from the land value.
        Assert.Equal(45500.5D, CDec(DatabaseFixture.Scalar("select valor_venal_predial from tb_certidao_valorvenal where id = " & f.TxtId.Text)))
        Dim texto = Impresso(Sub() f.BtImprimir.PerformClick())
        Assert.Contains("CERTIDÃO DE VALOR VENAL Nº 1/2096", texto)
        Assert.Contains("total 75.500,50", texto)
    End Sub

    ' A positive certificate found by the search shows its frontage as stored (12,00) and reprints
    ' as a certificate of the overdue debts it lists.
    <Fact>
    Public Sub StoredPositiveCertificateReprintsAsOneOfOverdueDebts()
        ' The stored positive certificate is number 7, of type "D", with a frontage of 12. Its
        ' listed debt is inserted next, under the id the database gave it.
        DatabaseFixture.Scalar("insert into tb_certidao_negativa (exercicio, nr_certidao, cod_contrib_requerente, dataemissao, validade, contribuinte, sistema, cadastro, testada_principal, tipo)" &
            " values (2096, 7, 9501, '2096-05-02', '2096-06-01', 9501, 2, 950001, 12, 'D')")
        DatabaseFixture.Scalar("insert into tb_certidao_positiva (id_certidao, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento)" &
            " select id, 2, 950001, 2095, 3, 1, 0, 0, 100, '2020-03-10' from tb_certidao_negativa where cadastro = 950001")
        Dim f = Forms.FrmCertidaoPositiva
        f.Show()
        f.BtPesquisar.PerformClick()
        f.TxtDataInicial.Value = New Date(2096, 5, 1)
        f.TxtDataFinal.Value = New Date(2096, 5, 31)
        f.Button1.PerformClick()
        f.DtGrid.Rows(0).Selected = True
        ' Carregar is called directly to load the grid row selected above.
        f.Carregar()
        ' The stored frontage of 12 is shown with two decimals in pt-BR.
        Assert.Equal("12,00", f.TxtTestadaPrincipal.Text)
        Dim texto = Impresso(Sub() f.BtImprimir.PerformClick())
        Assert.Contains("CERTIDÃO POSITIVA DE DÉBITOS Nº 7/2096", texto)
        Assert.Contains("Débitos vencidos", texto)
        Assert.DoesNotContain("a vencer", texto)
    End Sub

    ' A batch found by the search reprints its positive certificates, each with the overdue debts
    ' it lists; the negative one of the batch stays out.
    <Fact>
    Public Sub BatchReprintListsTheOverdueDebtsOfItsPositiveCertificates()
        ' The batch holds certificate 1 of register 950001 with an empty type and certificate 2 of
        ' register 950002 of type "D" with one debt. The interval row ties numbers 1 to 2
        ' together.
        DatabaseFixture.Scalar("insert into tb_certidao_negativa (exercicio, nr_certidao, cod_contrib_requerente, dataemissao, validade, contribuinte, sistema, cadastro, tipo)" &
            " values (2096, 1, 9501, '2096-05-02', '2096-06-01', 9501, 2, 950001, ''), (2096, 2, 9501, '2096-05-02', '2096-06-01', 9502, 2, 950002, 'D');" &
            " insert into tb_certidao_positiva (id_certidao, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento)" &
            " select id, 2, 950002, 2095, 3, 1, 0, 0, 100, '2020-03-10' from tb_certidao_negativa where cadastro = 950002;" &
            " insert into tb_certidao_intervalo_cad (data_emissao, validade, contribuinte_req, sistema, cadastro_ini, cadastro_fin, certidao_ini, certidao_fin, exercicio)" &
            " values ('2096-05-02', '2096-06-01', 9501, 2, 950001, 950002, 1, 2, 2096)")
        ' The interval row is not covered by Limpeza, so Finally removes it whether or not the
        ' asserts pass.
        Try
            Dim f = Forms.FrmCertidaoNegativaVarios
            f.Show()
            f.BtPesquisar.PerformClick()
            f.TxtDataInicial.Value = New Date(2096, 5, 1)
            f.TxtDataFinal.Value = New Date(2096, 5, 31)
            f.Button1.PerformClick()
            f.DtGrid.Rows(0).Selected = True
            f.Carregar()
            f.BtImprimir.PerformClick()
            Dim texto = Impresso(Sub() f.Button2.PerformClick())
            Assert.Contains("CERTIDÃO POSITIVA DE DÉBITOS Nº 2/2096", texto)
            Assert.Contains("10/03/2020", texto)
            ' Only the positive certificate, with its listed debt, is printed, so the phrase for
            ' certificates without overdue debts is absent.
            Assert.DoesNotContain("não constam débitos vencidos", texto)
            Assert.DoesNotContain("Cadastro: 950001", texto)
        Finally
            DatabaseFixture.Scalar("delete from tb_certidao_intervalo_cad where exercicio = 2096")
        End Try
    End Sub

End Class
