''' <summary>
''' Reads and writes street records in tb_logradouro and shows a chosen record in the text boxes of
''' FrmLogradouro. The four Move methods look up a code among rows whose dt_exclusao is null and
''' pass it to Carregar, which clears the boxes through limpar and then fills them. Deletion only
''' stamps dt_exclusao, so navigation and the grid skip such rows while codigoautomatico,
''' VerificaChave, VerificaChaveNome and Gravar still count them. Each method opens conn only when
''' it is closed and closes it after every command. Calls must therefore run one at a time.
''' </summary>
Public Class dbLogradouro

    ''' <summary>
    ''' Returns max(codigo)+1 over all rows, deleted ones included, so a deleted code is never
    ''' handed out again. For codes 1, 2 and 5, with 5 deleted, the result is 6. An empty table
    ''' gives 1. Any exception gives 0, which callers must read as no code.
    ''' </summary>
    Function codigoautomatico()
        Try
            Dim cod As Integer
            Dim ConsAuto As New SqlClient.SqlCommand("", conn)
            ConsAuto.CommandText = "Select count(*) from tb_logradouro"
            ConsAuto.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim cont As Integer = ConsAuto.ExecuteScalar
            conn.Close()
            ' Counting first avoids max over an empty table, which yields DBNull; adding 1 to that
            ' would throw and turn into the 0 result.
            If cont > 0 Then
                ConsAuto.CommandText = "Select max(codigo) from tb_logradouro"
                ConsAuto.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cod = ConsAuto.ExecuteScalar + 1
                conn.Close()
                Return cod
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the lowest active code. Errors are swallowed, so a failure leaves the form as it was
    ''' or only cleared.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            Dim consulta As New SqlClient.SqlCommand("", conn)
            consulta.CommandText = "Select count(*) from tb_logradouro where dt_exclusao is null"
            consulta.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim Cont As Integer = consulta.ExecuteScalar
            conn.Close()
            ' Without this count guard, Carregar would get 0 and clear the form before failing on
            ' a missing row. With it, an empty table leaves the form untouched.
            If Cont > 0 Then
                ' ExecuteScalar takes the first row only, so ascending order yields the smallest
                ' active code.
                consulta.CommandText = "Select codigo from tb_logradouro where dt_exclusao is null order by codigo"
                consulta.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(consulta.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest active code below codigo, which need not exist itself. With active codes
    ''' 3, 7 and 9, codigo 7 loads 3. From 3 nothing is found and the form stays unchanged.
    ''' </summary>
    Sub MoveAnterior(ByVal codigo As Integer)
        Try

            Dim consulta As New SqlClient.SqlCommand("", conn)
            consulta.CommandText = "Select count(*) from tb_logradouro where dt_exclusao is null and codigo < " & codigo
            consulta.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim Cont As Integer = consulta.ExecuteScalar
            conn.Close()
            If Cont > 0 Then
                ' Descending order makes the first row the largest code below codigo.
                consulta.CommandText = "Select codigo from tb_logradouro where dt_exclusao is null and codigo < " & codigo & " order by codigo desc"
                consulta.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(consulta.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Counts IPTU registrations pointing at this street. Nonzero means the street is in use.
    ''' Unlike navigation, exceptions reach the caller.
    ''' </summary>
    Public Function verificaLogradouroIPTU(ByVal logradouro As Integer)
        Dim consulta As New SqlClient.SqlCommand("", conn)
        Dim ok As Integer = 0
        consulta.CommandText = "Select count(*) from tb_cadastro_iptu where codigo_logradouro = " & logradouro
        consulta.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ok = consulta.ExecuteScalar
        conn.Close()
        Return ok
    End Function

    ''' <summary>
    ''' Same check against water connections, matched on cod_logradouro.
    ''' </summary>
    Public Function verificaLogradouroAGUA(ByVal logradouro As Integer)
        Dim consulta As New SqlClient.SqlCommand("", conn)
        Dim ok As Integer = 0
        consulta.CommandText = "Select count(*) from tb_cadlig_agua where cod_logradouro = " & logradouro
        consulta.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ok = consulta.ExecuteScalar
        conn.Close()
        Return ok
    End Function

    ''' <summary>
    ''' Same check against fiscal registrations, matched on the logradouro column.
    ''' </summary>
    Public Function verificaLogradouroFISCAL(ByVal logradouro As Integer)
        Dim consulta As New SqlClient.SqlCommand("", conn)
        Dim ok As Integer = 0
        consulta.CommandText = "Select count(*) from tb_cadastro_fiscal where logradouro = " & logradouro
        consulta.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ok = consulta.ExecuteScalar
        conn.Close()
        Return ok
    End Function

    ''' <summary>
    ''' Mirror of MoveAnterior. With active codes 3, 7 and 9, codigo 7 loads 9. From 9 the form
    ''' stays unchanged.
    ''' </summary>
    Sub MoveProximo(ByVal codigo As Integer)
        Try

            Dim consulta As New SqlClient.SqlCommand("", conn)
            consulta.CommandText = "Select count(*) from tb_logradouro where dt_exclusao is null and codigo > " & codigo
            consulta.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim Cont As Integer = consulta.ExecuteScalar
            conn.Close()
            If Cont > 0 Then
                consulta.CommandText = "Select codigo from tb_logradouro where dt_exclusao is null and codigo > " & codigo & " order by codigo"
                consulta.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(consulta.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Descending order makes ExecuteScalar return the highest active code. An empty table leaves
    ''' the form untouched, as in MovePrimeiro.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim consulta As New SqlClient.SqlCommand("", conn)
            consulta.CommandText = "Select count(*) from tb_logradouro where dt_exclusao is null"
            consulta.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim Cont As Integer = consulta.ExecuteScalar
            conn.Close()
            If Cont > 0 Then
                consulta.CommandText = "Select codigo from tb_logradouro where dt_exclusao is null Order By codigo desc"
                consulta.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(consulta.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Counts rows with this code, deleted ones included. Any nonzero count means the code is taken
    ''' even if its row was deleted.
    ''' </summary>
    Function VerificaChave(ByVal codigo As Integer)
        Dim consulta As New SqlClient.SqlCommand("", conn)
        consulta.CommandText = "Select count(*) from tb_logradouro WHERE codigo = " & codigo
        consulta.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cont As Integer = consulta.ExecuteScalar
        conn.Close()
        Return cont
    End Function

    ''' <summary>
    ''' Exact match on nome over all rows, deleted ones included. A Nothing name is sent as an empty
    ''' string.
    ''' </summary>
    Function VerificaChaveNome(ByVal nome As String)
        Dim consulta As New SqlClient.SqlCommand("", conn)
        consulta.CommandText = "Select count(*) from tb_logradouro WHERE nome = @nome"
        consulta.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = If(nome, "")
        consulta.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cont As Integer = consulta.ExecuteScalar
        conn.Close()
        Return cont
    End Function

    ''' <summary>
    ''' Logical delete: the row stays, so its code remains reserved. An unknown code updates nothing
    ''' without error. Calling it again overwrites the stamp and the user.
    ''' </summary>
    Sub DeletaRegistro(ByVal codigo As Integer)
        Dim consulta As New SqlClient.SqlCommand("", conn)
        consulta.CommandText = "update tb_logradouro set dt_exclusao = @data,usuario_exclusao=@usuario WHERE codigo = " & codigo
        consulta.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        consulta.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        consulta.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        consulta.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Existence is checked by code over all rows, deleted ones included. A new code is inserted
    ''' and an existing one is updated. Updating leaves dt_exclusao untouched. A new street (novo)
    ''' whose code another user saved in the meantime is refused instead of overwriting that street.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal tipo As String, ByVal nome As String, ByVal bairro As String, ByVal cep As String, Optional ByVal novo As Boolean = False)
        Dim consulta As New SqlClient.SqlCommand("", conn)
        consulta.CommandText = "Select count(*) from tb_logradouro WHERE codigo = " & codigo
        consulta.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cont As Integer = consulta.ExecuteScalar
        conn.Close()
        If cont > 0 And novo Then Throw New Exception("Registro Duplicado!")
        ' The count query carried no parameters, so the same command can be reused with new text.
        ' @codigo is added only for INSERT, because UPDATE puts the code straight into its WHERE
        ' text.
        If cont = 0 Then
            consulta.CommandText = "INSERT INTO tb_logradouro(" & _
                                   "codigo,tipo,nome,bairro,cep,usuario) " & _
                                   "VALUES (@codigo,@tipo,@nome,@bairro,@cep,@usuario)"
            consulta.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            consulta.CommandText = "UPDATE tb_logradouro SET tipo = @tipo,nome = @nome,bairro=@bairro,cep=@cep,usuario=@usuario WHERE codigo = " & codigo

        End If
        ' These parameters serve both INSERT and UPDATE and are added after the branch, so each
        ' statement gets exactly the set it names.
        consulta.Parameters.Add("@tipo", SqlDbType.VarChar, 50).Value = tipo
        consulta.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        consulta.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
        consulta.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        ' Both insert and update record the current user code from WkCodUsuario.
        consulta.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        consulta.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Loads any row, deleted or not. Because limpar runs first, a missing code clears the form and
    ''' then throws at Rows(0) to the caller.
    ''' </summary>
    Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim Dt As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_logradouro where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(Dt)
        Dim Dr As DataRow = Dt.Tables(0).Rows(0)
        FrmLogradouro.TxtCodigo.Text = Dr("codigo").ToString
        FrmLogradouro.TxtTipo.Text = Dr("tipo").ToString
        FrmLogradouro.TxtNome.Text = Dr("nome").ToString
        FrmLogradouro.TxtBairro.Text = Dr("bairro").ToString
        FrmLogradouro.TxtCep.Text = Dr("cep").ToString
        ' DBNull.ToString gives an empty string, so active rows show a blank deletion date.
        FrmLogradouro.TxtDtExclusao.Text = Dr("dt_exclusao").ToString
    End Sub

    Sub limpar()
        FrmLogradouro.TxtCodigo.Text = ""
        FrmLogradouro.TxtTipo.Text = ""
        FrmLogradouro.TxtNome.Text = ""
        FrmLogradouro.TxtBairro.Text = ""
        FrmLogradouro.TxtCep.Text = ""
        FrmLogradouro.TxtDtExclusao.Text = ""
    End Sub

    ''' <summary>
    ''' An empty parametro lists all active rows. Otherwise parametro1 is converted to Boolean. True
    ''' does an exact code search, for example parametro "12". False does a substring name search
    ''' ordered by name, for example "Rua" becomes LIKE '%Rua%'. Text that is not a Boolean throws,
    ''' and the outer Catch swallows it.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim Dt As New DataSet
            Dim SQL As String
            If parametro = "" Then
                SQL = "SELECT * FROM tb_logradouro where dt_exclusao is null ORDER BY codigo"
            Else
                If parametro1 Then
                    SQL = "SELECT * FROM tb_logradouro WHERE codigo = @codigo and dt_exclusao is null ORDER BY codigo"
                Else
                    SQL = "SELECT * FROM tb_logradouro WHERE nome LIKE @nome and dt_exclusao is null ORDER BY nome"
                End If
            End If
            Dim cmd As New SqlClient.SqlCommand(SQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        ' The string is sent as an Int parameter. Non-numeric text makes Fill
                        ' fail, and the inner Catch shows the message.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                Dt.EnforceConstraints = False
                da.Fill(Dt)
            Catch CadErr As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & CadErr.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs whether or not Fill succeeded, so the connection is never left open by this
                ' method.
                conn.Close() : cmd.Dispose()
            End Try
            ' If Fill failed, Dt has no table and Tables(0) throws. The outer Catch then leaves
            ' the grid as it was.
            grid.DataSource = Dt
            grid.DataMember = Dt.Tables(0).ToString
            ' Widths and headers are set by position. They rely on SELECT * returning codigo,
            ' tipo, nome, bairro and cep as the first five columns.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 230
            grid.Columns(0).HeaderText = "Cód."
            grid.Columns(1).HeaderText = "Tipo"
            grid.Columns(2).HeaderText = "Descrição"
            grid.Columns(3).HeaderText = "Bairro"
            grid.Columns(4).HeaderText = "CEP"
        Catch ex As Exception

        End Try
    End Sub

End Class
