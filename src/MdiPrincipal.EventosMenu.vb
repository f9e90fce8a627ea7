' Click handlers of the main window's menu items, most of which forward to a routine that opens
' one screen. A few carry their own logic: the cash receipt entry checks CadSis's cashier ID and
' open movement, the conversion entry asks for the release password, three debt-position entries
' preset and lock CmbTipo on FrmPosicaoDivida, and the IPTU points entry builds a Stimulsoft
' report in place. BackgroundWorker1_DoWork downloads the published version, compares it with the
' running assembly's and leaves the result in CadSis.versaoUp before calling Versao(). State is
' shared through CadSis and through the forms' default instances, which preset handlers write
' after the opening routine returns.
Imports MySql.Data.MySqlClient
Imports Arrecadacao.Funcoes
Imports Arrecadacao.BancoDeDados
Imports Arrecadacao.AtualizacaoScript
Imports System.Data.SQLite
Imports Stimulsoft.Report
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Base
Imports Stimulsoft.Report.Components
Imports System.Net
Imports System.Net.WebRequestMethods
Imports System.Drawing.Printing
Imports System.Security.AccessControl
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Windows
Imports System.IO.File
Imports System.ComponentModel
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Client used by BackgroundWorker1_DoWork to fetch the published version string.
    ''' </summary>
    Private WithEvents webclient1 As New System.Net.WebClient

    ''' <summary>
    ''' MODULO CAIXA
    ''' </summary>
    Private Sub ExtornoDeFechamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtornoDeFechamentoToolStripMenuItem.Click
        ' Extorno_Fechamento, in MdiPrincipal.Caixa.vb, opens FrmExtornar_Movimento. The closing
        ' screen is reached through FechamentoCaixaToolStripMenuItem_Click there.
        Extorno_Fechamento()
    End Sub

    ''' <summary>
    ''' MODULO DÍVIDA ATIVA
    ''' </summary>
    Private Sub CancelarExecuçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelarExecuçãoToolStripMenuItem.Click
        ' Cancelar_Execucao, in MdiPrincipal.DividaExecucoes.vb, opens FrmExecucao_Exclusao, so an
        ' execution is cancelled on the exclusion screen.
        Cancelar_Execucao()
    End Sub


    Private Sub InclusãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InclusãoToolStripMenuItem.Click
        ' Opens FrmInclusao_Divida through MdiPrincipal.DividaAtiva.vb.
        Inclusao_Divida()
    End Sub

    Private Sub RelatórioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioToolStripMenuItem.Click
        ' This is RelatórioToolStripMenuItem, the debt-inclusion report.
        ' RelatórioToolStripMenuItem1 further down differs only by its suffix and calls
        ' RelAlteracaodeValores instead.
        Rel_InclusaoDivida()
    End Sub


    ''' <summary>
    ''' MODULO ISSQN
    ''' </summary>
    Private Sub NotasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotasEmitidasToolStripMenuItem.Click
        Nota_RelNotasEmitidas()
    End Sub

    Private Sub EscrituraçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EscrituraçõesToolStripMenuItem.Click
        Nota_RelEscrituracoes()
    End Sub

    Private Sub DeclaraçãoDeServiçosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeclaraçãoDeServiçosToolStripMenuItem.Click
        Nota_RelDeclaracao()
    End Sub

    ''' <summary>
    ''' FUNÇÕES COMUNS AO IPTU/TAXAS/ISSQN/DÍVIDA ATIVA
    ''' </summary>
    Private Sub ConsultaLançamentosTributosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaLançamentosTributosToolStripMenuItem.Click
        ConsultaLancamento()
    End Sub

    ''' <summary>
    ''' CONSUMO
    ''' </summary>
    Private Sub ConsumoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsumoToolStripMenuItem.Click
        ' AguaConsConsumo opens FrmAguaConsConsumo (MdiPrincipal.AguaLeituras.vb). The separate
        ' Consumo Mensal entry below opens FrmAguaRelConsumo.
        AguaConsConsumo()
    End Sub

    Private Sub InclusãoDeReceitasDiretasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InclusãoDeReceitasDiretasToolStripMenuItem.Click
        ReceitasDiretas()
    End Sub
    Private Sub ConsultaMaioresDevedoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaMaioresDevedoresToolStripMenuItem.Click
        MaioresDevedores()
    End Sub

    Private Sub ComandoSQLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComandoSQLToolStripMenuItem.Click
        ComandoSQL()
    End Sub

    Private Sub ConfiguraçãoAutenticadoraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçãoAutenticadoraToolStripMenuItem.Click
        ' ConfAutenticadora opens FrmConfAutenticadora. Until a cashier ID has been stored there,
        ' CaixaRecebimentoToolStripMenuItem_Click below stops at its first check.
        ConfAutenticadora()
    End Sub

    ''' <summary>
    ''' The cash receipt screen opens only when both preconditions hold. The cashier ID is checked
    ''' first, so a station with no ID gets that message even if a movement is also missing.
    ''' </summary>
    Private Sub CaixaRecebimentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CaixaRecebimentoToolStripMenuItem.Click
        ' An empty cashier ID blocks receipts. The ID is set on the Autenticadora configuration
        ' screen, as the message tells the user.
        If CadSis.wIni_IdCaixa = "" Then
            MsgBox("Favor configurar ID do Caixa na tela de configuração da Autenticadora!")
            ' Leaving here keeps the movement check from running, so a station lacking both
            ' settings sees one message, not two.
            Exit Sub
        End If
        ' WkMovimento is Nothing when no movement is open. Receipts need an open movement to post
        ' against, so Caixa() is never reached without one.
        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Nenhum Movimento Aberto para Baixa!")
            Exit Sub
        Else
            ' Caixa() in MdiPrincipal.Caixa.vb opens FrmCaixa. Reaching this point means both
            ' checks have passed.
            Caixa()
        End If
    End Sub

    Private Sub TermoRecebimentoSenhaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TermoRecebimentoSenhaToolStripMenuItem.Click
        ' Visual Basic names are case-insensitive, so this call and nota_eletronica_termo in
        ' ToolStripMenuItem53_Click reach the same routine, and both menu items do the same thing.
        NotaEletronica_Termo()
    End Sub

    Private Sub EstornoReceitasContabilidadeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstornoReceitasContabilidadeToolStripMenuItem.Click
        ' EstornoReceita opens FrmEstorno_Receitas from MdiPrincipal.Caixa.vb.
        EstornoReceita()
    End Sub

    Private Sub EscrituraçãoDeNotasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EscrituraçãoDeNotasToolStripMenuItem.Click
        EscrituracaoNota()
    End Sub

    Private Sub CadastrosQuadrasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastrosQuadrasToolStripMenuItem.Click
        RelImobiliarioQuadra()
    End Sub

    Private Sub ConsultaBoletosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaBoletosToolStripMenuItem.Click
        NotaEletronicaConsBoleto()
    End Sub

    Private Sub RelaçãoDeGuiasEmitidasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RelaçãoDeGuiasEmitidasToolStripMenuItem1.Click
        RelItbi()
    End Sub

    Private Sub CancelarDívidaMontanteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelarDívidaMontanteToolStripMenuItem.Click
        ' The amount-based cancellation entry opens FrmCancelamentoParametros. The single-debt
        ' cancellation is a different handler, CancelarDívidaToolStripMenuItem_Click in
        ' MdiPrincipal.DividaAtiva.vb.
        CancelamentoParametros()
    End Sub

    Private Sub AtualizarLivroFolhaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizarLivroFolhaToolStripMenuItem.Click
        ' ExecucaoLivroFolha opens FrmExecucao_LivroFolha.
        ExecucaoLivroFolha()
    End Sub

    ''' <summary>
    ''' The conversion runs only when the typed text equals the release code. Cancelling the
    ''' InputBox returns an empty string, which never matches, so nothing happens.
    ''' </summary>
    Private Sub ConversãoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ConversãoToolStripMenuItem1.Click

        ' CStr turns the stored setting into text before the comparison. String equality follows
        ' the project's Option Compare, which decides whether letter case must match. A wrong
        ' entry gives no message.
        If InputBox("Senha para liberação: ") = CStr(My.Settings.SenhaLiberacao) Then
            ' Conversao opens FrmConversao (MdiPrincipal.Conversao.vb). ConversaoNota, reached
            ' further down, sits behind no password.
            Conversao()
        End If


    End Sub

    Private Sub ValorAreaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ValorAreaToolStripMenuItem.Click
        FiscalArea()
    End Sub

    Private Sub ConferênciaRubricaDaReceitaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConferênciaRubricaDaReceitaToolStripMenuItem.Click
        Conferencia_Rubricas()
    End Sub

    Private Sub GeraçãoDeArquivoParaImpressãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoDeArquivoParaImpressãoToolStripMenuItem.Click
        ImpressaoArq()
    End Sub

    Private Sub RelatórioAberturasCancelamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioAberturasCancelamentosToolStripMenuItem.Click
        RelCadFiscalAberturaCancelamento()
    End Sub

    Private Sub SolicitaçõesDeFechamentoISSWEBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SolicitaçõesDeFechamentoISSWEBToolStripMenuItem.Click
        NotaEletronica_SoliFechamento()
    End Sub

    Private Sub CertidãoAtualizaçãoDeEndereçoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoAtualizaçãoDeEndereçoToolStripMenuItem.Click
        ' The address-update certificate entry opens FrmCertidao through Certidao in
        ' MdiPrincipal.Certidoes.vb, not one of the negative or positive debt certificate screens.
        Certidao()
    End Sub


    Private Sub ExclusãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExclusãoToolStripMenuItem.Click
        ' ExclusaoDivida opens FrmExclusaoDivida.
        ExclusaoDivida()
    End Sub

    Private Sub EstatísticasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstatísticasToolStripMenuItem.Click
        EstatisticaIptu()
    End Sub

    Private Sub ConsultaDeMovimentaçõesDeclaraçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaDeMovimentaçõesDeclaraçõesToolStripMenuItem.Click
        NotaEletronica_Declaracao()
    End Sub

    Private Sub RelaçãoDeDevedoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeDevedoresToolStripMenuItem.Click
        RelDevedores()
    End Sub

    Private Sub SincronizarPagamentosWEBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SincronizarPagamentosWEBToolStripMenuItem.Click
        NotaEletronica_PagamentoBoletos()
    End Sub




    Private Sub CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub CertidãoDeValorVenalIPTUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoDeValorVenalIPTUToolStripMenuItem.Click
        ' Opens FrmCertidaoValorVenal for a single register. The several-registers entry below
        ' opens FrmCertidaoValorVenalVarios, and the print entry opens FrmRelCertidaoValorVenal.
        CertidaoValorVenal()
    End Sub

    Private Sub CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CertidãoDeValorVenalIPTUVariosCadastrosToolStripMenuItem1.Click
        CertidaoValorVenalVarios()
    End Sub

    Private Sub ImpressãoDeCertidõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpressãoDeCertidõesToolStripMenuItem.Click
        RelCertidaoValorVenal()
    End Sub

    Private Sub CadastrosBairrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastrosBairrosToolStripMenuItem.Click
        RelCadastroImobiliarioBairro()
    End Sub


    Private Sub CadastroResponsávelEmissãoAprovaçãoAlvaráToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroResponsávelEmissãoAprovaçãoAlvaráToolStripMenuItem.Click
        FrmFiscalResponsavelAlvara1()
    End Sub

    Private Sub AberturaProcessoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AberturaProcessoToolStripMenuItem.Click
        ' Processo opens FrmProcesso. Costs and the process query have their own screens, reached
        ' through the InclusãoDeCustas and ConsultaProcessosCustas entries further down.
        Processo()
    End Sub

    Private Sub CorpoDoTextoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CorpoDoTextoToolStripMenuItem.Click
        ' EditorCorpoTexto opens FrmEditorCorpoTexto, the same screen Button1_Click_1 opens.
        EditorCorpoTexto()
    End Sub

    Private Sub RequerimentoIsençãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequerimentoIsençãoToolStripMenuItem.Click
        RequerimentoIPTU()
    End Sub

    Private Sub RelaçãoDeIsentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeIsentosToolStripMenuItem.Click
        RelImobiliarioIsentos()
    End Sub

    Private Sub AlterarUsuárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlterarUsuárioToolStripMenuItem.Click
        AlteraUsuario()
    End Sub


    Private Sub TítulosCobrançaCNAB240ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TítulosCobrançaCNAB240ToolStripMenuItem.Click
        ' RemessaCnab240 opens FrmRemessaCNAB240. The bank's return is imported through
        ' ImportarRetornoRemessaToolStripMenuItem_Click, which opens FrmRetornoRemessa.
        RemessaCnab240()
    End Sub

    Private Sub RelaçãoDeImoveisPredialIntervaloConstruçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeImoveisPredialIntervaloConstruçãoToolStripMenuItem.Click
        RelImoveisMetros()
    End Sub


    Private Sub ConversãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConversãoToolStripMenuItem.Click
    End Sub


    Private Sub ConsultaTipoCadastroEmpresaPrestadoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaTipoCadastroEmpresaPrestadoresToolStripMenuItem.Click
        ConsultaTipoCadFiscal()
    End Sub

    Private Sub CadastroSeçãoFaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroSeçãoFaceToolStripMenuItem.Click
        IptuSecao()
    End Sub

    Private Sub SeçãoFaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeçãoFaceToolStripMenuItem.Click
        RelIptuSecao()
    End Sub

    ''' <summary>
    ''' Checks the publisher's site for a newer version on the worker thread, so the main window
    ''' stays usable during the download. Any exception ends the check silently, with no message to
    ''' the user.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' The steps run in order: protocol, download, comparison, Versao(), then disposal of
        ' icone. A download failure throws before WkVersaoSite is assigned, so control reaches the
        ' Catch with versaoUp unchanged and Versao() not called. The address is read with
        ' GetSetting from the application's registry settings (application BWarrecadacao, section
        ' Padrao, key url_versao). When that key is absent, GetSetting returns the literal default
        ' written in the call.
        Try

            'Configuração para validar SSL
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            ' The protocol is set on ServicePointManager before the download, so it applies to
            ' this request. It is a process-wide setting, so every later request in the program
            ' also uses it.
            CadSis.WkVersaoSite = webclient1.DownloadString(GetSetting("BWarrecadacao", "Padrao", "url_versao", "http://www.telbenix.example/versao_sis/versao.php"))

            My.Application.DoEvents()
            ' The site reply is compared only when it is numeric. An empty or non-numeric reply
            ' leaves versaoUp and WkVersaoSistema at their earlier values.
            If IsNumeric(CadSis.WkVersaoSite) Then
                ' Both sides are Double, so the comparison is numeric. A reply of 9 counts as
                ' below a local 10, whereas as text 9 would sort above 10.
                Dim VersaoNew As Double
                ' The reply string is converted to Double using the current culture. The IsNumeric
                ' check above keeps this assignment from running on text that cannot convert.
                VersaoNew = CadSis.WkVersaoSite
                CadSis.WkVersaoSistema = CDbl(My.Application.Info.Version.ToString.Replace(".", ""))
                ' The comparison is strictly greater-than, so equal versions set versaoUp to
                ' False. For example, a reply of 12 against a local 11 sets it True, while 12
                ' against 12 sets it False.
                If VersaoNew > CadSis.WkVersaoSistema Then
                    ' versaoUp is written only inside this numeric branch, once per run of the
                    ' worker.
                    CadSis.versaoUp = True
                Else
                    CadSis.versaoUp = False
                End If
            End If

            ' Versao() runs whether or not the reply was numeric. When it was not, versaoUp still
            ' holds its earlier value.
            Versao()
            icone.Dispose()

            BackgroundWorker1.CancelAsync()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ToolStripMenuItem53_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem53.Click
        nota_eletronica_termo()
    End Sub

    Private Sub RelatórioDeConferênciaCálculoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeConferênciaCálculoToolStripMenuItem.Click
        ' conf_calculo_agua opens FrmRelConfCalculoAgua (MdiPrincipal.AguaFaturamento.vb).
        conf_calculo_agua()
    End Sub

    Private Sub RelaçãoDeCancelamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeCancelamentosToolStripMenuItem.Click
        ' RelCancelamentos opens the report FrmRelCancelamento_Debitos. The preset entries below
        ' open the debt position screen instead.
        RelCancelamentos()
    End Sub

    ''' <summary>
    ''' This entry and the two below all open the same debt position screen. Each one presets a
    ''' different type filter.
    ''' </summary>
    Private Sub CancelamentoDeDívidaAtivaCanceladasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelamentoDeDívidaAtivaCanceladasToolStripMenuItem.Click
        ' The lock set here outlives this handler. PosiçãoToolStripMenuItem_Click in
        ' MdiPrincipal.DividaAtiva.vb is what enables CmbTipo again, so a new preset entry can
        ' rely on that entry to undo its lock.
        PosicaoDivida()
        ' The type is set after PosicaoDivida() returns and is applied to the FrmPosicaoDivida
        ' default instance. The text must match the type the screen expects for cancelled debts.
        FrmPosicaoDivida.CmbTipo.Text = "Cancelada(s)"
        ' Disabling the combo keeps the user on the type chosen by this menu entry.
        FrmPosicaoDivida.CmbTipo.Enabled = False

    End Sub

    Private Sub CancelamentoDeDívidaAtivaPagamentoMenorQueODébitoOriginalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelamentoDeDívidaAtivaPagamentoMenorQueODébitoOriginalToolStripMenuItem.Click
        PosicaoDivida()
        ' The type is preset to debts cancelled because the installment paid less than the
        ' original value. It is locked in the same way as the entry above.
        FrmPosicaoDivida.CmbTipo.Text = "Cancelada(s) Parcelamento Menor Valor"
        FrmPosicaoDivida.CmbTipo.Enabled = False
    End Sub

    Private Sub InscriçõesDeDébitosLançamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InscriçõesDeDébitosLançamentosToolStripMenuItem.Click
        PosicaoDivida()
        ' The type is preset to inscribed debts, locked like the other two entries.
        FrmPosicaoDivida.CmbTipo.Text = "Inscrita(s)"
        ' The three preset strings in these handlers and the item list of CmbTipo on
        ' FrmPosicaoDivida have to be changed together.
        FrmPosicaoDivida.CmbTipo.Enabled = False
    End Sub

    Private Sub RelaçãoDePagamentosComDescontosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDePagamentosComDescontosToolStripMenuItem.Click
        RelPagDesconto()
    End Sub

    Private Sub RelaçãoDePagamentosLançadosNoExercícioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDePagamentosLançadosNoExercícioToolStripMenuItem.Click
        RelPagamentosLancados()
    End Sub

    Private Sub RelaçãoDeLançamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeLançamentosToolStripMenuItem.Click
        RelLancamentos()
    End Sub

    Private Sub RelatórioDeRecebimentoDeAlvaráToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeRecebimentoDeAlvaráToolStripMenuItem.Click
        RelRecebimentoAlvara()
    End Sub

    Private Sub DuplicarCadastroImobiliárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DuplicarCadastroImobiliárioToolStripMenuItem.Click
        IptuDuplicarCadastro()
    End Sub

    Private Sub RelaçãoDeProcessosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeProcessosToolStripMenuItem.Click
        ' RelProcesso opens FrmRelRelacaoProcessos.
        RelProcesso()
    End Sub

    Private Sub ToolStripMenuItem58_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem58.Click
        ExportaNotas()
    End Sub
    Private Sub DesmembramentoDeTributosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesmembramentoDeTributosToolStripMenuItem.Click
        Desmembramento()
    End Sub


    Private Sub ConsultaTransferênciaDeProprietárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaTransferênciaDeProprietárioToolStripMenuItem.Click
        TransFerenciaContrib()
    End Sub

    Private Sub RelaçãoDeBaixasDetalhadoTributosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeBaixasDetalhadoTributosToolStripMenuItem.Click
        RelBaixaTributos()
    End Sub


    Private Sub ControleDeUsuárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControleDeUsuárioToolStripMenuItem.Click
        ControleUsuario()
    End Sub

    Private Sub ControleAcessoGrupoMenuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControleAcessoGrupoMenuToolStripMenuItem.Click
        ControleAcessoMenu()
    End Sub

    Private Sub ProtestarTítulosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProtestarTítulosToolStripMenuItem.Click
    End Sub

    Private Sub AlteraçãoDeValoresToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AlteraçãoDeValoresToolStripMenuItem1.Click
        AlteracaodeValores()
    End Sub

    Private Sub RelatórioToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RelatórioToolStripMenuItem1.Click
        RelAlteracaodeValores()
    End Sub

    Private Sub AtualizaçãoBancoDeDadosScriptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizaçãoBancoDeDadosScriptToolStripMenuItem.Click
        Atualizacao()
    End Sub

    Private Sub AprovaçãoDeCadadastroContribuinteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AprovaçãoDeCadadastroContribuinteToolStripMenuItem.Click
        AprovaContribuinte()
    End Sub

    Private Sub AberturaOSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AberturaOSToolStripMenuItem.Click
        ' AberturaOS opens FrmAguaOS, the water service order. The property service-order entry
        ' further down goes through IptuOS instead.
        AberturaOS()
    End Sub

    Private Sub AlteraçãoDeLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlteraçãoDeLeituraToolStripMenuItem.Click
        ' AguaAlteracaoLeitura opens Frm_Agua_AltConsumo, whose name speaks of consumption rather
        ' than reading.
        AguaAlteracaoLeitura()
    End Sub

    Private Sub InconsistenciaDeLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InconsistenciaDeLeituraToolStripMenuItem.Click
        ' Opens FrmAgua_RelInconsistencias.
        AguaRelInconsistencia()
    End Sub

    Private Sub ConfiguraçãoDeParâmetrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçãoDeParâmetrosToolStripMenuItem.Click
        ParcelamentoParametros()
    End Sub


    Private Sub CadastramentoCNAEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastramentoCNAEToolStripMenuItem.Click
        CNAE()
    End Sub

    Private Sub ConfiguraçãoMargensImpressãoContaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçãoMargensImpressãoContaToolStripMenuItem.Click
        ' Opens FrmAguaMargemImpressao from MdiPrincipal.AguaFaturamento.vb.
        MargensContaAgua()
    End Sub

    Private Sub GeraNotificaçãoAvisosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraNotificaçãoAvisosToolStripMenuItem.Click
        Notificacao()
    End Sub
    Private Sub ImpressãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpressãoToolStripMenuItem.Click
        ' ImpressãoToolStripMenuItem is the notice print entry: NotificacaoConsulta opens
        ' FrmNotificacaoConsulta, while Notificacao above opens FrmNotificacao.
        NotificacaoConsulta()
    End Sub
    Private Sub BackupCópiaDeSegurançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupCópiaDeSegurançaToolStripMenuItem.Click
        AbrirBackup()
    End Sub

    Private Sub ReemissãoCDAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReemissãoCDAToolStripMenuItem.Click
        ' ReemissaoCDA opens FrmReemissaoCDA.
        ReemissaoCDA()
    End Sub

    Private Sub EstatisticaDeConsumoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstatisticaDeConsumoToolStripMenuItem.Click
        ' The consumption statistics entry opens FrmRelConsumoLeitura.
        ' RelatorioLeituraConsumoToolStripMenuItem_Click in MdiPrincipal.AguaFaturamento.vb opens
        ' a different form, FrmRelLeituraConsumo, despite the similar names.
        RelConsumoLeitura()
    End Sub
    Private Sub AnáliseDeTratamentoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AnáliseDeTratamentoToolStripMenuItem1.Click
        ' The suffix 1 marks the treatment-analysis report, FrmRelAnalise_Agua.
        ' AnáliseDeTratamentoToolStripMenuItem without a suffix, in MdiPrincipal.AguaLeituras.vb,
        ' opens the FrmAnalise_Agua register.
        AnaliseTratamento()
    End Sub

    Private Sub AtualizaçãoDeContribuinteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizaçãoDeContribuinteToolStripMenuItem.Click
        ' Opens FrmExecucao_AlteracaoContribuinte.
        ExecucaoAtualizaContribuinte()
    End Sub

    Private Sub ItensDeCobrançaToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ItensDeCobrançaToolStripMenuItem2.Click
        RelItensdeCobranca()
    End Sub

    Private Sub ConsumoMinimoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsumoMinimoToolStripMenuItem.Click
        ' These three entries open the water reports FrmRelConsumoMinAgua, FrmRelConsumoExcAgua
        ' and FrmRelCobrancaAgua. The matching parameter tables open from
        ' MdiPrincipal.AguaFaturamento.vb.
        RelConsumoMinimo()
    End Sub
    Private Sub ConsumoEmExcessoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsumoEmExcessoToolStripMenuItem.Click
        RelConsumoExcesso()
    End Sub

    Private Sub TabelaCódigoDeCobrançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TabelaCódigoDeCobrançaToolStripMenuItem.Click
        ' TabelaCódigoDeCobrança here carries an accent that TabelaCodigoDeCobrança in
        ' MdiPrincipal.AguaFaturamento.vb lacks. The accented item opens the report, and the other
        ' opens the table itself.
        RelTabelaCobranca()
    End Sub

    Private Sub TransferênciaDeProprietárioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferênciaDeProprietárioToolStripMenuItem.Click
        RelTransfProprietario()
    End Sub

    Private Sub ComprovanteDeInscriçãoMunicipalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprovanteDeInscriçãoMunicipalToolStripMenuItem.Click
        RelComprovanteInscricao()
    End Sub

    Private Sub VencimentosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VencimentosToolStripMenuItem1.Click
        AlteracaoVencimento()
    End Sub

    Private Sub ConsultarAlteraçãoDeCadastroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarAlteraçãoDeCadastroToolStripMenuItem.Click
        ConsultarAlteracaoCadastro()
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        EditorCorpoTexto()
    End Sub


    Private Sub AtualizaçãoCDAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizaçãoCDAToolStripMenuItem.Click
        ' Opens FrmExecucao_AlteracaoDivida.
        ExecucaoAlteracaoDivida()
    End Sub

    ''' <summary>
    ''' Builds the IPTU points report here instead of delegating to another routine. The template is
    ''' loaded from the configured report folder.
    ''' </summary>
    Private Sub PontosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PontosToolStripMenuItem.Click
        ' A new report object is built on each click, so every click reloads and recompiles the
        ' template.
        Dim report = New StiReport
        ' The file name rel_pontos_iptu.mrt is relative to wk_caminho_rel. The template must exist
        ' in that folder, or Load fails.
        report.Load(CadSis.wk_caminho_rel & "\rel_pontos_iptu.mrt")
        ' Clearing removes the connection stored inside the template. The report therefore reads
        ' from the runtime source in rel_caminho, not from whatever the designer saved.
        report.Dictionary.Databases.Clear()
        ' The name fonte_dados must match the data source name used by the template's data bands,
        ' or they find no connection.
        report.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' The template must define a variable named usuario. It receives code and name joined by a
        ' hyphen, for example code 15 and user ADMIN give "15-ADMIN".
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        ' Compile runs after the variable is set, so its value is carried into the compiled report
        ' that Show displays.
        report.Compile()
        report.Show()
    End Sub

    Private Sub SubPontosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubPontosToolStripMenuItem.Click
        RelSubpontosIPTU()
    End Sub

    Private Sub CategoriaDeConsumoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CategoriaDeConsumoToolStripMenuItem.Click
        ' AguaCategoria and AguaRotaLeitura, in MdiPrincipal.AguaLeituras.vb, open
        ' FrmAguaCategoria and FrmAguaRotaLeitura.
        AguaCategoria()
    End Sub

    Private Sub RotaDeLeituraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RotaDeLeituraToolStripMenuItem.Click
        AguaRotaLeitura()
    End Sub
    Private Sub RelaçaoDeAlvaráEmitidosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçaoDeAlvaráEmitidosToolStripMenuItem.Click
        RelAlvarasEmitidos()
    End Sub
    Private Sub DadosImobiliáriosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DadosImobiliáriosToolStripMenuItem.Click
        RelCadastroImobiliarioInformacoes()
    End Sub


    Private Sub MódulosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MódulosToolStripMenuItem.Click

    End Sub

    Private Sub GerarNotificaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GerarNotificaçõesToolStripMenuItem.Click
        ' AguaControleCorte opens FrmAgua_ControleCorte. The query of its notices is the next
        ' entry, which opens FrmAguaConsultaNotificacaoCorte.
        AguaControleCorte()
    End Sub

    Private Sub ConsultaNotificaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaNotificaçõesToolStripMenuItem.Click
        AguaConsultaNotificacaoCorte()
    End Sub

    Private Sub RelatórioDeConferênciaAnormalidadesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeConferênciaAnormalidadesToolStripMenuItem.Click
        ' Opens the report FrmAguaRelAnormalidade. The anomaly register itself is
        ' FrmAnormalidade_Agua, opened from MdiPrincipal.AguaLeituras.vb.
        AguaRelAnormalidade()
    End Sub

    Private Sub BaixaCertidãoDeDívidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BaixaCertidãoDeDívidaToolStripMenuItem.Click
        ' BaixaCertidao opens FrmBaixaCertidao.
        BaixaCertidao()
    End Sub

    Private Sub EncerramentoOSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncerramentoOSToolStripMenuItem.Click
        ' EncerramentoOSToolStripMenuItem closes water service orders through
        ' FrmAguaOSEncerramento. EncerramentoOSToolStripMenuItem1 further down differs only by its
        ' suffix and goes through EncerramentoIptuOS.
        EncerramentoOrdemServico()
    End Sub

    Private Sub ConsultasImpressãoOSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultasImpressãoOSToolStripMenuItem.Click
        ConsultaOrdemServico()
    End Sub

    Private Sub AutenticarGuiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutenticarGuiaToolStripMenuItem.Click
        ' Opens FrmAutenticar.
        AutenticarGuia()
    End Sub

    Private Sub InclusãoDeCustasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InclusãoDeCustasToolStripMenuItem.Click
        ' ProcessoCustas and ProcessoConsulta open FrmProcessoCustas and FrmProcessoConsulta.
        ProcessoCustas()
    End Sub

    Private Sub ConsultaProcessosCustasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaProcessosCustasToolStripMenuItem.Click
        ProcessoConsulta()
    End Sub

    Private Sub GeraçãoDoArquivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoDoArquivoToolStripMenuItem.Click
        ' Generating the handheld text file and importing its return are separate screens,
        ' FrmAguaArquivoTexto and FrmAguaArquivoTexto_Importacao.
        AguaArquivoTexto()
    End Sub

    Private Sub ImportaçãoDoArquivoRetornoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportaçãoDoArquivoRetornoToolStripMenuItem.Click
        AguaArquivoTextoImportacao()
    End Sub

    Private Sub ImportaçãoDeLeituraToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ImportaçãoDeLeituraToolStripMenuItem1.Click
        ' Opens FrmImportaLeitura.
        ImportaLeitura()
    End Sub

    Private Sub PermissãoAcessoAoContribuinteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PermissãoAcessoAoContribuinteToolStripMenuItem.Click
        WebPermissao()
    End Sub

    Private Sub ImportaçãoDeCadastrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportaçãoDeCadastrosToolStripMenuItem.Click
        ' ImportaçãoDeCadastrosToolStripMenuItem goes to ViaRapidaConsultaEmpresa.
        ' ImportaçãoDeCadastrosToolStripMenuItem1 further down opens the water property import
        ' instead.
        ViaRapidaConsultaEmpresa()
    End Sub

    Private Sub RelatórioDeImportaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeImportaçãoToolStripMenuItem.Click
        ViaRapidaRelatorio()
    End Sub

    Private Sub ConfiguraçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesToolStripMenuItem.Click
        ' ConfiguraçõesToolStripMenuItem and ConfiguraçõesToolStripMenuItem1 call different
        ' routines: ViaRapidaConfiguracao here and ViaRapidaApiConfig further down.
        ViaRapidaConfiguracao()
    End Sub

    Private Sub AprovaçãoDeCadastrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AprovaçãoDeCadastrosToolStripMenuItem.Click
        RelAprovacaoCadastro()
    End Sub

    Private Sub FiscalizaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FiscalizaToolStripMenuItem1.Click
        NotaEletronica_Fiscaliza()
    End Sub

    Private Sub PadrãoDeCoresTelaDeConsultaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PadrãoDeCoresTelaDeConsultaToolStripMenuItem.Click
        ConfigCoresConsulta()
    End Sub

    Private Sub GerarArquivoDeRemessaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GerarArquivoDeRemessaToolStripMenuItem.Click
        Protesto()
    End Sub

    Private Sub CancelamentoDesistênciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelamentoDesistênciaToolStripMenuItem.Click
        ProtestoCancelamento()
    End Sub

    Private Sub ImportaçãoDeRetornoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportaçãoDeRetornoToolStripMenuItem.Click
        ProtestoImportacao()
    End Sub

    Private Sub LogDeImportaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogDeImportaçõesToolStripMenuItem.Click
        ProtestoLog()
    End Sub

    Private Sub ConfiguraçãoDébitoECréditoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçãoDébitoECréditoToolStripMenuItem.Click
        DebitoCredito()
    End Sub

    Private Sub EquiparaçãoDeCadastrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EquiparaçãoDeCadastrosToolStripMenuItem.Click
        ' Equiparacao_Endereco, in MdiPrincipal.Cadastros.vb, opens FrmEquiparacaoEndereco.
        Equiparacao_Endereco()
    End Sub

    Private Sub ConsultaOperaçõesDébitoECréditoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaOperaçõesDébitoECréditoToolStripMenuItem.Click
        ConsultaDebitoCredito()
    End Sub

    Private Sub ConsumoMensalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsumoMensalToolStripMenuItem.Click
        ' Opens FrmAguaRelConsumo.
        RelConsumoMensal()
    End Sub

    Private Sub InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem.Click
        ' The inscription of debts in active debt starts on FrmLivroDividaParametro, which
        ' LivroDividaParametro opens.
        LivroDividaParametro()
    End Sub

    Private Sub ConsumoLançamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsumoLançamentoToolStripMenuItem.Click
        AguaConsumoLancamento()
    End Sub

    Private Sub EstatísticasDeRecebimentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstatísticasDeRecebimentoToolStripMenuItem.Click
        ParcelamentoEstatistica()
    End Sub

    Private Sub RelaçãoDeCadastrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelaçãoDeCadastrosToolStripMenuItem.Click
        ' The register list under automatic debit opens FrmAguaRelDebitoAuto.
        AguaRelDebitoAutomatico()
    End Sub

    Private Sub EmissõesCertidãoDANotificaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmissõesCertidãoDANotificaçãoToolStripMenuItem.Click
        ' Opens FrmConsultaNotifCert.
        ConsultaNotifCert()
    End Sub

    Private Sub ParâmetrosDeIsençãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParâmetrosDeIsençãoToolStripMenuItem.Click
        ' AguaParametrosIsencao and the next entry's AguaExtratoLancamento open FrmAguaIsencao and
        ' FrmAguaExtratoLancamento.
        AguaParametrosIsencao()
    End Sub

    Private Sub ExtratoDeLançamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtratoDeLançamentoToolStripMenuItem.Click
        AguaExtratoLancamento()
    End Sub

    Private Sub ImportaçãoDeCadastrosRedeSimToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportaçãoDeCadastrosRedeSimToolStripMenuItem.Click
        ViaRapidaConsultaEmpresaRedeSim()
    End Sub

    Private Sub GrupoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrupoToolStripMenuItem.Click
        FiscalGrupoItem()
    End Sub

    Private Sub SubGrupoItensFiscalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubGrupoItensFiscalToolStripMenuItem.Click
        FiscalItemServico()
    End Sub

    Private Sub NotaEletrônicaVerLocalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaEletrônicaVerLocalToolStripMenuItem.Click
        ' ConversaoNota opens FrmConversaoNota without the release-password prompt that the
        ' Conversão entry asks for.
        ConversaoNota()
    End Sub

    Private Sub CertidõesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CertidõesToolStripMenuItem1.Click
        ' Opens FrmRelCertidoesDivAt.
        RelCertidoesDivAt()
    End Sub

    Private Sub InclusãoDébitoCrédioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InclusãoDébitoCrédioToolStripMenuItem.Click
        InclusaoDebitoCredito()
    End Sub

    Private Sub RelatórioDeExclusãoDeBaixasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeExclusãoDeBaixasToolStripMenuItem.Click
        ' RelExclusaoBaixa and RelAutenticacao, in MdiPrincipal.Caixa.vb, open
        ' FrmRelExclusaoBaixas and FrmRelAutenticacao.
        RelExclusaoBaixa()
    End Sub

    Private Sub RelatórioDeAutenticaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeAutenticaçãoToolStripMenuItem.Click
        RelAutenticacao()
    End Sub


    Private Sub AlteraçãoDeNotasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlteraçãoDeNotasEmitidasToolStripMenuItem.Click
        NFseAlteracaoNota()
    End Sub

    Private Sub FiscalizaToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles FiscalizaToolStripMenuItem2.Click
        NFseFiscaliza()
    End Sub

    Private Sub RelatórioFinanceiroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioFinanceiroToolStripMenuItem.Click
        FiscalRelFinanceiro()
    End Sub

    Private Sub SimulaçãoDeValoresAtualizaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SimulaçãoDeValoresAtualizaçãoToolStripMenuItem.Click
        SimulacaoAtu()
    End Sub

    Private Sub ConsultaMaioresPagadoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaMaioresPagadoresToolStripMenuItem.Click
        MaioresPagadores()
    End Sub

    Private Sub EncerrarMovimentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncerrarMovimentoToolStripMenuItem.Click
        EncerramentoMovimento()
    End Sub

    Private Sub MovimentaçãoCDAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçãoCDAToolStripMenuItem.Click
        ' MovimentacaoCDA opens FrmExecucaoBaixaParcial. The form's name does not follow the
        ' menu's, so search for FrmExecucaoBaixaParcial when changing this screen.
        MovimentacaoCDA()
    End Sub

    Private Sub ResumoContábilExportaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResumoContábilExportaçãoToolStripMenuItem.Click
        ResumoExportacao()
    End Sub

    Private Sub TipoDeDocumentoAlvaráToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeDocumentoAlvaráToolStripMenuItem.Click
        FiscalTipoDocumento()
    End Sub

    Private Sub ControleDeDocumentosAlvaráToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControleDeDocumentosAlvaráToolStripMenuItem.Click
        FiscalDocumentosAlvara()
    End Sub

    Private Sub ToolStripMenuItem86_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem86.Click
        FiscalGeracaoAlvara()
    End Sub

    Private Sub ToolStripMenuItem87_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem87.Click
        FiscalImpressaoAlvara()
    End Sub

    Private Sub EstornoDeParcelamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstornoDeParcelamentosToolStripMenuItem.Click
        ParcelamentoEstorno()
    End Sub

    Private Sub ConsultaNotasEmitidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaNotasEmitidasToolStripMenuItem.Click
        FiscalNotasEmitidas()
    End Sub

    Private Sub ConsultaDeclaraçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaDeclaraçõesToolStripMenuItem.Click
        NotaFiscalDeclaracao()
    End Sub

    Private Sub ConsultaEscrituraçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaEscrituraçõesToolStripMenuItem.Click
        NotaFiscalEscrituracao()
    End Sub

    Private Sub ParcelamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParcelamentosToolStripMenuItem.Click
        RelParcelamentos()
    End Sub

    Private Sub ToolStripMenuItem90_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem90.Click
        ' ToolStripMenuItem90 keeps its designer number. RelLancamentosAgua opens
        ' FrmAguaRelLancamentos.
        RelLancamentosAgua()
    End Sub

    Private Sub CertidãoDePagamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertidãoDePagamentoToolStripMenuItem.Click
        ' Opens FrmCertidaoPagamento.
        CertidaoPagamento()
    End Sub

    Private Sub ContribuinteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContribuinteToolStripMenuItem.Click
        AlteraFinanContri()
    End Sub

    Private Sub RelatórioDeNãoDevedoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatórioDeNãoDevedoresToolStripMenuItem.Click
        NaoDevedoresIptu()
    End Sub

    Private Sub AtualizarExpedienteTabelaCobrançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizarExpedienteTabelaCobrançaToolStripMenuItem.Click
        ' AguaAtuExpedienteCobranca and AguaDadosEstatistico open FrmAguaAtuExpedienteCobranca and
        ' FrmAguaDadosEstatisticos. The latter is not FrmDadosAgua, which the Outras Informações
        ' entry opens.
        AguaAtuExpedienteCobranca()
    End Sub

    Private Sub DadosEstatísticoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DadosEstatísticoToolStripMenuItem.Click
        AguaDadosEstatistico()
    End Sub

    Private Sub ImportaçãoDeCadastrosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ImportaçãoDeCadastrosToolStripMenuItem1.Click
        ' AguaImportaImoveis, in MdiPrincipal.AguaCadastroLigacao.vb, opens frmAguaImportaImoveis.
        AguaImportaImoveis()
    End Sub

    Private Sub EstornoDeParcelamentoEmMassaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstornoDeParcelamentoEmMassaToolStripMenuItem.Click
        EstornoParcelamentoMassa()
    End Sub

    Private Sub ConferênciaDeCálculoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ConferênciaDeCálculoToolStripMenuItem2.Click
        ' The suffix 2 marks the water calculation check. It opens FrmCalculo_Agua_Simulacao
        ' rather than the monthly calculation screen FrmCalculo_Agua.
        CalculoAguaSimulacao()
    End Sub

    Private Sub ImportarRetornoRemessaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarRetornoRemessaToolStripMenuItem.Click
        RetornoRemessa()
    End Sub

    Private Sub GeraçãoURLPIXAPIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoURLPIXAPIToolStripMenuItem.Click
        ' PixControle opens FrmPixControle.
        PixControle()
    End Sub

    Private Sub ExportarLivroParaTXTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarLivroParaTXTToolStripMenuItem.Click
        ' Opens FrmExportaLivroDividaTxt.
        ExportaLivroDividaTXT()
    End Sub

    Private Sub InsconsistênciaResumoContábilToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsconsistênciaResumoContábilToolStripMenuItem.Click
        InconsistenciaResumoFinanceiro()
    End Sub

    Private Sub TransmissãoWEBServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransmissãoWEBServiceToolStripMenuItem.Click
        ProtestoTransmissao()
    End Sub


    Private Sub NotificaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificaçãoToolStripMenuItem.Click
    End Sub

    Private Sub AtualizaçãoDeEndereçosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizaçãoDeEndereçosToolStripMenuItem.Click
        ' AtualizacaoEnderecos opens FrmAtualizaEnderecos. ManutencaoLogradouro below opens
        ' FrmAlteracaoRuas, and the street register itself is FrmLogradouro.
        AtualizacaoEnderecos()
    End Sub

    Private Sub ToolStripMenuItem93_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem93.Click
        NfseBoletos()
    End Sub

    Private Sub ManutençãoDeLogradouroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManutençãoDeLogradouroToolStripMenuItem.Click
        ManutencaoLogradouro()
    End Sub

    Private Sub ConfiguraçõesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesToolStripMenuItem1.Click
        ViaRapidaApiConfig()
    End Sub

    Private Sub ProtocolosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProtocolosToolStripMenuItem.Click
        ViaRapidaImportaProtocolos()
    End Sub


    Private Sub TransmissãoCancelamentoWebServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransmissãoCancelamentoWebServiceToolStripMenuItem.Click
        TransmissaoCancelamentoWebService()
    End Sub

    Private Sub ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem.Click
        ProtestoConfirmacaoRemessa()
    End Sub

    Private Sub AberturaOrdemServiçoOSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AberturaOrdemServiçoOSToolStripMenuItem.Click
        IptuOS()
    End Sub

    Private Sub ConsultaRelatórioOSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultaRelatórioOSToolStripMenuItem.Click
        ConsultaIptuOS()
    End Sub

    Private Sub EncerramentoOSToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EncerramentoOSToolStripMenuItem1.Click
        EncerramentoIptuOS()
    End Sub

    Private Sub MovimentaçõesDeNotasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçõesDeNotasToolStripMenuItem.Click
        NFseMovimento()
    End Sub

    Private Sub ExportaçãoPrestadorCNCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportaçãoPrestadorCNCToolStripMenuItem.Click
        ExportacaoCadastroFiscal()
    End Sub

    Private Sub ToolStripMenuItem96_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem96.Click
        ConfiguracaoADN()
    End Sub

    Private Sub OutrasInformaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutrasInformaçõesToolStripMenuItem.Click
        ' DadosAgua opens FrmDadosAgua.
        DadosAgua()
    End Sub

    Private Sub LogsOperaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogsOperaçõesToolStripMenuItem.Click
        LogOperacoes()
    End Sub

    Private Sub ConsultasToolStripMenuItem3_Click(sender As Object, e As EventArgs)
        ProtestoConsulta()
    End Sub

    Private Sub ConfiguraçãoAPIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçãoAPIToolStripMenuItem.Click
        ' ConfiguraçãoAPIToolStripMenuItem leads to SinterConfiguracao, not to ViaRapidaApiConfig,
        ' which the suffix-1 Configurações entry calls.
        SinterConfiguracao()
    End Sub

    Private Sub ValidaçãoDeLogradouroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ValidaçãoDeLogradouroToolStripMenuItem.Click
        SinterValidaLogradouro()
    End Sub

    Private Sub ValidaçãoDeImoveisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ValidaçãoDeImoveisToolStripMenuItem.Click
        SinterValidaImoveis()
    End Sub
End Class
