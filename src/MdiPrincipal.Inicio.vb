''' <summary>
''' The main window's start, opened by FrmLogin once the user, year and entity are known: the year's
''' parameters, the status bar, the clock, the menu permissions of the user's groups, the
''' version check and the reminders; and the Encerrar item, which ends the program.
''' </summary>
Partial Public Class MdiPrincipal

    Private Sub MdiPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Parameters of the year (tb_parametros) and the open cash movement.
        CadSis.VerificaMovimento()
        CadSis.GlVersaoNotaEletronica = CadSis.Verifica_NotaEletronica()
        CadSis.Verifica_AlvaraGuia()
        CadSis.WkCadligHerdarDebito = CadSis.Verifica_CadligHerdarDebito()
        dbParametros.BuscaParametrosSistema(WkExercicio)
        ' The menu items the user's access groups release (none hidden for an administrator).
        dbControleAcessoMenu.AplicarPermissaoMenu(MenuStrip1, WkCodUsuario, WkAdm = "Sim")

        BarraUsuario.Text = WkUsuario
        BarraExercicio.Text = CStr(WkExercicio)
        BarraAdm.Text = WkCodFirma & " - " & WkDescricaoFirma
        If WkMovimento Is Nothing Then BarraMovimento.Text = "" Else BarraMovimento.Text = CStr(WkMovimento.Value)
        If WkEncerrado Is Nothing Then BarraEncerrado.Text = "" Else BarraEncerrado.Text = CStr(WkEncerrado.Value)
        barraendereco.Text = WIconexaoIP
        Versao()
        BarraDataHora.Text = CStr(Now)

        If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
        If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        BarraDataHora.Text = CStr(Now)
    End Sub

    ''' <summary>
    ''' Shows the running version and the access-key date in the status bar and, when the version
    ''' check found a newer version (versaoUp), tells the user through the tray icon. Called from
    ''' the version-check worker too, so it passes itself to the window's thread.
    ''' </summary>
    Public Sub Versao()
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf Versao))
            Exit Sub
        End If
        Dim liberado As String = "-"
        If WkLiberado IsNot Nothing AndAlso WkLiberado.Value > Date.MinValue Then liberado = WkLiberado.Value.ToShortDateString
        BarraVersao.Text = My.Application.Info.Version.ToString & " / " & liberado
        If CadSis.versaoUp Then
            icone.Icon = Me.Icon
            icone.Visible = True
            icone.ShowBalloonTip(10000, "Arrecadação", "Nova versão do sistema disponível: " & CadSis.WkVersaoSite, ToolTipIcon.Info)
            MsgBox("Nova versão do sistema disponível: " & CadSis.WkVersaoSite, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>Opens a menu routine's screen as an MDI child of the main window.</summary>
    Private Sub Abrir(ByVal f As Form)
        f.MdiParent = Me
        f.Show()
        f.BringToFront()
    End Sub

    Private Sub EncerrarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EncerrarToolStripMenuItem.Click
        End
    End Sub

End Class
