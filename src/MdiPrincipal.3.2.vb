' Routes clicks on the main form's menu items to the routines that do the work, with one Click
' handler per item. Nearly every handler makes a single unqualified call with no arguments, so the
' handlers keep no state between clicks and pass along neither sender nor e. The Pontos handler is
' the exception: it loads a Stimulsoft report template, replaces its saved connections with one
' built from CadSis.rel_caminho, sets the usuario variable from the current user, then compiles
' and previews it. Each Handles clause needs its menu item to be a WithEvents field of this form,
' and that clause alone decides which click reaches which routine.
Partial Public Class MdiPrincipal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each handler in this class only forwards to a routine that opens the matching screen or
    ''' report. The Handles clause is the only thing that connects a menu item to its routine, so
    ''' renaming an item in the designer means updating its Handles clause here as well.
    ''' </summary>
    Private Sub RelatórioToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelatórioToolStripMenuItem1.Click
        ' The 1 at the end of RelatórioToolStripMenuItem1 is part of the field name, and the
        ' designer adds such suffixes when a name is already taken. Find the item in the designer
        ' by this full field name rather than by its caption, because several items can share a
        ' caption.
        RelAlteracaodeValores()
    End Sub


    ''' <summary>
    ''' Atualizacao is called with no arguments, so it can't tell which item or click raised it. If
    ''' two items ever need different behaviour from the same routine, each needs its own routine,
    ''' or a parameter has to be added here.
    ''' </summary>
    Private Sub AtualizaçãoBancoDeDadosScriptToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AtualizaçãoBancoDeDadosScriptToolStripMenuItem.Click
        Atualizacao()
    End Sub


    ''' <summary>
    ''' The Handles target must match the item field exactly, spelling included, such as Cadadastro
    ''' here, or the project won't compile. The method name itself is free, because Visual Basic
    ''' links the event through Handles and not through the method's name.
    ''' </summary>
    Private Sub AprovaçãoDeCadadastroContribuinteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AprovaçãoDeCadadastroContribuinteToolStripMenuItem.Click
        AprovaContribuinte()
    End Sub


    ''' <summary>
    ''' A second item lower in this class, AberturaOrdemServiçoOSToolStripMenuItem, calls IptuOS
    ''' rather than AberturaOS. The two menu paths are separate, so changing one routine leaves the
    ''' other item's behaviour as it was.
    ''' </summary>
    Private Sub AberturaOSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AberturaOSToolStripMenuItem.Click
        AberturaOS()
    End Sub

    Private Sub AlteraçãoDeLeituraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlteraçãoDeLeituraToolStripMenuItem.Click
        AguaAlteracaoLeitura()
    End Sub

    Private Sub InconsistenciaDeLeituraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InconsistenciaDeLeituraToolStripMenuItem.Click
        AguaRelInconsistencia()
    End Sub

    ''' <summary>
    ''' The handler reads no result from ParcelamentoParametros and does nothing after the call, so
    ''' all of the item's effect, including any saving or cancelling, happens inside that routine.
    ''' </summary>
    Private Sub ConfiguraçãoDeParâmetrosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfiguraçãoDeParâmetrosToolStripMenuItem.Click
        ParcelamentoParametros()
    End Sub

    Private Sub CadastramentoCNAEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CadastramentoCNAEToolStripMenuItem.Click
        CNAE()
    End Sub

    Private Sub ConfiguraçãoMargensImpressãoContaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfiguraçãoMargensImpressãoContaToolStripMenuItem.Click
        MargensContaAgua()
    End Sub

    ''' <summary>
    ''' Notificacao and NotificacaoConsulta are reached from two different items. The second is
    ''' named ImpressãoToolStripMenuItem, which doesn't hint at the routine it calls, so check this
    ''' mapping before renaming or reusing either item.
    ''' </summary>
    Private Sub GeraNotificaçãoAvisosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeraNotificaçãoAvisosToolStripMenuItem.Click
        Notificacao()
    End Sub

    Private Sub ImpressãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpressãoToolStripMenuItem.Click
        NotificacaoConsulta()
    End Sub

    ''' <summary>
    ''' This handler has no Try block, and neither does any other forwarding handler here. An
    ''' exception thrown by AbrirBackup leaves the Click event, and whatever handles unhandled
    ''' exceptions on the UI thread deals with it.
    ''' </summary>
    Private Sub BackupCópiaDeSegurançaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupCópiaDeSegurançaToolStripMenuItem.Click
        AbrirBackup()
    End Sub

    ''' <summary>
    ''' ReemissãoCDA, AtualizaçãoCDA and MovimentaçãoCDA are not grouped together in this class.
    ''' Each has its own handler and routine (ReemissaoCDA, ExecucaoAlteracaoDivida,
    ''' MovimentacaoCDA), so search by routine name when following one of them.
    ''' </summary>
    Private Sub ReemissãoCDAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReemissãoCDAToolStripMenuItem.Click
        ReemissaoCDA()
    End Sub

    Private Sub EstatisticaDeConsumoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstatisticaDeConsumoToolStripMenuItem.Click
        RelConsumoLeitura()
    End Sub

    ''' <summary>
    ''' The Handles clause has to name AnáliseDeTratamentoToolStripMenuItem1 with its suffix. A
    ''' handler pointed at a field without the 1 would be wired to a different item, or to none at
    ''' all.
    ''' </summary>
    Private Sub AnáliseDeTratamentoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnáliseDeTratamentoToolStripMenuItem1.Click
        AnaliseTratamento()
    End Sub

    Private Sub AtualizaçãoDeContribuinteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AtualizaçãoDeContribuinteToolStripMenuItem.Click
        ExecucaoAtualizaContribuinte()
    End Sub

    ''' <summary>
    ''' Like the other suffixed names, ItensDeCobrançaToolStripMenuItem2 tells the item apart from
    ''' others with the same base name. The 2 gives no sign of where the item sits in the menu.
    ''' </summary>
    Private Sub ItensDeCobrançaToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItensDeCobrançaToolStripMenuItem2.Click
        RelItensdeCobranca()
    End Sub

    Private Sub ConsumoMinimoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsumoMinimoToolStripMenuItem.Click
        RelConsumoMinimo()
    End Sub

    Private Sub ConsumoEmExcessoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsumoEmExcessoToolStripMenuItem.Click
        RelConsumoExcesso()
    End Sub

    Private Sub TabelaCódigoDeCobrançaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaCódigoDeCobrançaToolStripMenuItem.Click
        RelTabelaCobranca()
    End Sub

    Private Sub TransferênciaDeProprietárioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferênciaDeProprietárioToolStripMenuItem.Click
        RelTransfProprietario()
    End Sub

    Private Sub ComprovanteDeInscriçãoMunicipalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComprovanteDeInscriçãoMunicipalToolStripMenuItem.Click
        RelComprovanteInscricao()
    End Sub

    ''' <summary>
    ''' VencimentosToolStripMenuItem1 calls AlteracaoVencimento, so the item name and the routine
    ''' name share no word. When tracing a menu entry to its code, search for the item field in the
    ''' Handles clauses rather than for the caption text.
    ''' </summary>
    Private Sub VencimentosToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VencimentosToolStripMenuItem1.Click
        AlteracaoVencimento()
    End Sub

    Private Sub ConsultarAlteraçãoDeCadastroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarAlteraçãoDeCadastroToolStripMenuItem.Click
        ConsultarAlteracaoCadastro()
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EditorCorpoTexto()
    End Sub

    ''' <summary>
    ''' ExecucaoAlteracaoDivida is the routine behind the AtualizaçãoCDA item, although nothing in
    ''' the routine name mentions CDA.
    ''' </summary>
    Private Sub AtualizaçãoCDAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AtualizaçãoCDAToolStripMenuItem.Click
        ExecucaoAlteracaoDivida()
    End Sub

    ''' <summary>
    ''' Prints the property-tax points report for the current user. The report object is built anew
    ''' on every click, so the connection and variable set below never carry over from an earlier
    ''' run.
    ''' </summary>
    Private Sub PontosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PontosToolStripMenuItem.Click
        Dim report As New Stimulsoft.Report.StiReport

        ' The template file name is joined to wk_caminho_rel with a backslash, so that setting
        ' must hold the reports folder itself. Nothing here catches errors, so a failure to load,
        ' compile or show the report escapes the click handler.
        report.Load(CadSis.wk_caminho_rel + "\rel_pontos_iptu.mrt")
        ' Clearing removes every connection saved inside the .mrt. Without this, the report could
        ' still query whatever database the template was designed against, instead of the one the
        ' application is using.
        report.Dictionary.Databases.Clear()
        ' The name and alias are both fonte_dados, and CadSis.rel_caminho is passed as the
        ' connection string. Data sources in the template that refer to a connection by that name
        ' will use this one. False means the user is not asked for a login, so the credentials
        ' must already be in rel_caminho.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' The template must define a variable named usuario for this to work. The value is the
        ' user code and name joined by a hyphen; for example, code 12 and user ADMIN give
        ' "12-ADMIN".
        report.Dictionary.Variables.Item("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        ' Compile comes after the variable is assigned so that the value is built into the
        ' compiled report. Setting it on the dictionary after this call would not reach the
        ' rendered output. Keep the order Load, database, variable, Compile, Show.
        report.Compile()
        ' Show opens the preview window, and rendering happens at this point. The database is
        ' first queried here, so connection problems surface now rather than at Load.
        report.Show()
    End Sub

    ''' <summary>
    ''' The connection replacement and usuario variable set up in the Pontos handler above apply
    ''' only to that report object. Whatever RelSubpontosIPTU does with its own report is
    ''' independent of them, so a change to how Pontos connects does not carry over here.
    ''' </summary>
    Private Sub SubPontosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubPontosToolStripMenuItem.Click
        RelSubpontosIPTU()
    End Sub

    Private Sub CategoriaDeConsumoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CategoriaDeConsumoToolStripMenuItem.Click
        AguaCategoria()
    End Sub

    Private Sub RotaDeLeituraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotaDeLeituraToolStripMenuItem.Click
        AguaRotaLeitura()
    End Sub

    Private Sub RelaçaoDeAlvaráEmitidosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelaçaoDeAlvaráEmitidosToolStripMenuItem.Click
        RelAlvarasEmitidos()
    End Sub

    Private Sub DadosImobiliáriosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DadosImobiliáriosToolStripMenuItem.Click
        RelCadastroImobiliarioInformacoes()
    End Sub

    Private Sub MódulosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MódulosToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' The captions say notifications, while the routines are AguaControleCorte and
    ''' AguaConsultaNotificacaoCorte. Use the Handles clause, not the wording, to connect a menu
    ''' entry to its routine.
    ''' </summary>
    Private Sub GerarNotificaçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GerarNotificaçõesToolStripMenuItem.Click
        AguaControleCorte()
    End Sub

    Private Sub ConsultaNotificaçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaNotificaçõesToolStripMenuItem.Click
        AguaConsultaNotificacaoCorte()
    End Sub

    Private Sub RelatórioDeConferênciaAnormalidadesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelatórioDeConferênciaAnormalidadesToolStripMenuItem.Click
        AguaRelAnormalidade()
    End Sub

    Private Sub BaixaCertidãoDeDívidaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaixaCertidãoDeDívidaToolStripMenuItem.Click
        BaixaCertidao()
    End Sub

    ''' <summary>
    ''' EncerramentoOSToolStripMenuItem calls EncerramentoOrdemServico. Its near-twin,
    ''' EncerramentoOSToolStripMenuItem1, calls EncerramentoIptuOS lower in this class. Swapping the
    ''' two Handles targets would silently send each click to the other routine.
    ''' </summary>
    Private Sub EncerramentoOSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncerramentoOSToolStripMenuItem.Click
        EncerramentoOrdemServico()
    End Sub

    Private Sub ConsultasImpressãoOSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultasImpressãoOSToolStripMenuItem.Click
        ConsultaOrdemServico()
    End Sub

    Private Sub AutenticarGuiaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutenticarGuiaToolStripMenuItem.Click
        AutenticarGuia()
    End Sub

    Private Sub InclusãoDeCustasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InclusãoDeCustasToolStripMenuItem.Click
        ProcessoCustas()
    End Sub

    Private Sub ConsultaProcessosCustasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaProcessosCustasToolStripMenuItem.Click
        ProcessoConsulta()
    End Sub

    Private Sub GeraçãoDoArquivoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeraçãoDoArquivoToolStripMenuItem.Click
        AguaArquivoTexto()
    End Sub

    Private Sub ImportaçãoDoArquivoRetornoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaçãoDoArquivoRetornoToolStripMenuItem.Click
        AguaArquivoTextoImportacao()
    End Sub

    ''' <summary>
    ''' ImportaçãoDeLeituraToolStripMenuItem1 goes to ImportaLeitura. The suffix is part of the
    ''' field name and must stay in the Handles clause.
    ''' </summary>
    Private Sub ImportaçãoDeLeituraToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaçãoDeLeituraToolStripMenuItem1.Click
        ImportaLeitura()
    End Sub

    Private Sub PermissãoAcessoAoContribuinteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PermissãoAcessoAoContribuinteToolStripMenuItem.Click
        WebPermissao()
    End Sub

    ''' <summary>
    ''' Three similarly named import items call different routines.
    ''' ImportaçãoDeCadastrosToolStripMenuItem calls ViaRapidaConsultaEmpresa,
    ''' ImportaçãoDeCadastrosRedeSimToolStripMenuItem calls ViaRapidaConsultaEmpresaRedeSim, and
    ''' ImportaçãoDeCadastrosToolStripMenuItem1 calls AguaImportaImoveis.
    ''' </summary>
    Private Sub ImportaçãoDeCadastrosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaçãoDeCadastrosToolStripMenuItem.Click
        ViaRapidaConsultaEmpresa()
    End Sub

    Private Sub RelatórioDeImportaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelatórioDeImportaçãoToolStripMenuItem.Click
        ViaRapidaRelatorio()
    End Sub

    ''' <summary>
    ''' ConfiguraçõesToolStripMenuItem calls ViaRapidaConfiguracao, while
    ''' ConfiguraçõesToolStripMenuItem1 calls ViaRapidaApiConfig. Only the suffix separates the two
    ''' fields.
    ''' </summary>
    Private Sub ConfiguraçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfiguraçõesToolStripMenuItem.Click
        ViaRapidaConfiguracao()
    End Sub

    Private Sub AprovaçãoDeCadastrosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AprovaçãoDeCadastrosToolStripMenuItem.Click
        RelAprovacaoCadastro()
    End Sub

    ''' <summary>
    ''' FiscalizaToolStripMenuItem1 calls NotaEletronica_Fiscaliza, and FiscalizaToolStripMenuItem2
    ''' calls NFseFiscaliza. The two items differ only by suffix, so confirm which one is meant
    ''' before editing.
    ''' </summary>
    Private Sub FiscalizaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiscalizaToolStripMenuItem1.Click
        NotaEletronica_Fiscaliza()
    End Sub

    Private Sub PadrãoDeCoresTelaDeConsultaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PadrãoDeCoresTelaDeConsultaToolStripMenuItem.Click
        ConfigCoresConsulta()
    End Sub

    ''' <summary>
    ''' The routines starting with Protesto are spread across this class: Protesto,
    ''' ProtestoCancelamento, ProtestoImportacao, ProtestoLog, ProtestoTransmissao and
    ''' ProtestoConfirmacaoRemessa. TransmissaoCancelamentoWebService lacks the prefix, but its
    ''' handler uses the same item-to-routine pattern.
    ''' </summary>
    Private Sub GerarArquivoDeRemessaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GerarArquivoDeRemessaToolStripMenuItem.Click
        Protesto()
    End Sub

    Private Sub CancelamentoDesistênciaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelamentoDesistênciaToolStripMenuItem.Click
        ProtestoCancelamento()
    End Sub

    Private Sub ImportaçãoDeRetornoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaçãoDeRetornoToolStripMenuItem.Click
        ProtestoImportacao()
    End Sub

    Private Sub LogDeImportaçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogDeImportaçõesToolStripMenuItem.Click
        ProtestoLog()
    End Sub

    ''' <summary>
    ''' DebitoCredito, ConsultaDebitoCredito and InclusaoDebitoCredito are three separate routines
    ''' on three items. The last item's field is spelled InclusãoDébitoCrédio, and its Handles
    ''' clause must keep that spelling.
    ''' </summary>
    Private Sub ConfiguraçãoDébitoECréditoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfiguraçãoDébitoECréditoToolStripMenuItem.Click
        DebitoCredito()
    End Sub

    Private Sub EquiparaçãoDeCadastrosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquiparaçãoDeCadastrosToolStripMenuItem.Click
        Equiparacao_Endereco()
    End Sub

    Private Sub ConsultaOperaçõesDébitoECréditoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaOperaçõesDébitoECréditoToolStripMenuItem.Click
        ConsultaDebitoCredito()
    End Sub

    Private Sub ConsumoMensalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsumoMensalToolStripMenuItem.Click
        RelConsumoMensal()
    End Sub

    Private Sub InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InscriçãoDeDébitoEmDividaAtivaToolStripMenuItem.Click
        LivroDividaParametro()
    End Sub

    Private Sub ConsumoLançamentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsumoLançamentoToolStripMenuItem.Click
        AguaConsumoLancamento()
    End Sub

    Private Sub EstatísticasDeRecebimentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstatísticasDeRecebimentoToolStripMenuItem.Click
        ParcelamentoEstatistica()
    End Sub

    ''' <summary>
    ''' RelaçãoDeCadastrosToolStripMenuItem leads to AguaRelDebitoAutomatico, and its generic item
    ''' name says nothing of that routine.
    ''' </summary>
    Private Sub RelaçãoDeCadastrosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelaçãoDeCadastrosToolStripMenuItem.Click
        AguaRelDebitoAutomatico()
    End Sub

    Private Sub EmissõesCertidãoDANotificaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmissõesCertidãoDANotificaçãoToolStripMenuItem.Click
        ConsultaNotifCert()
    End Sub

    Private Sub ParâmetrosDeIsençãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParâmetrosDeIsençãoToolStripMenuItem.Click
        AguaParametrosIsencao()
    End Sub

    Private Sub ExtratoDeLançamentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtratoDeLançamentoToolStripMenuItem.Click
        AguaExtratoLancamento()
    End Sub

    Private Sub ImportaçãoDeCadastrosRedeSimToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaçãoDeCadastrosRedeSimToolStripMenuItem.Click
        ViaRapidaConsultaEmpresaRedeSim()
    End Sub

    ''' <summary>
    ''' GrupoToolStripMenuItem calls FiscalGrupoItem, and SubGrupoItensFiscalToolStripMenuItem calls
    ''' FiscalItemServico, so the item names and routine names don't line up word for word.
    ''' </summary>
    Private Sub GrupoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrupoToolStripMenuItem.Click
        FiscalGrupoItem()
    End Sub

    Private Sub SubGrupoItensFiscalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubGrupoItensFiscalToolStripMenuItem.Click
        FiscalItemServico()
    End Sub

    Private Sub NotaEletrônicaVerLocalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotaEletrônicaVerLocalToolStripMenuItem.Click
        ConversaoNota()
    End Sub

    Private Sub CertidõesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertidõesToolStripMenuItem1.Click
        RelCertidoesDivAt()
    End Sub

    Private Sub InclusãoDébitoCrédioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InclusãoDébitoCrédioToolStripMenuItem.Click
        InclusaoDebitoCredito()
    End Sub


    Private Sub RelatórioDeExclusãoDeBaixasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelatórioDeExclusãoDeBaixasToolStripMenuItem.Click
        RelExclusaoBaixa()
    End Sub

    Private Sub RelatórioDeAutenticaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelatórioDeAutenticaçãoToolStripMenuItem.Click
        RelAutenticacao()
    End Sub

    Private Sub AlteraçãoDeNotasEmitidasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlteraçãoDeNotasEmitidasToolStripMenuItem.Click
        NFseAlteracaoNota()
    End Sub

    Private Sub FiscalizaToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiscalizaToolStripMenuItem2.Click
        NFseFiscaliza()
    End Sub

    Private Sub RelatórioFinanceiroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelatórioFinanceiroToolStripMenuItem.Click
        FiscalRelFinanceiro()
    End Sub

    Private Sub SimulaçãoDeValoresAtualizaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimulaçãoDeValoresAtualizaçãoToolStripMenuItem.Click
        SimulacaoAtu()
    End Sub

    Private Sub ConsultaMaioresPagadoresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaMaioresPagadoresToolStripMenuItem.Click
        MaioresPagadores()
    End Sub

    ''' <summary>
    ''' EncerrarMovimentoToolStripMenuItem calls EncerramentoMovimento. Because the handler has no
    ''' confirmation step of its own, any prompt before the routine acts has to be inside
    ''' EncerramentoMovimento.
    ''' </summary>
    Private Sub EncerrarMovimentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncerrarMovimentoToolStripMenuItem.Click
        EncerramentoMovimento()
    End Sub

    Private Sub MovimentaçãoCDAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovimentaçãoCDAToolStripMenuItem.Click
        MovimentacaoCDA()
    End Sub

    Private Sub ResumoContábilExportaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResumoContábilExportaçãoToolStripMenuItem.Click
        ResumoExportacao()
    End Sub


    ''' <summary>
    ''' TipoDeDocumentoAlvará and ControleDeDocumentosAlvará have descriptive item names. The two
    ''' items that follow, which call FiscalGeracaoAlvara and FiscalImpressaoAlvara, only have
    ''' generated numbered names.
    ''' </summary>
    Private Sub TipoDeDocumentoAlvaráToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoDeDocumentoAlvaráToolStripMenuItem.Click
        FiscalTipoDocumento()
    End Sub

    Private Sub ControleDeDocumentosAlvaráToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControleDeDocumentosAlvaráToolStripMenuItem.Click
        FiscalDocumentosAlvara()
    End Sub


    ''' <summary>
    ''' The item name is generated and says nothing about the menu caption. Check the designer
    ''' before moving or reusing this handler.
    ''' </summary>
    Private Sub ToolStripMenuItem86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem86.Click
        FiscalGeracaoAlvara()
    End Sub

    ''' <summary>
    ''' ToolStripMenuItem87 is numbered next to ToolStripMenuItem86, but that number comes from the
    ''' designer's naming counter and not necessarily from the item's place in the menu.
    ''' </summary>
    Private Sub ToolStripMenuItem87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem87.Click
        FiscalImpressaoAlvara()
    End Sub

    ''' <summary>
    ''' ParcelamentoEstorno is the routine behind this item. The EstornoDeParcelamentoEmMassa item
    ''' further down calls a different routine, EstornoParcelamentoMassa.
    ''' </summary>
    Private Sub EstornoDeParcelamentosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstornoDeParcelamentosToolStripMenuItem.Click
        ParcelamentoEstorno()
    End Sub

    Private Sub ConsultaNotasEmitidasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaNotasEmitidasToolStripMenuItem.Click
        FiscalNotasEmitidas()
    End Sub


    Private Sub ConsultaDeclaraçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaDeclaraçõesToolStripMenuItem.Click
        NotaFiscalDeclaracao()
    End Sub

    Private Sub ConsultaEscrituraçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaEscrituraçõesToolStripMenuItem.Click
        NotaFiscalEscrituracao()
    End Sub

    Private Sub ParcelamentosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParcelamentosToolStripMenuItem.Click
        RelParcelamentos()
    End Sub

    ''' <summary>
    ''' ToolStripMenuItem90 has a generated name with no caption in it. The only link from it to
    ''' RelLancamentosAgua is this Handles clause.
    ''' </summary>
    Private Sub ToolStripMenuItem90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem90.Click
        RelLancamentosAgua()
    End Sub

    Private Sub CertidãoDePagamentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CertidãoDePagamentoToolStripMenuItem.Click
        CertidaoPagamento()
    End Sub

    ''' <summary>
    ''' ContribuinteToolStripMenuItem is a generic item name that calls AlteraFinanContri. Other
    ''' items also deal with contribuintes, so check the designer for the caption before renaming.
    ''' </summary>
    Private Sub ContribuinteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContribuinteToolStripMenuItem.Click
        AlteraFinanContri()
    End Sub

    Private Sub RelatórioDeNãoDevedoresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelatórioDeNãoDevedoresToolStripMenuItem.Click
        NaoDevedoresIptu()
    End Sub

    Private Sub AtualizarExpedienteTabelaCobrançaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AtualizarExpedienteTabelaCobrançaToolStripMenuItem.Click
        AguaAtuExpedienteCobranca()
    End Sub

    Private Sub DadosEstatísticoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DadosEstatísticoToolStripMenuItem.Click
        AguaDadosEstatistico()
    End Sub

    Private Sub ImportaçãoDeCadastrosToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaçãoDeCadastrosToolStripMenuItem1.Click
        AguaImportaImoveis()
    End Sub

    Private Sub EstornoDeParcelamentoEmMassaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstornoDeParcelamentoEmMassaToolStripMenuItem.Click
        EstornoParcelamentoMassa()
    End Sub

    ''' <summary>
    ''' ConferênciaDeCálculoToolStripMenuItem2 calls CalculoAguaSimulacao. Keep the 2 in the Handles
    ''' clause, because it is part of the field name the designer generated.
    ''' </summary>
    Private Sub ConferênciaDeCálculoToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConferênciaDeCálculoToolStripMenuItem2.Click
        CalculoAguaSimulacao()
    End Sub

    Private Sub ImportarRetornoRemessaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportarRetornoRemessaToolStripMenuItem.Click
        RetornoRemessa()
    End Sub

    Private Sub GeraçãoURLPIXAPIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeraçãoURLPIXAPIToolStripMenuItem.Click
        PixControle()
    End Sub

    Private Sub ExportarLivroParaTXTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportarLivroParaTXTToolStripMenuItem.Click
        ExportaLivroDividaTXT()
    End Sub

    ''' <summary>
    ''' The item field is spelled InsconsistênciaResumoContábil and has to stay that way in the
    ''' Handles clause. The routine it calls is spelled InconsistenciaResumoFinanceiro, without the
    ''' extra s.
    ''' </summary>
    Private Sub InsconsistênciaResumoContábilToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsconsistênciaResumoContábilToolStripMenuItem.Click
        InconsistenciaResumoFinanceiro()
    End Sub

    Private Sub TransmissãoWEBServiceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransmissãoWEBServiceToolStripMenuItem.Click
        ProtestoTransmissao()
    End Sub


    Private Sub NotificaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificaçãoToolStripMenuItem.Click
    End Sub


    Private Sub AtualizaçãoDeEndereçosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AtualizaçãoDeEndereçosToolStripMenuItem.Click
        AtualizacaoEnderecos()
    End Sub


    ''' <summary>
    ''' ToolStripMenuItem93 is another generated name, and this clause is the only place that ties
    ''' it to NfseBoletos.
    ''' </summary>
    Private Sub ToolStripMenuItem93_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem93.Click
        NfseBoletos()
    End Sub


    Private Sub ManutençãoDeLogradouroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManutençãoDeLogradouroToolStripMenuItem.Click
        ManutencaoLogradouro()
    End Sub


    Private Sub ConfiguraçõesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfiguraçõesToolStripMenuItem1.Click
        ViaRapidaApiConfig()
    End Sub

    Private Sub ProtocolosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProtocolosToolStripMenuItem.Click
        ViaRapidaImportaProtocolos()
    End Sub

    Private Sub TransmissãoCancelamentoWebServiceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransmissãoCancelamentoWebServiceToolStripMenuItem.Click
        TransmissaoCancelamentoWebService()
    End Sub

    Private Sub ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportarConfirmaçãoDeRemessaWEBServiceToolStripMenuItem.Click
        ProtestoConfirmacaoRemessa()
    End Sub

    ''' <summary>
    ''' IptuOS, ConsultaIptuOS and EncerramentoIptuOS form a group of three items separate from the
    ''' AberturaOS, ConsultaOrdemServico and EncerramentoOrdemServico group above. Edits to one
    ''' group's routines don't affect the other group.
    ''' </summary>
    Private Sub AberturaOrdemServiçoOSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AberturaOrdemServiçoOSToolStripMenuItem.Click
        IptuOS()
    End Sub

    Private Sub ConsultaRelatórioOSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaRelatórioOSToolStripMenuItem.Click
        ConsultaIptuOS()
    End Sub

    Private Sub EncerramentoOSToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncerramentoOSToolStripMenuItem1.Click
        EncerramentoIptuOS()
    End Sub

    Private Sub MovimentaçõesDeNotasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovimentaçõesDeNotasToolStripMenuItem.Click
        NFseMovimento()
    End Sub

    Private Sub ExportaçãoPrestadorCNCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportaçãoPrestadorCNCToolStripMenuItem.Click
        ExportacaoCadastroFiscal()
    End Sub

    ''' <summary>
    ''' ToolStripMenuItem96 has a generated name that calls ConfiguracaoADN. Nothing in the item
    ''' name points to that routine.
    ''' </summary>
    Private Sub ToolStripMenuItem96_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem96.Click
        ConfiguracaoADN()
    End Sub

    Private Sub OutrasInformaçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutrasInformaçõesToolStripMenuItem.Click
        DadosAgua()
    End Sub

    ''' <summary>
    ''' LogOperacoes is a separate routine from ProtestoLog, even though both items read as logs in
    ''' their names.
    ''' </summary>
    Private Sub LogsOperaçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogsOperaçõesToolStripMenuItem.Click
        LogOperacoes()
    End Sub

    Private Sub ConsultasToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ProtestoConsulta()
    End Sub

End Class
