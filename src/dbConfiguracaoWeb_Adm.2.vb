' Edits rows of tb_configuracao_web_adm through the FrmConfiguracaoWeb_Adm text boxes, using nome
' as the key. The Move methods find a neighbouring nome in the order SQL Server gives that column
' and pass it to Carregar. Carregar clears the form with limpar and then fills it from that row.
' Gravar writes the form's values back as an insert or an update, and AlimentaGrid lists rows in a
' DataGridView. The database methods all use the shared CadSis.conn and open it only when it is
' closed, so a caller that already has it open keeps working on the same connection.
Imports System.Data.SqlClient

Public Class dbConfiguracaoWeb_Adm

    
    ''' <summary>
    ''' Counts the rows first, so an empty table leaves the form untouched. Any failure, including
    ''' one inside Carregar, closes the connection and is shown to the user.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim comm As New SqlCommand("", CadSis.conn)
            comm.CommandText = "Select count(*) from tb_configuracao_web_adm"
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim contador As Integer = comm.ExecuteScalar
            CadSis.conn.Close()

            If contador > 0 Then

                ' ExecuteScalar returns the first column of the first row, so this ordering hands
                ' Carregar the lowest nome.
                comm.CommandText = "Select nome from tb_configuracao_web_adm order by nome"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comm.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the nome just before the given one. The count handles the first row, where nothing is
    ''' smaller, by leaving the form as it is. The descending order makes ExecuteScalar return the
    ''' largest smaller value: with rows a, b and c and nome b, the count is 1 and a is loaded,
    ''' while with nome a nothing happens.
    ''' </summary>
    Public Sub MoveAnterior(nome As String)
        Try
            Dim comm As New SqlCommand("", CadSis.conn)
            ' This parameter stays on comm and is reused by the second query, which refers to
            ' @nome as well.
            comm.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
            comm.CommandText = "Select count(*) from tb_configuracao_web_adm where nome < @nome"
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim contador As Integer = comm.ExecuteScalar
            CadSis.conn.Close()
            If contador > 0 Then
                comm.CommandText = "Select nome from tb_configuracao_web_adm where nome < @nome order by nome desc"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comm.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Works like MoveAnterior in ascending order: with rows a, b and c and nome b it loads c, and
    ''' at c the count is 0, so the form keeps showing c.
    ''' </summary>
    Public Sub MoveProximo(nome As String)
        Try
            Dim comm As New SqlCommand("", CadSis.conn)
            comm.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
            comm.CommandText = "Select count(*) from tb_configuracao_web_adm where nome > @nome"
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim contador As Integer = comm.ExecuteScalar
            CadSis.conn.Close()
            If contador > 0 Then
                comm.CommandText = "Select nome from tb_configuracao_web_adm where nome > @nome order by nome"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comm.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the highest nome. An empty table leaves the form unchanged, and any failure, including
    ''' one in Carregar, closes the connection and is shown.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim comm As New SqlCommand("", CadSis.conn)
            comm.CommandText = "Select count(*) from tb_configuracao_web_adm"
            comm.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim contador As Integer = comm.ExecuteScalar
            CadSis.conn.Close()
            If contador > 0 Then
                comm.CommandText = "Select nome from tb_configuracao_web_adm Order By nome desc"
                comm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comm.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows have exactly this nome, so a caller can test whether the key exists.
    ''' The method has no As clause, so the Integer count comes back as Object. There is no Try, so
    ''' database errors go to the caller.
    ''' </summary>
    Public Function VerificaChave(nome As String)
        Dim comm As New SqlCommand("", CadSis.conn)
        comm.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        comm.CommandText = "Select count(*) from tb_configuracao_web_adm WHERE nome = @nome"
        comm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim contador As Integer = comm.ExecuteScalar
        CadSis.conn.Close()

        Return contador
    End Function
    ''' <summary>
    ''' Removes the row with this nome; a nome that matches nothing deletes zero rows without error.
    ''' Exceptions are not caught here.
    ''' </summary>
    Public Sub DeletaRegistro(nome As String)
        Dim comm As New SqlCommand("", CadSis.conn)
        comm.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        comm.CommandText = "delete from tb_configuracao_web_adm WHERE nome = @nome"
        comm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        comm.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    Public Sub Gravar(nome As String, host_name As String, database As String, porta As String, usuario As String, senha As String, versao As String, email_email As String, senha_email As String, porta_email As String, smtp_email As String, endereco_ftp As String, usuario_ftp As String, senha_ftp As String)
        Dim comm As New SqlCommand("", CadSis.conn)
        comm.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        comm.CommandText = "Select count(*) from tb_configuracao_web_adm WHERE nome = @nome"
        comm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim contador As Integer = comm.ExecuteScalar
        CadSis.conn.Close()
        If contador = 0 Then
            ' The INSERT lists no columns, so its fourteen parameters must stay in the table's
            ' column order; reordering or adding a column in the table changes where each value
            ' lands.
            comm.CommandText = "INSERT INTO tb_configuracao_web_adm VALUES (@nome,@host_name,@database,@porta,@usuario,@senha,@versao,@email_email,@senha_email,@porta_email,@smtp_email,@end_ftp_anexo,@usuario_ftp_anexo,@senha_ftp_anexo)"
        Else
            ' Every column except nome is overwritten; nome serves only as the key in the WHERE
            ' clause.
            comm.CommandText = "UPDATE tb_configuracao_web_adm SET data_base=@database,host_name=@host_name,porta=@porta,usuario=@usuario,senha=@senha,versao=@versao,email_email=@email_email,senha_email=@senha_email,porta_email=@porta_email,smtp_email=@smtp_email,end_ftp_anexo=@end_ftp_anexo,usuario_ftp_anexo=@usuario_ftp_anexo,senha_ftp_anexo=@senha_ftp_anexo WHERE nome = @nome"
        End If
        ' These parameters are added after the statement is chosen because both texts use the same
        ' names. A string longer than a parameter's declared size is cut to that size when sent,
        ' so porta keeps at most four characters.
        comm.Parameters.Add("@host_name", SqlDbType.VarChar, 200).Value = host_name
        comm.Parameters.Add("@database", SqlDbType.VarChar, 200).Value = database
        comm.Parameters.Add("@porta", SqlDbType.VarChar, 4).Value = porta
        comm.Parameters.Add("@usuario", SqlDbType.VarChar, 50).Value = usuario
        comm.Parameters.Add("@senha", SqlDbType.VarChar, 50).Value = senha
        comm.Parameters.Add("@versao", SqlDbType.VarChar, 10).Value = versao
        comm.Parameters.Add("@email_email", SqlDbType.VarChar, 50).Value = email_email
        comm.Parameters.Add("@senha_email", SqlDbType.VarChar, 30).Value = senha_email
        comm.Parameters.Add("@porta_email", SqlDbType.VarChar, 4).Value = porta_email
        comm.Parameters.Add("@smtp_email", SqlDbType.VarChar, 50).Value = smtp_email
        comm.Parameters.Add("@end_ftp_anexo", SqlDbType.VarChar, 200).Value = endereco_ftp
        comm.Parameters.Add("@usuario_ftp_anexo", SqlDbType.VarChar, 50).Value = usuario_ftp
        comm.Parameters.Add("@senha_ftp_anexo", SqlDbType.VarChar, 30).Value = senha_ftp
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        comm.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Clears the form, then copies the row for nome into it. If no row matches, Rows(0) throws;
    ''' the Move methods catch and show this, and other callers receive the exception. senha and
    ''' senha_ftp_anexo pass through CadSis.Crypt before display, while senha_email is shown as
    ''' stored.
    ''' </summary>
    Public Sub Carregar(nome As String)
        limpar()
        Dim dr As DataRow
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", CadSis.conn)
        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        ' If CadSis.conn is closed, Fill opens it and returns it to the state it found it in, so
        ' this works whether or not the caller has the connection open.
        da.Fill(ds)
        dr = ds.Tables(0).Rows(0)
        FrmConfiguracaoWeb_Adm.TxtNome.Text = dr("nome").ToString
        FrmConfiguracaoWeb_Adm.Txthost_name.Text = dr("host_name").ToString
        FrmConfiguracaoWeb_Adm.TxtDataBase.Text = dr("Data_Base").ToString
        FrmConfiguracaoWeb_Adm.TxtPorta.Text = dr("porta").ToString
        FrmConfiguracaoWeb_Adm.TxtUsuario.Text = dr("usuario").ToString
        FrmConfiguracaoWeb_Adm.TxtSenha.Text = CadSis.Crypt(dr("senha").ToString)
        FrmConfiguracaoWeb_Adm.TxtVersao.Text = dr("versao").ToString
        FrmConfiguracaoWeb_Adm.txtEmail.Text = dr("email_email").ToString
        FrmConfiguracaoWeb_Adm.txtSenhaEmail.Text = dr("senha_email").ToString
        FrmConfiguracaoWeb_Adm.txtPortaEmail.Text = dr("porta_email").ToString
        FrmConfiguracaoWeb_Adm.txtSMTPEmail.Text = dr("smtp_email").ToString
        FrmConfiguracaoWeb_Adm.txtEnderecoFTP.Text = dr("end_ftp_anexo").ToString
        FrmConfiguracaoWeb_Adm.txtUsuarioFTP.Text = dr("usuario_ftp_anexo").ToString
        FrmConfiguracaoWeb_Adm.txtSenhaFTP.Text = CadSis.Crypt(dr("senha_ftp_anexo").ToString)
    End Sub
    
    ''' <summary>
    ''' Empties every text box except TxtNome, which gets the default key administracao, so a
    ''' cleared form saves under that name.
    ''' </summary>
    Public Sub limpar()
        FrmConfiguracaoWeb_Adm.TxtNome.Text = "administracao"
        FrmConfiguracaoWeb_Adm.Txthost_name.Text = ""
        FrmConfiguracaoWeb_Adm.TxtDataBase.Text = ""
        FrmConfiguracaoWeb_Adm.TxtPorta.Text = ""
        FrmConfiguracaoWeb_Adm.TxtUsuario.Text = ""
        FrmConfiguracaoWeb_Adm.TxtSenha.Text = ""
        FrmConfiguracaoWeb_Adm.TxtVersao.Text = ""
        FrmConfiguracaoWeb_Adm.txtEmail.Text = ""
        FrmConfiguracaoWeb_Adm.txtSenhaEmail.Text = ""
        FrmConfiguracaoWeb_Adm.txtPortaEmail.Text = ""
        FrmConfiguracaoWeb_Adm.txtSMTPEmail.Text = ""
        FrmConfiguracaoWeb_Adm.txtEnderecoFTP.Text = ""
        FrmConfiguracaoWeb_Adm.txtUsuarioFTP.Text = ""
        FrmConfiguracaoWeb_Adm.txtSenhaFTP.Text = ""
    End Sub
    
    ''' <summary>
    ''' Fills grid with all rows, or only with rows whose nome contains parametro when parametro is
    ''' not empty; an empty parametro skips both the filter and the parameter.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String)
        Try
            Dim ds As New DataSet
            Dim da As SqlDataAdapter
            Dim comm As String
            If parametro = "" Then
                comm = "SELECT * FROM tb_configuracao_web_adm ORDER BY nome"
            Else
                comm = "SELECT * FROM tb_configuracao_web_adm WHERE nome LIKE @nome ORDER BY nome"
            End If
            Dim cmd As New SqlCommand(comm, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                If parametro <> "" Then
                    ' The % on each side lets LIKE match anywhere in nome, so parametro adm
                    ' becomes %adm%.
                    cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
                da = New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' Query errors are shown here and execution continues. ds then has no table, so
                ' ds.Tables(0) below throws and the outer Catch discards it, leaving the grid as
                ' it was.
                MsgBox(ex.Message)
            Finally
                ' Runs whether Fill succeeded or not, so the shared connection is closed and the
                ' command disposed in both cases.
                CadSis.conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Widths are set by position on the first three columns. A result with fewer columns
            ' throws here, and the outer Catch silently ends the method.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470
        Catch ex As Exception

        End Try
    End Sub
End Class
