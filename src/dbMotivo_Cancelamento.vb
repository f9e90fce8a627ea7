Public Class dbMotivo_Cancelamento

    Public Function codigoautomatico()
        Try
            ' Proposes the next code as the highest existing code plus one, so with codes 1, 2 and
            ' 5 it returns 6; any exception is caught and gives 0, which callers can tell apart
            ' from a real code.
            Dim cm As New SqlClient.SqlCommand("", conn)
            Dim codigo As Integer
            'se não exite nenhum, o codigo é 1
            cm.CommandText = "Select count(*) from tb_motivo_cancelamento"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim ct As Integer = cm.ExecuteScalar
            ' Every method opens the shared connection only when it is closed and closes it right
            ' after each query, so it is always found closed between calls.
            conn.Close()
            If ct > 0 Then
                cm.CommandText = "Select max(codigo) from tb_motivo_cancelamento"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar returns the max as Object and VB converts it for the addition, so
                ' max 5 becomes 6.
                codigo = cm.ExecuteScalar + 1
                conn.Close()
                Return codigo
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub MovePrimeiro()
        Try
            ' Counts first so an empty table loads nothing; then ExecuteScalar takes only the
            ' first row of the ascending list, which is the lowest code.
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_motivo_cancelamento"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim ct As Integer = cm.ExecuteScalar
            conn.Close()
            If ct > 0 Then
                cm.CommandText = "Select codigo from tb_motivo_cancelamento order by codigo"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Carregar is handed the scalar and fills the form; any error from it is caught
                ' below and ignored, leaving the form as Carregar left it.
                Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            ' Looks only at codes below the current one; with codes 1, 3 and 5 and current 5, the
            ' descending order makes the first row 3.
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_motivo_cancelamento where codigo < " & codigo
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim ct As Integer = cm.ExecuteScalar
            conn.Close()
            ' When the current code is already the lowest, the count is 0 and the form keeps its
            ' record.
            If ct > 0 Then
                cm.CommandText = "Select codigo from tb_motivo_cancelamento where codigo < " & codigo & " order by codigo desc"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            ' Acts only when at least one code is above the current one, and loads the lowest of
            ' those.
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_motivo_cancelamento where codigo > " & codigo
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim ct As Integer = cm.ExecuteScalar
            conn.Close()
            If ct > 0 Then
                cm.CommandText = "Select codigo from tb_motivo_cancelamento where codigo > " & codigo & " order by codigo"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub MoveUltimo()
        Try
            ' Ordering descending makes the scalar the highest code.
            Dim cm As New SqlClient.SqlCommand("", conn)
            cm.CommandText = "Select count(*) from tb_motivo_cancelamento"
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim ct As Integer = cm.ExecuteScalar
            conn.Close()
            If ct > 0 Then
                cm.CommandText = "Select codigo from tb_motivo_cancelamento Order By codigo desc"
                cm.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cm.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Function VerificaChave(ByVal codigo As Integer)
        ' Returns how many rows have this code, normally 0 or 1; there is no Try, so database
        ' errors reach the caller.
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_motivo_cancelamento WHERE codigo = " & codigo
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim ct As Integer = cm.ExecuteScalar
        conn.Close()
        Return ct
    End Function

    Public Sub DeletaRegistro(ByVal codigo As Integer)
        ' A code with no row just deletes nothing.
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "delete from tb_motivo_cancelamento WHERE codigo = " & codigo
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal observacao As String)
        ' Saves by checking whether the code exists: no row means an insert of all three fields,
        ' otherwise only descricao and observacao are updated for that code.
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_motivo_cancelamento WHERE codigo = " & codigo
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim ct As Integer = cm.ExecuteScalar
        conn.Close()
        If ct = 0 Then
            ' The INSERT has no column list, so it relies on the table's columns being codigo,
            ' descricao and observacao in that order.
            cm.CommandText = "INSERT INTO tb_motivo_cancelamento VALUES (@codigo,@descricao,@observacao)"
            cm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            cm.CommandText = "UPDATE tb_motivo_cancelamento SET descricao = @descricao,observacao = @observacao WHERE codigo = " & codigo
        End If
        ' Added after the branch because both the INSERT and the UPDATE use these two parameters.
        cm.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cm.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Carregar(ByVal codigo As Integer)
        ' Clears the form first, so if no row has this code, Rows(0) throws and the fields stay
        ' empty.
        limpar()
        Dim ds As New DataSet
        ' Fill opens and closes the connection itself when it is closed, and leaves it open when a
        ' Move method already opened it.
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_motivo_cancelamento where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        Dim dr As DataRow
        dr = ds.Tables(0).Rows(0)
        With FrmMotivo_Cancelamento
            .TxtCodigo.Text = dr.Item("codigo").ToString
            .TxtDescricao.Text = dr.Item("descricao").ToString
            .TxtObservacao.Text = dr.Item("observacao").ToString
        End With
    End Sub

    Public Sub limpar()
        ' Empties the three text boxes that Carregar fills.
        With FrmMotivo_Cancelamento
            .TxtCodigo.Text = ""
            .TxtDescricao.Text = ""
            .TxtObservacao.Text = ""
        End With
    End Sub

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        ' An empty parametro lists every row by code; otherwise parametro1 chooses between an
        ' exact code match and a description containing parametro, so "can" becomes the pattern
        ' %can%.
        Try
            Dim ds As New DataSet
            Dim Sql As String
            If parametro = "" Then
                Sql = "SELECT * FROM tb_motivo_cancelamento ORDER BY codigo"
            Else
                ' parametro1 is a String tested as a condition, so VB converts it to Boolean;
                ' "True" or "False" work, and other text throws into the outer Catch, leaving the
                ' grid unchanged.
                If parametro1 Then
                    Sql = "SELECT * FROM tb_motivo_cancelamento WHERE codigo = @codigo ORDER BY codigo"
                Else
                    Sql = "SELECT * FROM tb_motivo_cancelamento WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim cm As New SqlClient.SqlCommand(Sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        ' The string parametro is converted to Int when the command runs, so
                        ' non-numeric text fails inside Fill and is shown by the MsgBox below.
                        cm.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        cm.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlClient.SqlDataAdapter(cm)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch db As OleDb.OleDbException
                Throw New Exception("Erro BD : " & db.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs whether Fill succeeded or not, so the connection is closed and the command
                ' released on every path.
                conn.Close()
                cm.Dispose()
            End Try
            ' If Fill failed the DataSet has no tables, Tables(0) throws, and the outer Catch
            ' silently leaves the grid as it was.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' These widths assume the table has at least three columns.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470
        Catch ex As Exception
        End Try
    End Sub

End Class
