''' <summary>
''' Handles browsing, lookup, saving and deleting of tb_configuracao_web_adm rows, keyed by nome, on
''' the shared connection conn. Every query opens conn only when it is closed and closes it again
''' afterwards. Loaded rows are written straight into the FrmConfiguracaoWeb_Adm text boxes through
''' Carregar.
''' </summary>
Public Class dbConfiguracaoWeb_Adm

    ' Move pro primeiro registro
    Public Sub MovePrimeiro()
        ' The count runs first so that Carregar is reached only when at least one row exists; with
        ' an empty table the method returns and the form is left untouched. Any exception,
        ' including one raised inside Carregar, closes conn and is shown to the user.
        Try
            Dim qtd As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_configuracao_web_adm"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                ' ExecuteScalar returns only the first column of the first row, so ascending order
                ' yields the alphabetically smallest name.
                cmd.CommandText = "Select nome from tb_configuracao_web_adm order by nome"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' ExecuteScalar returns an Object, which Visual Basic converts implicitly to the
                ' String that Carregar expects.
                Me.Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    ' Move pro anterior registro
    Public Sub MoveAnterior(ByVal nome As String)
        ' A previous record exists only if some name sorts strictly before the current one; when
        ' nome is already the first, qtd is 0 and the form keeps its contents.
        Try
            Dim qtd As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_configuracao_web_adm where nome < @nome"
            ' This parameter stays in cmd.Parameters when CommandText is replaced, so the second
            ' query below reuses it without adding it again.
            cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                ' Descending order makes the first row the nearest smaller name: with names "a",
                ' "b", "c" and nome "c", the record loaded is "b".
                cmd.CommandText = "Select nome from tb_configuracao_web_adm where nome < @nome order by nome desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Me.Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    ' Move pro proximo registro
    Public Sub MoveProximo(ByVal nome As String)
        ' Mirror of MoveAnterior using names strictly greater than the current one; at the last
        ' record qtd is 0 and nothing is loaded.
        Try
            Dim qtd As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_configuracao_web_adm where nome > @nome"
            cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                ' Ascending order gives the nearest greater name: with "a", "b", "c" and nome "a",
                ' the record loaded is "b".
                cmd.CommandText = "Select nome from tb_configuracao_web_adm where nome > @nome order by nome"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Me.Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    ' Move pro ultimo registro
    Public Sub MoveUltimo()
        Try
            Dim qtd As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_configuracao_web_adm"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            qtd = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                ' Descending order puts the greatest name in the first row, which is the one
                ' ExecuteScalar returns.
                cmd.CommandText = "Select nome from tb_configuracao_web_adm Order By nome desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Me.Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns how many rows carry this nome, so 0 means the key is free. There is no Try block, so
    ''' database errors reach the caller, and because no return type is declared the count comes
    ''' back as an Object.
    ''' </summary>
    Public Function VerificaChave(ByVal nome As String)
        Dim qtd As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_configuracao_web_adm WHERE nome = @nome"
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        qtd = cmd.ExecuteScalar
        conn.Close()
        Return qtd
    End Function

    ''' <summary>
    ''' Deleting a name that does not exist affects no rows and raises no error; connection or SQL
    ''' errors propagate to the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal nome As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_configuracao_web_adm WHERE nome = @nome"
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Gravar(ByVal nome As String, _
                      ByVal host_name As String, _
                      ByVal database As String, _
                      ByVal porta As String, _
                      ByVal usuario As String, _
                      ByVal senha As String, _
                      ByVal versao As String, _
                      ByVal email_email As String, _
                      ByVal senha_email As String, _
                      ByVal porta_email As String, _
                      ByVal smtp_email As String, _
                      ByVal endereco_ftp As String, _
                      ByVal usuario_ftp As String, _
                      ByVal senha_ftp As String)

        Dim qtd As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_configuracao_web_adm WHERE nome = @nome"
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        qtd = cmd.ExecuteScalar
        conn.Close()
        ' The INSERT lists no columns, so the value order (nome, host_name, database, …
        ' senha_ftp_anexo) must follow the table's column order.
        If qtd = 0 Then
            cmd.CommandText = "INSERT INTO tb_configuracao_web_adm VALUES (@nome,@host_name,@database,@porta,@usuario,@senha,@versao,@email_email,@senha_email,@porta_email,@smtp_email,@end_ftp_anexo,@usuario_ftp_anexo,@senha_ftp_anexo)"
        Else
            ' nome is used only in the WHERE clause and is never changed by the update; the column
            ' data_base takes the @database value.
            cmd.CommandText = "UPDATE tb_configuracao_web_adm SET data_base=@database,host_name=@host_name,porta=@porta,usuario=@usuario,senha=@senha,versao=@versao,email_email=@email_email,senha_email=@senha_email,porta_email=@porta_email,smtp_email=@smtp_email,end_ftp_anexo=@end_ftp_anexo,usuario_ftp_anexo=@usuario_ftp_anexo,senha_ftp_anexo=@senha_ftp_anexo" _
                    & " WHERE nome = @nome"
        End If
        ' The parameters are added after the statement is chosen, so INSERT and UPDATE receive the
        ' same set. Each VarChar size caps what is sent; for example, porta and porta_email carry
        ' at most 4 characters.
        cmd.Parameters.Add("@host_name", SqlDbType.VarChar, 200).Value = host_name
        cmd.Parameters.Add("@database", SqlDbType.VarChar, 200).Value = database
        cmd.Parameters.Add("@porta", SqlDbType.VarChar, 4).Value = porta
        cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 50).Value = usuario
        cmd.Parameters.Add("@senha", SqlDbType.VarChar, 50).Value = senha
        cmd.Parameters.Add("@versao", SqlDbType.VarChar, 10).Value = versao
        cmd.Parameters.Add("@email_email", SqlDbType.VarChar, 50).Value = email_email
        cmd.Parameters.Add("@senha_email", SqlDbType.VarChar, 30).Value = senha_email
        cmd.Parameters.Add("@porta_email", SqlDbType.VarChar, 4).Value = porta_email
        cmd.Parameters.Add("@smtp_email", SqlDbType.VarChar, 50).Value = smtp_email
        cmd.Parameters.Add("@end_ftp_anexo", SqlDbType.VarChar, 200).Value = endereco_ftp
        cmd.Parameters.Add("@usuario_ftp_anexo", SqlDbType.VarChar, 50).Value = usuario_ftp
        cmd.Parameters.Add("@senha_ftp_anexo", SqlDbType.VarChar, 30).Value = senha_ftp

        ' conn was closed after the count, so it is reopened here for the write.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the form, then fills every box from the row whose nome matches. If there is no match,
    ''' Rows(0) throws after the form has been cleared: the Move methods catch that error, while
    ''' other callers receive it.
    ''' </summary>
    Public Sub Carregar(ByVal nome As String)
        limpar()
        Dim ds As New DataSet
        ' SqlDataAdapter.Fill opens a closed connection and closes it again itself, which is why
        ' this method has no explicit Open or Close.
        Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
        adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        adp.Fill(ds)
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        My.Forms.FrmConfiguracaoWeb_Adm.TxtNome.Text = dr("nome").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.Txthost_name.Text = dr("host_name").ToString
        ' The column is read as "Data_Base"; DataRow lookup falls back to a case-insensitive
        ' match, so it finds data_base.
        My.Forms.FrmConfiguracaoWeb_Adm.TxtDataBase.Text = dr("Data_Base").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.TxtPorta.Text = dr("porta").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.TxtUsuario.Text = dr("usuario").ToString
        ' The senha and senha_ftp_anexo values pass through Crypt before they are shown; the other
        ' columns are shown as read.
        My.Forms.FrmConfiguracaoWeb_Adm.TxtSenha.Text = Crypt(dr("senha").ToString)
        My.Forms.FrmConfiguracaoWeb_Adm.TxtVersao.Text = dr("versao").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.txtEmail.Text = dr("email_email").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.txtSenhaEmail.Text = dr("senha_email").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.txtPortaEmail.Text = dr("porta_email").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.txtSMTPEmail.Text = dr("smtp_email").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.txtEnderecoFTP.Text = dr("end_ftp_anexo").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.txtUsuarioFTP.Text = dr("usuario_ftp_anexo").ToString
        My.Forms.FrmConfiguracaoWeb_Adm.txtSenhaFTP.Text = Crypt(dr("senha_ftp_anexo").ToString)
    End Sub

    Public Sub limpar()
        ' The name box is reset to "administracao" rather than left empty, so a freshly cleared
        ' form already holds that value as the key that Gravar would use.
        My.Forms.FrmConfiguracaoWeb_Adm.TxtNome.Text = "administracao"
        My.Forms.FrmConfiguracaoWeb_Adm.Txthost_name.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.TxtDataBase.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.TxtPorta.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.TxtUsuario.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.TxtSenha.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.TxtVersao.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.txtEmail.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.txtSenhaEmail.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.txtPortaEmail.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.txtSMTPEmail.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.txtEnderecoFTP.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.txtUsuarioFTP.Text = ""
        My.Forms.FrmConfiguracaoWeb_Adm.txtSenhaFTP.Text = ""
    End Sub

    ''' <summary>
    ''' Binds the grid to every row, or, when parametro is not empty, only to rows whose nome
    ''' contains parametro.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)
        Try
            Dim ds As New DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT * FROM tb_configuracao_web_adm ORDER BY nome"
            Else
                sql = "SELECT * FROM tb_configuracao_web_adm WHERE nome LIKE @nome ORDER BY nome"
            End If

            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If Not parametro = "" Then
                    ' The % wrapping turns LIKE into a substring match, so parametro "adm" becomes
                    ' "%adm%".
                    cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
                Dim adp As New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                adp.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            ' If the inner Try showed an error, ds has no tables, so ds.Tables(0) throws and the
            ' empty outer Catch ends the method with the grid bound to an empty DataSet.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Widths are in pixels and apply to the first three columns in table order; the
            ' remaining columns keep their default widths.
            grid.Columns.Item(0).Width = 50
            grid.Columns.Item(1).Width = 50
            grid.Columns.Item(2).Width = 470

        Catch ex As Exception
        End Try
    End Sub

End Class
