''' <summary>
''' Loads and saves meter-reader records in tb_leiturista_agua and moves data between the database
''' and the controls of FrmLeiturista_Agua through the shared connection conn. The first, last,
''' previous and next methods each find a target code with a count query and an ordered query, then
''' hand that code to Carregar, which clears the form with limpar and fills it from the matching
''' row. Gravar inserts or updates depending on whether the code already exists, and
''' codigoautomatico proposes the next free code. The remaining methods fill the state, city and
''' street combo boxes, run street autocomplete, and bind a search grid.
''' </summary>
Public Class dbLeiturista_Agua
#Region "Metodos Sobrescritos"
    ''' <summary>
    ''' Fills CmbCidade with the cities of one state, sorted by name, showing CidNome and keeping
    ''' CidadeId as the value. Any error is swallowed and leaves the combo as it was.
    ''' </summary>
    Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            Dim SqlCidade As New SqlClient.SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            SqlCidade.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim dsCidade As New DataSet
            SqlCidade.Fill(dsCidade)

            FrmLeiturista_Agua.CmbCidade.DataSource = dsCidade.Tables(0).DefaultView
            FrmLeiturista_Agua.CmbCidade.DisplayMember = "CidNome"
            FrmLeiturista_Agua.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills CmbUf with all states sorted by abbreviation, then loads the cities for whichever
    ''' state binding leaves selected, so both combos hold data before any record is shown.
    ''' </summary>
    Sub AlimentaUF()
        Try
            Dim SqlUf As New SqlClient.SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim dsUF As New DataSet
            SqlUf.Fill(dsUF)

            FrmLeiturista_Agua.CmbUf.DataSource = dsUF.Tables(0).DefaultView
            FrmLeiturista_Agua.CmbUf.DisplayMember = "EstadoSigla"
            FrmLeiturista_Agua.CmbUf.ValueMember = "EstadoID"
            ' SelectedValue is read right after binding, when it holds the EstadoID of the first
            ' state in abbreviation order.
            Call AlimentaCidade(CType(FrmLeiturista_Agua.CmbUf.SelectedValue, Integer))
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "Rotinas"
    ''' <summary>
    ''' Street autocomplete for CmbRua. The caret position counts how many typed characters form the
    ''' prefix. The first item whose prefix matches, ignoring case, replaces the text. The caret
    ''' returns to the same position so the user keeps typing over the completed part. For example,
    ''' with the caret at 5 after "rua a" and an item "Rua Alfa", the text becomes "Rua Alfa" with
    ''' the caret still at 5.
    ''' </summary>
    Sub FiltraCmbRua(ByVal filtro As String)
        Dim A As Integer
        Dim com As ComboBox
        com = FrmLeiturista_Agua.CmbRua
        Dim Conteudo As String
        Dim Opcao As Integer
        Conteudo = com.Text
        Opcao = com.SelectionStart
        Dim Achou As Boolean

        ' A caret at position 0 means no prefix, so the text is left untouched.
        If Opcao <> 0 Then
            Achou = False

            For A = 0 To com.Items.Count - 1
                If UCase(Mid(CType(com.Items(A), String), 1, Opcao)) = UCase(Mid(Conteudo, 1, Opcao)) Then
                    com.Text = CType(com.Items(A), String)
                    com.SelectionStart = Opcao
                    Achou = True
                    Exit For
                End If
            Next A

            ' With no match, the text is cut back to the typed prefix, dropping any earlier
            ' completion after the caret.
            If Not Achou Then
                com.Text = Mid(Conteudo, 1, Opcao)
                com.SelectionStart = Opcao
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reloads CmbRua with every street that has no exclusion date, each shown as type and name
    ''' joined by a space (for example "Rua" and "Alfa" give "Rua Alfa"), sorted by name.
    ''' </summary>
    Sub AlimentaLogradouro()
        Dim ds As New DataSet
        Dim strSql As String
        Dim cmd As SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        With da
            ' Maps the adapter's default table name so the filled table is named tb_logradouro.
            ' ds.Tables(0) is still used afterwards.
            .TableMappings.Add("Table", "tb_logradouro")
            strSql = "Select tipo,nome from tb_logradouro where dt_exclusao is null order by nome"
            cmd = New SqlClient.SqlCommand(strSql, conn)
            cmd.CommandType = CommandType.Text
            .SelectCommand = cmd
            .Fill(ds)
            .Dispose()
        End With
        ds.AcceptChanges()
        Dim dt As DataTable
        Dim row As DataRow
        dt = ds.Tables(0)
        ds.Dispose()
        conn.Close()
        ' The text and items are cleared before the reload, so any typed or loaded street is lost.
        FrmLeiturista_Agua.CmbRua.Text = ""
        FrmLeiturista_Agua.CmbRua.Items.Clear()
        ' BeginUpdate/EndUpdate stop the combo from redrawing on every Add while the whole list is
        ' loaded.
        FrmLeiturista_Agua.CmbRua.BeginUpdate()
        For Each row In dt.Rows
            FrmLeiturista_Agua.CmbRua.Items.Add(row("tipo").ToString & " " & row("Nome").ToString)
        Next row
        FrmLeiturista_Agua.CmbRua.EndUpdate()

    End Sub
