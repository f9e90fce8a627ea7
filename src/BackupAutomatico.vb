' Runs a daily SQL Server backup for the workstation. After a yes/no flyout prompt,
' BACKUP_AUTOMATICO backs up the database behind conn and, when one is available, the database
' behind connPDF, each through Backup. Backup has SQL Server write a .bak file into a weekday
' folder under the path stored in tb_backup_caminho, gzips it, deletes the .bak and copies the .gz
' to the matching weekday folder of the shared path; it may also log a row in
' tb_backup_automatico. Earlier files of the same database in a weekday folder are removed first,
' so each folder keeps only the newest backup per database for that weekday. The queries share
' conn (or connPDF), opening it when it is closed and closing it once the query has run, while a
' DevExpress wait form shows progress and Application.DoEvents keeps the UI responsive between
' steps.
Imports Arrecadacao.CadSis
Imports DevExpress.XtraSplashScreen
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Docking2010.Views.WindowsUI
Imports DevExpress.XtraBars.Docking2010.Customization

Module BackupAutomatico


    Private Declare Function ShowWindow Lib "user32" (ByVal handle As IntPtr, ByVal nCmdShow As Integer) As Integer
    ''' <summary>
    ''' Close predicate for FlyoutDialog.Show: the flyout may close once a result other than None
    ''' has been chosen, which the Sim and Não commands supply.
    ''' </summary>
    Private Function canCloseFunc(ByVal parameter As DialogResult) As Boolean
        Return parameter <> DialogResult.None
    End Function
    ''' <summary>
    ''' Entry point that prompts and then backs up. The prompt appears when CONTA_BACKUP_DIARIO
    ''' returns 0; otherwise it appears only when saida is True, so a nonzero count with saida False
    ''' does nothing. Both branches run the same steps.
    ''' </summary>
    Public Sub BACKUP_AUTOMATICO(saida As Boolean)
        ' CONTA_BACKUP_DIARIO also returns 0 when its query fails, so a database error leads to
        ' the prompt rather than skipping it.
        If CONTA_BACKUP_DIARIO() = 0 Then
            Dim action As New FlyoutAction()
            action.Caption = "Alerta de Backup!"
            action.Description = "Para segurança do software e integridade do banco de dados o backup diário será iniciado. Deseja prosseguir?"
            action.Commands.Add(New FlyoutCommand() With {
                .Text = "Sim",
                .Result = DialogResult.Yes
            })
            action.Commands.Add(New FlyoutCommand() With {
                .Text = "Não",
                .Result = DialogResult.No
            })
            Dim propriedadesFlyout As New FlyoutProperties With {.ButtonSize = New System.Drawing.Size(100, 40)}

            propriedadesFlyout.Style = FlyoutStyle.Popup
            Dim result As DialogResult = FlyoutDialog.Show(MdiPrincipal, action, propriedadesFlyout, AddressOf canCloseFunc)
            ' Any result other than No starts the backup.
            If result = DialogResult.No Then
                Application.DoEvents()
                Exit Sub
            Else
                ' The wait form is opened before the first Backup call so that
                ' SplashScreenManager.Default is set, and it is closed once after both backups.
                SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
                System.Windows.Forms.Application.DoEvents()
                Dim db As String = WkNameDataBase()
                Dim dbPDF As String = ""
                ' Only an "Erro" result from parametros_inicial_PDF skips the connPDF database; an
                ' empty name from WkNameDataBasePDF skips it as well.
                Dim A As String = parametros_inicial_PDF()
                Backup(db)
                If A <> "Erro" Then
                    dbPDF = WkNameDataBasePDF()
                    If dbPDF <> "" Then
                        Backup(dbPDF)
                    End If
                End If
                SplashScreenManager.CloseForm(False)
            End If

        Else
            ' Same steps as the branch above, offered after a backup has already been counted for
            ' this machine only when saida is True.
            If saida Then
                Dim action As New FlyoutAction()
                action.Caption = "Alerta de Backup!"
                action.Description = "Para segurança do software e integridade do banco de dados o backup diário será iniciado. Deseja prosseguir?"
                action.Commands.Add(New FlyoutCommand() With {
                    .Text = "Sim",
                    .Result = DialogResult.Yes
                })
                action.Commands.Add(New FlyoutCommand() With {
                    .Text = "Não",
                    .Result = DialogResult.No
                })
                Dim propriedadesFlyout As New FlyoutProperties With {.ButtonSize = New System.Drawing.Size(100, 40)}

                propriedadesFlyout.Style = FlyoutStyle.Popup
                Dim result As DialogResult = FlyoutDialog.Show(MdiPrincipal, action, propriedadesFlyout, AddressOf canCloseFunc)
                If result = DialogResult.No Then
                    Application.DoEvents()
                    Exit Sub
                Else
                    SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
                    System.Windows.Forms.Application.DoEvents()
                    Dim db As String = WkNameDataBase()
                    Dim dbPDF As String = ""
                    Dim A As String = parametros_inicial_PDF()
                    Backup(db)
                    If A <> "Erro" Then
                        dbPDF = WkNameDataBasePDF()
                        If dbPDF <> "" Then
                            Backup(dbPDF)
                        End If
                    End If
                    SplashScreenManager.CloseForm(False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backs up one database by name and derives every path from CAMINHO_SERVIDOR,
    ''' CAMINHO_COMPARTILHADO and the pt-BR weekday name. Example: for database Vendas run on a
    ''' Monday with server path D:\Backup, the .bak is D:\Backup\Segunda-Feira\Vendas_&lt;yyyy-MM-dd
    ''' HH_mm_ss&gt;.bak, and the copies keep the same name with .gz. Failures end the method early
    ''' with a message on the wait form.
    ''' </summary>
    Private Sub Backup(ByVal nome_db As String)
        Dim culture = New CultureInfo("pt-BR")
        Dim dtfi As DateTimeFormatInfo = culture.DateTimeFormat
        Dim a As String = Convert.ToDateTime(Date.Now.Date).ToShortDateString()
        Dim dataAtual As Date = Convert.ToDateTime(a)
        ' GetDayName returns the lowercase pt-BR name, such as segunda-feira, and ToTitleCase
        ' turns it into Segunda-Feira. That value is both the folder name and the dia_semana
        ' written to the log.
        Dim DiaSemana As String = culture.TextInfo.ToTitleCase(dtfi.GetDayName(dataAtual.DayOfWeek))
        ' The timestamp, down to seconds, keeps names distinct between runs. The underscore before
        ' the year is the "_2" marker that ApagarArquivos uses to find where the database name
        ' ends.
        Dim nome_arquivo As String = String.Format(nome_db & "_{0:yyyy-MM-dd HH_mm_ss}.bak", DateTime.Now)
        Dim pasta_servidor As String = CAMINHO_SERVIDOR()
        Dim caminho_servidor_dia_semana As String = pasta_servidor & "\" & DiaSemana & "\"
        ' Both target paths use the .gz name that Compress derives from the .bak name.
        Dim arquivo_servidor As String = caminho_servidor_dia_semana & Replace(nome_arquivo, ".bak", ".gz")
        Dim pasta_compartilhada As String = CAMINHO_COMPARTILHADO()
        Dim caminho_compartilhado_semana As String = pasta_compartilhada & "\" & DiaSemana & "\"
        Dim arquivo_local As String = caminho_compartilhado_semana & Replace(nome_arquivo, ".bak", ".gz")
        ' Shows the wait form when Backup runs without one, for example on the second call after
        ' the first call closed it on an error.
        If SplashScreenManager.Default Is Nothing Then
            SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
        End If
        SplashScreenManager.Default.SetWaitFormCaption("Por favor, aguarde...")
        System.Windows.Forms.Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Verificando caminho do servidor")
        ' Only the creation of the server root folder has its own guard; if it fails, the wait
        ' form is closed and this database's backup is abandoned.
        If Not IO.Directory.Exists(pasta_servidor) Then
            Try
                SplashScreenManager.Default.SetWaitFormDescription("Criando pasta " & pasta_servidor)
                System.Windows.Forms.Application.DoEvents()
                IO.Directory.CreateDirectory(pasta_servidor)
            Catch ex As Exception
                SplashScreenManager.Default.SetWaitFormCaption("Erro")
                SplashScreenManager.Default.SetWaitFormDescription("Não foi possível criar a pasta " & pasta_servidor)
                System.Windows.Forms.Application.DoEvents()
                SplashScreenManager.CloseForm(False)
                Exit Sub
            End Try
        End If
        If Mid(pasta_servidor, pasta_servidor.Length, 1) <> "\" Then
            pasta_servidor = pasta_servidor & "\"
        End If
        ' An existing weekday folder is first cleared of this database's earlier files, which is
        ' what keeps one backup per database per weekday.
        If Not IO.Directory.Exists(caminho_servidor_dia_semana) Then
            SplashScreenManager.Default.SetWaitFormDescription("Criando pasta " & caminho_servidor_dia_semana)
            IO.Directory.CreateDirectory(caminho_servidor_dia_semana)
            System.Windows.Forms.Application.DoEvents()
        Else
            SplashScreenManager.Default.SetWaitFormDescription("Deletando arquivos anteriores do caminho " & caminho_servidor_dia_semana)
            ApagarArquivos(caminho_servidor_dia_semana, nome_db)
            System.Windows.Forms.Application.DoEvents()
        End If
        If Mid(caminho_servidor_dia_semana, caminho_servidor_dia_semana.Length, 1) <> "\" Then
            caminho_servidor_dia_semana = caminho_servidor_dia_semana & "\"
        End If
        Try
            SplashScreenManager.Default.SetWaitFormDescription("Realizando Backup")
            ' CAMINHO_SERVIDOR is queried again, so the disk path matches
            ' caminho_servidor_dia_semana. BACKUP DATABASE writes the file from the SQL Server
            ' side, while the Directory and File calls that follow run on this machine, so the
            ' path must reach the same folder from both.
            Dim result = BACKUP_SERVIDOR(nome_db, CAMINHO_SERVIDOR(), nome_arquivo, DiaSemana)
            System.Windows.Forms.Application.DoEvents()
            ' BACKUP_SERVIDOR has already shown its own message box for the error; here the wait
            ' form is closed and the remaining steps are skipped.
            If result < 0 Then
                SplashScreenManager.Default.SetWaitFormCaption("Erro ao tentar realizar o backup")
                SplashScreenManager.Default.SetWaitFormDescription("")
                System.Windows.Forms.Application.DoEvents()
                SplashScreenManager.CloseForm(False)
                Exit Sub
            End If
            SplashScreenManager.Default.SetWaitFormDescription("Compactando o arquivo")
            If IO.Directory.Exists(caminho_servidor_dia_semana) Then
                Dim folder As New IO.DirectoryInfo(caminho_servidor_dia_semana)
                ' The search pattern is the exact .bak name, so only the file just written is
                ' compressed; Compress itself skips hidden and .gz files.
                Dim files As IO.FileInfo() = folder.GetFiles(nome_arquivo)
                For Each fi As System.IO.FileInfo In files
                    Compress(fi)
                    System.Windows.Forms.Application.DoEvents()
                Next
            End If
            System.Windows.Forms.Application.DoEvents()

            ' After compression the uncompressed .bak is removed, leaving only the .gz in the
            ' server folder.
            If IO.File.Exists(caminho_servidor_dia_semana & "\" & nome_arquivo) Then
                IO.File.Delete(caminho_servidor_dia_semana & "\" & nome_arquivo)
            End If
            SplashScreenManager.Default.SetWaitFormDescription("Verificando caminho de pasta local")
            ' Unlike the server root, creating the shared root has no Try of its own, so a failure
            ' falls to the outer Catch.
            If Not IO.Directory.Exists(pasta_compartilhada) Then
                SplashScreenManager.Default.SetWaitFormDescription("Criando pasta " & pasta_compartilhada)
                IO.Directory.CreateDirectory(pasta_compartilhada)
                System.Windows.Forms.Application.DoEvents()
            End If
            If Mid(pasta_compartilhada, pasta_compartilhada.Length, 1) <> "\" Then
                pasta_compartilhada = pasta_compartilhada & "\"
            End If
            If Not IO.Directory.Exists(caminho_compartilhado_semana) Then
                SplashScreenManager.Default.SetWaitFormDescription("Criando pasta " & caminho_compartilhado_semana)
                IO.Directory.CreateDirectory(caminho_compartilhado_semana)
                System.Windows.Forms.Application.DoEvents()
            Else
                SplashScreenManager.Default.SetWaitFormDescription("Deletando arquivos anteriores do caminho " & caminho_compartilhado_semana)
                System.Windows.Forms.Application.DoEvents()
                ApagarArquivos(caminho_compartilhado_semana, nome_db)
            End If
            System.Windows.Forms.Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Copiando backup para o caminho local")
            ' This CopyFile overload does not overwrite, so a file that already exists at the
            ' destination raises an exception, which the outer Catch reports.
            My.Computer.FileSystem.CopyFile(arquivo_servidor, arquivo_local)
            ' The log row, which CONTA_BACKUP_DIARIO and NOME_BACKUP read, is written only for the
            ' database named BeldaTia.
            If nome_db = "BeldaTia" Or nome_db = "BeldaTia" Then
                Try
                    SplashScreenManager.Default.SetWaitFormDescription("Gravando Log")
                    GRAVAR_LOG(DiaSemana, ObtemEnderecoIP(), Environment.MachineName, Replace(nome_arquivo, ".bak", ".gz"))
                    System.Windows.Forms.Application.DoEvents()
                Catch ex As Exception
                    SplashScreenManager.Default.SetWaitFormCaption("Erro")
                    SplashScreenManager.Default.SetWaitFormDescription("Não foi possível gravar o Log: " & ex.Message)
                    System.Windows.Forms.Application.DoEvents()
                    Exit Sub
                End Try
            End If
            ' On success the wait form stays open, and the caller closes it.
            SplashScreenManager.Default.SetWaitFormCaption("Backup do " & nome_db & "  realizado com sucesso!")
            SplashScreenManager.Default.SetWaitFormDescription("")
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            SplashScreenManager.Default.SetWaitFormCaption("Erro")
            SplashScreenManager.Default.SetWaitFormDescription("Não foi possível gravar o Log: " & ex.Message)
            System.Windows.Forms.Application.DoEvents()
            SplashScreenManager.CloseForm(False)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes each file in caminho whose name, as found in the full path, is exactly nome_db
    ''' followed by "_2", compared without regard to case. With nome_db Vendas, ...\VENDAS_2....gz
    ''' yields the piece Vendas and is deleted, while ...\VENDASPDF_2....gz yields VendasPDF and is
    ''' kept. Backups of other databases in the same folder therefore survive.
    ''' </summary>
    Private Sub ApagarArquivos(caminho As String, nome_db As String)
        Dim arquivos As String() = System.IO.Directory.GetFiles(caminho)
        For index = 0 To arquivos.Length - 1
            Dim arquivo As String = arquivos(index).ToUpper
            Dim inicioNome As Integer = arquivo.IndexOf(nome_db.ToUpper)
            If inicioNome > 0 Then
                Dim fimNome As Integer = arquivo.IndexOf("_2", inicioNome + nome_db.Length)
                ' A file with no "_2" after the name is never deleted.
                If fimNome >= 0 Then
                    Dim contador As Integer = fimNome - inicioNome
                    Dim nomeDB_arquivo As String = arquivos(index).Substring(inicioNome, contador)
                    If nomeDB_arquivo.ToUpper = nome_db.ToUpper Then
                        System.IO.File.Delete(arquivos(index))
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Busy-waits, pumping messages with DoEvents. Only the seconds field of the clock is compared,
    ''' so the loop stops at the target second of whatever minute comes first: starting at 10:00:58
    ''' with Segundos = 5, it stops at the first time that shows :03.
    ''' </summary>
    Public Sub Wait(ByVal Segundos As Integer)
        Dim wactual, wfinal As Date
        wactual = Microsoft.VisualBasic.TimeOfDay
        wfinal = wactual.AddSeconds(Segundos)

        Do Until Microsoft.VisualBasic.TimeOfDay.Second = wfinal.Second
            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Writes a gzip copy beside the input, named by removing .bak and appending .gz, so
    ''' Vendas_x.bak becomes Vendas_x.gz. The GZipStream is disposed first, which flushes the
    ''' compressed data, and the outer Using then closes the output file; the source stays open for
    ''' reading throughout.
    ''' </summary>
    Private Sub Compress(ByVal fi As System.IO.FileInfo)
        Using inFile As System.IO.FileStream = fi.OpenRead()
            If (System.IO.File.GetAttributes(fi.FullName) And System.IO.FileAttributes.Hidden) <> System.IO.FileAttributes.Hidden And fi.Extension <> ".gz" Then
                Using outFile As System.IO.FileStream = System.IO.File.Create(Replace(fi.FullName, ".bak", "") & ".gz")
                    Using gzip = New GZipStream(outFile, CompressionMode.Compress, True)
                        inFile.CopyTo(gzip)
                    End Using
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Inserts one tb_backup_automatico row, where data is today's date, data_hora is the full
    ''' timestamp and usuario comes from WkCodUsuario. Exceptions from the insert stop here without
    ''' being rethrown, and the Finally closes conn in every case.
    ''' </summary>
    Public Sub GRAVAR_LOG(dia_semana As String, ip As String, hostname As String, nome_backup As String)
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.CommandText = "INSERT INTO tb_backup_automatico (data, dia_semana, ip, hostname, usuario, data_hora, nome_backup) VALUES (@data, @dia_semana, @ip, @hostname, @usuario, @data_hora, @nome_backup)"
            sqlcommand.Parameters.Add("@data", SqlDbType.Date).Value = DateTime.Now.Date
            sqlcommand.Parameters.Add("@dia_semana", SqlDbType.VarChar).Value = dia_semana
            sqlcommand.Parameters.Add("@ip", SqlDbType.VarChar).Value = ip
            sqlcommand.Parameters.Add("@hostname", SqlDbType.VarChar).Value = hostname
            sqlcommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            sqlcommand.Parameters.Add("@data_hora", SqlDbType.DateTime).Value = DateTime.Now
            sqlcommand.Parameters.Add("@nome_backup", SqlDbType.VarChar).Value = nome_backup
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sqlcommand.ExecuteNonQuery()
        Catch ex As Exception

        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when BACKUP DATABASE completes and -1 after any exception, which it reports in a
    ''' message box; the row count from ExecuteNonQuery is discarded. The target is
    ''' caminho_servidor\DIA_SEMANA\nome_arquivo, and both the database name and the path are passed
    ''' as parameters.
    ''' </summary>
    Public Function BACKUP_SERVIDOR(nome_banco As String, caminho_servidor As String, nome_arquivo As String, DIA_SEMANA As String)
        Dim result As Integer = -1
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.Connection = conn
            System.Windows.Forms.Application.DoEvents()
            ' The timeout is in seconds and is set high because a full backup can run far longer
            ' than the 30-second default.
            sqlcommand.CommandTimeout = 999999
            sqlcommand.CommandText = "BACKUP DATABASE @nome_banco TO DISK=@disco"
            sqlcommand.Parameters.Add("@nome_banco", SqlDbType.NVarChar).Value = nome_banco
            sqlcommand.Parameters.Add("@disco", SqlDbType.NVarChar).Value = caminho_servidor & "\" & DIA_SEMANA & "\" & nome_arquivo
            System.Windows.Forms.Application.DoEvents()
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            result = sqlcommand.ExecuteNonQuery
            result = 0
        Catch ex As Exception
            MsgBox("Não foi possível realizar o backup: " & ex.Message)
            System.Threading.Thread.Sleep(1000)
            System.Windows.Forms.Application.DoEvents()
            result = -1
        Finally
            conn.Close()
            System.Windows.Forms.Application.DoEvents()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Runs RESTORE VERIFYONLY on a backup file and returns ExecuteNonQuery's count as text, or an
    ''' empty string when the check or the connection fails; the exception text is not passed on.
    ''' </summary>
    Public Function INTEGRIDADE_BACKUP(arquivo As String)
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.Connection = conn
            sqlcommand.CommandTimeout = 999999
            sqlcommand.CommandText = "RESTORE VERIFYONLY FROM DISK=@arquivo"
            sqlcommand.Parameters.Add("@arquivo", SqlDbType.NVarChar).Value = arquivo
            System.Windows.Forms.Application.DoEvents()
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Result As String = sqlcommand.ExecuteNonQuery
            Try
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            Return Result
        Catch ex As Exception
            Return ""
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Counts log rows for this machine's IP and host name whose data equals the day before today.
    ''' Because GRAVAR_LOG stores today's date, a row written by today's backup is matched only by
    ''' calls made the next day. The count comes back from ExecuteScalar, and any exception yields
    ''' 0.
    ''' </summary>
    Public Function CONTA_BACKUP_DIARIO()
        Dim total As String
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.CommandText = "SELECT COUNT(*) FROM tb_backup_automatico WHERE data=@data AND ip=@ip AND hostname=@hostname"
            With sqlcommand.Parameters
                .Add("@data", SqlDbType.Date).Value = DateTime.Now.Date.AddDays(-1)
                .Add("@ip", SqlDbType.VarChar).Value = ObtemEnderecoIP()
                .Add("@hostname", SqlDbType.VarChar).Value = Environment.MachineName
            End With
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            total = sqlcommand.ExecuteScalar
            conn.Close()
            Return total
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads caminho_servidor from the first row that tb_backup_caminho returns and strips one
    ''' trailing backslash, so D:\Backup\ becomes D:\Backup and Backup can append \ and the weekday.
    ''' A null or empty value throws inside the Try and yields an empty string.
    ''' </summary>
    Public Function CAMINHO_SERVIDOR()
        Dim caminho As String
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.CommandText = "SELECT caminho_servidor FROM tb_backup_caminho"
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            caminho = sqlcommand.ExecuteScalar
            conn.Close()
            Dim Total As Integer = caminho.Count
            Dim ultima_barra As String = caminho.Substring(Total - 1)
            If ultima_barra = "\" Then
                caminho = Left(caminho, Len(caminho) - 1)
            End If
            Return caminho
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same as CAMINHO_SERVIDOR but for the caminho_compartilhado column, which is the destination
    ''' of the .gz copy.
    ''' </summary>
    Public Function CAMINHO_COMPARTILHADO()
        Dim caminho As String
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.CommandText = "SELECT caminho_compartilhado FROM tb_backup_caminho"
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            caminho = sqlcommand.ExecuteScalar
            conn.Close()
            Dim Total As Integer = caminho.Count
            Dim ultima_barra As String = caminho.Substring(Total - 1)
            If ultima_barra = "\" Then
                caminho = Left(caminho, Len(caminho) - 1)
            End If
            Return caminho
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the nome_backup of the newest log row by data_hora for this machine's IP and host
    ''' name, or an empty string when there is no such row or the query fails.
    ''' </summary>
    Public Function NOME_BACKUP()
        Dim caminho As String
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.CommandText = "SELECT TOP 1 nome_backup FROM tb_backup_automatico WHERE ip=@ip AND hostname=@hostname ORDER BY data_hora DESC"
            With sqlcommand.Parameters
                .Add("@ip", SqlDbType.VarChar).Value = ObtemEnderecoIP()
                .Add("@hostname", SqlDbType.VarChar).Value = Environment.MachineName
            End With
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            caminho = sqlcommand.ExecuteScalar
            conn.Close()
            If caminho = Nothing Then
                caminho = ""
            End If
            Return caminho
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same lookup restricted to one weekday; dia_semana must match the title-cased name that
    ''' Backup logs, such as Segunda-Feira.
    ''' </summary>
    Public Function NOME_BACKUP_DIARIO(dia_semana As String)
        Dim caminho As String
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.CommandText = "SELECT TOP 1 nome_backup FROM tb_backup_automatico WHERE ip=@ip AND hostname=@hostname AND dia_semana=@dia_semana ORDER BY data_hora DESC"
            With sqlcommand.Parameters
                .Add("@ip", SqlDbType.VarChar).Value = ObtemEnderecoIP()
                .Add("@hostname", SqlDbType.VarChar).Value = Environment.MachineName
                .Add("@dia_semana", SqlDbType.VarChar).Value = dia_semana
            End With
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            caminho = sqlcommand.ExecuteScalar
            conn.Close()
            If caminho = Nothing Then
                caminho = ""
            End If
            Return caminho
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns conn's current database through DB_NAME(). This name is what BACKUP DATABASE backs
    ''' up and the prefix of the backup file names; an empty string means the query failed.
    ''' </summary>
    Public Function WkNameDataBase()
        Dim caminho As String
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.CommandText = "SELECT DB_NAME() AS DataBaseName"
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            caminho = sqlcommand.ExecuteScalar
            conn.Close()
            Return caminho
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same query, run through connPDF.
    ''' </summary>
    Public Function WkNameDataBasePDF()
        Dim caminho As String
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", connPDF)
            sqlcommand.CommandText = "SELECT DB_NAME() AS DataBaseName"
            If connPDF.State = ConnectionState.Closed Then
                connPDF.Open()
            End If
            caminho = sqlcommand.ExecuteScalar
            connPDF.Close()
            Return caminho
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module
