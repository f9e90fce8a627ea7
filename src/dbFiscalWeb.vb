Imports MySql.Data.MySqlClient

''' <summary>
''' Holds the office's web-side operations: it counts and lists unanswered client questions and open
''' company-registration requests on the web MySQL database through the shared conn_internet
''' connection, copies open requests with their partners, activity codes and FTP attachments into
''' the local SQL Server database through the shared conn connection, and sends replies and
''' passwords by e-mail. Most public functions return an empty string on success and a Portuguese
''' message otherwise, and callers check for that empty string.
''' </summary>
Public Class dbFiscalWeb
    ''' <summary>
    ''' Reads the "administracao" row of tb_configuracao_web_adm, opens the web connection through
    ''' ConectaInternet and, only when that returns an empty string, fills GridInformacoes through
    ''' VerificaDuvidas. It returns "" on success, a configuration message when the row or one of
    ''' its fields is missing, and "Erro" for any exception.
    ''' </summary>
    Function Consultar()
        Dim host, zUser, zPass, zDbase, zNomeEmpresa, zPorta, mensagem As String
        Dim IntReg As SqlClient.SqlDataReader
        host = ""
        zUser = ""
        zPass = ""
        zDbase = ""
        zPorta = ""
        mensagem = ""
        Dim img As Byte()
        Try
            Dim dtsAlter As New DataSet
            Dim daAlter As SqlClient.SqlDataAdapter
            daAlter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            daAlter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            daAlter.Fill(dtsAlter)
            If dtsAlter.Tables(0).Rows.Count > 0 Then
                Dim objTab As DataRow
                objTab = dtsAlter.Tables(0).Rows(0)
                host = objTab.Item("host_name").ToString
                zDbase = objTab.Item("data_base").ToString
                zUser = objTab.Item("usuario").ToString
                zPorta = objTab.Item("porta").ToString
                ' The stored senha is passed through Crypt, and the checks below test the string
                ' Crypt returns, not the raw column value.
                zPass = Crypt(objTab.Item("senha"))


                ' All four connection values must be non-empty; the port may be blank and is still
                ' handed to ConectaInternet as it is.
                If host = "" Or zDbase = "" Or zUser = "" Or zPass = "" Then
                    mensagem = "Parâmetros de configuração inválido!"
                Else
                    ' ConectaInternet signals success with an empty string; any other text is
                    ' returned to the caller unchanged, and the grid is not touched.
                    mensagem = ConectaInternet(host, zUser, zPass, zDbase, zPorta)
                    If mensagem = "" Then
                        VerificaDuvidas()
                    End If
                End If
            Else
                mensagem = "Configurar conexão com o banco de dados web"

            End If
            Return mensagem
        Catch excp As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Looks up the e-mail column of one local tb_web_abertura row by id. When no row has that id,
    ''' Rows(0) throws and the handler returns an empty string, so callers cannot tell a missing row
    ''' from a failed query. conn is closed on both paths.
    ''' </summary>
    Function buscaemailabertura(ByVal id As Double)
        Dim email As String = ""

        Try
            Dim DtSet As New DataSet()
            Dim sql As String = ""
            conn.Open()
            sql = "SELECT * from tb_web_abertura where id=@id"


            Dim DaAlter As New SqlClient.SqlDataAdapter(sql, conn)

            DaAlter.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            DaAlter.Fill(DtSet)
            Dim ctRow As DataRow
            ctRow = DtSet.Tables(0).Rows(0)


            If DtSet.Tables.Count > 0 Then
                email = ctRow.Item("email").ToString
            End If
            conn.Close()
            Return email
        Catch excp As Exception
            conn.Close()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Removes a downloaded attachment after it has been stored in the database. Only IOException
    ''' is caught and shown in a message box; any other exception reaches the caller, which inside
    ''' Importar ends the whole attachment import.
    ''' </summary>
    Sub DeletaArquivoLocal(ByVal local_arquivo As String)
        Try
            System.IO.File.Delete(local_arquivo)
        Catch e As IO.IOException
            MsgBox(e.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Runs the same configuration and connection steps as Consultar but, instead of filling a
    ''' grid, writes the counts of unanswered questions and open requests into the two labels of
    ''' FrmFiscalWeb. The return values follow the same convention: "" on success, otherwise a
    ''' message or "Erro".
    ''' </summary>
    Function VerificarTodos()
        Dim host, zUser, zPass, zDbase, zNomeEmpresa, zPorta, mensagem As String
        Dim img As Byte()
        Dim IntReg As SqlClient.SqlDataReader
        Dim existe As Integer = 0
        host = ""
        zUser = ""
        zPass = ""
        zDbase = ""
        zPorta = ""
        existe = 0
        mensagem = ""
        Dim DtmUlt As Date
        Dim existenota As String = ""
        Dim Qtd_Erro As Integer = 0
        Dim Qtd As Integer = 0
        Dim Qtd_Ident_Dest As Integer = 0
        Dim Qtd_Total As Integer = 0
        Dim Qtd_Sucesso As Integer = 0
        Dim qtd_solicitacao As Integer = 0
        Dim qtd_resposta As Integer = 0
        Try
            Dim dtsAlter As New DataSet
            Dim daAlter As SqlClient.SqlDataAdapter
            daAlter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            daAlter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            daAlter.Fill(dtsAlter)
            If dtsAlter.Tables(0).Rows.Count > 0 Then
                Dim objTab As DataRow
                objTab = dtsAlter.Tables(0).Rows(0)
                host = objTab.Item("host_name").ToString
                zDbase = objTab.Item("data_base").ToString
                zUser = objTab.Item("usuario").ToString
                zPorta = objTab.Item("porta").ToString
                zPass = Crypt(objTab.Item("senha"))

                If host = "" Or zDbase = "" Or zUser = "" Or zPass = "" Then
                    mensagem = "Parâmetros de configuração inválido!"
                Else
                    ' Lets the form repaint before the connection attempt, which can block the UI
                    ' thread.
                    Application.DoEvents()
                    mensagem = ConectaInternet(host, zUser, zPass, zDbase, zPorta)
                    If mensagem = "" Then
                        ' ContarDuvidas returns 0 when its query fails, so a failed count appears
                        ' as zero new messages, not as an error.
                        qtd_resposta = ContarDuvidas()
                        ' The plural label is used only above one: 2 gives "Novas Mensagens: 2",
                        ' while both 1 and 0 give the singular form, for example "Nova Mensagem:
                        ' 0".
                        If qtd_resposta > 1 Then
                            FrmFiscalWeb.lblmensagem.Text = "Novas Mensagens: " & qtd_resposta
                        Else
                            FrmFiscalWeb.lblmensagem.Text = "Nova Mensagem: " & qtd_resposta
                        End If
                        FrmFiscalWeb.lblmensagem.Refresh()
                        ' Counts the web tb_abertura rows of this company that are still "aberto";
                        ' rows already marked "importado" by atualizastatusweb are not counted.
                        qtd_solicitacao = ContarAbertura()
                        If qtd_solicitacao > 1 Then
                            FrmFiscalWeb.lblsolicitacao.Text = "Novas Solicitações: " & qtd_solicitacao
                        Else
                            FrmFiscalWeb.lblsolicitacao.Text = "Nova Solicitação: " & qtd_solicitacao
                        End If
                        FrmFiscalWeb.lblsolicitacao.Refresh()

                    End If
                End If

            Else
                mensagem = "Configurar conexão com o banco de dados web"

            End If
            Return mensagem
        Catch excp As Exception
            Return "Erro"
        End Try


    End Function

    ''' <summary>
    ''' Counts the web questions of the current company (WkCodFirma) whose respondido column is
    ''' still null. These are the same rows VerificaDuvidas lists; marcarcomolido takes a row out of
    ''' both by setting respondido. Any failure closes conn_internet and returns 0.
    ''' </summary>
    Function ContarDuvidas()
        Try
            Dim DtSet As New DataSet

            Dim sql As String = ""
            conn_internet.Open()
            sql = "select count(*) from tb_informacoes where codigo_cliente=@codigo_cliente and respondido is null order by id"
            Dim qtd As Integer
            Dim cmd_conta_nf As New MySqlCommand(sql, conn_internet)
            cmd_conta_nf.Parameters.Add("@codigo_cliente", MySqlDbType.Int32).Value = WkCodFirma
            If conn_internet.State = ConnectionState.Closed Then
                conn_internet.Open()
            End If
            ' ExecuteScalar returns the count as an object, and the assignment converts it to
            ' Integer implicitly.
            qtd = cmd_conta_nf.ExecuteScalar
            conn_internet.Close()
            Return qtd
        Catch excp As Exception
            conn_internet.Close()
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Counts the web registration requests of WkCodFirma whose status is "aberto", which is the
    ''' same filter ImportaAberturas uses, so the label shows how many requests the next
    ''' CarregarAberturas run would import. Any failure returns 0.
    ''' </summary>
    Function ContarAbertura()
        Try
            Dim DtSet As New DataSet

            Dim sql As String = ""
            conn_internet.Open()
            sql = "SELECT count(*) " _
                        & "FROM tb_abertura where cod_empresa = @codigo_cliente and status=@status"
            Dim qtd As Integer
            Dim cmd_conta_nf As New MySqlCommand(sql, conn_internet)
            cmd_conta_nf.Parameters.Add("@codigo_cliente", MySqlDbType.Int32).Value = WkCodFirma
            cmd_conta_nf.Parameters.Add("@status", MySqlDbType.VarChar, 30).Value = "aberto"
            If conn_internet.State = ConnectionState.Closed Then
                conn_internet.Open()
            End If
            qtd = cmd_conta_nf.ExecuteScalar
            conn_internet.Close()
            Return qtd
        Catch excp As Exception
            conn_internet.Close()
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Fills GridInformacoes with the unanswered questions of WkCodFirma in id order. The grid is
    ''' cleared first, so a failure partway through leaves only the rows added so far; errors are
    ''' swallowed after conn_internet is closed.
    ''' </summary>
    Sub VerificaDuvidas()



        Try
            Dim DtSet As New DataSet
            Dim sql As String = ""
            conn_internet.Open()
            sql = "select * from tb_informacoes where codigo_cliente=@codigo_cliente and respondido is null order by id"

            Dim DaAlter As New MySqlDataAdapter(sql, conn_internet)
            DaAlter.SelectCommand.Parameters.Add("@codigo_cliente", MySqlDbType.Int32).Value = WkCodFirma
            DaAlter.Fill(DtSet)
            Dim ctRow As DataRow
            ' Cells are added in the order id, sent date and time, name, e-mail, question, and
            ' this must match the column order defined on GridInformacoes.
            With FrmFiscalWeb.GridInformacoes
                .Rows.Clear()

                For Each ctRow In DtSet.Tables(0).Rows

                    Dim dg1 As New DataGridViewRow()
                    Dim cell1 As DataGridViewTextBoxCell
                    Dim cell2 As DataGridViewTextBoxCell
                    Dim cell3 As DataGridViewTextBoxCell
                    Dim cell4 As DataGridViewTextBoxCell
                    Dim cell5 As DataGridViewTextBoxCell

                    cell1 = New DataGridViewTextBoxCell()
                    cell1.Value = ctRow.Item("id").ToString
                    dg1.Cells.Add(cell1)

                    cell2 = New DataGridViewTextBoxCell()
                    cell2.Value = ctRow.Item("data_hora_enviado").ToString
                    dg1.Cells.Add(cell2)

                    cell3 = New DataGridViewTextBoxCell()
                    cell3.Value = ctRow.Item("nome").ToString
                    dg1.Cells.Add(cell3)


                    cell4 = New DataGridViewTextBoxCell()
                    cell4.Value = ctRow.Item("email").ToString
                    dg1.Cells.Add(cell4)

                    cell5 = New DataGridViewTextBoxCell()
                    cell5.Value = ctRow.Item("duvida").ToString
                    dg1.Cells.Add(cell5)

                    .Rows.Add(dg1)
                    ' Yields to the message loop after each row so the form stays responsive while
                    ' a long list is loaded.
                    Application.DoEvents()
                Next
            End With
            conn_internet.Close()
        Catch ex As Exception
            conn_internet.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Sends a message whose subject begins with "Cadastramento Empresa - " followed by
    ''' WkDescricaoFirma, using the e-mail fields of the "administracao" configuration row. It
    ''' returns "" when the message was sent, a configuration message when a field is empty or the
    ''' row is missing, and "Erro - Email não enviado!" on any exception, including SMTP failures.
    ''' </summary>
    Function EnviarSenha(ByVal destinatario As String, ByVal mensagem As String)
        Dim host, zEnd, zSenha, zPorta, zUserEmail, Smtp_mail, msg As String
        Dim img As Byte()
        Dim IntReg As SqlClient.SqlDataReader
        host = ""
        zEnd = ""
        zSenha = ""
        zPorta = ""
        Smtp_mail = ""
        msg = ""
        Try
            Dim dtsAlter As New DataSet
            Dim daAlter As SqlClient.SqlDataAdapter
            daAlter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            daAlter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            daAlter.Fill(dtsAlter)
            If dtsAlter.Tables(0).Rows.Count > 0 Then
                Dim objTab As DataRow
                objTab = dtsAlter.Tables(0).Rows(0)
                zEnd = objTab.Item("email_email").ToString
                ' Unlike the database password, this column is converted with ToString before
                ' Crypt, so a null senha_email reaches Crypt as an empty string.
                zSenha = Crypt(objTab.Item("senha_email").ToString)
                zPorta = objTab.Item("porta_email").ToString
                ' This value is assigned without ToString, so a null smtp_email throws on
                ' conversion to String and the caller gets the e-mail error message instead of the
                ' configuration message.
                Smtp_mail = objTab.Item("smtp_email")

                If zEnd = "" Or zSenha = "" Or zPorta = "" Or Smtp_mail = "" Then
                    msg = "EMAIL - Parâmetros de configuração inválido!"

                Else
                    Dim SmtpClient1 As System.Net.Mail.SmtpClient = New System.Net.Mail.SmtpClient()
                    Dim Message1 As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()

                    Message1.Body = mensagem

                    ' Qual o endereco de e-mail que será usado
                    Message1.From = New System.Net.Mail.MailAddress(zEnd)

                    ' Qual o assunto do e-mail
                    Message1.Subject = "Cadastramento Empresa - " + WkDescricaoFirma
                    ' Qual o nome e endereco de e-mail do destinatario
                    Message1.To.Add(destinatario)
                    SmtpClient1.Credentials = New System.Net.NetworkCredential(zEnd, zSenha)
                    ' The port text is converted to Integer implicitly: "587" becomes 587, while a
                    ' blank or non-numeric value throws and is reported as "Erro - Email não
                    ' enviado!".
                    SmtpClient1.Port = zPorta
                    SmtpClient1.Host = Smtp_mail
                    ' This sender connects with SSL, like EnviarEmail.
                    SmtpClient1.EnableSsl = True

                    SmtpClient1.Send(Message1)

                    SmtpClient1.Dispose()
                    Message1.Dispose()
                End If
            Else
                msg = "Configurar conexão com o banco de dados web"
            End If

            Return msg
        Catch excp As Exception
            Return "Erro - Email não enviado!"
        End Try
    End Function

    ''' <summary>
    ''' Same flow as EnviarSenha, but the subject begins with "Resposta Informações - " and the SMTP
    ''' connection uses SSL. It returns "" on success.
    ''' </summary>
    Function EnviarEmail(ByVal destinatario As String, ByVal mensagem As String)
        Dim host, zEnd, zSenha, zPorta, zUserEmail, Smtp_mail, msg As String
        Dim img As Byte()
        Dim IntReg As SqlClient.SqlDataReader
        host = ""
        zEnd = ""
        zSenha = ""
        zPorta = ""
        Smtp_mail = ""
        msg = ""
        Try
            Dim dtsAlter As New DataSet
            Dim daAlter As SqlClient.SqlDataAdapter
            daAlter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            daAlter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            daAlter.Fill(dtsAlter)
            If dtsAlter.Tables(0).Rows.Count > 0 Then
                Dim objTab As DataRow
                objTab = dtsAlter.Tables(0).Rows(0)
                zEnd = objTab.Item("email_email").ToString
                zSenha = Crypt(objTab.Item("senha_email").ToString)
                zPorta = objTab.Item("porta_email").ToString
                Smtp_mail = objTab.Item("smtp_email")

                If zEnd = "" Or zSenha = "" Or zPorta = "" Or Smtp_mail = "" Then
                    msg = "EMAIL - Parâmetros de configuração inválido!"

                Else
                    Dim SmtpClient1 As System.Net.Mail.SmtpClient = New System.Net.Mail.SmtpClient()
                    Dim Message1 As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()

                    Message1.Body = mensagem

                    ' Qual o endereco de e-mail que será usado
                    Message1.From = New System.Net.Mail.MailAddress(zEnd)

                    ' Qual o assunto do e-mail
                    Message1.Subject = "Resposta Informações - " + WkDescricaoFirma
                    ' Qual o nome e endereco de e-mail do destinatario
                    Message1.To.Add(destinatario)
                    SmtpClient1.Credentials = New System.Net.NetworkCredential(zEnd, zSenha)
                    SmtpClient1.Port = zPorta
                    SmtpClient1.Host = Smtp_mail
                    SmtpClient1.EnableSsl = True

                    SmtpClient1.Send(Message1)

                    SmtpClient1.Dispose()
                    Message1.Dispose()
                End If
            Else
                msg = "Configurar conexão com o banco de dados web"
            End If

            Return msg
        Catch excp As Exception
            Return "Erro - Email não enviado!"
        End Try
    End Function

    ''' <summary>
    ''' Marks one web question as answered by setting respondido to "S" and data_resposta to the
    ''' local time, which removes it from the null-respondido filter used by VerificaDuvidas and
    ''' ContarDuvidas. There is no handler, so any connection or query error reaches the caller.
    ''' </summary>
    Sub marcarcomolido(ByVal id As Double)
        Dim cmd As New MySqlCommand("", conn_internet)
        cmd.CommandText = "Update tb_informacoes set respondido = @respondido,data_resposta=@data_resposta where id = @id"

        cmd.Parameters.Add("@id", MySqlDbType.Double).Value = id
        cmd.Parameters.Add("respondido", MySqlDbType.VarChar, 1).Value = "S"
        cmd.Parameters.Add("data_resposta", MySqlDbType.DateTime).Value = Now()
        cmd.Connection = conn_internet
        conn_internet.Open()
        cmd.ExecuteNonQuery()
        conn_internet.Close()
    End Sub

    ''' <summary>
    ''' Imports the open web registration requests of WkCodFirma into the local database and then
    ''' marks them as imported on the web. The order is required: the request, partner and
    ''' activity-code imports all select web rows still "aberto", so they must run before
    ''' atualizastatusweb changes those rows to "importado". ImportaAnexos reads local rows with
    ''' status "aberto", so it must run before atualizastatus renames that status to "em aberto".
    ''' </summary>
    Function CarregarAberturas()
        Dim host, zUser, zPass, zDbase, zNomeEmpresa, zPorta, mensagem As String
        Dim IntReg As SqlClient.SqlDataReader
        host = ""
        zUser = ""
        zPass = ""
        zDbase = ""
        zPorta = ""
        mensagem = ""
        Dim img As Byte()
        Try
            Dim dtsAlter As New DataSet
            Dim daAlter As SqlClient.SqlDataAdapter
            daAlter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            daAlter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            daAlter.Fill(dtsAlter)
            If dtsAlter.Tables(0).Rows.Count > 0 Then
                Dim objTab As DataRow
                objTab = dtsAlter.Tables(0).Rows(0)
                host = objTab.Item("host_name").ToString
                zDbase = objTab.Item("data_base").ToString
                zUser = objTab.Item("usuario").ToString
                zPorta = objTab.Item("porta").ToString
                zPass = Crypt(objTab.Item("senha"))


                If host = "" Or zDbase = "" Or zUser = "" Or zPass = "" Then
                    mensagem = "Parâmetros de configuração inválido!"
                Else
                    mensagem = ConectaInternet(host, zUser, zPass, zDbase, zPorta)
                    If mensagem = "" Then
                        ' The partner and activity-code imports run only while no earlier step has
                        ' returned an error, so one failure skips the rest of the table imports.
                        mensagem = ImportaAberturas()
                        If mensagem = "" Then
                            mensagem = ImportaSocios()
                        End If
                        If mensagem = "" Then
                            mensagem = ImportaCnae()
                        End If
                        ' The attachment result is not checked: a failed or missing FTP
                        ' configuration neither stops the run nor changes the returned message.
                        ImportaAnexos()
                        ' This local update runs even when an earlier import returned an error,
                        ' but the web status is changed only when every table import succeeded. A
                        ' failed run therefore leaves the web rows "aberto", and they are imported
                        ' again next time.
                        atualizastatus()
                        If mensagem = "" Then
                            mensagem = atualizastatusweb()
                        End If

                    End If
                End If
            Else
                mensagem = "Configurar conexão com o banco de dados web"

            End If
            Return mensagem
        Catch excp As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Changes the status of every web request of WkCodFirma from "aberto" to "importado", so that
    ''' ContarAbertura and the Importa functions no longer select them. It returns "" on success and
    ''' "Erro" on failure, after closing conn_internet.
    ''' </summary>
    Function atualizastatusweb()
        Dim qtd, linha As Integer
        qtd = 0
        linha = 0

        Try
            conn_internet.Open()
            Dim cmd As New MySqlCommand("", conn_internet)
            cmd.CommandText = "Update tb_abertura set status = @status1 where status = @status and cod_empresa=@empresa"
            cmd.Parameters.Add("status", MySqlDbType.VarChar, 30).Value = "aberto"
            cmd.Parameters.Add("status1", MySqlDbType.VarChar, 30).Value = "importado"
            cmd.Parameters.Add("empresa", MySqlDbType.Int32).Value = WkCodFirma
            cmd.Connection = conn_internet
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            conn_internet.Close()
            Return ""
        Catch ex As Exception
            conn_internet.Close()
            Return "Erro"
        End Try


    End Function

    ''' <summary>
    ''' Renames the status of every local tb_web_abertura row from "aberto" to "em aberto", for all
    ''' companies, since no cod_empresa filter is applied. After this call Importar no longer finds
    ''' those rows. Exceptions are not caught here.
    ''' </summary>
    Sub atualizastatus()


        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Update tb_web_abertura set status = @status1 where status = @status"
        cmd.Parameters.Add("status", SqlDbType.VarChar, 30).Value = "aberto"
        cmd.Parameters.Add("status1", SqlDbType.VarChar, 30).Value = "em aberto"
        cmd.Connection = conn
        conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Sets one local request to "liberado" by id. Its exceptions reach the caller.
    ''' </summary>
    Sub atualizastatus_liberado(ByVal id As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Update tb_web_abertura set status = 'liberado' where id = @id"
        cmd.Parameters.Add("id", SqlDbType.BigInt).Value = id
        cmd.Connection = conn
        conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Streams the open web requests of WkCodFirma straight into the local tb_web_abertura table.
    ''' Because no column mappings are set, SqlBulkCopy matches source and destination columns by
    ''' position, so the two tables must keep their columns in the same order with compatible types.
    ''' It returns "" or "Erro".
    ''' </summary>
    Function ImportaAberturas()
        Try
            Dim cmd As New MySqlCommand("SELECT * FROM tb_abertura where cod_empresa = @cod_empresa and status='aberto'", conn_internet)
            cmd.Parameters.Add("@cod_empresa", MySqlDbType.Int32).Value = WkCodFirma
            conn_internet.Open()
            Dim dr As MySqlDataReader = cmd.ExecuteReader
            ' Both connections stay open together because the MySQL reader is consumed row by row
            ' while WriteToServer writes into SQL Server.
            conn.Open()
            Dim bulkData As New SqlClient.SqlBulkCopy(conn)
            bulkData.DestinationTableName = "tb_web_abertura"
            bulkData.WriteToServer(dr)
            conn.Close()
            dr.Close()
            conn_internet.Close()
            bulkData.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Copies the partner rows that belong to open web requests of WkCodFirma into
    ''' tb_web_socios_abertura, selecting them through a join with tb_abertura. Columns are again
    ''' matched by position, and the result follows the same "" or "Erro" convention.
    ''' </summary>
    Function ImportaSocios()
        Try
            Dim cmd As New MySqlCommand("SELECT tb_socios_abertura.* FROM tb_socios_abertura inner join tb_abertura on tb_socios_abertura.id_abertura = tb_abertura.id where tb_abertura.cod_empresa = @cod_empresa and tb_abertura.status='aberto'", conn_internet)
            cmd.Parameters.Add("@cod_empresa", MySqlDbType.Int32).Value = WkCodFirma
            conn_internet.Open()
            Dim dr As MySqlDataReader = cmd.ExecuteReader
            conn.Open()
            Dim bulkData As New SqlClient.SqlBulkCopy(conn)
            bulkData.DestinationTableName = "tb_web_socios_abertura"
            bulkData.WriteToServer(dr)
            conn.Close()
            dr.Close()
            conn_internet.Close()
            bulkData.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Copies the activity-code rows of open web requests into tb_web_cnae_abertura, with the same
    ''' join, ordinal column matching and return convention as ImportaSocios.
    ''' </summary>
    Function ImportaCnae()
        Dim existe As String
        existe = ""
        Try
            Dim cmd As New MySqlCommand("SELECT tb_cnae_abertura.* FROM tb_cnae_abertura inner join tb_abertura on tb_cnae_abertura.id_abertura = tb_abertura.id where tb_abertura.cod_empresa = @cod_empresa and tb_abertura.status='aberto'", conn_internet)
            cmd.Parameters.Add("@cod_empresa", MySqlDbType.Int32).Value = WkCodFirma

            conn_internet.Open()
            Dim dr As MySqlDataReader = cmd.ExecuteReader
            conn.Open()
            Dim bulkData As New SqlClient.SqlBulkCopy(conn)
            bulkData.DestinationTableName = "tb_web_cnae_abertura"
            bulkData.WriteToServer(dr)
            conn.Close()
            dr.Close()
            conn_internet.Close()
            bulkData.Close()
            Return ""

        Catch ex As Exception
            conn.Close()
            conn_internet.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Fills GridAbertura from the local copies of this company's requests in id order. The inner
    ''' join with tb_web_tipoabertura means a request whose tipo_abertura code has no match in that
    ''' table is not shown. Errors are swallowed after conn is closed.
    ''' </summary>
    Sub VerificaAberturas()



        Try
            Dim DtSet As New DataSet
            Dim sql As String = ""
            conn.Open()
            sql = "SELECT tb_web_abertura.id,tb_web_abertura.data_geracao,tb_web_tipoabertura.descricao,tb_web_abertura.cpf_cnpj,tb_web_abertura.nome_raz,tb_web_abertura.status FROM tb_web_abertura Inner Join tb_web_tipoabertura ON tb_web_abertura.tipo_abertura = tb_web_tipoabertura.codigo where tb_web_abertura.cod_empresa=@codigo_cliente order by tb_web_abertura.id"

            Dim DaAlter As New SqlClient.SqlDataAdapter(sql, conn)
            DaAlter.SelectCommand.Parameters.Add("@codigo_cliente", SqlDbType.Int).Value = WkCodFirma
            DaAlter.Fill(DtSet)
            Dim ctRow As DataRow
            With FrmFiscalWeb.GridAbertura
                ' Cells are added in the order id, generation date, type description, CPF/CNPJ,
                ' name, status, which must match the grid's column order.
                .Rows.Clear()

                For Each ctRow In DtSet.Tables(0).Rows

                    Dim dg1 As New DataGridViewRow()
                    Dim cell1 As DataGridViewTextBoxCell
                    Dim cell2 As DataGridViewTextBoxCell
                    Dim cell3 As DataGridViewTextBoxCell
                    Dim cell4 As DataGridViewTextBoxCell
                    Dim cell5 As DataGridViewTextBoxCell
                    Dim cell6 As DataGridViewTextBoxCell

                    cell1 = New DataGridViewTextBoxCell()
                    cell1.Value = ctRow.Item("id").ToString
                    dg1.Cells.Add(cell1)

                    cell2 = New DataGridViewTextBoxCell()
                    cell2.Value = ctRow.Item("data_geracao").ToString
                    dg1.Cells.Add(cell2)

                    cell3 = New DataGridViewTextBoxCell()
                    cell3.Value = ctRow.Item("descricao").ToString
                    dg1.Cells.Add(cell3)


                    cell4 = New DataGridViewTextBoxCell()
                    cell4.Value = ctRow.Item("cpf_cnpj").ToString
                    dg1.Cells.Add(cell4)

                    cell5 = New DataGridViewTextBoxCell()
                    cell5.Value = ctRow.Item("nome_raz").ToString
                    dg1.Cells.Add(cell5)

                    cell6 = New DataGridViewTextBoxCell()
                    cell6.Value = ctRow.Item("status").ToString
                    dg1.Cells.Add(cell6)


                    .Rows.Add(dg1)
                    Application.DoEvents()
                Next
            End With
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the site column of the "notaeletronica" row in tb_configuracao_web. It returns ""
    ''' when that row is missing or the query fails.
    ''' </summary>
    Function BuscaSite()
        Dim existe, zTipo As String
        Try
            Dim dtsAlter As New DataSet
            Dim daAlter As SqlClient.SqlDataAdapter
            existe = ""
            daAlter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            daAlter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            daAlter.Fill(dtsAlter)
            If dtsAlter.Tables(0).Rows.Count > 0 Then
                Dim objTab As DataRow
                objTab = dtsAlter.Tables(0).Rows(0)
                existe = objTab.Item("site").ToString
            Else
                existe = ""
            End If
            Return existe

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads the FTP address, user and password for attachments from the "administracao" row and
    ''' passes them to Importar. It returns Importar's result, or a message when a value is empty or
    ''' the row is missing. CarregarAberturas ignores this return value.
    ''' </summary>
    Function ImportaAnexos()
        Dim zNFiscal As Integer
        Dim nf As String = ""
        Dim host, zUser, zPass, zDbase, zNomeEmpresa, zPorta, mensagem As String
        Dim IntReg As SqlClient.SqlDataReader
        host = ""
        zUser = ""
        zPass = ""
        zDbase = ""
        zPorta = ""
        mensagem = ""
        Dim img As Byte()
        Dim ftp, usuario, senha As String
        Try
            Dim dtsAlter As New DataSet
            Dim daAlter As SqlClient.SqlDataAdapter
            daAlter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            daAlter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            daAlter.Fill(dtsAlter)
            If dtsAlter.Tables(0).Rows.Count > 0 Then
                Dim objTab As DataRow
                objTab = dtsAlter.Tables(0).Rows(0)
                ftp = objTab.Item("end_ftp_anexo").ToString
                usuario = objTab.Item("usuario_ftp_anexo").ToString
                senha = Crypt(objTab.Item("senha_ftp_anexo"))

                If ftp <> "" And usuario <> "" And senha <> "" Then
                    nf = Importar(ftp, usuario, senha)

                Else
                    nf = "Erro na configuração do servidor!"
                End If

            Else
                nf = "Servidor FTP não cadastrado!"

            End If

            Return nf

        Catch ex As Exception
            Return "Erro - Algum erro encontrado na execução!"
        End Try
    End Function


    ''' <summary>
    ''' For each local request still "aberto", it lists the FTP folder named after the request's
    ''' cpf_cnpj. Each listed file is downloaded, stored in tb_web_anexos, deleted locally and
    ''' deleted from the server, and the folder is then removed. A request with no folder is passed
    ''' over; any other exception ends the loop and returns "Erro na importação do Anexo!", so the
    ''' remaining requests are not processed in that run.
    ''' </summary>
    Function Importar(ByVal ftp As String, ByVal usuario As String, ByVal senha As String)
        Dim reader As System.IO.StreamReader = Nothing
        Try
            Dim DtSet As New DataSet
            Dim sql As String = ""
            Dim endereco As String = ""
            Dim arq_apagado As String = ""
            conn.Open()
            ' This reads every open local request, not only those of WkCodFirma, and it must run
            ' before atualizastatus renames the status.
            sql = "SELECT cpf_cnpj FROM tb_web_abertura where status = 'aberto'"
            Dim DaAlter As New SqlClient.SqlDataAdapter(sql, conn)
            DaAlter.Fill(DtSet)
            Dim ctRow As DataRow

            With DtSet
                For Each ctRow In DtSet.Tables(0).Rows
                    endereco = ftp & ctRow.Item("cpf_cnpj").ToString
                    Dim request As System.Net.FtpWebRequest = DirectCast(System.Net.WebRequest.Create(endereco), System.Net.FtpWebRequest)

                    request.Credentials = New System.Net.NetworkCredential(usuario, senha)


                    request.Method = System.Net.WebRequestMethods.Ftp.ListDirectory

                    Try
                        reader = New System.IO.StreamReader(request.GetResponse().GetResponseStream())
                    Catch ex As System.Net.WebException When TypeOf ex.Response Is System.Net.FtpWebResponse AndAlso CType(ex.Response, System.Net.FtpWebResponse).StatusCode = System.Net.FtpStatusCode.ActionNotTakenFileUnavailable
                        ex.Response.Close()
                        Continue For
                    End Try
                    Dim line As String = reader.ReadLine()
                    While line IsNot Nothing
                        Console.WriteLine(line)
                        ' Names that resolve outside the local attachment folder give Nothing;
                        ' such an entry is not downloaded or stored, but it is still deleted from
                        ' the server below.
                        Dim caminhoLocal As String = CaminhoAnexo(line)
                        If caminhoLocal IsNot Nothing Then
                            ' If the download throws, control goes straight to the handler, so
                            ' DeletaArquivoFtp is not reached and the remote file is kept for the
                            ' next run.
                            descarregarArquivo(usuario, senha, endereco & "/" & line, line)
                            anexar_arquivo_banco(caminhoLocal, line, ctRow.Item("cpf_cnpj").ToString)
                            DeletaArquivoLocal(caminhoLocal)
                        End If
                        ' DeletaArquivoFtp reports its own errors and returns; it runs only after
                        ' the file has been stored, so the server copy is kept until then.
                        DeletaArquivoFtp(endereco & "/" & line, usuario, senha)
                        line = reader.ReadLine()
                        ' Set after each listed entry, so the folder is removed only when the
                        ' listing returned at least one name; an empty folder is left on the
                        ' server.
                        arq_apagado = "S"
                    End While
                    reader.Close()
                    reader = Nothing
                    request = Nothing
                    ' RemoveDirectory runs only after every listed file has been handled; a folder
                    ' that still holds files, whose deletion failed, stays on the server.
                    If arq_apagado = "S" Then
                        Dim usuar As String = usuario
                        Dim senh As String = senha
                        Dim uriString As String = endereco
                        Dim request1 As System.Net.FtpWebRequest = DirectCast(System.Net.WebRequest.Create(uriString), System.Net.FtpWebRequest)
                        request1.Method = System.Net.WebRequestMethods.Ftp.RemoveDirectory
                        request1.Credentials = New System.Net.NetworkCredential(usuar, senh)

                        Try
                            Dim response As System.Net.FtpWebResponse = DirectCast(request1.GetResponse(), System.Net.FtpWebResponse)
                            response.Close()
                        Catch ex As System.Net.WebException
                        End Try
                        arq_apagado = ""
                    End If

                Next
            End With
            conn.Close()
            Return ""
        Catch ex As Exception
            If reader IsNot Nothing Then reader.Close()
            conn.Close()
            Return "Erro na importação do Anexo!"
        End Try
    End Function


    ''' <summary>
    ''' Loads a downloaded file fully into memory and inserts it with the request's CPF/CNPJ and the
    ''' file name into tb_web_anexos. The whole file is held as one byte array, and Convert.ToInt32
    ''' throws for files of 2 GB or more. Exceptions reach Importar.
    ''' </summary>
    Sub anexar_arquivo_banco(ByVal caminhoarquivo As String, ByVal nome_arquivo As String, ByVal cpfcnpj As String)

        ' Importar still has conn open when it calls this; closing it first lets the Open below
        ' succeed. Importar's rows are already in its DataSet, so its loop is not affected by the
        ' closed connection.
        conn.Close()
        Dim img As Byte()
        ' Inicializar a Stream com o arquivo selecionado
        Dim imageSrc As String = caminhoarquivo
        Dim fs As IO.FileStream = New IO.FileStream(imageSrc, IO.FileMode.Open, IO.FileAccess.Read)
        Dim br As IO.BinaryReader = New IO.BinaryReader(fs)
        'Utilizar o Binary reader para ler os bytes do arquivo
        img = br.ReadBytes(Convert.ToInt32(fs.Length))
        br.Close()
        fs.Close()
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_web_anexos(cpfcnpj,nome, arquivo) VALUES (@cpfcnpj,@nome, @arquivo)"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome_arquivo
        ' VarBinary without a size lets the parameter take the full length of the byte array.
        cmd.Parameters.Add("@arquivo", SqlDbType.VarBinary).Value = img
        conn.Open()

        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Maps an FTP file name to a full path inside the local attachment folder. It returns Nothing
    ''' when the resolved path does not lie strictly inside that folder or when GetFullPath rejects
    ''' the name: "a.pdf" gives the folder plus "a.pdf", while "..\x" resolves above the folder and
    ''' gives Nothing.
    ''' </summary>
    Private Function CaminhoAnexo(ByVal arquivo As String) As String
        Try
            Dim pasta As String = IO.Path.GetFullPath(Application.StartupPath & "\anexoweb\")
            Dim caminho As String = IO.Path.GetFullPath(IO.Path.Combine(pasta, arquivo))
            ' The length test rejects names that resolve to the folder itself, such as "." or an
            ' empty name, and the prefix test, which ignores case, rejects paths outside the
            ' folder.
            If caminho.Length <= pasta.Length OrElse Not caminho.StartsWith(pasta, StringComparison.OrdinalIgnoreCase) Then
                Return Nothing
            End If
            Return caminho
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Downloads one FTP file into the local attachment folder, overwriting any file with the same
    ''' name. It throws IOException when CaminhoAnexo rejects the name, and any FTP or disk error
    ''' also reaches the caller.
    ''' </summary>
    Sub descarregarArquivo(ByVal username As String, ByVal password As String, ByVal endereco As String, ByVal arquivo As String)
        Dim saveFileLoc As String = CaminhoAnexo(arquivo)
        If saveFileLoc Is Nothing Then
            Throw New IO.IOException("Nome de arquivo inválido: " & arquivo)
        End If

        ' CreateDirectory does nothing when the folder already exists, so calling it before every
        ' download is harmless.
        IO.Directory.CreateDirectory(Application.StartupPath & "\anexoweb\")
        Dim uriString As String = endereco
        Dim ftpRequest As System.Net.FtpWebRequest = DirectCast(System.Net.WebRequest.Create(uriString), System.Net.FtpWebRequest)

        ftpRequest.Credentials = New System.Net.NetworkCredential(username, password)
        ' KeepAlive is off, so each download uses its own control connection, and UseBinary keeps
        ' the file bytes unchanged.
        ftpRequest.KeepAlive = False
        ftpRequest.UseBinary = True
        ftpRequest.Method = System.Net.WebRequestMethods.Ftp.DownloadFile
        Using ftpResponse As System.Net.FtpWebResponse = DirectCast(ftpRequest.GetResponse(), System.Net.FtpWebResponse)
            Using ftpStream As IO.Stream = ftpResponse.GetResponseStream
                Using fs As New IO.FileStream(saveFileLoc, IO.FileMode.Create)
                    ' Copies in chunks of at most 2048 bytes: a 5000-byte file might arrive as
                    ' 2048, 2048 and 904 bytes, and the final read of 0 ends the loop after
                    ' writing nothing.
                    Dim buffer As Byte() = New Byte(2047) {}
                    Dim readCount As Integer = 0
                    Do
                        readCount = ftpStream.Read(buffer, 0, buffer.Length)
                        fs.Write(buffer, 0, readCount)
                        ' Keeps the form responsive between chunks during long downloads.
                        Application.DoEvents()
                    Loop While readCount <> 0
                    ftpStream.Close()
                    fs.Flush()
                    fs.Close()
                End Using
                ftpStream.Close()
            End Using
            ftpResponse.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Deletes one file on the FTP server. Any failure is shown in a message box with the full
    ''' exception text and then swallowed, so Importar continues with the next file.
    ''' </summary>
    Sub DeletaArquivoFtp(ByVal endereco As String, ByVal usuario As String, ByVal senha As String)
        Try
            Dim ftpAddress As String = endereco
            Dim request1 As System.Net.FtpWebRequest = DirectCast(System.Net.WebRequest.Create(ftpAddress), System.Net.FtpWebRequest)
            request1.Method = System.Net.WebRequestMethods.Ftp.DeleteFile
            request1.Credentials = New System.Net.NetworkCredential(usuario, senha)
            Dim response As System.Net.FtpWebResponse = DirectCast(request1.GetResponse(), System.Net.FtpWebResponse)
            response.Close()
        Catch ex As Exception
            MsgBox("Error " & ex.ToString)
        End Try

    End Sub

    Public Sub AlimentaListar(ByVal Grid As DataGridView, ByVal Param As String)

        Try
            Dim DtSet As New DataSet
            Dim sql As String
            sql = "SELECT cpfcnpj, nome, arquivo FROM tb_web_anexos WHERE cpfcnpj = @cpfcnpj ORDER BY nome"
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If Param <> "" Then
                    cmd.Parameters.Add("cpfcnpj", SqlDbType.VarChar).Value = Param
                End If
                Dim da As New SqlClient.SqlDataAdapter(cmd)


                ' Constraints are turned off before Fill so that schema constraints are not
                ' enforced on the loaded rows.
                DtSet.EnforceConstraints = False
                da.Fill(DtSet)

            Catch X As OleDb.OleDbException
                Throw New Exception("Erro BD : " & X.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            With Grid
                .RowHeadersVisible = False

                ' The grid binds to the DataSet with DataMember set to the table name, so the
                ' columns come from the query's order: cpfcnpj, nome, arquivo.
                .DataSource = DtSet
                .DataMember = DtSet.Tables(0).ToString
                .Columns(0).HeaderText = "CPF/CNPJ"
                .Columns(0).Width = 100
                .Columns(1).HeaderText = "nome"
                .Columns(1).Width = 200
                .Columns(2).HeaderText = "arquivo"
                .Columns(2).Width = 10
                ' The file bytes stay in the bound table and only their column is hidden, so the
                ' grid's data source still holds each attachment's content.
                .Columns(2).Visible = False
            End With

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Checks whether a CPF/CNPJ is already registered in the web cadfiscal table, using the
    ''' "notaeletronica" row of tb_configuracao_web, which also requires a non-empty versao. It
    ''' returns "NÃO" when at least one match exists, "" when none does, and otherwise a
    ''' configuration message or "Erro".
    ''' </summary>
    Function verifica_cadastro(ByVal cpfcnpj As String)
        Dim host, zUser, zPass, zDbase, zPorta, mensagem As String
        Dim IntReg As SqlClient.SqlDataReader
        Dim versao As String
        Dim num_conta As Integer
        host = ""
        zUser = ""
        zPass = ""
        zDbase = ""
        zPorta = ""
        versao = ""
        mensagem = ""
        Dim img As Byte()
        num_conta = 0
        Try
            Dim dtsAlter As New DataSet
            Dim daAlter As SqlClient.SqlDataAdapter
            daAlter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            daAlter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            daAlter.Fill(dtsAlter)
            If dtsAlter.Tables(0).Rows.Count > 0 Then
                Dim objTab As DataRow
                objTab = dtsAlter.Tables(0).Rows(0)
                host = objTab.Item("host_name").ToString
                zDbase = objTab.Item("data_base").ToString
                zUser = objTab.Item("usuario").ToString
                zPorta = objTab.Item("porta").ToString
                zPass = Crypt(objTab.Item("senha"))
                versao = objTab.Item("versao").ToString

                If host = "" Or zDbase = "" Or zUser = "" Or zPass = "" Or versao = "" Then
                    mensagem = "Parâmetros de configuração inválido!"
                Else
                    mensagem = ConectaInternet(host, zUser, zPass, zDbase, zPorta)
                    If mensagem = "" Then
                        ' ContarCadastro returns 0 on failure, so a failed count is reported as
                        ' "not registered" with an empty string.
                        num_conta = ContarCadastro(cpfcnpj)
                    End If
                    If num_conta > 0 Then
                        mensagem = "NÃO"
                    End If

                End If
            Else
                mensagem = "Configurar conexão com o banco de dados web"

            End If
            ' num_conta can be above zero only when the count ran, so this repeats the earlier
            ' result and never changes an error message.
            If num_conta > 0 Then
                mensagem = "NÃO"
            End If

            Return mensagem
        Catch excp As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Counts cadfiscal rows with the given CPF/CNPJ, sent as text of at most 14 characters, on the
    ''' web connection. Any failure closes conn_internet and returns 0.
    ''' </summary>
    Function ContarCadastro(ByVal cpfcnpj As String)
        Try
            Dim DtSet As New DataSet


            Dim sql As String = ""
            conn_internet.Open()
            sql = "select count(*) from cadfiscal where cpfcnpj=@cpfcnpj"
            Dim qtd As Integer
            Dim cmd_conta_nf As New MySqlCommand(sql, conn_internet)
            cmd_conta_nf.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
            If conn_internet.State = ConnectionState.Closed Then
                conn_internet.Open()
            End If
            qtd = cmd_conta_nf.ExecuteScalar
            conn_internet.Close()
            Return qtd
        Catch excp As Exception
            conn_internet.Close()
            Return 0
        End Try

    End Function

End Class