#End Region
#Region "Controle"
    ''' <summary>
    ''' Proposes the next code as the highest existing code plus one, so gaps left by deletions are
    ''' never reused. Codes 3 and 7 give 8. An empty table gives 1, and any database error gives 0,
    ''' which callers can treat as no code.
    ''' </summary>
    Function codigoautomatico()
        Try
            Dim sql As New SqlClient.SqlCommand("", conn)
            sql.CommandText = "Select count(*) from tb_leiturista_agua"
            sql.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Num As Integer = sql.ExecuteScalar
            conn.Close()
            ' The count is checked first because max over an empty table returns NULL, which
            ' cannot be added to.
            If Num > 0 Then
                sql.CommandText = "Select max(codigo) from tb_leiturista_agua"
                sql.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim Cod As Integer = sql.ExecuteScalar + 1
                conn.Close()
                Return Cod
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the record with the lowest code. Each of the four Move methods first counts
    ''' candidates, so the second query always returns a row when it runs. ExecuteScalar takes the
    ''' first column of the first row, and the ORDER BY decides which code that is.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            Dim sql As New SqlClient.SqlCommand("", conn)
            sql.CommandText = "Select count(*) from tb_leiturista_agua"
            sql.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Num As Integer = sql.ExecuteScalar
            conn.Close()
            If Num > 0 Then
                sql.CommandText = "Select codigo from tb_leiturista_agua order by codigo"
                sql.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' Carregar runs while conn is still open from this command, and the connection is
                ' closed only after it returns.
                Call Carregar(sql.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record just below the given code. Descending order makes the first row the nearest
    ''' smaller code. For example, from 7 with codes 3, 5 and 9 present, it loads 5. If none is
    ''' smaller, nothing changes.
    ''' </summary>
    Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim sql As New SqlClient.SqlCommand("", conn)
            sql.CommandText = "Select count(*) from tb_leiturista_agua where codigo < @codigo"
            sql.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sql.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Num As Integer = sql.ExecuteScalar
            conn.Close()
            If Num > 0 Then
                ' The @codigo parameter added for the count is reused here, since only the command
                ' text changes.
                sql.CommandText = "Select codigo from tb_leiturista_agua where codigo < @codigo order by codigo desc"
                sql.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Call Carregar(sql.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record just above the given code, using ascending order so the first row is the
    ''' nearest larger code. When none is larger, the form keeps the current record.
    ''' </summary>
    Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim sql As New SqlClient.SqlCommand("", conn)
            sql.CommandText = "Select count(*) from tb_leiturista_agua where codigo > @codigo"
            sql.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sql.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Num As Integer = sql.ExecuteScalar
            conn.Close()
            If Num > 0 Then
                sql.CommandText = "Select codigo from tb_leiturista_agua where codigo > @codigo order by codigo"
                sql.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Call Carregar(sql.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record with the highest code by taking the first row of a descending sort.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim sql As New SqlClient.SqlCommand("", conn)
            sql.CommandText = "Select count(*) from tb_leiturista_agua"
            sql.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Num As Integer = sql.ExecuteScalar
            conn.Close()
            If Num > 0 Then
                sql.CommandText = "Select codigo from tb_leiturista_agua Order By codigo desc"
                sql.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Call Carregar(sql.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "Crud"
    ''' <summary>
    ''' Returns the number of rows with the given code, so 0 means the code is unused. Errors are
    ''' not caught here and reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)
        Dim sql As New SqlClient.SqlCommand("", conn)
        sql.CommandText = "Select count(*) from tb_leiturista_agua WHERE codigo = @codigo"
        sql.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim Num As Integer = sql.ExecuteScalar
        conn.Close()
        Return Num
    End Function
    ''' <summary>
    ''' Deletes the row with the given code. A code that does not exist affects no rows and raises
    ''' no error.
    ''' </summary>
    Sub DeletaRegistro(ByVal codigo As Integer)
        Dim sql As New SqlClient.SqlCommand("", conn)
        sql.CommandText = "delete from tb_leiturista_agua WHERE codigo = @codigo"
        sql.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sql.ExecuteNonQuery()
        conn.Close()
    End Sub
    Sub Gravar(ByVal codigo As Integer, ByVal nome As String, ByVal cpf As String, ByVal rg As String, ByVal cnpj As String, ByVal logradouro As String, ByVal numero As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As Integer, ByVal uf As Integer, ByVal cep As String, ByVal tel_residencial As String, ByVal tel_comercial As String, ByVal celular As String, ByVal nacionalidade As String, ByVal email As String)
        Dim sql As New SqlClient.SqlCommand("", conn)
        sql.CommandText = "Select count(*) from tb_leiturista_agua WHERE codigo = @codigo"
        sql.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim Num As Integer = sql.ExecuteScalar
        conn.Close()
        ' The code itself is written only on insert. An update keeps the code and changes every
        ' other column.
        If Num = 0 Then
            sql.CommandText = "INSERT INTO tb_leiturista_agua (codigo,nome,cpf,rg,cnpj,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,nacionalidade,email) VALUES (@codigo,@nome,@cpf,@rg,@cnpj,@logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@tel_residencial,@tel_comercial,@celular,@nacionalidade,@email)"
        Else
            sql.CommandText = "UPDATE tb_leiturista_agua SET nome = @nome,cpf = @cpf,rg = @rg,cnpj = @cnpj,logradouro = @logradouro,numero = @numero,bairro = @bairro,complemento = @complemento,cidade = @cidade,uf = @uf,cep = @cep,tel_residencial = @tel_residencial,tel_comercial = @tel_comercial,celular = @celular,nacionalidade = @nacionalidade,email = @email WHERE codigo = @codigo"
        End If
        sql.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        sql.Parameters.Add("@cpf", SqlDbType.VarChar, 14).Value = cpf
        sql.Parameters.Add("@rg", SqlDbType.VarChar, 14).Value = rg
        sql.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
        sql.Parameters.Add("@logradouro", SqlDbType.VarChar, 200).Value = logradouro
        sql.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        sql.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        sql.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        sql.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        sql.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        sql.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        sql.Parameters.Add("@tel_residencial", SqlDbType.VarChar, 14).Value = tel_residencial
        sql.Parameters.Add("@tel_comercial", SqlDbType.VarChar, 14).Value = tel_comercial
        sql.Parameters.Add("@celular", SqlDbType.VarChar, 14).Value = celular
        sql.Parameters.Add("@nacionalidade", SqlDbType.VarChar, 50).Value = nacionalidade
        sql.Parameters.Add("@email", SqlDbType.VarChar, 200).Value = email
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' Finally closes the connection even when the insert or update fails. The exception still
        ' reaches the caller.
        Try
            sql.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clears the form, then fills every control from the row with the given code. When no row has
    ''' that code, Rows(0) throws after the form has already been cleared. Callers in this class
    ''' pass only codes just read from the table.
    ''' </summary>
    Sub Carregar(ByVal codigo As Integer)
        Call limpar()
        Dim DS As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_leiturista_agua where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(DS)
        Dim DR As DataRow
        DR = DS.Tables(0).Rows(0)
        FrmLeiturista_Agua.TxtCodigo.Text = DR("codigo").ToString
        FrmLeiturista_Agua.TxtNome.Text = DR("nome").ToString
        FrmLeiturista_Agua.TxtCpf.Text = DR("cpf").ToString
        FrmLeiturista_Agua.TxtRg.Text = DR("rg").ToString
        FrmLeiturista_Agua.TxtCnpj.Text = DR("cnpj").ToString
        FrmLeiturista_Agua.CmbRua.Text = DR("logradouro").ToString
        FrmLeiturista_Agua.TxtNumero.Text = DR("numero").ToString
        FrmLeiturista_Agua.TxtBairro.Text = DR("bairro").ToString
        FrmLeiturista_Agua.TxtComplemento.Text = DR("complemento").ToString
        ' The state is set before the city. Both combos are matched by their ValueMember, using
        ' the id stored as text.
        FrmLeiturista_Agua.CmbUf.SelectedValue = DR("uf").ToString
        FrmLeiturista_Agua.CmbCidade.SelectedValue = DR("cidade").ToString
        FrmLeiturista_Agua.TxtCep.Text = DR("cep").ToString
        FrmLeiturista_Agua.TxtTel_Residencial.Text = DR("tel_residencial").ToString
        FrmLeiturista_Agua.TxtTel_Comercial.Text = DR("tel_comercial").ToString
        FrmLeiturista_Agua.TxtCelular.Text = DR("celular").ToString
        FrmLeiturista_Agua.TxtNacionalidade.Text = DR("nacionalidade").ToString
        FrmLeiturista_Agua.TxtEmail.Text = DR("email").ToString
    End Sub
    ''' <summary>
    ''' Empties every text field and the street text. Setting SelectedIndex to -1 leaves the state
    ''' and city combos with no selection, while their item lists stay loaded.
    ''' </summary>
    Sub limpar()
        FrmLeiturista_Agua.TxtCodigo.Text = ""
        FrmLeiturista_Agua.TxtNome.Text = ""
        FrmLeiturista_Agua.TxtCpf.Text = ""
        FrmLeiturista_Agua.TxtRg.Text = ""
        FrmLeiturista_Agua.TxtCnpj.Text = ""
        FrmLeiturista_Agua.CmbRua.Text = ""
        FrmLeiturista_Agua.TxtNumero.Text = ""
        FrmLeiturista_Agua.TxtBairro.Text = ""
        FrmLeiturista_Agua.TxtComplemento.Text = ""
        FrmLeiturista_Agua.CmbUf.SelectedIndex = -1
        FrmLeiturista_Agua.CmbCidade.SelectedIndex = -1
        FrmLeiturista_Agua.TxtCep.Text = ""
        FrmLeiturista_Agua.TxtTel_Residencial.Text = ""
        FrmLeiturista_Agua.TxtTel_Comercial.Text = ""
        FrmLeiturista_Agua.TxtCelular.Text = ""
        FrmLeiturista_Agua.TxtNacionalidade.Text = ""
        FrmLeiturista_Agua.TxtEmail.Text = ""
    End Sub
#End Region
#Region "Grid"
    ''' <summary>
    ''' Binds the grid to all records, or to a search. An empty parametro lists everything by code.
    ''' Otherwise parametro1 is converted to Boolean: "True" searches for the exact code in
    ''' parametro, and "False" searches names containing it, so "Sil" matches "%Sil%", sorted by
    ''' name.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet()
            Dim strSql As String
            If parametro = "" Then
                strSql = "SELECT * FROM tb_leiturista_agua ORDER BY codigo"
            Else
                If parametro1 Then
                    strSql = "SELECT * FROM tb_leiturista_agua WHERE codigo = @codigo ORDER BY codigo"
                Else
                    strSql = "SELECT * FROM tb_leiturista_agua WHERE nome LIKE @nome ORDER BY nome"
                End If
            End If

            Dim cmd As New SqlClient.SqlCommand(strSql, conn)

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If Not parametro = "" Then
                    If parametro1 Then
                        ' parametro is converted from text to Int here, so a non-numeric search
                        ' with parametro1 "True" fails and is reported by the MsgBox below.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            ' If the fill failed, ds has no table. The grid then gets the empty DataSet, and
            ' Tables(0) throws into the outer Catch, which skips the column widths.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' The widths apply to the first three columns in the table's own column order, as
            ' returned by SELECT *.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
