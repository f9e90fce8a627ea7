Imports System.Data.SqlClient
''' <summary>
''' Backs the text-template editor for tb_corpotexto: record navigation, loading into
''' FrmEditorCorpoTexto, saving, deleting, and data for the type combo and the grid. The four Move
''' methods first count candidate rows and only then fetch one id with ExecuteScalar, which returns
''' the first column of the first row, so the sort order decides which neighbour is picked. The
''' chosen id goes to Carregar, which fills the editor controls. Gravar treats tipo, not id, as the
''' key: it inserts when no row has that tipo and otherwise updates the matching rows. All commands
''' run on CadSis.conn, which is opened just before use and closed after.
''' </summary>
Public Class dbCorpoTexto
    ''' <summary>
    ''' Loads the lowest id. The count runs first because an empty table makes ExecuteScalar return
    ''' Nothing, CInt turns that into 0, and Carregar(0) would then fail. An error from either step
    ''' closes the connection and is shown.
    ''' </summary>
    Sub MovePrimeiro()
        Try 'Verifica se há registros cadastrados 
            Dim sqlComm As New SqlCommand("", CadSis.conn)
            sqlComm.CommandText = "Select count(*) from tb_corpotexto"
            sqlComm.Connection = CadSis.conn
            If conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim campo As Integer = CInt(sqlComm.ExecuteScalar)
            CadSis.conn.Close()
            'causava erro ao alterar registro, verificar se existe registro cadastrado 
            If campo > 0 Then
                ' Ascending order puts the smallest id in the first row, so ids 4, 9 and 15 load
                ' 4.
                sqlComm.CommandText = "Select id from tb_corpotexto order by id"
                sqlComm.Connection = CadSis.conn
                If conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(CInt(sqlComm.ExecuteScalar))
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Steps back from id. With ids 4, 9 and 15 and id 9, the count of ids below 9 is 1 and the
    ''' descending query's first row is 4. From 4 the count is 0, so nothing changes.
    ''' </summary>
    Sub MoveAnterior(ByVal id As Integer)
        Try
            Dim sqlComm As New SqlCommand("", CadSis.conn)
            sqlComm.CommandText = "Select count(*) from tb_corpotexto where id < " & id
            sqlComm.Connection = CadSis.conn
            If conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim total As Integer = CInt(sqlComm.ExecuteScalar)
            CadSis.conn.Close()
            If total > 0 Then
                sqlComm.CommandText = "Select id from tb_corpotexto where id < " & id & " order by id desc"
                sqlComm.Connection = CadSis.conn
                If conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(CInt(sqlComm.ExecuteScalar))
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Steps forward only when some id is greater than id. At the last record the count is 0 and
    ''' the editor keeps its current contents.
    ''' </summary>
    Sub MoveProximo(ByVal id As Integer)
        Try
            Dim sqlComm As New SqlCommand("", CadSis.conn)
            sqlComm.CommandText = "Select count(*) from tb_corpotexto where id > " & id
            sqlComm.Connection = CadSis.conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim total As Integer = CInt(sqlComm.ExecuteScalar)
            CadSis.conn.Close()
            If total > 0 Then
                sqlComm.CommandText = "Select id from tb_corpotexto where id > " & id & " order by id"
                sqlComm.Connection = CadSis.conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CInt(sqlComm.ExecuteScalar))
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same guard as MovePrimeiro, but descending order puts the largest id first, so ids
    ''' 4, 9 and 15 load 15.
    ''' </summary>
    Sub MoveUltimo()
        Try 'Verifica se há registros cadastrados 
            Dim sqlComm As New SqlCommand("", CadSis.conn)
            sqlComm.CommandText = "Select count(*) from tb_corpotexto"
            sqlComm.Connection = CadSis.conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim campo As Integer = CInt(sqlComm.ExecuteScalar)
            CadSis.conn.Close()
            'causava erro ao alterar registro, verificar se existe registro cadastrado 
            If campo > 0 Then
                sqlComm.CommandText = "Select id from tb_corpotexto Order By id desc"
                sqlComm.Connection = CadSis.conn
                If conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(CInt(sqlComm.ExecuteScalar))
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many templates already use tipo, comparing a Nothing tipo as an empty string. It
    ''' has no Try, so a database error reaches the caller.
    ''' </summary>
    Function VerificaChave(ByVal tipo As String)
        Dim sqlComm As New SqlCommand("", CadSis.conn)
        sqlComm.CommandText = "Select count(*) from tb_corpotexto WHERE tipo = @tipo_chave"
        sqlComm.Parameters.Add("@tipo_chave", SqlDbType.VarChar).Value = If(tipo, "")
        sqlComm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim total As Integer = sqlComm.ExecuteScalar
        CadSis.conn.Close()
        Return total
    End Function
    ''' <summary>
    ''' id is joined into the command text as an Integer. If no row matches, nothing is deleted and
    ''' no error is raised; exceptions go to the caller.
    ''' </summary>
    Sub DeletaRegistro(ByVal id As Integer)
        Dim sqlComm As New SqlCommand("", CadSis.conn)
        sqlComm.CommandText = "delete from tb_corpotexto WHERE id = " & id
        sqlComm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        sqlComm.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Chooses insert or update from the count of rows with the same tipo. A changed tipo therefore
    ''' creates a new row instead of renaming the loaded one.
    ''' </summary>
    Sub Gravar(ByVal id As String, ByVal tipo As String, ByVal observacao As String, ByVal texto As String, ByVal titulo_rel As String)
        Dim sqlComm As New SqlCommand("", CadSis.conn)
        sqlComm.CommandText = "Select count(*) from tb_corpotexto WHERE tipo = @tipo_chave"
        sqlComm.Parameters.Add("@tipo_chave", SqlDbType.VarChar).Value = If(tipo, "")
        sqlComm.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim total As Integer = sqlComm.ExecuteScalar
        CadSis.conn.Close()
        ' @tipo_chave stays on the command in both branches. The INSERT does not reference it,
        ' while the UPDATE uses it in its WHERE.
        If total = 0 Then
            sqlComm.CommandText = "INSERT INTO tb_corpotexto(tipo,observacao,texto,usuario,inclusao,titulo_rel) VALUES (@tipo,@observacao,@texto,@usuario,@inclusao,@titulo_rel)"
            sqlComm.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
        Else
            sqlComm.CommandText = "UPDATE tb_corpotexto SET observacao = @observacao,texto=@texto,usuario=@usuario,inclusao=@inclusao,titulo_rel=@titulo_rel WHERE tipo = @tipo_chave"
        End If
        sqlComm.Parameters.Add("@observacao", SqlDbType.VarChar, 50).Value = observacao
        sqlComm.Parameters.Add("@texto", SqlDbType.VarChar).Value = texto
        ' Every save, insert or update, stamps the current user code and the local time, replacing
        ' the previous usuario and inclusao.
        sqlComm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        sqlComm.Parameters.Add("@inclusao", SqlDbType.DateTime).Value = Now
        ' VB's string = treats Nothing as equal to "", so both an empty and a missing title are
        ' stored as NULL.
        If titulo_rel = "" Then
            sqlComm.Parameters.Add("@titulo_rel", SqlDbType.VarChar, 255).Value = DBNull.Value
        Else
            sqlComm.Parameters.Add("@titulo_rel", SqlDbType.VarChar, 255).Value = titulo_rel
        End If
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        sqlComm.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Clears the editor first so no field from the previous record lingers. A missing id makes
    ''' Rows(0) throw, and with no Catch here the exception goes to the caller; the Move methods
    ''' show it.
    ''' </summary>
    Sub Carregar(ByVal id As Integer)
        FrmEditorCorpoTexto.Limpar()
        Dim dsDados As New DataSet
        Dim daDados As New SqlDataAdapter("Select * from tb_corpotexto where id = @id", CadSis.conn)
        daDados.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
        daDados.Fill(dsDados)
        Dim drTemp As DataRow
        drTemp = dsDados.Tables(0).Rows(0)
        FrmEditorCorpoTexto.TxtId.Text = drTemp("id").ToString
        FrmEditorCorpoTexto.CmbTipo.Text = drTemp("tipo").ToString
        FrmEditorCorpoTexto.TxtObservacao.Text = drTemp("observacao").ToString
        ' The stored text goes into textoRTxt unchanged and is also passed to HTMLtoRTF on the
        ' same form.
        FrmEditorCorpoTexto.textoRTxt.Text = drTemp("texto").ToString
        FrmEditorCorpoTexto.HTMLtoRTF(drTemp("texto").ToString)
    End Sub
    ''' <summary>
    ''' Clears FrmCorpoTexto, a different form from the FrmEditorCorpoTexto that Carregar fills.
    ''' </summary>
    Sub limpar()
        FrmCorpoTexto.TxtId.Text = ""
        FrmCorpoTexto.CmbTipo.Text = ""
        FrmCorpoTexto.TxtObservacao.Text = ""
        FrmCorpoTexto.TxtTexto.Text = ""
        FrmCorpoTexto.TxtTitulo.Text = ""
    End Sub
    ''' <summary>
    ''' Returns a DataSet, not a table, holding every id and tipo in no set order. Fill opens and
    ''' closes the connection itself when it starts closed.
    ''' </summary>
    Function AlimentaCmbTipo()
        Dim daDados As New SqlDataAdapter("SELECT id, tipo AS tipo FROM tb_corpotexto", CadSis.conn)
        Dim dsDados As New DataSet
        daDados.Fill(dsDados)
        Return dsDados
    End Function
    ''' <summary>
    ''' An id of 0 selects all templates sorted by tipo, and any other id narrows the same columns
    ''' to that one row. If the query fails, the empty DataSet is returned, so the caller gets no
    ''' tables instead of an exception.
    ''' </summary>
    Function AlimentaGrid(ByVal id As Integer)
        Dim dsDados As New DataSet
        Dim sSql As String
        If id <> 0 Then
            sSql = "SELECT id, tipo, observacao, texto,titulo_rel FROM tb_corpotexto WHERE id = " & id & " ORDER BY tipo ASC"
        Else
            sSql = "SELECT id, tipo, observacao, texto,titulo_rel FROM tb_corpotexto ORDER by tipo ASC"
        End If
        Dim sqlComm As New SqlCommand(sSql, CadSis.conn)
        Try
            If conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim daDados As New SqlDataAdapter(sqlComm)
            daDados.Fill(dsDados)
            Return dsDados
        Catch ex As Exception
            Return dsDados
        Finally
            CadSis.conn.Close()
        End Try
    End Function
End Class
