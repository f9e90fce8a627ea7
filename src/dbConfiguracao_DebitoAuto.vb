''' <summary>
''' Reads and writes rows of tb_debitoautomatico_header through the shared connection conn and shows
''' them on FrmConfiguracao_DebitoAuto. Each query opens conn only when it is closed and closes it
''' right after. The four Move methods count the rows that qualify and, if any exist, take the first
''' agreement code in the needed order and pass it to Carregar, which clears the form and fills it.
''' Gravar picks INSERT or UPDATE from the same kind of count. AlimentaBanco binds the bank combo,
''' whose value Carregar and limpar set by bank code.
''' </summary>
Public Class dbConfiguracao_DebitoAuto
    ''' <summary>
    ''' Counting first means the code query runs only when the table has rows. Any error is
    ''' shown to the user in a message box.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_debitoautomatico_header"
            cmd.Connection = conn
            ' A state of 0 is ConnectionState.Closed, so an already open connection is reused
            ' rather than opened again.
            If conn.State = 0 Then
                conn.Open()
            End If
            Dim existe As Integer
            existe = CInt(cmd.ExecuteScalar())
            conn.Close()
            If existe > 0 Then
                cmd.CommandText = "Select codigo_convenio from tb_debitoautomatico_header order by codigo_convenio"
                cmd.Connection = conn
                If conn.State = 0 Then
                    conn.Open()
                End If
                ' ExecuteScalar returns the first column of the first row, so the ascending order
                ' yields the smallest code, compared as strings (for example "001" before "01"
                ' before "2").
                Dim codigo As String = cmd.ExecuteScalar()
                ' Carregar fills its adapter on the connection left open here, and conn is closed
                ' only after the form is filled.
                Carregar(codigo)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the largest code below the given one. A Nothing code becomes an empty string, and no
    ''' code sorts below it, so the count is 0 and nothing moves. With codes "001", "003", "007" and
    ''' current "005", the count is 2 and the descending query returns "003".
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo_convenio As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_debitoautomatico_header where codigo_convenio < @codigo_convenio"
            cmd.Parameters.Add("@codigo_convenio", SqlDbType.VarChar).Value = If(codigo_convenio, "")
            cmd.Connection = conn
            If conn.State = 0 Then
                conn.Open()
            End If
            Dim existe As Integer
            existe = CInt(cmd.ExecuteScalar())
            conn.Close()
            If existe > 0 Then
                ' The command is reused, so the @codigo_convenio parameter added for the count
                ' also serves this query.
                cmd.CommandText = "Select codigo_convenio from tb_debitoautomatico_header where codigo_convenio < @codigo_convenio order by codigo_convenio desc"
                cmd.Connection = conn
                If conn.State = 0 Then
                    conn.Open()
                End If
                Dim codigo As String = cmd.ExecuteScalar()
                Carregar(codigo)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the smallest code above the given one. From an empty form (code "") any non-empty code
    ''' qualifies, so this behaves like MovePrimeiro. With codes "001", "003", "007" and current
    ''' "003", it loads "007".
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo_convenio As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_debitoautomatico_header where codigo_convenio > @codigo_convenio"
            cmd.Parameters.Add("@codigo_convenio", SqlDbType.VarChar).Value = If(codigo_convenio, "")
            cmd.Connection = conn
            If conn.State = 0 Then
                conn.Open()
            End If
            Dim existe As Integer
            existe = CInt(cmd.ExecuteScalar())
            conn.Close()
            If existe > 0 Then
                cmd.CommandText = "Select codigo_convenio from tb_debitoautomatico_header where codigo_convenio > @codigo_convenio order by codigo_convenio"
                cmd.Connection = conn
                If conn.State = 0 Then
                    conn.Open()
                End If
                Dim codigo As String = cmd.ExecuteScalar()
                Carregar(codigo)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The descending order makes ExecuteScalar return the largest code. An empty table loads
    ''' nothing.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_debitoautomatico_header"
            cmd.Connection = conn
            If conn.State = 0 Then
                conn.Open()
            End If
            Dim existe As Integer
            existe = CInt(cmd.ExecuteScalar())
            conn.Close()
            If existe > 0 Then
                cmd.CommandText = "Select codigo_convenio from tb_debitoautomatico_header Order By codigo_convenio desc"
                cmd.Connection = conn
                If conn.State = 0 Then
                    conn.Open()
                End If
                Dim codigo As String = cmd.ExecuteScalar()
                Carregar(codigo)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows carry the code, which is 0 when it is absent. Unlike the Move methods,
    ''' errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo_convenio As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_debitoautomatico_header WHERE codigo_convenio = @codigo_convenio"
        cmd.Parameters.Add("@codigo_convenio", SqlDbType.VarChar).Value = If(codigo_convenio, "")
        cmd.Connection = conn
        If conn.State = 0 Then
            conn.Open()
        End If
        Dim existe As Integer
        existe = CInt(cmd.ExecuteScalar())
        conn.Close()
        Return existe
    End Function
    ''' <summary>
    ''' Deleting a code that does not exist affects no rows and raises no error. Database errors
    ''' reach the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo_convenio As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_debitoautomatico_header WHERE codigo_convenio = @codigo_convenio"
        cmd.Parameters.Add("@codigo_convenio", SqlDbType.VarChar).Value = If(codigo_convenio, "")
        cmd.Connection = conn
        If conn.State = 0 Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Upsert keyed on codigo_convenio. An existing code has its other five columns overwritten,
    ''' and a new code is inserted.
    ''' </summary>
    Public Sub Gravar(ByVal codigo_convenio As String, ByVal nome_empresa As String, ByVal codigo_banco As String, ByVal nome_banco As String, ByVal sequencial As String, ByVal versao_layout As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_debitoautomatico_header WHERE codigo_convenio = @codigo_convenio"
        ' This parameter stays on cmd and is shared by the INSERT or UPDATE chosen below.
        cmd.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = If(codigo_convenio, "")
        cmd.Connection = conn
        If conn.State = 0 Then
            conn.Open()
        End If
        Dim existe As Integer
        existe = CInt(cmd.ExecuteScalar())
        conn.Close()
        If existe = 0 Then
            cmd.CommandText = "INSERT INTO tb_debitoautomatico_header(codigo_convenio,nome_empresa,codigo_banco,nome_banco,sequencial,versao_layout) VALUES (@codigo_convenio,@nome_empresa,@codigo_banco,@nome_banco,@sequencial,@versao_layout)"
        Else
            cmd.CommandText = "UPDATE tb_debitoautomatico_header SET nome_empresa = @nome_empresa,codigo_banco = @codigo_banco,nome_banco=@nome_banco,sequencial=@sequencial,versao_layout=@versao_layout WHERE codigo_convenio = @codigo_convenio"
        End If
        ' Both statements use the same six parameter names, so the parameters are added once,
        ' after the text is chosen.
        cmd.Parameters.Add("@nome_empresa", SqlDbType.VarChar, 20).Value = nome_empresa
        cmd.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = codigo_banco
        cmd.Parameters.Add("@nome_banco", SqlDbType.VarChar, 20).Value = nome_banco
        ' In VB, Nothing compares equal to "", so both empty and Nothing store NULL. Any other
        ' text is converted to Int when the command runs, and non-numeric text makes the save
        ' fail.
        If sequencial <> "" Then
            cmd.Parameters.Add("@sequencial", SqlDbType.Int).Value = sequencial
        Else
            cmd.Parameters.Add("@sequencial", SqlDbType.Int).Value = DBNull.Value
        End If
        cmd.Parameters.Add("@versao_layout", SqlDbType.VarChar, 2).Value = versao_layout

        If conn.State = 0 Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Always clears the form first. If no row matches, Rows(0) throws and the form stays blank;
    ''' the Move methods catch that, while other callers receive the exception.
    ''' </summary>
    Public Sub Carregar(ByVal codigo_convenio As String)
        limpar()

        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_debitoautomatico_header where codigo_convenio = @codigo_convenio", conn)
        da.SelectCommand.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = codigo_convenio
        da.Fill(ds)

        Dim dr As System.Data.DataRow
        dr = ds.Tables(0).Rows(0)
        FrmConfiguracao_DebitoAuto.TxtCodigo_Convenio.Text = dr("codigo_convenio").ToString
        FrmConfiguracao_DebitoAuto.TxtNome_Empresa.Text = dr("nome_empresa").ToString
        FrmConfiguracao_DebitoAuto.TxtCodigo_Banco.Text = dr("codigo_banco").ToString
        ' Selects the combo item whose ValueMember ("banco") equals the stored bank code. The
        ' displayed name comes from tb_cadbanc, not from the nome_banco column.
        FrmConfiguracao_DebitoAuto.CmbNome_Banco.SelectedValue = dr("codigo_banco").ToString
        FrmConfiguracao_DebitoAuto.TxtSequencial.Text = dr("sequencial").ToString
        FrmConfiguracao_DebitoAuto.TxtVersao_Layout.Text = dr("versao_layout").ToString


    End Sub
    Public Sub limpar()
        FrmConfiguracao_DebitoAuto.TxtCodigo_Convenio.Text = ""
        FrmConfiguracao_DebitoAuto.TxtNome_Empresa.Text = ""
        FrmConfiguracao_DebitoAuto.TxtCodigo_Banco.Text = ""
        ' Setting -1 is meant to leave the combo with no bank selected.
        FrmConfiguracao_DebitoAuto.CmbNome_Banco.SelectedValue = -1
        FrmConfiguracao_DebitoAuto.TxtSequencial.Text = ""
        FrmConfiguracao_DebitoAuto.TxtVersao_Layout.Text = ""

    End Sub

    ''' <summary>
    ''' An empty parametro lists every row. Otherwise parametro1 is converted to Boolean: "True"
    ''' matches codigo_convenio exactly, and "False" searches nome_banco. A value that does not
    ''' convert throws, and the outer Catch swallows it.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim texto As String
            If parametro = "" Then
                texto = "SELECT * FROM tb_debitoautomatico_header ORDER BY codigo_convenio"
            Else
                If parametro1 Then
                    texto = "SELECT * FROM tb_debitoautomatico_header WHERE codigo_convenio = @codigo_convenio ORDER BY codigo_convenio"
                Else
                    texto = "SELECT * FROM tb_debitoautomatico_header WHERE nome_banco LIKE @nome_banco ORDER BY nome_banco"
                End If
            End If
            Dim cmd As New SqlClient.SqlCommand(texto, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    If parametro1 Then
                        cmd.Parameters.Add("codigo_convenio", SqlDbType.VarChar, 20).Value = parametro
                    Else
                        ' Wrapping in % makes a contains match, for example "Bra" becomes "%Bra%".
                        cmd.Parameters.Add("nome_banco", SqlDbType.VarChar, 20).Value = "%" & parametro & "%"
                    End If
                End If
                Dim adapter As New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                adapter.Fill(ds)

            Catch nwEx As OleDb.OleDbException
                Throw New Exception("Erro BD : " & nwEx.Message)
            Catch ex As Exception
                ' Other query errors are shown in a message box, and execution continues to bind
                ' whatever ds holds. Finally always closes conn and disposes the command.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()

            End Try
            ' Binds the grid to the first filled table. The width settings assume at least three
            ' columns, and any failure here is silently ignored by the outer Catch.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Loads bank codes and descriptions sorted by name. The combo shows the description aliased
    ''' nomeadd and uses banco as its value. An error is shown in a message and leaves the combo
    ''' unbound.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim cmd As New SqlClient.SqlDataAdapter("select banco, descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As New DataSet
            cmd.Fill(ds)
            FrmConfiguracao_DebitoAuto.CmbNome_Banco.DataSource = ds.Tables(0).DefaultView
            FrmConfiguracao_DebitoAuto.CmbNome_Banco.DisplayMember = "nomeadd"
            FrmConfiguracao_DebitoAuto.CmbNome_Banco.ValueMember = "banco"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try


    End Sub


End Class
