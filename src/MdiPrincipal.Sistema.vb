''' <summary>
''' Menu routines and handlers of the system, users and utilities. Each opens its screen
''' as an MDI child; the screens' data classes write into the forms' default instances, so the
''' default instance is the one shown. Also the reminders looked up when the window opens, and the
''' daily backup offered when it opens and when it closes.
''' </summary>
Partial Class MdiPrincipal

    Public Sub AbrirBackup()
        Abrir(FrmBackup)
    End Sub

    Public Sub AlteraUsuario()
        Abrir(FrmAlterarUsuario)
    End Sub

    Public Sub Atualizacao()
        Abrir(FrmAtualizacao)
    End Sub

    Public Sub ConfigCoresConsulta()
        Abrir(FrmConfigCoresConsultaValores)
    End Sub

    Public Sub ControleAcessoMenu()
        Abrir(FrmControleAcessoMenu)
    End Sub

    Public Sub ControleUsuario()
        Abrir(FrmControleUsuario)
    End Sub

    Public Sub LogOperacoes()
        Abrir(FrmRelLogOperacoes)
    End Sub

    ''' <summary>
    ''' Runs one SQL command typed by the user on the program's database and shows the rows it
    ''' returns, or that it ran.
    ''' </summary>
    Public Sub ComandoSQL()
        Dim comando As String = InputBox("Comando SQL a executar no banco de dados:", "Comando SQL")
        If Trim(comando) = "" Then Exit Sub
        Dim resultado As New DataTable
        Try
            Dim registros As Integer = New SqlClient.SqlDataAdapter(comando, conn).Fill(resultado)
            If resultado.Columns.Count = 0 Then
                MsgBox("Comando executado.", MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim tela As New Form With {.Text = "Comando SQL - " & registros & " registro(s)", .Size = New Size(800, 450)}
            tela.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .DataSource = resultado})
            Abrir(tela)
        Catch ex As Exception
            conn.Close()
            MsgBox("Erro no comando SQL!" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub UsuáriosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsuáriosToolStripMenuItem.Click
        Abrir(FrmUsuario)
    End Sub

    Private Sub EmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmpresaToolStripMenuItem.Click
        Abrir(FrmEmpresa)
    End Sub

    Private Sub ParâmetrosDeConfiguraçãoInicialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParâmetrosDeConfiguraçãoInicialToolStripMenuItem.Click
        Abrir(FrmConfiguracaoInicial)
    End Sub

    Private Sub ParâmetrosDoSistemaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParâmetrosDoSistemaToolStripMenuItem.Click
        Abrir(FrmParametros)
    End Sub

    Private Sub ParâmetrosDeAberturaExercícioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParâmetrosDeAberturaExercícioToolStripMenuItem.Click
        Abrir(FrmAberturaExercicio)
    End Sub

    Private Sub LiberarChaveDeAcessoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LiberarChaveDeAcessoToolStripMenuItem.Click
        Abrir(FrmLiberacaoChave)
    End Sub

    ''' <summary>The version check of the start, run again on request.</summary>
    Private Sub VerificaVersãoDoSistemaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificaVersãoDoSistemaToolStripMenuItem.Click
        If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Counts the reminders (tb_lembrete) on its own connection, since conn belongs to the
    ''' window's thread; FrmAvisos shows them when there are any.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Using cn As New SqlClient.SqlConnection(StringConexao), cmd As New SqlClient.SqlCommand("Select count(*) from tb_lembrete", cn)
            cn.Open()
            e.Result = CInt(cmd.ExecuteScalar())
        End Using
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If e.Error Is Nothing AndAlso CInt(e.Result) > 0 Then FrmAvisos.Show()
    End Sub

    ''' <summary>The daily backup: offered once the window shows, when yesterday's is missing.</summary>
    Private Sub MdiPrincipal_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        BackupAutomatico.BACKUP_AUTOMATICO(False)
    End Sub

    ''' <summary>The daily backup: offered on leaving the program.</summary>
    Private Sub MdiPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then BackupAutomatico.BACKUP_AUTOMATICO(True)
    End Sub

End Class
