''' <summary>
''' Every method shares the connection conn (Carregar uses CadSis.conn), opens it only if it is
''' closed and closes it after each statement, so each call leaves it closed. Records are shown by
''' writing into the text boxes of FrmConfiguracaoWeb through Carregar and limpar.
''' </summary>
Public Class dbConfiguracaoWeb
    ''' <summary>
    ''' Counts the rows first, so Carregar runs only when the table has at least one row.
    ''' ExecuteScalar then returns the first column of the first row, which with the ascending order
    ''' is the alphabetically smallest name. The empty Catch swallows any error, so a failure leaves
    ''' the form as it was, or cleared if Carregar fails after its call to limpar.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_configuracao_web"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                cmd.CommandText = "Select nome from tb_configuracao_web order by nome"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Finds the nearest name before the current one. With the names A, C and F and nome = F, the
    ''' count is 2 and the descending list starts with C. On the first record the count is 0 and
    ''' nothing changes.
    ''' </summary>
    Public Sub MoveAnterior(ByVal nome As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_configuracao_web where nome < @nome"
            ' The parameter stays attached to cmd, so the second query reuses the same @nome value
            ' without adding it again.
            cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                cmd.CommandText = "Select nome from tb_configuracao_web where nome < @nome order by nome desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors MoveAnterior in ascending order: from C among A, C and F it loads F. On the last
    ''' record the count is 0 and the form stays unchanged.
    ''' </summary>
    Public Sub MoveProximo(ByVal nome As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_configuracao_web where nome > @nome"
            cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar
            conn.Close()

            If qtd > 0 Then
                cmd.CommandText = "Select nome from tb_configuracao_web where nome > @nome order by nome"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The descending order makes ExecuteScalar return the largest name, which is the last record.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd3 As New SqlClient.SqlCommand("", conn)
            Dim qtd As Integer
            cmd3.CommandText = "Select count(*) from tb_configuracao_web"
            cmd3.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            qtd = cmd3.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                cmd3.CommandText = "Select nome from tb_configuracao_web Order By nome desc"
                cmd3.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd3.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows have exactly this name, so 0 means it is absent. No return type is
    ''' declared, so the count comes back as an Object holding the Integer. Errors are not caught
    ''' here and reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal nome As String)
        Dim cmd3 As New SqlClient.SqlCommand("", conn)
        Dim qtd As Integer
        cmd3.CommandText = "Select count(*) from tb_configuracao_web WHERE nome = @nome"
        cmd3.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd3.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = cmd3.ExecuteScalar
        conn.Close()
        Return qtd
    End Function
    ''' <summary>
    ''' Deletes every row with this name and does nothing when there is none. Errors propagate to
    ''' the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal nome As String)
        Dim cmd3 As New SqlClient.SqlCommand("", conn)
        cmd3.CommandText = "delete from tb_configuracao_web WHERE nome = @nome"
        cmd3.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd3.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd3.ExecuteNonQuery()
        conn.Close()
    End Sub
    Public Sub Gravar(ByVal nome As String, ByVal host_name As String, ByVal database As String, ByVal porta As String, ByVal usuario As String, ByVal senha As String, ByVal versao As String, ByVal site As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_configuracao_web WHERE nome = @nome"
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qtd As Integer = cmd.ExecuteScalar
        conn.Close()
        If qtd = 0 Then
            ' Without a column list, the values go in by position, so the table's columns must be
            ' in the order nome, host_name, data_base, porta, usuario, senha, versao, site.
            cmd.CommandText = "INSERT INTO tb_configuracao_web VALUES (@nome,@host_name,@database,@porta,@usuario,@senha,@versao,@site)"
        Else
            ' The name is the key and is never changed here. The @database value goes to the
            ' column data_base.
            cmd.CommandText = "UPDATE tb_configuracao_web SET data_base = @database,host_name = @host_name,porta=@porta,usuario=@usuario,senha=@senha,versao=@versao,site=@site WHERE nome = @nome"
        End If
        ' The declared sizes differ per field: for example, porta is four characters, enough for
        ' 1433 or 8080.
        cmd.Parameters.Add("@host_name", SqlDbType.VarChar, 200).Value = host_name
        cmd.Parameters.Add("@database", SqlDbType.VarChar, 200).Value = database
        cmd.Parameters.Add("@porta", SqlDbType.VarChar, 4).Value = porta
        cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 50).Value = usuario
        cmd.Parameters.Add("@senha", SqlDbType.VarChar, 50).Value = senha
        cmd.Parameters.Add("@versao", SqlDbType.VarChar, 10).Value = versao
        cmd.Parameters.Add("@site", SqlDbType.VarChar, 200).Value = site
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Clears the form first, then fills a DataSet with the row whose name matches exactly. Rows(0)
    ''' throws when no row matches, and that leaves the form already cleared. The navigation methods
    ''' catch this; other callers get the exception.
    ''' </summary>
    Public Sub Carregar(ByVal nome As String)
        limpar()
        Dim ds As New DataSet
        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", CadSis.conn)
        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        da.Fill(ds)
        Dim row As DataRow
        row = ds.Tables(0).Rows(0)
        FrmConfiguracaoWeb.TxtNome.Text = row("nome").ToString()
        FrmConfiguracaoWeb.Txthost_name.Text = row("host_name").ToString()
        FrmConfiguracaoWeb.TxtDataBase.Text = row("Data_Base").ToString()
        FrmConfiguracaoWeb.TxtPorta.Text = row("porta").ToString()
        FrmConfiguracaoWeb.TxtUsuario.Text = row("usuario").ToString()
        ' The stored password is passed through CadSis.Crypt before it is shown in TxtSenha.
        FrmConfiguracaoWeb.TxtSenha.Text = CadSis.Crypt(row("senha").ToString())
        FrmConfiguracaoWeb.TxtVersao.Text = row("versao").ToString()
        FrmConfiguracaoWeb.TxtSite.Text = row("site").ToString()
    End Sub
    Public Sub limpar()
        ' Resets the name to a fixed default and empties every other field, so a new record starts
        ' with that name.
        FrmConfiguracaoWeb.TxtNome.Text = "notaeletronica"
        FrmConfiguracaoWeb.Txthost_name.Text = ""
        FrmConfiguracaoWeb.TxtDataBase.Text = ""
        FrmConfiguracaoWeb.TxtPorta.Text = ""
        FrmConfiguracaoWeb.TxtUsuario.Text = ""
        FrmConfiguracaoWeb.TxtSenha.Text = ""
        FrmConfiguracaoWeb.TxtVersao.Text = ""
        FrmConfiguracaoWeb.TxtSite.Text = ""
    End Sub
    ''' <summary>
    ''' Binds the grid to all records, or, when parametro is not empty, to those whose name contains
    ''' it. The rows are ordered by name.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)
        Try
            Dim strSQL As String
            Dim ds As New DataSet

            'DEFINE A INSTRUCAO SQL
            If parametro = "" Then
                strSQL = "SELECT * FROM tb_configuracao_web ORDER BY nome"
            Else
                strSQL = "SELECT * FROM tb_configuracao_web WHERE nome LIKE @nome ORDER BY nome"
            End If
            'ESTABELECE COMANDO SQL
            Dim cmd As New SqlClient.SqlCommand(strSQL, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    ' Wraps the filter in % for a contains match: "sul" matches "zona sul 2".
                    cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
                Dim da As SqlClient.SqlDataAdapter
                da = New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch oleex As OleDb.OleDbException
                Throw New Exception("Erro BD : " + oleex.Message)
            Catch ex As Exception
                ' Other errors show a message box. The DataSet then has no tables, so ds.Tables(0)
                ' below throws and the outer empty Catch leaves the grid unchanged.
                MsgBox(ex.Message)
            Finally
                ' Runs on every path, so the connection is closed and the command disposed even
                ' after an error.
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            ' Binds to the first table that Fill created, using its name as the DataMember.
            grid.DataMember = ds.Tables(0).ToString
            ' The widths assume at least three columns in table order: the first two narrow and
            ' the third wide.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470

        Catch ex As Exception

        End Try
    End Sub
End Class
