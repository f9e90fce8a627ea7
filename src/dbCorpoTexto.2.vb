' Manages rows of the tb_corpotexto table and shows them on FrmEditorCorpoTexto. The four Move
' methods first count candidate rows, then use ExecuteScalar to read the id from the first row of
' an ordered query. Carregar then loads that row into the editor form. Gravar inserts or updates a
' row matched by tipo, not by id. Every method shares the connection conn, opens it only when it
' is closed, and closes it again before returning.
Imports System.Data.SqlClient
Public Class dbCorpoTexto

    ''' <summary>
    ''' The count guard keeps Carregar from being called when the table is empty. ExecuteScalar
    ''' returns the first row's id, so ascending order yields the smallest id. On any error the
    ''' connection is closed and the message is shown.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim conta As Integer
            cmd.CommandText = "Select count(*) from tb_corpotexto"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            conta = cmd.ExecuteScalar
            conn.Close()
            If conta > 0 Then
                cmd.CommandText = "Select id from tb_corpotexto order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This reads the largest id below the current one. For example, with ids 3, 7 and 9 and a
    ''' current id of 9, the descending query returns 7. If no lower id exists, the form is left as
    ''' it is.
    ''' </summary>
    Public Sub MoveAnterior(ByVal id As Integer)
        Try


            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim conta As Integer
            cmd.CommandText = "Select count(*) from tb_corpotexto where id < " & id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            conta = cmd.ExecuteScalar
            conn.Close()
            If conta > 0 Then
                cmd.CommandText = "Select id from tb_corpotexto where id < " & id & " order by id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' This reads the smallest id above the current one. For example, with ids 3, 7 and 9 and a
    ''' current id of 3, it returns 7. At the last row the count is zero and nothing is loaded.
    ''' </summary>
    Public Sub MoveProximo(ByVal id As Integer)
        Try

            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim conta As Integer
            cmd.CommandText = "Select count(*) from tb_corpotexto where id > " & id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            conta = cmd.ExecuteScalar
            conn.Close()
            If conta > 0 Then
                cmd.CommandText = "Select id from tb_corpotexto where id > " & id & " order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Descending order puts the largest id first, and that row is the one loaded.
    ''' </summary>
    Public Sub MoveUltimo()
        Try

            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim conta As Integer
            cmd.CommandText = "Select count(*) from tb_corpotexto"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            conta = cmd.ExecuteScalar
            conn.Close()
            If conta > 0 Then
                cmd.CommandText = "Select id from tb_corpotexto Order By id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows whose tipo matches, with Nothing treated as an empty string. The
    ''' Finally block closes the connection even when the query throws, and the exception still
    ''' reaches the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal tipo As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim conta As Integer
        cmd.CommandText = "Select count(*) from tb_corpotexto WHERE tipo = @tipo"
        cmd.Parameters.AddWithValue("@tipo", If(tipo, ""))
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            conta = cmd.ExecuteScalar
        Finally
            conn.Close()
        End Try
        Return conta
    End Function

    ''' <summary>
    ''' Has no handler, so errors go to the caller. An id that matches no row deletes nothing and
    ''' raises no error.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal id As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_corpotexto WHERE id = " & id
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Counts the rows with the given tipo. If none exist, a new row is inserted. Otherwise every
    ''' row with that tipo is updated, so tipo acts as the key here, not id.
    ''' </summary>
    Public Sub Gravar(ByVal id As String, ByVal tipo As String, ByVal observacao As String,
                      ByVal texto As String, ByVal titulo_rel As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim conta As Integer
        cmd.CommandText = "Select count(*) from tb_corpotexto WHERE tipo = @tipo"
        cmd.Parameters.AddWithValue("@tipo", If(tipo, ""))
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        conta = cmd.ExecuteScalar
        conn.Close()
        ' The count query's @tipo is cleared so that the branch below can add it again without a
        ' duplicate parameter.
        cmd.Parameters.Clear()

        If conta = 0 Then
            cmd.CommandText = "INSERT INTO tb_corpotexto(tipo,observacao,texto,usuario,inclusao,titulo_rel) " _
                            & "VALUES (@tipo,@observacao,@texto,@usuario,@inclusao,@titulo_rel)"

            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = If(tipo, "")

        Else
            cmd.CommandText = "UPDATE tb_corpotexto SET observacao = @observacao,texto=@texto,usuario=@usuario," _
                            & "inclusao=@inclusao,titulo_rel=@titulo_rel WHERE tipo = @tipo"
            cmd.Parameters.AddWithValue("@tipo", If(tipo, ""))
        End If
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 50).Value = observacao
        cmd.Parameters.Add("@texto", SqlDbType.VarChar).Value = texto
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        ' inclusao is set to the current local time on every save, including updates.
        cmd.Parameters.Add("@inclusao", SqlDbType.DateTime).Value = Now
        ' An empty title is stored as NULL, not as an empty string.
        If titulo_rel = "" Then
            cmd.Parameters.Add("@titulo_rel", SqlDbType.VarChar, 255).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@titulo_rel", SqlDbType.VarChar, 255).Value = titulo_rel
        End If
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Clears the editor and then fills it with the row for this id. Rows(0) throws when no row
    ''' matches. The Move methods pass only ids they have just read from the table.
    ''' </summary>
    Public Sub Carregar(ByVal id As Integer)
        FrmEditorCorpoTexto.Limpar()

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_corpotexto where id = @id", conn)
        da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
        da.Fill(ds)
        Dim reg As DataRow
        reg = ds.Tables(0).Rows(0)

        FrmEditorCorpoTexto.TxtId.Text = reg("id").ToString

        FrmEditorCorpoTexto.CmbTipo.Text = reg("tipo").ToString
        FrmEditorCorpoTexto.TxtObservacao.Text = reg("observacao").ToString
        FrmEditorCorpoTexto.textoRTxt.Text = reg("texto").ToString

        ' The raw texto goes into textoRTxt above, and the same string is also passed to
        ' HTMLtoRTF.
        FrmEditorCorpoTexto.HTMLtoRTF(reg("texto").ToString)

    End Sub

    ''' <summary>
    ''' Clears FrmCorpoTexto, which is a different form from the FrmEditorCorpoTexto that Carregar
    ''' fills.
    ''' </summary>
    Public Sub limpar()
        FrmCorpoTexto.TxtId.Text = ""

        FrmCorpoTexto.CmbTipo.Text = ""
        FrmCorpoTexto.TxtObservacao.Text = ""
        FrmCorpoTexto.TxtTexto.Text = ""
        FrmCorpoTexto.TxtTitulo.Text = ""
    End Sub

    ''' <summary>
    ''' Returns a DataSet with the id and tipo of every row. The data adapter opens the closed
    ''' connection for the fill and closes it again.
    ''' </summary>
    Public Function AlimentaCmbTipo()
        Dim DaCmb As New SqlClient.SqlDataAdapter("SELECT id, tipo AS tipo FROM tb_corpotexto", conn)
        Dim DsCmb As New DataSet
        DaCmb.Fill(DsCmb)
        Return DsCmb
    End Function

    ''' <summary>
    ''' An id of 0 lists every row sorted by tipo. Any other id lists only that row. If the query
    ''' fails, the empty DataSet is returned and no message is shown.
    ''' </summary>
    Public Function AlimentaGrid(ByVal id As Integer)
        Dim Ds As New DataSet
        Dim Sql As String
        If id <> 0 Then
            Sql = "SELECT id, tipo, observacao, texto,titulo_rel FROM tb_corpotexto " _
            & "WHERE id = " & id _
            & " ORDER BY tipo ASC"
        Else
            Sql = "SELECT id, tipo, observacao, texto,titulo_rel FROM tb_corpotexto " _
                & "ORDER by tipo ASC"
        End If
        Dim Cmd As New SqlClient.SqlCommand(Sql, conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim Da As New SqlClient.SqlDataAdapter(Cmd)
            Da.Fill(Ds)
            Return Ds
        Catch ex As Exception
            Return Ds
        Finally
            conn.Close()
        End Try
    End Function
End Class
