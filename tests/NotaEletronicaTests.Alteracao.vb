Imports System.Reflection
Imports Arrecadacao

''' <summary>
''' The changes of issued notes (Alteração de Notas Emitidas), the declarations'
''' consultations and the ADN settings. Declarations of March 2041 (IDs 9301 and up).
''' </summary>
Partial Public Class NotaEletronicaTests

    Private Shared Sub Evento(f As Form, nome As String)
        f.GetType.GetMethod(nome, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    ' Consulta Declarações: the period's bookkeeping entries with their totals; the status chosen
    ' ("Faturado") keeps only its own, "Todos" keeps every one.
    <Fact>
    Public Sub DeclaracoesConsultadasPorStatus()
        Sql("delete from web_tb_escrituracaofinanceiraitens where IDEscrituracaoFinanceira in (select ID from web_tb_escrituracaofinanceira where AnoCompetencia = 2041);" &
            "delete from web_tb_escrituracaofinanceira where AnoCompetencia = 2041;" &
            "insert into web_tb_escrituracaofinanceira (AnoCompetencia, MesCompetencia, CpfCnpj, Nome, DataEscrituracao, Status) values " &
            "(2041, 3, '" & Alfa & "', 'Alfa', '2041-03-10', 0), (2041, 3, '" & Beta & "', 'Beta', '2041-03-12', 2);" &
            "insert into web_tb_escrituracaofinanceiraitens (IDEscrituracaoFinanceira, VlrLancamento, ValorISS, Recolhe) " &
            "select ID, 100 * Status + 50, Status + 1, 'S' from web_tb_escrituracaofinanceira where AnoCompetencia = 2041")
        Dim f = Forms.FrmNotaFiscalDeclaracao
        f.Show()
        f.TxtDataIni.Text = "01/03/2041"
        f.TxtDataFin.Text = "31/03/2041"
        f.CmbStatus.SelectedIndex = 3
        Assert.Empty(Caixas(Sub() f.buscarButton.PerformClick()))
        Assert.Equal("Total de notas emitidas: 1", f.totalEmitidasLabel.Text)
        Assert.Equal("Total Escriturado: R$250,00", f.totalEscrituradoLabel.Text)
        f.CmbStatus.SelectedIndex = 0
        Assert.Empty(Caixas(Sub() f.buscarButton.PerformClick()))
        Assert.Equal("Total de notas emitidas: 2", f.totalEmitidasLabel.Text)
        Assert.Equal("Total ISS: R$4,00", f.totalISSLabel.Text)
        ' An entry with no item to collect has no Total; it is counted and adds nothing.
        Sql("insert into web_tb_escrituracaofinanceira (AnoCompetencia, MesCompetencia, CpfCnpj, Nome, DataEscrituracao, Status) values (2041, 3, '" & Alfa & "', 'Alfa', '2041-03-20', 0)")
        Assert.Empty(Caixas(Sub() f.buscarButton.PerformClick()))
        Assert.Equal("Total de notas emitidas: 3", f.totalEmitidasLabel.Text)
        Assert.Equal("Total ISS: R$4,00", f.totalISSLabel.Text)
        ' A search the server does not answer is reported, not shown as an empty period.
        Dim texto = CadSis.conn.ConnectionString
        Try
            CadSis.conn.ConnectionString = "Data Source=127.0.0.1,1;Connect Timeout=2;User ID=sa;Password=testes"
            Assert.Equal({"Não foi possível realizar a consulta."}, Caixas(Sub() f.buscarButton.PerformClick()))
        Finally
            CadSis.conn.ConnectionString = texto
        End Try
    End Sub

    ' Consulta Escrituração, status Pago: a note paid through two slips shows its item once, and
    ' the ISS total is the item's.
    <Fact>
    Public Sub EscrituracaoPagaUmaVez()
        Sql("delete from web_tb_escrituracaoitens where IDEscrituracao in (select ID from web_tb_escrituracao where NFNumero = '9401');" &
            "delete from web_tb_escrituracaologs where IDEscrituracao in (select ID from web_tb_escrituracao where NFNumero = '9401');" &
            "delete from web_tb_escrituracao where NFNumero = '9401';" &
            "insert into web_tb_escrituracao (CPFCNPJOrigem, Tipo, Nome, NFNumero, DataEscrituracao, NFStatus) values ('" & Alfa & "', 'P', 'Alfa', '9401', '2041-03-10', 10);" &
            "insert into web_tb_escrituracaoitens (IDEscrituracao, Valor, ValorISS) select ID, 500, 10 from web_tb_escrituracao where NFNumero = '9401';" &
            "insert into web_tb_escrituracaologs (IDEscrituracao, BoletoNossoNumero) select ID, 94011 from web_tb_escrituracao where NFNumero = '9401' union all select ID, 94012 from web_tb_escrituracao where NFNumero = '9401';" &
            "insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero, pagamento) values " &
            "(9101, 8, 9101, 2041, 4, 1, 0, 0, 5, '2041-04-10', 94011, '2041-04-09'), (9101, 8, 9101, 2041, 4, 2, 0, 0, 5, '2041-04-10', 94012, '2041-04-09')")
        Dim f = Forms.FrmNotaFiscalEscrituracao
        f.Show()
        f.TxtDataIni.Text = "01/03/2041"
        f.TxtDataFin.Text = "31/03/2041"
        f.CmbStatus.SelectedIndex = 4
        Assert.Empty(Caixas(Sub() f.buscarButton.PerformClick()))
        Assert.Equal("Total de notas emitidas: 1", f.totalEmitidasLabel.Text)
        Assert.Equal("Total ISS: R$10,00", f.totalISSLabel.Text)
    End Sub

    ' Consulta de Movimentações Declarações: the web database's declarations of a provider and
    ' year, its query naming the table's alias DS and ds (one name to MySQL on Windows).
    <Fact>
    Public Sub DeclaracoesWebConsultadas()
        Mysql(BaseWeb, "DELETE FROM declaracao_servicos; INSERT INTO cadfiscal (cpfcnpj, RAZAOSOCIAL) VALUES ('" & Alfa & "', 'Alfa Ltda');" &
              "INSERT INTO declaracao_servicos (NUMEROCONTROLE, codigo, cpfcnpj, mes_competencia, ano_competencia, StatusNF, VALORTOTALBASE, VALORRECOLHER) VALUES " &
              "(9301, 1, '" & Alfa & "', 3, 2041, 0, 1000, 20), (9302, 2, '" & Alfa & "', 4, 2041, 3, 500, 10), (9303, 3, '" & Beta & "', 3, 2041, 0, 700, 35)")
        Dim f = Forms.FrmNotaEletronica_Declaracao
        f.Show()
        f.TxtCpfCnpj.Text = Alfa
        f.txtexercicio.Text = "2041"
        Assert.Empty(Caixas(Sub() f.BtConsulta.PerformClick()))
        Assert.Equal(2, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal("Alfa Ltda", f.DataGridView1.Rows(0).Cells(2).Value)
        f.cmbMes.SelectedIndex = 3
        Assert.Empty(Caixas(Sub() f.BtConsulta.PerformClick()))
        Assert.Equal({"Abril"}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(4).Value)))
    End Sub

    ' Alteração de Notas Emitidas: no filter is refused; the provider's notes are found, one is
    ' opened, its taker's name changed and saved, and the old values go to the note's log; an
    ' unknown provider document is reported and cleared.
    <Fact>
    Public Sub NotaEmitidaAlterada()
        NovaNota(11, 1000, 20)
        NovaNota(12, 500, 10)
        NovaNota(13, 700, 35, Beta)
        Dim f = Forms.FrmNfseAlteracao
        f.Show()
        Try
            Assert.Equal({"Nenhum filtro preenchido"}, Caixas(Sub() f.BtnPesquisar.PerformClick()))
            f.TxtPrestadorCpfCnpj.Text = Alfa
            f.CboPrestadores.SelectedValue = Alfa
            Assert.Empty(Caixas(Sub() f.BtnPesquisar.PerformClick()))
            Assert.Equal(2, Tabela(f.GridConsulta).Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            f.GridView1.FocusedRowHandle = 1
            Assert.Empty(Caixas(Sub() Evento(f, "GridConsulta_DoubleClick")))
            Assert.Equal("12", f.txtNfseNum.Text)
            f.txtTomadorRazaoSocial.Text = "Gama Comércio e Serviços S.A."
            Assert.Equal({"Nota atualizada com sucesso"}, Caixas(Sub() f.BtSalvar.PerformClick()))
            Assert.Equal("Gama Comércio e Serviços S.A.", Valor("select TomadorRazaoSocial from nfs_nota where NumeroNfs = 12"))
            Assert.Equal("Gama Comércio S.A.", Valor("select TomadorRazaoSocial from nfs_nota_log"))
            f.TxtPrestadorCpfCnpj.Text = "12345678000100"
            Assert.Equal({"CPF/CNPJ não encontrado!"}, Caixas(Sub() Evento(f, "TxtPrestadorCpfCnpj_Leave")))
            Assert.Equal("", f.TxtPrestadorCpfCnpj.Text)
        Finally
            ' Mono validates every field of a form that closes: their warnings are answered.
            Caixas(Sub() f.Close())
        End Try
    End Sub

    ' Configuração ADN: the certificate (a PFX of the municipality, CN "name:CNPJ") and the agreement
    ' are saved once its password is typed, and come back when the screen opens again; with the
    ' agreement unchecked they are saved without its date and come back too.
    <Fact>
    Public Sub ConfiguracaoAdnGravadaECarregada()
        Sql("delete from tb_configuracoes_adn")
        Dim pasta = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "adn" & Process.GetCurrentProcess().Id)).FullName
        Dim openssl = Process.Start(New ProcessStartInfo("sh", "-c ""openssl req -x509 -newkey rsa:2048 -nodes -days 30 -subj '/CN=Prefeitura de Teste:12345678000190' -keyout k.pem -out c.pem 2>/dev/null && " &
            "openssl pkcs12 -export -inkey k.pem -in c.pem -passout pass:segredo -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -out a.pfx""") With {.WorkingDirectory = pasta, .UseShellExecute = False})
        openssl.WaitForExit()
        Dim pfx = IO.File.ReadAllBytes(IO.Path.Combine(pasta, "a.pfx"))
        IO.Directory.Delete(pasta, True)
        Dim f = Forms.FrmConfigADN
        f.Show()
        Assert.Equal({"Selecione o certificado."}, Caixas(Sub() f.salvarButton.PerformClick()))
        f._certificado = pfx
        f._senha = "segredo"
        f.CarregarCertificado()
        Assert.Equal("Prefeitura de Teste", f.certificadoLabel.Text)
        f.conveniadoCheckBox.Checked = True
        f.dataConveniadoTextBox.Text = "15/02/2041"
        f.homologacaoComboBox.SelectedIndex = 1
        f.CmbEmissorNota.SelectedIndex = 1
        Dim senha As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler senha.Tick,
            Sub()
                For Each caixa In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType Is GetType(Form) AndAlso x.AcceptButton IsNot Nothing).ToList
                    caixa.Controls.OfType(Of TextBox).First().Text = "segredo"
                    caixa.AcceptButton.PerformClick()
                Next
            End Sub
        senha.Start()
        Try
            Assert.Equal({"Configurações aplicadas com sucesso."}, Caixas(Sub() f.salvarButton.PerformClick()))
        Finally
            senha.Stop()
        End Try
        f.Close()
        f = Forms.FrmConfigADN
        f.Show()
        Assert.True(f.conveniadoCheckBox.Checked)
        Assert.Equal("15/02/2041", f.dataConveniadoTextBox.Text)
        Assert.Equal("CONVENIADO", f.homologacaoComboBox.Text)
        Assert.Equal("EMISSOR_NACIONAL", f.CmbEmissorNota.Text)
        Assert.Equal("Prefeitura de Teste", f.certificadoLabel.Text)
        Assert.Equal(1, Valor("select count(*) from tb_configuracoes_adn where usuario_criacao = 13"))
        f.conveniadoCheckBox.Checked = False
        senha.Start()
        Try
            Assert.Equal({"Configurações aplicadas com sucesso."}, Caixas(Sub() f.salvarButton.PerformClick()))
        Finally
            senha.Stop()
        End Try
        f.Close()
        f = Forms.FrmConfigADN
        f.Show()
        Assert.False(f.conveniadoCheckBox.Checked)
        Assert.Equal("Prefeitura de Teste", f.certificadoLabel.Text)
        f.Close()
    End Sub

    ' Atualizar Dados Fiscais of a provider with no fiscal register says so instead of failing.
    <Fact>
    Public Sub DadosFiscaisSemCadastroFiscal()
        Using f As New FrmNfseAlteracao
            f.txtPrestadorDoc.Text = "12345678000100"
            Assert.Equal({"Dados fiscais não encontrados para o prestador"}, Caixas(Sub() Evento(f, "btnAtualizarDadosFiscais_Click_1")))
        End Using
    End Sub

End Class
