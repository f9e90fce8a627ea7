' Links the local SQL Server database on conn with a remote MySQL database on conn_internet and an
' FTP server, and shows the results on FrmFiscalWeb. Public entry points such as Consultar,
' VerificarTodos, CarregarAberturas and verifica_cadastro first read a single configuration row
' from a local table. They then open the remote link through ConectaInternet and call the remote
' query methods only when it returns an empty string. CarregarAberturas copies remote tb_abertura
' rows and their joined tb_socios_abertura and tb_cnae_abertura rows into local tables, pulls each
' row's FTP attachments into tb_web_anexos, then changes statuses on both sides. Most methods open
' and close the shared connection themselves, so they expect it to be closed when called. Most
' results are strings in which an empty string means success and any other text is a message for
' the user.
Imports System.Net

Public Class dbFiscalWeb

    ''' <summary>
    ''' Returns "" when the remote link opened and the pending-question grid was filled, a
    ''' configuration message when the settings row is absent or incomplete, or "Erro" on any
    ''' exception. Declared without As, so the string comes back typed as Object.
    ''' </summary>
    Public Function Consultar()
        Dim host As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim database As String = ""
        Dim porta As String = ""
        Dim resulta As String = ""
        Try
            Dim dsparam As New DataSet
            ' Remote credentials come from the row named "administracao" in
            ' tb_configuracao_web_adm; only the first matching row is read, even when several
            ' match.
            Dim dsparam_adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            dsparam_adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            dsparam_adp.Fill(dsparam)
            If dsparam.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dsparam.Tables(0).Rows(0)
                host = dr("host_name").ToString
                database = dr("data_base").ToString
                usuario = dr("usuario").ToString
                porta = dr("porta").ToString
                ' The stored password goes through Crypt before use. A result that is empty counts
                ' as a missing setting just like the other blank columns.
                senha = Crypt(dr("senha"))
                ' Or evaluates every operand. Any single blank field stops the method before a
                ' network connection is attempted.
                If host = "" Or database = "" Or usuario = "" Or senha = "" Then
                    resulta = "Parâmetros de configuração inválido!"
                Else
                    ' ConectaInternet signals success with an empty string. Any other text is
                    ' passed straight back to the caller as the result.
                    resulta = ConectaInternet(host, usuario, senha, database, porta)
                    If resulta = "" Then
                        ' VerificaDuvidas swallows its own errors, so the result stays "" even
                        ' when the grid could not be filled.
                        VerificaDuvidas()
                    End If
                End If
            Else
                resulta = "Configurar conexão com o banco de dados web"
            End If
            Return resulta
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Reads the email column of the local tb_web_abertura row with this id. When no row matches,
    ''' indexing Rows(0) throws and the catch returns "", so callers cannot tell a missing row from
    ''' a database error.
    ''' </summary>
    Public Function buscaemailabertura(ByVal id As Double)
        Dim email As String = ""
        Try
            Dim ds_abertura_grupo As New DataSet
            Dim query_aberturagrupo As String = ""
            conn.Open()

            query_aberturagrupo = "SELECT * from tb_web_abertura where id=@id"
            Dim adp_aberturagrupo As New SqlClient.SqlDataAdapter(query_aberturagrupo, conn)
            adp_aberturagrupo.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            adp_aberturagrupo.Fill(ds_abertura_grupo)
            Dim dr_socio_web As DataRow = ds_abertura_grupo.Tables(0).Rows(0)
            If ds_abertura_grupo.Tables.Count > 0 Then
                email = dr_socio_web("email").ToString
            End If
            conn.Close()
            Return email
        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Refreshes the two counter labels on FrmFiscalWeb from the remote database. It uses the same
    ''' configuration check and connection step as Consultar and returns "" on success.
    ''' </summary>
    Public Function VerificarTodos()
        Dim host As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim database As String = ""
        Dim porta As String = ""
        Dim resulta As String = ""
        Dim duvidas As Integer = 0
        Dim aberturas As Integer = 0
        Try
            Dim dsparam As New DataSet
            Dim dsparam_adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            dsparam_adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            dsparam_adp.Fill(dsparam)
            If dsparam.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dsparam.Tables(0).Rows(0)
                host = dr("host_name").ToString
                database = dr("data_base").ToString
                usuario = dr("usuario").ToString
                porta = dr("porta").ToString
                senha = Crypt(dr("senha"))
                If host = "" Or database = "" Or usuario = "" Or senha = "" Then
                    resulta = "Parâmetros de configuração inválido!"
                Else
                    ' Lets pending window messages run so the form can repaint before the
                    ' connection attempt, which can block the UI thread for a while.
                    Application.DoEvents()
                    resulta = ConectaInternet(host, usuario, senha, database, porta)
                    If resulta = "" Then
                        duvidas = ContarDuvidas()
                        ' Chooses the plural wording only above one. For example 3 gives "Novas
                        ' Mensagens: 3", while 1 and also 0 both give the singular "Nova
                        ' Mensagem".
                        If duvidas > 1 Then
                            FrmFiscalWeb.lblmensagem.Text = "Novas Mensagens: " & duvidas
                        Else
                            FrmFiscalWeb.lblmensagem.Text = "Nova Mensagem: " & duvidas
                        End If
                        ' Refresh repaints the label at once, because this code runs on the UI
                        ' thread and a normal repaint would wait until the method returns.
                        FrmFiscalWeb.lblmensagem.Refresh()
                        ' ContarAbertura returns 0 on any failure, so a query error shows as "Nova
                        ' Solicitação: 0" and not as an error.
                        aberturas = ContarAbertura()
                        If aberturas > 1 Then
                            FrmFiscalWeb.lblsolicitacao.Text = "Novas Solicitações: " & aberturas
                        Else
                            FrmFiscalWeb.lblsolicitacao.Text = "Nova Solicitação: " & aberturas
                        End If
                        FrmFiscalWeb.lblsolicitacao.Refresh()


                    End If
                End If
            Else
                resulta = "Configurar conexão com o banco de dados web"
            End If
            Return resulta
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts remote tb_informacoes rows for the current company (WkCodFirma) whose respondido is
    ''' still null. These are the same rows VerificaDuvidas lists and marcarcomolido removes from
    ''' the count.
    ''' </summary>
    Public Function ContarDuvidas()
        Try
            Dim ds As New DataSet
            Dim query As String = ""
            conn_internet.Open()
            query = "select count(*) from tb_informacoes where codigo_cliente=@codigo_cliente and respondido is null order by id"
            Dim cmd1 As New MySql.Data.MySqlClient.MySqlCommand(query, conn_internet)
            cmd1.Parameters.Add("@codigo_cliente", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = WkCodFirma

            ' The connection was already opened above, so this check only reopens it if something
            ' closed it in between.
            If conn_internet.State = ConnectionState.Closed Then
                conn_internet.Open()
            End If
            ' The COUNT result arrives as an Object and is converted implicitly to Integer.
            Dim i As Integer = cmd1.ExecuteScalar
            conn_internet.Close()
            Return i 'busca a quantidade de registros 

        Catch ex As Exception
            ' Any failure yields 0, which callers show as a normal count.
            conn_internet.Close()
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts remote tb_abertura rows for the current company with status "aberto".
    ''' ImportaAberturas copies exactly this set, and atualizastatusweb later moves it out of this
    ''' state.
    ''' </summary>
    Public Function ContarAbertura()
        Try
            Dim ds As New DataSet
            Dim query As String = ""
            conn_internet.Open()
            query = "SELECT count(*) FROM tb_abertura where cod_empresa = @codigo_cliente and status=@status"
            Dim cmd1 As New MySql.Data.MySqlClient.MySqlCommand(query, conn_internet)
            cmd1.Parameters.Add("@codigo_cliente", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = WkCodFirma
            cmd1.Parameters.Add("@status", MySql.Data.MySqlClient.MySqlDbType.VarChar, 30).Value = "aberto"

            If conn_internet.State = ConnectionState.Closed Then
                conn_internet.Open()
            End If
            Dim i As Integer = cmd1.ExecuteScalar
            conn_internet.Close()
            Return i 'busca a quantidade de registros 

        Catch ex As Exception
            conn_internet.Close()
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Fills GridInformacoes with the unanswered remote questions for the current company, using
    ''' the same filter as ContarDuvidas so the grid and the label agree.
    ''' </summary>
    Public Sub VerificaDuvidas()
        Try
            Dim ds_informacoes As New DataSet
            Dim query_informacoes As String = ""
            conn_internet.Open()

            query_informacoes = "select * from tb_informacoes where codigo_cliente=@codigo_cliente and respondido is null order by id"
            Dim adp_informacoes As New MySql.Data.MySqlClient.MySqlDataAdapter(query_informacoes, conn_internet)
            adp_informacoes.SelectCommand.Parameters.Add("@codigo_cliente", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = WkCodFirma
            adp_informacoes.Fill(ds_informacoes)
            ' Clearing first keeps repeated calls from stacking duplicate rows.
            FrmFiscalWeb.GridInformacoes.Rows.Clear()
            For Each DR As DataRow In ds_informacoes.Tables(0).Rows
                ' Cells are added in the order id, sent date and time, name, email, question text,
                ' so the grid's columns must be defined in that order.
                Dim LinhaGrid As New DataGridViewRow
                Dim ObjCell_id As DataGridViewCell
                ObjCell_id = New DataGridViewTextBoxCell
                ObjCell_id.Value = DR("id").ToString
                LinhaGrid.Cells.Add(ObjCell_id)
                Dim ObjCell_datas As DataGridViewCell
                ObjCell_datas = New DataGridViewTextBoxCell
                ObjCell_datas.Value = DR("data_hora_enviado").ToString
                LinhaGrid.Cells.Add(ObjCell_datas)
                Dim ObjCell_devolucao As DataGridViewCell
                ObjCell_devolucao = New DataGridViewTextBoxCell
                ObjCell_devolucao.Value = DR("nome").ToString
                LinhaGrid.Cells.Add(ObjCell_devolucao)
                Dim ObjCell_empenho As DataGridViewCell
                ObjCell_empenho = New DataGridViewTextBoxCell
                ObjCell_empenho.Value = DR("email").ToString
                LinhaGrid.Cells.Add(ObjCell_empenho)
                Dim ObjCell_senhallll As DataGridViewCell
                ObjCell_senhallll = New DataGridViewTextBoxCell
                ObjCell_senhallll.Value = DR("duvida").ToString
                LinhaGrid.Cells.Add(ObjCell_senhallll)
                FrmFiscalWeb.GridInformacoes.Rows.Add(LinhaGrid)
                ' Yields to the message loop after each row so the form stays responsive while a
                ' long list loads.
                My.Application.DoEvents()
            Next
            conn_internet.Close()
        Catch ex As Exception
            conn_internet.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Sends one message to destinatario through the SMTP account stored in the "administracao"
    ''' row. It returns "" on success, a configuration message when a setting is blank or the row is
    ''' missing, or an error text when anything throws.
    ''' </summary>
    Public Function EnviarSenha(ByVal destinatario As String, ByVal mensagem As String)
        Dim smtp_email As String = ""
        Dim senha_email As String = ""
        Dim porta_email As String = ""
        Dim smtp_sever_email As String = ""
        Dim result As String = ""
        Try
            Dim dsparam As New DataSet
            Dim dsparam_adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            dsparam_adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            dsparam_adp.Fill(dsparam)
            If dsparam.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dsparam.Tables(0).Rows(0)
                smtp_email = dr("email_email").ToString
                ' The mail password also goes through Crypt. An empty result is treated as a
                ' missing setting.
                senha_email = Crypt(dr("senha_email").ToString)
                porta_email = dr("porta_email").ToString
                ' This column is read without ToString, so a DBNull value throws on assignment and
                ' the method returns the error text.
                smtp_sever_email = dr("smtp_email")
                If smtp_email = "" Or senha_email = "" Or porta_email = "" Or smtp_sever_email = "" Then
                    result = "EMAIL - Parâmetros de configuração inválido!"
                Else 'Configurar para enviar email
                    Dim smtp1 As System.Net.Mail.SmtpClient
                    Dim mail1 As System.Net.Mail.MailMessage

                    smtp1 = New System.Net.Mail.SmtpClient()
                    mail1 = New System.Net.Mail.MailMessage()
                    mail1.Body = mensagem
                    mail1.From = New System.Net.Mail.MailAddress(smtp_email)
                    mail1.Subject = "Cadastramento Empresa - " & WkDescricaoFirma
                    mail1.To.Add(destinatario)
                    smtp1.Credentials = New System.Net.NetworkCredential(smtp_email, senha_email)
                    ' The port text is converted implicitly to Integer. A non-numeric value throws
                    ' and ends in the catch.
                    smtp1.Port = porta_email
                    smtp1.Host = smtp_sever_email
                    ' SSL is always switched on, so the server and port must accept encrypted
                    ' SMTP.
                    smtp1.EnableSsl = True
                    ' Send blocks until the server answers. If it throws, the catch returns the
                    ' error text and the Dispose calls below are skipped.
                    smtp1.Send(mail1)
                    smtp1.Dispose()
                    mail1.Dispose()
                End If
            Else
                result = "Configurar conexão com o banco de dados web"
            End If
            Return result
        Catch ex As Exception
            Return "Erro - Email não enviado!"
        End Try
    End Function
    ''' <summary>
    ''' Same steps and return values as EnviarSenha. Only the subject line differs.
    ''' </summary>
    Public Function EnviarEmail(ByVal destinatario As String, ByVal mensagem As String)
        Dim smtp_email As String = ""
        Dim senha_email As String = ""
        Dim porta_email As String = ""
        Dim smtp_sever_email As String = ""
        Dim result As String = ""
        Try
            Dim dsparam As New DataSet
            Dim dsparam_adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            dsparam_adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            dsparam_adp.Fill(dsparam)
            If dsparam.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dsparam.Tables(0).Rows(0)
                smtp_email = dr("email_email").ToString
                senha_email = Crypt(dr("senha_email").ToString)
                porta_email = dr("porta_email").ToString
                smtp_sever_email = dr("smtp_email")
                If smtp_email = "" Or senha_email = "" Or porta_email = "" Or smtp_sever_email = "" Then
                    result = "EMAIL - Parâmetros de configuração inválido!"
                Else 'Configurar para enviar email
                    Dim smtp1 As System.Net.Mail.SmtpClient
                    Dim mail1 As System.Net.Mail.MailMessage

                    smtp1 = New System.Net.Mail.SmtpClient()
                    mail1 = New System.Net.Mail.MailMessage()
                    mail1.Body = mensagem
                    mail1.From = New System.Net.Mail.MailAddress(smtp_email)
                    mail1.Subject = "Resposta Informações - " & WkDescricaoFirma
                    mail1.To.Add(destinatario)
                    smtp1.Credentials = New System.Net.NetworkCredential(smtp_email, senha_email)
                    smtp1.Port = porta_email
                    smtp1.Host = smtp_sever_email
                    smtp1.EnableSsl = True
                    smtp1.Send(mail1)
                    smtp1.Dispose()
                    mail1.Dispose()
                End If
            Else
                result = "Configurar conexão com o banco de dados web"
            End If
            Return result
        Catch ex As Exception
            Return "Erro - Email não enviado!"
        End Try
    End Function
    ''' <summary>
    ''' Marks one remote tb_informacoes row as answered by setting respondido to "S" and
    ''' data_resposta to the local clock. This drops the row from ContarDuvidas and VerificaDuvidas,
    ''' which both filter on respondido being null.
    ''' </summary>
    Public Sub marcarcomolido(ByVal id As Double)
        Dim command As MySql.Data.MySqlClient.MySqlCommand
        command = New MySql.Data.MySqlClient.MySqlCommand("", conn_internet)
        command.CommandText = "Update tb_informacoes set respondido = @respondido,data_resposta=@data_resposta where id = @id"
        command.Parameters.Add("@id", MySql.Data.MySqlClient.MySqlDbType.Double).Value = id
        command.Parameters.Add("respondido", MySql.Data.MySqlClient.MySqlDbType.VarChar, 1).Value = "S"
        command.Parameters.Add("data_resposta", MySql.Data.MySqlClient.MySqlDbType.DateTime).Value = Now
        command.Connection = conn_internet
        ' There is no Try here, so a failed update raises the exception in the caller, and the
        ' connection is left open.
        conn_internet.Open()
        command.ExecuteNonQuery()
        conn_internet.Close()
    End Sub
    ''' <summary>
    ''' Runs the whole import: copy remote rows, then attachments, then status changes. It returns
    ''' "" only when connecting, all three copies and the remote status update succeeded.
    ''' </summary>
    Public Function CarregarAberturas()
        Dim host As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim database As String = ""
        Dim porta As String = ""
        Dim result As String = ""

        Try
            Dim dsparam As New DataSet
            Dim dsparam_adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            dsparam_adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            dsparam_adp.Fill(dsparam)
            If dsparam.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dsparam.Tables(0).Rows(0)
                host = dr("host_name").ToString
                database = dr("data_base").ToString
                usuario = dr("usuario").ToString
                porta = dr("porta").ToString
                senha = Crypt(dr("senha"))
                If host = "" Or database = "" Or usuario = "" Or senha = "" Then
                    result = "Parâmetros de configuração inválido!"
                Else
                    result = ConectaInternet(host, usuario, senha, database, porta)
                    If result = "" Then
                        ' Each copy step runs only while the previous one returned "". A failed
                        ' tb_abertura copy therefore skips the partner and CNAE copies.
                        result = ImportaAberturas()
                        If result = "" Then
                            result = ImportaSocios()
                        End If
                        If result = "" Then
                            result = ImportaCnae()
                        End If
                        ' Its result is not kept, so attachment errors never reach the caller. It
                        ' must run before atualizastatus, because Importar picks local rows whose
                        ' status is still "aberto".
                        ImportaAnexos()
                        ' Runs whatever the copy results were, moving every local "aberto" row to
                        ' "em aberto".
                        atualizastatus()
                        If result = "" Then
                            ' Marks the remote rows "importado" only after a fully successful
                            ' copy. If any copy failed, the remote rows stay "aberto" and are
                            ' selected again on the next run.
                            result = atualizastatusweb()
                        End If

                    End If
                End If
            Else
                result = "Configurar conexão com o banco de dados web"
            End If
            Return result
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns "" after switching the current company's remote tb_abertura rows from "aberto" to
    ''' "importado", or "Erro" on failure. After this, ContarAbertura and the three copy queries no
    ''' longer see those rows.
    ''' </summary>
    Public Function atualizastatusweb()
        Try

            conn_internet.Open()
            Dim command_abertura As MySql.Data.MySqlClient.MySqlCommand
            command_abertura = New MySql.Data.MySqlClient.MySqlCommand("", conn_internet)
            command_abertura.CommandText = "Update tb_abertura set status = @status1 where status = @status and cod_empresa=@empresa"
            command_abertura.Parameters.Add("status", MySql.Data.MySqlClient.MySqlDbType.VarChar, 30).Value = "aberto"
            command_abertura.Parameters.Add("status1", MySql.Data.MySqlClient.MySqlDbType.VarChar, 30).Value = "importado"
            command_abertura.Parameters.Add("empresa", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = WkCodFirma
            command_abertura.Connection = conn_internet

            command_abertura.ExecuteNonQuery()
            command_abertura.Dispose()
            conn_internet.Close()
            Return ""
        Catch ex As Exception
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Renames status "aberto" to "em aberto" in the local tb_web_abertura for every company, since
    ''' there is no cod_empresa filter. There is no Try, so errors reach the caller.
    ''' </summary>
    Public Sub atualizastatus()
        Dim command_abertura As SqlClient.SqlCommand
        command_abertura = New SqlClient.SqlCommand("", conn)
        command_abertura.CommandText = "Update tb_web_abertura set status = @status1 where status = @status"
        command_abertura.Parameters.Add("status", SqlDbType.VarChar, 30).Value = "aberto"
        command_abertura.Parameters.Add("status1", SqlDbType.VarChar, 30).Value = "em aberto"
        command_abertura.Connection = conn
        conn.Open()
        command_abertura.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Sets one local tb_web_abertura row to "liberado" by id. The id is sent as BigInt, so a
    ''' fractional Double is rounded by the conversion.
    ''' </summary>
    Public Sub atualizastatus_liberado(ByVal id As Double)
        Dim command_abertura As SqlClient.SqlCommand
        command_abertura = New SqlClient.SqlCommand("", conn)
        command_abertura.CommandText = "Update tb_web_abertura set status = 'liberado' where id = @id"
        command_abertura.Parameters.Add("id", SqlDbType.BigInt).Value = id
        command_abertura.Connection = conn
        conn.Open()
        command_abertura.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Streams the current company's remote "aberto" tb_abertura rows straight into local
    ''' tb_web_abertura. It returns "" or "Erro".
    ''' </summary>
    Public Function ImportaAberturas()
        Try
            Dim abertura_cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT * FROM tb_abertura where cod_empresa = @codigo_cliente and status='aberto'", conn_internet)
            abertura_cmd.Parameters.Add("@codigo_cliente", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = WkCodFirma
            conn_internet.Open()
            Dim abertura_dr As MySql.Data.MySqlClient.MySqlDataReader = abertura_cmd.ExecuteReader()
            ' Both connections stay open together: the MySQL reader feeds rows while SqlBulkCopy
            ' writes them over conn.
            conn.Open()
            Dim Abertura_bulk As New SqlClient.SqlBulkCopy(conn)
            Abertura_bulk.DestinationTableName = "tb_web_abertura"
            ' With no column mappings set, SqlBulkCopy matches columns by position, so the remote
            ' column order must line up with the local table.
            Abertura_bulk.WriteToServer(abertura_dr)
            conn.Close()
            abertura_dr.Close()
            conn_internet.Close()
            Abertura_bulk.Close()
            Return ""
        Catch ex As Exception
            ' Rows already written before a failure remain in the local table.
            conn.Close()
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Copies the tb_socios_abertura rows whose parent tb_abertura row belongs to the current
    ''' company and is still "aberto". It must run before atualizastatusweb changes that status.
    ''' </summary>
    Public Function ImportaSocios()
        Try
            Dim abertura_cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT tb_socios_abertura.* FROM tb_socios_abertura inner join tb_abertura on tb_socios_abertura.id_abertura = tb_abertura.id where tb_abertura.cod_empresa = @codigo_cliente and tb_abertura.status='aberto'", conn_internet)
            abertura_cmd.Parameters.Add("@codigo_cliente", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = WkCodFirma
            conn_internet.Open()
            Dim abertura_dr As MySql.Data.MySqlClient.MySqlDataReader = abertura_cmd.ExecuteReader()
            conn.Open()
            Dim Abertura_bulk As New SqlClient.SqlBulkCopy(conn)
            Abertura_bulk.DestinationTableName = "tb_web_socios_abertura"
            Abertura_bulk.WriteToServer(abertura_dr)
            conn.Close()
            abertura_dr.Close()
            conn_internet.Close()
            Abertura_bulk.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as ImportaSocios, for tb_cnae_abertura into tb_web_cnae_abertura.
    ''' </summary>
    Public Function ImportaCnae()
        Dim result As String = ""
        Try
            Dim abertura_cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT tb_cnae_abertura.* FROM tb_cnae_abertura inner join tb_abertura on tb_cnae_abertura.id_abertura = tb_abertura.id where tb_abertura.cod_empresa = @codigo_cliente and tb_abertura.status='aberto'", conn_internet)
            abertura_cmd.Parameters.Add("@codigo_cliente", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = WkCodFirma
            conn_internet.Open()

            Dim abertura_dr As MySql.Data.MySqlClient.MySqlDataReader = abertura_cmd.ExecuteReader()
            conn.Open()
            Dim Abertura_bulk As New SqlClient.SqlBulkCopy(conn)
            Abertura_bulk.DestinationTableName = "tb_web_cnae_abertura"

            Abertura_bulk.WriteToServer(abertura_dr)
            conn.Close()
            abertura_dr.Close()
            conn_internet.Close()
            Abertura_bulk.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            conn_internet.Close()
            Return "Erro"

        End Try
    End Function
    ''' <summary>
    ''' Fills GridAbertura with the current company's local tb_web_abertura rows, ordered by id.
    ''' </summary>
    Public Sub VerificaAberturas()
        Try
            Dim ds_abertura_grupo As New DataSet
            Dim query_aberturagrupo As String = ""
            conn.Open()

            ' The inner join leaves out any row whose tipo_abertura has no matching codigo in
            ' tb_web_tipoabertura.
            query_aberturagrupo = "SELECT tb_web_abertura.id,tb_web_abertura.data_geracao,tb_web_tipoabertura.descricao,tb_web_abertura.cpf_cnpj,tb_web_abertura.nome_raz,tb_web_abertura.status FROM tb_web_abertura Inner Join tb_web_tipoabertura ON tb_web_abertura.tipo_abertura = tb_web_tipoabertura.codigo where tb_web_abertura.cod_empresa=@codigo_cliente order by tb_web_abertura.id"
            Dim adp_aberturagrupo As New SqlClient.SqlDataAdapter(query_aberturagrupo, conn)
            adp_aberturagrupo.SelectCommand.Parameters.Add("@codigo_cliente", SqlDbType.Int).Value = WkCodFirma
            adp_aberturagrupo.Fill(ds_abertura_grupo)
            FrmFiscalWeb.GridAbertura.Rows.Clear()
            For Each DR As DataRow In ds_abertura_grupo.Tables(0).Rows
                ' Six cells in the order id, generation date, type description, CPF/CNPJ, name,
                ' status, matching the grid's column order.
                Dim LinhaGrid As New DataGridViewRow
                Dim ObjCell_id As DataGridViewCell
                ObjCell_id = New DataGridViewTextBoxCell
                ObjCell_id.Value = DR("id").ToString
                LinhaGrid.Cells.Add(ObjCell_id)
                Dim ObjCell_datas As DataGridViewCell
                ObjCell_datas = New DataGridViewTextBoxCell
                ObjCell_datas.Value = DR("data_geracao").ToString
                LinhaGrid.Cells.Add(ObjCell_datas)
                Dim ObjCell_devolucao As DataGridViewCell
                ObjCell_devolucao = New DataGridViewTextBoxCell
                ObjCell_devolucao.Value = DR("descricao").ToString
                LinhaGrid.Cells.Add(ObjCell_devolucao)
                Dim ObjCell_empenho As DataGridViewCell
                ObjCell_empenho = New DataGridViewTextBoxCell
                ObjCell_empenho.Value = DR("cpf_cnpj").ToString
                LinhaGrid.Cells.Add(ObjCell_empenho)
                Dim ObjCell_senhallll As DataGridViewCell
                ObjCell_senhallll = New DataGridViewTextBoxCell
                ObjCell_senhallll.Value = DR("nome_raz").ToString
                LinhaGrid.Cells.Add(ObjCell_senhallll)
                Dim ObjCell_senha_sistema As DataGridViewCell
                ObjCell_senha_sistema = New DataGridViewTextBoxCell
                ObjCell_senha_sistema.Value = DR("status").ToString
                LinhaGrid.Cells.Add(ObjCell_senha_sistema)
                FrmFiscalWeb.GridAbertura.Rows.Add(LinhaGrid)
                My.Application.DoEvents()
            Next

            conn.Close()
        Catch ex As Exception
            ' Errors are swallowed. The grid keeps the rows added before the failure.
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the site column of the "notaeletronica" row in tb_configuracao_web, or "" when there
    ''' is no such row or the query fails.
    ''' </summary>
    Public Function BuscaSite()
        Try
            Dim result As String = ""
            Dim ds_eletronica As New DataSet
            Dim dsparam_adp_web As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            dsparam_adp_web.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            dsparam_adp_web.Fill(ds_eletronica)
            If ds_eletronica.Tables(0).Rows.Count > 0 Then
                Dim ds_eletronica_dr As DataRow = ds_eletronica.Tables(0).Rows(0)
                result = ds_eletronica_dr("site").ToString
            Else
                result = ""
            End If
            Return result
        Catch ex As Exception

            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the FTP address, user and password columns from the "administracao" row and hands them
    ''' to Importar, returning its message. CarregarAberturas discards that message.
    ''' </summary>
    Public Function ImportaAnexos()
        Try
            Dim result As String = ""
            Dim endereco As String = ""
            Dim usuario As String = ""
            Dim senha As String = ""
            Dim dsparam As New DataSet
            Dim dsparam_adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            dsparam_adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            dsparam_adp.Fill(dsparam)
            If dsparam.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dsparam.Tables(0).Rows(0)
                endereco = dr("end_ftp_anexo").ToString
                usuario = dr("usuario_ftp_anexo").ToString
                senha = Crypt(dr("senha_ftp_anexo"))
                ' And evaluates all three tests, and all three values must be non-empty.
                If endereco <> "" And usuario <> "" And senha <> "" Then
                    result = Importar(endereco, usuario, senha)
                Else
                    result = "Erro na configuração do servidor!"
                End If
            Else
                result = "Servidor FTP não cadastrado!"
            End If
            Return result
        Catch ex As Exception
            Return "Erro - Algum erro encontrado na execução!"
        End Try
    End Function
    ''' <summary>
    ''' For each local tb_web_abertura row still "aberto", lists the FTP folder named after its
    ''' CPF/CNPJ. It downloads each listed file, stores it in tb_web_anexos, deletes the local and
    ''' remote copies, then tries to remove the folder. It returns "" or an error message.
    ''' </summary>
    Public Function Importar(ByVal ftp As String, ByVal usuario As String, ByVal senha As String)
        Dim enderecocompleto As String = ""
        Dim removerscraiz As String = ""
        Dim responsereader As System.IO.StreamReader = Nothing
        Try
            Dim ds_anexo As New DataSet
            Dim query_anexo As String = ""
            conn.Open()
            ' There is no company filter, so attachments are fetched for every company's rows
            ' still in "aberto".
            query_anexo = "SELECT cpf_cnpj FROM tb_web_abertura where status = 'aberto'"
            Dim adp_anexo As New SqlClient.SqlDataAdapter(query_anexo, conn)
            adp_anexo.Fill(ds_anexo)
            For Each DR As DataRow In ds_anexo.Tables(0).Rows
                ' The CPF/CNPJ is appended with no separator, so the configured address must
                ' already end with a path separator.
                enderecocompleto = ftp & DR("cpf_cnpj").ToString 'ftp + cpf
                Dim request As System.Net.FtpWebRequest = System.Net.WebRequest.Create(enderecocompleto)
                request.Credentials = New System.Net.NetworkCredential(usuario, senha)
                request.Method = System.Net.WebRequestMethods.Ftp.ListDirectory
                Try
                    responsereader = New System.IO.StreamReader(request.GetResponse().GetResponseStream())
                Catch ex As WebException When TypeOf ex.Response Is FtpWebResponse AndAlso DirectCast(ex.Response, FtpWebResponse).StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable
                    ex.Response.Close()
                    Continue For 'pasta do cadastro não existe no servidor
                End Try
                ' ListDirectory returns one bare file name per line, and ReadLine returns Nothing
                ' at the end of the listing.
                Dim line As String = responsereader.ReadLine 'linha de caracteres solta capturado do reader - o nome do arquivo
                While Not line Is Nothing
                    Console.WriteLine(line)
                    Dim caminhoLocal As String = CaminhoLocalAnexo(line)
                    ' A name that would resolve outside the local attachment folder is skipped and
                    ' left on the FTP server.
                    If caminhoLocal <> "" Then
                        ' Order matters: download, store in the database, delete locally, and only
                        ' then delete on FTP. If the download or insert throws, the remote file
                        ' survives for a later run.
                        descarregarArquivo(usuario, senha, enderecocompleto & "/" & line, line)
                        anexar_arquivo_banco(caminhoLocal, line, DR("cpf_cnpj").ToString)
                        DeletaArquivoLocal(caminhoLocal) 'Deleta o arquivo baixado
                        DeletaArquivoFtp(enderecocompleto & "/" & line, usuario, senha)
                    End If
                    line = responsereader.ReadLine
                    ' Set on every line read, so the folder removal below is attempted only when
                    ' the listing returned at least one name.
                    removerscraiz = "S"
                End While
                responsereader.Close()
                responsereader = Nothing
                request = Nothing
                If removerscraiz = "S" Then
                    Dim usuario_fim As String = usuario
                    Dim senha_fim As String = senha
                    Dim enderecocompleto_fim As String = enderecocompleto
                    Dim conexao_ftp_exclui As FtpWebRequest = FtpWebRequest.Create(enderecocompleto_fim)
                    conexao_ftp_exclui.Method = WebRequestMethods.Ftp.RemoveDirectory
                    conexao_ftp_exclui.Credentials = New System.Net.NetworkCredential(usuario_fim, senha_fim)
                    Try
                        Dim resposta_ftp_exclui As FtpWebResponse = conexao_ftp_exclui.GetResponse()
                        resposta_ftp_exclui.Close()
                    Catch ex As WebException
                        'pasta ainda contém arquivos; permanece no servidor
                    End Try
                    removerscraiz = ""
                End If
            Next

            conn.Close()
            Return ""
        Catch ex As Exception
            ' The reader may still be open when an exception comes from inside the listing loop.
            If responsereader IsNot Nothing Then responsereader.Close()
            conn.Close()
            Return "Erro na importação do Anexo!"
        End Try
    End Function
    ''' <summary>
    ''' Only IOException is shown in a message box. Other exceptions, such as access denied,
    ''' propagate to Importar's outer catch.
    ''' </summary>
    Public Sub DeletaArquivoLocal(ByVal local_arquivo As String)
        Try
            System.IO.File.Delete(local_arquivo)
        Catch ex As IO.IOException
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the whole downloaded file and inserts it as one tb_web_anexos row, together with the
    ''' CPF/CNPJ and the file name.
    ''' </summary>
    Public Sub anexar_arquivo_banco(ByVal caminhoarquivo As String, ByVal nome_arquivo As String, ByVal cpfcnpj As String)
        ' Importar still holds conn open from its own query, and opening an already open
        ' SqlConnection throws. Closing it first lets the Open below succeed, but conn stays
        ' closed when control returns to Importar.
        conn.Close()
        Dim strFilePath As String
        strFilePath = caminhoarquivo
        Dim fs As System.IO.FileStream = New System.IO.FileStream(strFilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim br As System.IO.BinaryReader = New System.IO.BinaryReader(fs)
        ' The length is converted to Int32, so a file above Int32.MaxValue bytes throws
        ' OverflowException. The whole file is held in memory.
        Dim binfile As Byte() = br.ReadBytes(Convert.ToInt32(fs.Length))
        br.Close()
        fs.Close()

        Dim command_anexo As SqlClient.SqlCommand
        command_anexo = New SqlClient.SqlCommand("", conn)
        command_anexo.CommandText = "INSERT INTO tb_web_anexos(cpfcnpj,nome, arquivo) VALUES (@cpfcnpj,@nome, @arquivo)"
        command_anexo.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
        command_anexo.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome_arquivo
        command_anexo.Parameters.Add("@arquivo", SqlDbType.VarBinary).Value = binfile
        conn.Open()
        command_anexo.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Maps an FTP file name to a path inside the fixed anexoweb folder, or returns "" when it
    ''' would leave that folder. For example "nota.pdf" resolves inside the folder and is kept,
    ''' while "..\nota.pdf" resolves to the parent and is rejected. An empty name resolves to the
    ''' folder itself, whose length is not greater, so it is rejected too.
    ''' </summary>
    Private Function CaminhoLocalAnexo(ByVal arquivo As String) As String
        Dim pasta As String = System.IO.Path.GetFullPath("C:\norlevosoftware\anexoweb\")
        Dim caminho As String = System.IO.Path.GetFullPath(pasta & arquivo)
        If caminho.Length <= pasta.Length OrElse Not caminho.StartsWith(pasta, StringComparison.OrdinalIgnoreCase) Then
            Return ""
        End If
        Return caminho
    End Function
    ''' <summary>
    ''' Downloads one FTP file into the anexoweb folder under its listed name. It throws IOException
    ''' for a name CaminhoLocalAnexo rejects and has no catch, so download errors reach Importar.
    ''' </summary>
    Public Sub descarregarArquivo(username As String, password As String, ByVal endereco As String, ByVal arquivo As String)
        Dim path As String
        path = CaminhoLocalAnexo(arquivo)
        If path = "" Then
            Throw New System.IO.IOException("Nome de arquivo inválido: " & arquivo)
        End If
        ' Creating a folder that already exists does nothing, so this is safe to call for every
        ' file.
        System.IO.Directory.CreateDirectory("C:\norlevosoftware\anexoweb\")

        Dim enderecobaixar As String = endereco
        Dim ftpRequest As System.Net.FtpWebRequest = System.Net.WebRequest.Create(enderecobaixar)
        ftpRequest.Credentials = New System.Net.NetworkCredential(username, password)
        ftpRequest.KeepAlive = False
        ' Binary transfer keeps the bytes unchanged; text mode could alter line endings.
        ftpRequest.UseBinary = True
        ftpRequest.Method = System.Net.WebRequestMethods.Ftp.DownloadFile
        Using response As System.Net.FtpWebResponse = ftpRequest.GetResponse()
            Using responseStream As System.IO.Stream = response.GetResponseStream()
                ' FileMode.Create replaces any earlier file of the same name.
                Using fileStream As System.IO.FileStream = New IO.FileStream(path, IO.FileMode.Create)

                    Dim BUFFER_SIZE = 2048
                    Dim buffer(BUFFER_SIZE - 1) As Byte
                    Dim readCount = 0

                    ' Copies in blocks of at most 2048 bytes until Read returns 0. For example, a
                    ' 5000-byte file might arrive as 2048, 2048 and 904, then a final 0, whose
                    ' zero-length Write changes nothing.
                    Do
                        readCount = responseStream.Read(buffer, 0, buffer.Length)
                        fileStream.Write(buffer, 0, readCount)
                        My.Application.DoEvents()
                    Loop While (readCount <> 0)

                    responseStream.Close()
                    fileStream.Flush()
                    fileStream.Close()
                End Using
                responseStream.Close()
            End Using
            response.Close()

        End Using
    End Sub
    ''' <summary>
    ''' Deletes one file on the FTP server. Any failure is only shown in a message box, so Importar
    ''' goes on to the next file.
    ''' </summary>
    Public Sub DeletaArquivoFtp(ByVal endereco As String, ByVal usuario As String, ByVal senha As String)
        Try
            Dim enderecocompleto As String = endereco
            Dim conexao_ftp_exclui As FtpWebRequest = FtpWebRequest.Create(enderecocompleto)
            conexao_ftp_exclui.Method = WebRequestMethods.Ftp.DeleteFile
            conexao_ftp_exclui.Credentials = New System.Net.NetworkCredential(usuario, senha)
            Dim resposta_ftp_exclui As FtpWebResponse = conexao_ftp_exclui.GetResponse()
            resposta_ftp_exclui.Close()
        Catch ex As Exception
            MsgBox("Error " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the tb_web_anexos rows for the CPF/CNPJ in Param to Grid, with the binary arquivo
    ''' column hidden.
    ''' </summary>
    Public Sub AlimentaListar(ByVal Grid As DataGridView, ByVal Param As String)
        Dim ds As New DataSet
        Dim cmd As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT cpfcnpj, nome, arquivo FROM tb_web_anexos WHERE cpfcnpj = @cpfcnpj ORDER BY nome"
            cmd = New SqlClient.SqlCommand(sSQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' With an empty Param the parameter is never added, so the query fails and its
                ' message box appears. ds then has no table, and the outer catch leaves the grid
                ' unchanged.
                If Param <> "" Then
                    cmd.Parameters.Add("cpfcnpj", System.Data.SqlDbType.VarChar).Value = Param
                End If
                da = New SqlClient.SqlDataAdapter(cmd)
                ' Constraint checking is turned off so loading the rows raises no constraint
                ' errors.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message())
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            With Grid
                .RowHeadersVisible = False
                .DataSource = ds
                ' Fill names its first table "Table". Pointing DataMember at that name makes the
                ' grid show that table.
                .DataMember = ds.Tables(0).ToString()
                .Columns(0).HeaderText = "CPF/CNPJ"
                .Columns(0).Width = 100
                .Columns(1).HeaderText = "nome"
                .Columns(1).Width = 200
                .Columns(2).HeaderText = "arquivo"
                ' Column 2 holds the file bytes and is hidden; only the CPF/CNPJ and name stay
                ' visible.
                .Columns(2).Width = 10
                .Columns(2).Visible = False
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns "NÃO" when the remote cadfiscal table already has a row for cpfcnpj, and "" when the
    ''' link opened and no row was found. Otherwise it returns a configuration message,
    ''' ConectaInternet's text, or "Erro".
    ''' </summary>
    Public Function verifica_cadastro(ByVal cpfcnpj As String)
        Dim host As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim database As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim result_cadastro As String = ""
        Dim registros As Integer = 0
        Try
            Dim dsparam_web As New DataSet
            ' Uses the "notaeletronica" row of tb_configuracao_web, not the administration table
            ' the other methods read.
            Dim dsparam_adp_web As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            'Buscar conexão com a internet
            dsparam_adp_web.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            dsparam_adp_web.Fill(dsparam_web)
            If dsparam_web.Tables(0).Rows.Count > 0 Then
                Dim dr_web As DataRow = dsparam_web.Tables(0).Rows(0)
                host = dr_web("host_name").ToString
                database = dr_web("data_base").ToString
                usuario = dr_web("usuario").ToString
                porta = dr_web("porta").ToString
                senha = Crypt(dr_web("senha"))
                versao = dr_web("versao").ToString

                ' versao is required here even though its value is used only for this emptiness
                ' check.
                If host = "" Or database = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    result_cadastro = "Parâmetros de configuração inválido!"
                Else
                    result_cadastro = ConectaInternet(host, usuario, senha, database, porta)
                    If result_cadastro = "" Then
                        registros = ContarCadastro(cpfcnpj)
                    End If
                    ' For example, a count of 2 turns the result into "NÃO". A count of 0 keeps
                    ' the empty string from ConectaInternet.
                    If registros > 0 Then
                        result_cadastro = "NÃO"
                    End If
                End If
            Else
                result_cadastro = "Configurar conexão com o banco de dados web"

            End If
            If registros > 0 Then
                result_cadastro = "NÃO"
            End If
            Return result_cadastro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts remote cadfiscal rows with this CPF/CNPJ, sent as a VarChar of size 14.
    ''' </summary>
    Public Function ContarCadastro(ByVal cpfcnpj As String)
        Try
            Dim ds As New DataSet
            Dim query As String = ""
            conn_internet.Open()
            query = "select count(*) from cadfiscal where cpfcnpj=@cpfcnpj"
            Dim cmd1 As New MySql.Data.MySqlClient.MySqlCommand(query, conn_internet)
            cmd1.Parameters.Add("@cpfcnpj", MySql.Data.MySqlClient.MySqlDbType.VarChar, 14).Value = cpfcnpj

            If conn_internet.State = ConnectionState.Closed Then
                conn_internet.Open()
            End If
            Dim i As Integer = cmd1.ExecuteScalar
            conn_internet.Close()
            Return i 'busca a quantidade de registros 

        Catch ex As Exception
            conn_internet.Close()
            ' A failed query yields 0, so verifica_cadastro then reports the number as not
            ' registered.
            Return 0
        End Try
    End Function
End Class
