' Browses and maintains the rows of tb_configuracao_web, keyed by nome, and shows the current row
' in the text boxes of FrmConfiguracaoWeb. The Move methods count the qualifying rows on the
' shared connection conn, fetch the neighbouring nome in sort order and hand it to Carregar.
' Carregar clears the form through limpar and then fills it from the matching row. Gravar inserts
' or updates depending on whether nome exists, and AlimentaGrid binds all rows, or a filtered set,
' to a grid. Most methods open conn only when it is closed and close it after each statement.
Imports System.Data.SqlClient

Public Class dbConfiguracaoWeb
    ''' <summary>
    ''' The count guard means an empty table leaves the form untouched instead of passing Nothing to
    ''' Carregar. Any error, including one raised by Carregar, is swallowed silently.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_configuracao_web"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achados As Integer = CInt(cmd.ExecuteScalar())
            conn.Close()
            If achados > 0 Then
                cmd.CommandText = "Select nome from tb_configuracao_web order by nome"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar returns the first column of the first row, so the ascending sort
                ' yields the alphabetically smallest nome.
                Carregar(cmd.ExecuteScalar())
                conn.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub
    Public Sub MoveAnterior(ByVal nome As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
            cmd.CommandText = "Select count(*) from tb_configuracao_web where nome < @nome"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achados As Integer = CInt(cmd.ExecuteScalar())
            conn.Close()
            If achados > 0 Then
                ' The descending order makes the first row the nearest predecessor. For example,
                ' with names a, b and c and current c, the query returns b then a, so b is loaded.
                cmd.CommandText = "Select nome from tb_configuracao_web where nome < @nome order by nome desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar())
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This mirrors MoveAnterior. With names a, b and c and current a, the ascending query over
    ''' nome &gt; a returns b first, so b is loaded. At the last row nothing changes.
    ''' </summary>
    Public Sub MoveProximo(ByVal nome As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
            cmd.CommandText = "Select count(*) from tb_configuracao_web where nome > @nome"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achados As Integer = CInt(cmd.ExecuteScalar())
            conn.Close()
            If achados > 0 Then
                cmd.CommandText = "Select nome from tb_configuracao_web where nome > @nome order by nome"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar())
                conn.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The count guard means an empty table leaves the form untouched instead of passing Nothing to
    ''' Carregar. Any error, including one raised by Carregar, is swallowed silently.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_configuracao_web"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achados As Integer = CInt(cmd.ExecuteScalar())
            conn.Close()
            If achados > 0 Then
                ' The descending order puts the largest nome first, so this loads the last record.
                cmd.CommandText = "Select nome from tb_configuracao_web Order By nome desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar())
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the number of rows whose nome equals the argument, which is 0 when it is absent.
    ''' Unlike the Move methods, errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal nome As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_configuracao_web WHERE nome = @nome"
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achados As Integer = CInt(cmd.ExecuteScalar())
        conn.Close()
        Return achados
    End Function

    ''' <summary>
    ''' Removes every row whose nome matches exactly. A missing nome is not an error, because
    ''' ExecuteNonQuery just affects zero rows.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal nome As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_configuracao_web WHERE nome = @nome"
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Gravar(ByVal nome As String, ByVal host_name As String, ByVal database As String, ByVal porta As String, ByVal usuario As String, ByVal senha As String, ByVal versao As String, ByVal site As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_configuracao_web WHERE nome = @nome"
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achados As Integer = CInt(cmd.ExecuteScalar())
        conn.Close()
        If achados = 0 Then
            ' The INSERT lists no columns, so the values map by position onto the table's column
            ' order.
            cmd.CommandText = "INSERT INTO tb_configuracao_web VALUES (@nome,@host_name,@database,@porta,@usuario,@senha,@versao,@site)"
        Else
            ' The database value goes to the column data_base, while every other column matches
            ' its parameter name.
            cmd.CommandText = "UPDATE tb_configuracao_web SET data_base = @database,host_name = @host_name,porta=@porta,usuario=@usuario,senha=@senha,versao=@versao,site=@site WHERE nome = @nome"
        End If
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
    ''' Because limpar runs first, a failed lookup leaves the form cleared, with nome showing its
    ''' default value.
    ''' </summary>
    Public Sub Carregar(ByVal nome As String)
        Dim ds As New DataSet
        limpar()
        Dim da As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        da.Fill(ds)
        Dim dr As DataRow
        ' Rows(0) throws when no row matches. Inside the Move methods that exception is caught and
        ' ignored.
        dr = ds.Tables(0).Rows(0)
        FrmConfiguracaoWeb.TxtNome.Text = dr.Item("nome").ToString()
        FrmConfiguracaoWeb.Txthost_name.Text = dr.Item("host_name").ToString()
        FrmConfiguracaoWeb.TxtDataBase.Text = dr.Item("Data_Base").ToString()
        FrmConfiguracaoWeb.TxtPorta.Text = dr.Item("porta").ToString()
        FrmConfiguracaoWeb.TxtUsuario.Text = dr.Item("usuario").ToString()
        ' The stored senha is passed through Crypt before it is displayed.
        FrmConfiguracaoWeb.TxtSenha.Text = Crypt(dr.Item("senha").ToString())
        FrmConfiguracaoWeb.TxtVersao.Text = dr.Item("versao").ToString()
        FrmConfiguracaoWeb.TxtSite.Text = dr.Item("site").ToString()

    End Sub

    Public Sub limpar()
        ' Clearing leaves nome preset to notaeletronica, while every other box becomes empty.
        FrmConfiguracaoWeb.TxtNome.Text = "notaeletronica"
        FrmConfiguracaoWeb.Txthost_name.Text = ""
        FrmConfiguracaoWeb.TxtDataBase.Text = ""
        FrmConfiguracaoWeb.TxtPorta.Text = ""
        FrmConfiguracaoWeb.TxtUsuario.Text = ""
        FrmConfiguracaoWeb.TxtSenha.Text = ""
        FrmConfiguracaoWeb.TxtVersao.Text = ""
        FrmConfiguracaoWeb.TxtSite.Text = ""
    End Sub

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String
            ' An empty parametro lists every row. Any other value switches to a LIKE filter.
            If parametro = "" Then strsql = "SELECT * FROM tb_configuracao_web ORDER BY nome" Else strsql = "SELECT * FROM tb_configuracao_web WHERE nome LIKE @nome ORDER BY nome"
            Dim cmd As New SqlCommand(strsql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' The filter is wrapped in wildcards for a substring match, so web becomes %web%
                ' and matches any nome containing web.
                If parametro <> "" Then cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                Dim da As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As System.Data.OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & ex.Message)
            Catch ex As System.Exception
                ' After the message box, execution falls through to bind the DataSet. If it has no
                ' table, ds.Tables(0) throws and the outer Catch ignores the error.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            ' DataMember is set to the table's name, which is the name the adapter gave it during
            ' Fill.
            grid.DataMember = ds.Tables(0).ToString
            ' The widths index the first three grid columns, so the table must have at least three
            ' columns. Otherwise the error is swallowed by the outer Catch.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470
        Catch ex As Exception

        End Try
    End Sub


End Class
