''' <summary>
''' Backs a registry-office record form: it fills the state, city and street combo boxes, supports
''' first/next/previous/last navigation by codigo, and loads, clears, saves, deletes and lists
''' tb_cartorio rows. Every query runs on the shared connection conn and writes straight into
''' FrmCartorio's controls, so callers need no return values. The navigation methods all find a
''' codigo and then hand it to Carregar, which itself starts from limpar. AlimentaUF must run before
''' cities can be listed, because it chains into AlimentaCidade with the state it selects. Gravar
''' decides between insert and update by counting rows with the given codigo.
''' </summary>
Public Class dbCartorio
    Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            ' Returns the cities of one state by name so the city combo is alphabetical; the state
            ' id comes from the UF combo's value.
            Dim cmd As New SqlClient.SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            cmd.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim ds As New DataSet
            cmd.Fill(ds)
            FrmCartorio.CmbCidade.DataSource = ds.Tables(0).DefaultView
            FrmCartorio.CmbCidade.DisplayMember = "CidNome"
            FrmCartorio.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            ' On failure the city combo is unbound rather than left showing another state's
            ' cities.
            FrmCartorio.CmbCidade.DataSource = Nothing
            MsgBox(ex.Message)
        End Try
    End Sub
    Sub AlimentaUF()
        Try
            Dim cmd As New SqlClient.SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds As New DataSet
            cmd.Fill(ds)
            FrmCartorio.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmCartorio.CmbUf.DisplayMember = "EstadoSigla"
            FrmCartorio.CmbUf.ValueMember = "EstadoID"
            ' After binding, SelectedValue is the EstadoID of the first state by abbreviation, so
            ' the city list starts out matching that state.
            AlimentaCidade(FrmCartorio.CmbUf.SelectedValue)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Sub FiltraCmbRua(ByVal filtro As String)
        Dim ct As Integer
        Dim encontrado As Boolean

        With FrmCartorio.CmbEndereco
            Dim txt As String
            txt = .Text
            ' The caret position is taken as the length of what the user typed; text after the
            ' caret is ignored.
            Dim tam As Integer = .SelectionStart
            If tam = 0 Then Exit Sub
            encontrado = False
            For ct = 0 To .Items.Count - 1
                ' Case-insensitive prefix test on the first item that matches: typing "ru" with
                ' items "RUA A" and "RUA B" turns the text into "RUA A" with the caret back at 2.
                If UCase(Mid(.Items(ct), 1, tam)) = UCase(Mid(txt, 1, tam)) Then
                    .Text = .Items(ct)
                    .SelectionStart = tam
                    encontrado = True
                    Exit For
                End If
            Next
            If Not encontrado Then
                ' With no match the text is cut back to the typed prefix, dropping anything after
                ' the caret.
                .Text = Mid(txt, 1, tam)
                .SelectionStart = tam
            End If
        End With
    End Sub
    Sub AlimentaLogradouro()
        Dim ds As New DataSet
        Dim strSQL As String
        Dim cmd As SqlClient.SqlCommand
        Dim strItem As System.Data.DataRow
        Dim dt As System.Data.DataTable
        With New SqlClient.SqlDataAdapter
            ' The default result table is renamed tb_logradouro; the code below still reaches it
            ' by index.
            .TableMappings.Add("Table", "tb_logradouro")
            ' Rows with an exclusion date are left out, so removed streets never appear as
            ' choices.
            strSQL = "Select tipo,nome from tb_logradouro where dt_exclusao is null order by nome"
            cmd = New SqlClient.SqlCommand(strSQL, conn)
            cmd.CommandType = CommandType.Text
            .SelectCommand = cmd


            .Fill(ds)
            .Dispose()
        End With


        ds.AcceptChanges()
        dt = ds.Tables(0)
        ds.Dispose()
        conn.Close()


        ' Street names go into Items as plain "tipo nome" strings rather than by data binding,
        ' which is the list FiltraCmbRua searches.
        FrmCartorio.cmbEndereco.Text = ""
        FrmCartorio.cmbEndereco.Items.Clear()
        ' BeginUpdate and EndUpdate hold off repainting while the items are added one by one.
        FrmCartorio.cmbEndereco.BeginUpdate()
        For Each strItem In dt.Rows
            FrmCartorio.cmbEndereco.Items.Add(strItem.Item("tipo").ToString() & " " & strItem.Item("Nome").ToString)
        Next strItem
        FrmCartorio.cmbEndereco.EndUpdate()
    End Sub
    Sub MovePrimeiro()
        Try
            limpar()
            Dim ds As New DataSet
            Dim dt As New SqlClient.SqlDataAdapter("Select * from tb_cartorio order by codigo", conn)
            dt.Fill(ds)
            ' An empty table makes Rows(0) throw, and the exception is passed on to the caller
            ' instead of being shown.
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            ' The codigo text is converted implicitly to the Integer that Carregar expects.
            Carregar(dr("codigo").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Sub moveproximo(ByVal codigo As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            ' Ascending order with a greater-than filter makes the first row the nearest following
            ' codigo.
            Dim dt As New SqlClient.SqlDataAdapter("Select * from tb_cartorio where codigo > @codigo order by codigo", conn)
            dt.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dt.Fill(ds)
            ' Past the last record no row comes back, so the current record is loaded again.
            If ds.Tables(0).Rows.Count = 0 Then
                Carregar(codigo)
                Exit Sub
            End If
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            Carregar(dr("codigo").ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Sub moveanterior(ByVal codigo As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            ' Descending order makes the first row the nearest lower codigo: from 7 with codes 3,
            ' 7 and 9, row 0 is 3. At the first record, the current one is reloaded.
            Dim dt As New SqlClient.SqlDataAdapter("Select * from tb_cartorio where codigo < @codigo order by codigo desc", conn)
            dt.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dt.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then
                Carregar(codigo)
                Exit Sub
            End If
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            Carregar(dr("codigo").ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Sub MoveUltimo()
        Try
            limpar()
            Dim ds As New DataSet
            ' Same as MovePrimeiro with the order reversed, so row 0 holds the highest codigo.
            Dim dt As New SqlClient.SqlDataAdapter("Select * from tb_cartorio order by codigo desc", conn)
            dt.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            Carregar(dr("codigo").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the number of rows with this codigo, so 0 means the key is free; the connection is
    ''' opened if closed and left closed afterwards.
    ''' </summary>
    Function VerificaChave(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cartorio WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()

        Dim total As Integer
        total = cmd.ExecuteScalar()
        conn.Close()
        Return total
    End Function
    ''' <summary>
    ''' Removes the row with the given codigo and leaves the connection closed; a missing codigo
    ''' simply affects no rows.
    ''' </summary>
    Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_cartorio WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Saves a record as an upsert: a count on codigo picks INSERT when it is 0 and UPDATE
    ''' otherwise.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal endereco As String, _
               ByVal numero As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As Integer, _
               ByVal uf As Integer, ByVal cep As String, ByVal telefone As String, ByVal contato As String, ByVal cnpj As String)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cartorio WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim total As Integer
        total = cmd.ExecuteScalar()
        conn.Close()
        If total = 0 Then
            cmd.CommandText = "INSERT INTO tb_cartorio (codigo,descricao,endereco,numero,bairro,complemento,cidade,uf,cep,telefone,contato,cnpj) VALUES (@codigo,@descricao,@endereco,@numero,@bairro,@complemento,@cidade,@uf,@cep,@telefone,@contato,@cnpj)"
            ' Only the insert binds @codigo; the update puts the key into its WHERE text.
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else

            cmd.CommandText = "UPDATE tb_cartorio SET descricao = @descricao,endereco = @endereco,numero = @numero,bairro = @bairro,complemento = @complemento,cidade = @cidade,uf = @uf,cep = @cep,telefone = @telefone,contato = @contato,cnpj=@cnpj WHERE codigo = " & codigo

        End If

        ' The shared parameters are added after the branch so both statements use them;
        ' SqlParameter cuts string values longer than the given size down to that size.
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
        cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        cmd.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        cmd.Parameters.Add("@telefone", SqlDbType.VarChar, 50).Value = telefone
        cmd.Parameters.Add("@contato", SqlDbType.VarChar, 100).Value = contato
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet
        Dim dt As New SqlClient.SqlDataAdapter("Select * from tb_cartorio where codigo = @codigo", conn)
        dt.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        dt.Fill(ds)
        ' Rows(0) throws when no row has this codigo, after limpar has already blanked the form.
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        FrmCartorio.TxtCodigo.Text = dr("codigo").ToString
        FrmCartorio.TxtDescricao.Text = dr("descricao").ToString
        FrmCartorio.CmbEndereco.Text = dr("endereco").ToString
        FrmCartorio.TxtNumero.Text = dr("numero").ToString
        FrmCartorio.TxtBairro.Text = dr("bairro").ToString
        FrmCartorio.TxtComplemento.Text = dr("complemento").ToString
        ' The state is set before the city; the city is selected by id and only matches if
        ' CmbCidade's current list holds that id.
        FrmCartorio.CmbUF.SelectedValue = dr("uf").ToString
        FrmCartorio.CmbCidade.SelectedValue = dr("cidade").ToString
        FrmCartorio.TxtCep.Text = dr("cep").ToString
        FrmCartorio.TxtTelefone.Text = dr("telefone").ToString
        FrmCartorio.TxtContato.Text = dr("contato").ToString
        FrmCartorio.TxtCnpj.Text = dr("cnpj").ToString
    End Sub
    Sub limpar()
        FrmCartorio.TxtCodigo.Text = ""
        FrmCartorio.TxtDescricao.Text = ""
        FrmCartorio.CmbEndereco.Text = ""
        FrmCartorio.TxtNumero.Text = ""
        FrmCartorio.TxtBairro.Text = ""
        FrmCartorio.TxtComplemento.Text = ""
        ' An index of -1 clears the combo selections without touching their lists; CmbEndereco
        ' keeps its street items too.
        FrmCartorio.CmbCidade.SelectedIndex = -1
        FrmCartorio.CmbUF.SelectedIndex = -1
        FrmCartorio.TxtCep.Text = ""
        FrmCartorio.TxtTelefone.Text = ""
        FrmCartorio.TxtContato.Text = ""
        FrmCartorio.TxtCnpj.Text = ""

    End Sub
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String, parametro1 As String)
        Try
            Dim ds As New DataSet()
            Dim adp As SqlClient.SqlDataAdapter
            Dim sql As String

            ' An empty parametro lists every record; otherwise parametro1 is converted to Boolean,
            ' so it must hold text such as "True" or "False", and picks an exact codigo search or
            ' a description search.
            If parametro = "" Then
                sql = "SELECT * FROM tb_cartorio ORDER BY codigo"
            Else
                If parametro1 Then
                    sql = "SELECT * FROM tb_cartorio WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql = "SELECT * FROM tb_cartorio WHERE descricao LIKE @descricao ORDER BY descricao"
                End If


            End If


            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        ' The value is wrapped in wildcards, so "Centro" becomes "%Centro%" and
                        ' matches it anywhere in the description.
                        cmd.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If


                adp = New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                adp.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The connection is closed and the command disposed whether or not the fill
                ' worked.
                conn.Close()
                cmd.Dispose()
            End Try


            grid.DataSource = ds
            ' DataMember is set to the name of the first table so the grid shows that table rather
            ' than the DataSet's list of tables.
            grid.DataMember = ds.Tables(0).ToString
            ' The first three columns are narrowed, so the result needs at least three columns;
            ' any error here is caught by the outer Try and nothing is shown.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception
        End Try
    End Sub
End Class
