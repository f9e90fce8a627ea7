''' <summary>
''' The main window's electronic service invoice menus (Nota Eletrônica / NFS-e): the routines its
''' handlers call and the handlers of the items that had none. Each opens its screen as a child of
''' the main window. The screens' data classes fill the forms' default instances, so those are the
''' ones shown.
''' </summary>
Partial Class MdiPrincipal

    ''' <summary>
    ''' A Sub with no access modifier inside a class is Public in Visual Basic. These routines can
    ''' therefore be called from outside MdiPrincipal, like the explicitly Public ones in the other
    ''' parts of the class.
    ''' </summary>
    Sub Nota_RelNotasEmitidas()
        Abrir(FrmRelNotasEmitidas)
    End Sub

    Sub Nota_RelEscrituracoes()
        Abrir(frmRelEscrituracaoFiscal)
    End Sub

    Sub Nota_RelDeclaracao()
        Abrir(FrmRelDeclaracaoServicos)
    End Sub

    Sub NotaEletronica_Termo()
        Abrir(FrmNotaEletronica_Termo)
    End Sub

    Sub nota_eletronica_termo()
        Abrir(FrmNotaEletronica_Termo)
    End Sub

    ''' <summary>
    ''' Frm_NotaEletronica_Escrituracao, with an underscore after Frm, is a separate form from the
    ''' FrmNotaEletronica_Escrituracao that the MovimentaçõesEscrituração item opens.
    ''' </summary>
    Sub EscrituracaoNota()
        Abrir(Frm_NotaEletronica_Escrituracao)
    End Sub

    Sub NotaEletronicaConsBoleto()
        Abrir(FrmNotaEletronica_ConsBoleto)
    End Sub

    Sub NotaEletronica_SoliFechamento()
        Abrir(FrmNotaEletronica_SoliFechamento)
    End Sub

    Sub NotaEletronica_Declaracao()
        Abrir(FrmNotaEletronica_Declaracao)
    End Sub

    Sub NotaEletronica_PagamentoBoletos()
        Abrir(FrmNotaEletronica_PagamentoBoletos)
    End Sub

    Sub NotaEletronica_Fiscaliza()
        Abrir(FrmNotaEletronica_Fiscaliza)
    End Sub

    ''' <summary>
    ''' The NFse routines open the FrmNfse forms, not the FrmNotaEletronica_ screens above. For
    ''' example, NFseFiscaliza and NotaEletronica_Fiscaliza open two different forms.
    ''' </summary>
    Sub NFseAlteracaoNota()
        Abrir(FrmNfseAlteracao)
    End Sub

    Sub NFseFiscaliza()
        Abrir(FrmNfseFiscaliza)
    End Sub

    Sub EncerramentoMovimento()
        Abrir(FrmEncerramentoMovimento)
    End Sub

    ''' <summary>
    ''' FrmFiscalNotasEmitidas is not FrmRelNotasEmitidas, the form that Nota_RelNotasEmitidas
    ''' opens.
    ''' </summary>
    Sub FiscalNotasEmitidas()
        Abrir(FrmFiscalNotasEmitidas)
    End Sub

    ''' <summary>
    ''' NotaFiscalDeclaracao opens its own form, apart from those of Nota_RelDeclaracao and
    ''' NotaEletronica_Declaracao. The same holds for NotaFiscalEscrituracao.
    ''' </summary>
    Sub NotaFiscalDeclaracao()
        Abrir(FrmNotaFiscalDeclaracao)
    End Sub

    Sub NotaFiscalEscrituracao()
        Abrir(FrmNotaFiscalEscrituracao)
    End Sub

    Sub NfseBoletos()
        Abrir(FrmNfseBoletos)
    End Sub

    Sub NFseMovimento()
        Abrir(FrmNfseMovimento)
    End Sub

    Sub ConfiguracaoADN()
        Abrir(FrmConfigADN)
    End Sub

    ''' <summary>
    ''' Each handler is bound by its Handles clause, which needs a WithEvents field with exactly
    ''' that name on MdiPrincipal. Renaming or deleting the menu item in the designer stops the
    ''' clause from compiling until the handler is changed to match.
    ''' </summary>
    Private Sub GeraçãoDeSenhaParaInternetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeraçãoDeSenhaParaInternetToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_Senha_Prestador)
    End Sub

    Private Sub ConfiguraçõesDoServidorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesDoServidorToolStripMenuItem.Click
        Abrir(FrmConfiguracaoWeb)
    End Sub

    Private Sub IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncorporaçãoDePrestadorNoServidorWEBToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_Incorporacao)
    End Sub

    Private Sub ListaDeBloqueioAcessoWEBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListaDeBloqueioAcessoWEBToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_Bloqueados)
    End Sub

    Private Sub FechamentoMensalGeraçãoDeBoletoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FechamentoMensalGeraçãoDeBoletoToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_FaturaMensal)
    End Sub

    ''' <summary>
    ''' The name in the Handles clause must stay exactly as the designer field is spelled, or the
    ''' click is no longer bound.
    ''' </summary>
    Private Sub ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtornoFechamentoExclusãoDeBoletosToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_ExclusaoFaturamento)
    End Sub

    Private Sub NotificaçãoDeCadastramentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificaçãoDeCadastramentoToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_Notificacao)
    End Sub

    Private Sub InclusãoManualNúmeroNotaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InclusãoManualNúmeroNotaToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_NumeroNota)
    End Sub

    Private Sub MovimentaçõesEscrituraçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçõesEscrituraçãoToolStripMenuItem.Click
        Abrir(FrmNotaEletronica_Escrituracao)
    End Sub

End Class
