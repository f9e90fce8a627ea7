Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data

''' <summary>
''' Data access for tb_tipoisencao that works through the shared connection conn and writes straight
''' into the FrmTipoIsencao form's controls. Each query opens conn only when it is closed and closes
''' it again afterwards, so the methods do not depend on one another's connection state.
''' </summary>
Public Class dbTipoIsencao
    ''' <summary>
    ''' The next code is taken from max(codigo) over the whole table, not per subsystem. For
    ''' example, codes 1, 2 and 5 give 6, and an empty table gives 1. Any exception returns 0, so a
    ''' caller can read 0 as "no code available".
    ''' </summary>
    Function codigoautomatico()
        Dim cod As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_tipoisencao"
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim reg As Integer = cmd.ExecuteScalar
            conn.Close()

            ' The row count is checked first because max(codigo) over an empty table yields NULL,
            ' and adding 1 to it would not give a usable code.
            If reg > 0 Then
                cmd.CommandText = "Select max(codigo) from tb_tipoisencao"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                cod = cmd.ExecuteScalar + 1
                conn.Close()
                Return cod
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Sub MovePrimeiro()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_tipoisencao"
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim reg As Integer = cmd.ExecuteScalar
            conn.Close()

            If reg > 0 Then
                cmd.CommandText = "Select codigo from tb_tipoisencao order by codigo"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim cod As Integer = cmd.ExecuteScalar
                cmd.CommandText = "Select codigo_sistema from tb_tipoisencao where codigo = @codigo"
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = cod
                Carregar(cod, cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub MoveAnterior(codigo As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_tipoisencao where codigo < " & codigo
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim reg As Integer = cmd.ExecuteScalar
            conn.Close()

            If reg > 0 Then
                cmd.CommandText = "Select codigo from tb_tipoisencao where codigo < " & codigo & " order by codigo desc"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim cod As Integer = cmd.ExecuteScalar
                cmd.CommandText = "Select codigo_sistema from tb_tipoisencao where codigo = @codigo"
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = cod
                Carregar(cod, cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub MoveProximo(codigo As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_tipoisencao where codigo > " & codigo
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim reg As Integer = cmd.ExecuteScalar
            conn.Close()

            If reg > 0 Then
                cmd.CommandText = "Select codigo from tb_tipoisencao where codigo > " & codigo & " order by codigo"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim cod As Integer = cmd.ExecuteScalar
                cmd.CommandText = "Select codigo_sistema from tb_tipoisencao where codigo = @codigo"
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = cod
                Carregar(cod, cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub MoveUltimo()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_tipoisencao"
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim reg As Integer = cmd.ExecuteScalar
            conn.Close()

            If reg > 0 Then
                cmd.CommandText = "Select codigo from tb_tipoisencao Order By codigo desc"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim cod As Integer = cmd.ExecuteScalar
                cmd.CommandText = "Select codigo_sistema from tb_tipoisencao where codigo = @codigo"
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = cod
                Carregar(cod, cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns how many rows hold this codigo together with this codigo_sistema. A record is
    ''' identified by the pair, so 0 means the pair is new and 1 or more means it already exists.
    ''' </summary>
    Function VerificaChave(ByVal codigo As Integer, sistema As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_tipoisencao WHERE codigo = " & codigo & " and codigo_sistema = " & sistema
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim reg As Integer = cmd.ExecuteScalar
        conn.Close()
        Return reg
    End Function
    ''' <summary>
    ''' Deletes every row with this codigo whatever its codigo_sistema, whereas VerificaChave,
    ''' Gravar and Carregar all match on the pair.
    ''' </summary>
    Sub DeletaRegistro(codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_tipoisencao WHERE codigo = " & codigo
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts or updates the record keyed by codigo and codigo_sistema. The same command object is
    ''' first used for the existence count and then reused for the write.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, observacao As String, sistema As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_tipoisencao WHERE codigo = " & codigo & " and codigo_sistema = " & sistema
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim reg As Integer = cmd.ExecuteScalar
        conn.Close()

        If reg = 0 Then
            ' The positional VALUES list depends on the table's column order being codigo,
            ' descricao, observacao, codigo_sistema.
            cmd.CommandText = "INSERT INTO tb_tipoisencao VALUES (@codigo,@descricao,@observacao,@codigo_sistema)"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Parameters.Add("@codigo_sistema", SqlDbType.Int).Value = sistema
        Else
            ' The key columns are not changed by an update, so codigo and codigo_sistema are only
            ' bound as parameters in the insert branch.
            cmd.CommandText = "UPDATE tb_tipoisencao SET descricao = @descricao,observacao = @observacao WHERE codigo = " & codigo & " and codigo_sistema = " & sistema
        End If

        ' These two parameters are added after the branch because both the INSERT and the UPDATE
        ' use them. The declared sizes limit descricao to 150 characters and observacao to 250.
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the form and then fills it from the single row matching the pair. If nothing matches,
    ''' Rows(0) throws after the form has already been emptied.
    ''' </summary>
    Sub Carregar(codigo As Integer, sistema As Integer)
        limpar()
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        da = New SqlClient.SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@codigo_sistema", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.SelectCommand.Parameters.Add("@codigo_sistema", SqlDbType.Int).Value = sistema
        da.Fill(ds)
        Dim SQLDR As DataRow
        SQLDR = ds.Tables(0).Rows(0)
        FrmTipoIsencao.TxtCodigo.Text = SQLDR.Item("codigo").ToString
        FrmTipoIsencao.TxtDescricao.Text = SQLDR.Item("descricao").ToString
        FrmTipoIsencao.TxtObservacao.Text = SQLDR.Item("observacao").ToString
        ' The value is matched against the combo's ValueMember "codigo", which is bound in
        ' AlimentaSistema. AlimentaSistema therefore has to run before this line for a subsystem
        ' to be selected.
        FrmTipoIsencao.CmbSistema.SelectedValue = CInt(Val(SQLDR.Item("codigo_sistema").ToString))
    End Sub

    ''' <summary>
    ''' A SelectedIndex of -1 leaves the combo with no subsystem chosen.
    ''' </summary>
    Sub limpar()
        FrmTipoIsencao.TxtCodigo.Text = ""
        FrmTipoIsencao.TxtDescricao.Text = ""
        FrmTipoIsencao.TxtObservacao.Text = ""
        FrmTipoIsencao.CmbSistema.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' An empty parametro lists every record ordered by codigo. Otherwise parametro1 is converted
    ''' to Boolean and picks the search type. For example, ("7", "True") finds codigo 7, and ("ISS",
    ''' "False") finds descriptions containing ISS ordered by descricao.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim sql As String
            Dim da As SqlDataAdapter
            If parametro = "" Then
                sql = "SELECT * FROM tb_tipoisencao ORDER BY codigo"
            Else
                If parametro1 Then
                    sql = "SELECT * FROM tb_tipoisencao WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql = "SELECT * FROM tb_tipoisencao WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If

            Dim cmd = New SqlClient.SqlCommand(sql, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        ' The text in parametro is bound to an Int parameter and converted when
                        ' the command runs. Non-numeric text therefore fails inside the inner Try
                        ' and is shown in a message box.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                ' The adapter receives a command whose connection is already open, and the Finally
                ' block closes and disposes it whether or not the fill succeeds.
                da = New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As OleDbException
                Throw New Exception("Erro BD : " + ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            ' If the fill failed, ds has no table, so ds.Tables(0) on the next line throws. The
            ' outer Catch then swallows that error silently.
            grid.DataSource = ds
            ' The DataMember is set to the name of the table that Fill created, so the grid shows
            ' that table rather than the DataSet's list of tables.
            grid.DataMember = ds.Tables(0).ToString
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binds the subsystem combo to tb_sistemas. Each item shows "codigo - descricao" through the
    ''' alias coluna12 and carries codigo as its value. A varchar(max) cast keeps the whole
    ''' descricao. On an error the message is shown and the combo stays unbound.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12 FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmTipoIsencao.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmTipoIsencao.CmbSistema.DisplayMember = "coluna12"
            FrmTipoIsencao.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
