Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Keeps no state of its own. Every method works through the shared connection conn and the default
''' instance of FrmLeiturista_Agua. Each step opens conn only when it is closed and closes it again
''' afterwards, so the methods can be called in any order.
''' </summary>
Public Class dbLeiturista_Agua
    ''' <summary>
    ''' Loads the cities of one state into CmbCidade, sorted by name, showing CidNome and keeping
    ''' CidadeId as the value. Any error is shown, and the combo keeps whatever list it had before.
    ''' </summary>
    Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            Dim adp As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            adp.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim ds As New DataSet
            adp.Fill(ds)
            ' The DataSource is set before DisplayMember and ValueMember. SelectedValue then
            ' returns CidadeId, which Gravar receives as the cidade integer.
            FrmLeiturista_Agua.CmbCidade.DataSource = ds.Tables(0).DefaultView
            FrmLeiturista_Agua.CmbCidade.DisplayMember = "CidNome"
            FrmLeiturista_Agua.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Binds all states ordered by their abbreviation. It then loads the cities of the state the
    ''' combo has selected after binding, so the two lists start out matching.
    ''' </summary>
    Sub AlimentaUF()
        Try
            Dim adp As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds As New DataSet
            adp.Fill(ds)
            FrmLeiturista_Agua.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmLeiturista_Agua.CmbUf.DisplayMember = "EstadoSigla"
            FrmLeiturista_Agua.CmbUf.ValueMember = "EstadoID"
            ' With no states loaded, SelectedValue is Nothing, which converts to 0. AlimentaCidade
            ' then queries with EstadoID 0.
            Call AlimentaCidade(FrmLeiturista_Agua.CmbUf.SelectedValue)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Autocompletes CmbRua from its own items as the user types. It compares the first Pos
    ''' characters of each item with the text before the caret, ignoring case. For example, with
    ''' "ru" typed and the caret at 2, the first item starting with "RU" (such as "RUA DAS FLORES")
    ''' fills the text and the caret stays at 2.
    ''' </summary>
    Public Sub FiltraCmbRua(ByVal filtro As String)
        Dim x As Integer
        Dim found As Boolean

        With FrmLeiturista_Agua.CmbRua
            Dim sItem As String = .Text
            Dim Pos As Integer = .SelectionStart

            ' With the caret at the start there is no typed prefix to match, so the text is left
            ' untouched.
            If Pos = 0 Then
                Exit Sub
            End If

            found = False
            For x = 0 To .Items.Count - 1
                ' The items must be plain strings for this CType to work. AlimentaLogradouro adds
                ' them that way.
                If UCase(Mid$(CType(.Items(x), String), 1, Pos)) = UCase(Mid$(sItem, 1, Pos)) Then
                    .Text = CType(.Items(x), String)
                    .SelectionStart = Pos
                    found = True
                    Exit For
                End If
            Next

            ' When nothing matches, everything after the caret is cut off. For example, "rux" with
            ' the caret at 2 becomes "ru".
            If found = False Then
                .Text = Mid$(sItem, 1, Pos)
                .SelectionStart = Pos
            End If
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the CmbRua item list from the street table. It keeps only rows whose dt_exclusao is
    ''' null, ordered by nome. Each item's text is tipo and nome joined by a space, for example
    ''' "Rua" and "Flores" give "Rua Flores".
    ''' </summary>
    Sub AlimentaLogradouro()
        Dim ds As New DataSet
        Dim sql As String
        Dim cmd As System.data.SqlClient.SqlCommand
        Dim da As New System.data.SqlClient.SqlDataAdapter

        With da
            ' The mapping names the filled table tb_logradouro, and it is still the only table, so
            ' ds.Tables(0) reads it.
            .TableMappings.Add("Table", "tb_logradouro")
            sql = "Select tipo,nome from tb_logradouro where dt_exclusao is null order by nome"
            cmd = New System.data.SqlClient.SqlCommand(sql, conn)
            cmd.CommandType = CommandType.Text
            .SelectCommand = cmd
            .Fill(ds)
            .Dispose()
        End With
        ds.AcceptChanges()
        Dim r1 As DataRow
        Dim tb As DataTable = ds.Tables(0)
        ds.Dispose()
        ' Fill opens and closes a closed connection by itself. This Close also covers the case
        ' where conn was already open.
        conn.Close()
        FrmLeiturista_Agua.CmbRua.Text = ""
        ' The typed text and the old items are cleared first, so reloading never duplicates
        ' entries.
        FrmLeiturista_Agua.CmbRua.Items.Clear()

        ' BeginUpdate and EndUpdate hold off repainting while the items are added one by one.
        FrmLeiturista_Agua.CmbRua.BeginUpdate()
        For Each r1 In tb.Rows
            FrmLeiturista_Agua.CmbRua.Items.Add(r1("tipo").ToString & " " & r1("Nome").ToString)
        Next
        FrmLeiturista_Agua.CmbRua.EndUpdate()
    End Sub
    ''' <summary>
    ''' Proposes the next reader code as the highest existing code plus one, not the row count plus
    ''' one. For example, codes 1, 2 and 5 give 6. An empty table gives 1, and any error gives 0.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim codigocliente As New Integer
            Dim consultarCodCad As New SqlCommand("", conn)
            consultarCodCad.CommandText = "Select count(*) from tb_leiturista_agua"
            consultarCodCad.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The count is read first because MAX over an empty table returns NULL rather than a
            ' number.
            Dim existeCadastro As Integer = consultarCodCad.ExecuteScalar()
            conn.Close()
            If existeCadastro > 0 Then
                consultarCodCad.CommandText = "Select max(codigo) from tb_leiturista_agua"
                consultarCodCad.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' The scalar comes back as an Object and is converted to Integer by the addition.
                ' For example, a MAX of 7 gives 8.
                codigocliente = consultarCodCad.ExecuteScalar() + 1
                conn.Close()
                Return codigocliente
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the reader with the lowest code into the form. If the table is empty, nothing happens
    ''' and the form keeps its contents. Errors are shown.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim consultarCodCad As New SqlCommand("", conn)
            consultarCodCad.CommandText = "Select count(*) from tb_leiturista_agua"
            consultarCodCad.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim existeCadastro As Integer = consultarCodCad.ExecuteScalar()
            conn.Close()
            If existeCadastro > 0 Then
                ' ExecuteScalar returns the first column of the first row, so the ascending order
                ' makes that value the smallest code.
                consultarCodCad.CommandText = "Select codigo from tb_leiturista_agua order by codigo"
                consultarCodCad.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                'chamar a rotina para carregar os dados do leiturista no formulário
                Call Carregar(consultarCodCad.ExecuteScalar())
                conn.Close()
            End If

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the reader whose code is the greatest below codigo. For example, with codes 2, 4 and 9
    ''' and codigo 5, the count is 2 and reader 4 is loaded. With no smaller code, the form stays
    ''' unchanged.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim consultarCodCad As New SqlCommand("", conn)
            consultarCodCad.CommandText = "Select count(*) from tb_leiturista_agua where codigo < " & codigo
            consultarCodCad.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim existeCadastro As Integer = consultarCodCad.ExecuteScalar()
            conn.Close()
            If existeCadastro > 0 Then
                ' Descending order puts the nearest lower code first, and that is the one
                ' ExecuteScalar returns.
                consultarCodCad.CommandText = "Select codigo from tb_leiturista_agua where codigo < " & codigo & " order by codigo desc"
                consultarCodCad.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                'chamar a rotina para carregar os dados do leiturista no formulário
                Call Carregar(consultarCodCad.ExecuteScalar())
                conn.Close()
            End If

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the reader whose code is the smallest above codigo. For example, with codes 2, 4 and 9
    ''' and codigo 4, reader 9 is loaded. From the last code, nothing happens.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim consultarCodCad As New SqlCommand("", conn)
            consultarCodCad.CommandText = "Select count(*) from tb_leiturista_agua where codigo > " & codigo
            consultarCodCad.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim existeCadastro As Integer = consultarCodCad.ExecuteScalar()
            conn.Close()
            If existeCadastro > 0 Then
                ' Ascending order makes ExecuteScalar return the nearest higher code.
                consultarCodCad.CommandText = "Select codigo from tb_leiturista_agua where codigo > " & codigo & " order by codigo"
                consultarCodCad.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                'chamar a rotina para carregar os dados do leiturista no formulário
                Call Carregar(consultarCodCad.ExecuteScalar())
                conn.Close()
            End If

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the reader with the highest code, through the same count-then-fetch pattern as
    ''' MovePrimeiro.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim consultarCodCad As New SqlCommand("", conn)
            consultarCodCad.CommandText = "Select count(*) from tb_leiturista_agua"
            consultarCodCad.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim existeCadastro As Integer = consultarCodCad.ExecuteScalar()
            conn.Close()
            If existeCadastro > 0 Then
                ' Descending order makes the first row the highest code.
                consultarCodCad.CommandText = "Select codigo from tb_leiturista_agua Order By codigo desc"
                consultarCodCad.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                'chamar a rotina para carregar os dados do leiturista no formulário
                Call Carregar(consultarCodCad.ExecuteScalar())
                conn.Close()
            End If

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the number of rows with this code, which is 0 or more, as an Object. There is no Try
    ''' here, so database errors reach the caller.
    ''' </summary>
    Function VerificaChave(ByVal codigo As Integer)
        Dim consultarCodCad As New SqlCommand("", conn)
        consultarCodCad.CommandText = "Select count(*) from tb_leiturista_agua WHERE codigo = " & codigo
        consultarCodCad.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim existeCadastro As Integer = consultarCodCad.ExecuteScalar()
        conn.Close()
        Return existeCadastro
    End Function
    ''' <summary>
    ''' Deletes the reader with this code without checking that it exists first. A missing code
    ''' simply affects no rows, and database errors reach the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim consultarCodCad As New SqlCommand("", conn)
        consultarCodCad.CommandText = "delete from tb_leiturista_agua WHERE codigo = " & codigo

        consultarCodCad.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        consultarCodCad.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Saves one reader, inserting or updating according to whether its code already exists. Text
    ''' values go through typed VarChar parameters with the lengths shown.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal nome As String, ByVal cpf As String, ByVal rg As String, ByVal cnpj As String, ByVal logradouro As String, ByVal numero As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As Integer, ByVal uf As Integer, ByVal cep As String, ByVal tel_residencial As String, ByVal tel_comercial As String, ByVal celular As String, ByVal nacionalidade As String, ByVal email As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_leiturista_agua WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim existeCadastro As Integer = cmd.ExecuteScalar()
        conn.Close()
        ' A count of 0 means the code is new, so an INSERT is built. Any other count means an
        ' UPDATE of that code.
        If existeCadastro = 0 Then
            cmd.CommandText = "INSERT INTO tb_leiturista_agua (codigo,nome,cpf,rg,cnpj,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,nacionalidade,email) VALUES (@codigo,@nome,@cpf,@rg,@cnpj,@logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@tel_residencial,@tel_comercial,@celular,@nacionalidade,@email)"
            ' Only the INSERT needs @codigo, because the UPDATE places codigo directly in its
            ' WHERE text.
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            cmd.CommandText = "UPDATE tb_leiturista_agua SET nome = @nome,cpf = @cpf,rg = @rg,cnpj = @cnpj,logradouro = @logradouro,numero = @numero,bairro = @bairro,complemento = @complemento,cidade = @cidade,uf = @uf,cep = @cep,tel_residencial = @tel_residencial,tel_comercial = @tel_comercial,celular = @celular,nacionalidade = @nacionalidade,email = @email WHERE codigo = " & codigo
        End If
        ' These parameters are added after the branch because both statements use the same set.
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        cmd.Parameters.Add("@cpf", SqlDbType.VarChar, 14).Value = cpf
        cmd.Parameters.Add("@rg", SqlDbType.VarChar, 14).Value = rg
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
        cmd.Parameters.Add("@logradouro", SqlDbType.VarChar, 200).Value = logradouro
        cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        cmd.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar, 14).Value = tel_residencial
        cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar, 14).Value = tel_comercial
        cmd.Parameters.Add("@celular", SqlDbType.VarChar, 14).Value = celular
        cmd.Parameters.Add("@nacionalidade", SqlDbType.VarChar, 50).Value = nacionalidade
        cmd.Parameters.Add("@email", SqlDbType.VarChar, 200).Value = email
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills every form field from the saved reader with this code.
    ''' </summary>
    Sub Carregar(ByVal codigo As Integer)
        ' The form is cleared first. If no row has this code, Rows(0) then throws and the form is
        ' left empty. The Move methods catch that exception.
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_leiturista_agua where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        FrmLeiturista_Agua.TxtCodigo.Text = dr("codigo").ToString
        FrmLeiturista_Agua.TxtNome.Text = dr("nome").ToString
        FrmLeiturista_Agua.TxtCpf.Text = dr("cpf").ToString
        FrmLeiturista_Agua.TxtRg.Text = dr("rg").ToString
        FrmLeiturista_Agua.TxtCnpj.Text = dr("cnpj").ToString
        FrmLeiturista_Agua.CmbRua.Text = dr("logradouro").ToString
        FrmLeiturista_Agua.TxtNumero.Text = dr("numero").ToString
        FrmLeiturista_Agua.TxtBairro.Text = dr("bairro").ToString
        FrmLeiturista_Agua.TxtComplemento.Text = dr("complemento").ToString
        ' Both combos select by their ValueMember. A city can only be selected if it is in the
        ' list AlimentaCidade loaded last.
        FrmLeiturista_Agua.CmbUf.SelectedValue = dr("uf")
        FrmLeiturista_Agua.CmbCidade.SelectedValue = dr("cidade")
        FrmLeiturista_Agua.TxtCep.Text = dr("cep").ToString
        FrmLeiturista_Agua.TxtTel_Residencial.Text = dr("tel_residencial").ToString
        FrmLeiturista_Agua.TxtTel_Comercial.Text = dr("tel_comercial").ToString
        FrmLeiturista_Agua.TxtCelular.Text = dr("celular").ToString
        FrmLeiturista_Agua.TxtNacionalidade.Text = dr("nacionalidade").ToString
        FrmLeiturista_Agua.TxtEmail.Text = dr("email").ToString
    End Sub
    ''' <summary>
    ''' Empties every text field and deselects both combos by setting SelectedIndex to -1. The combo
    ''' lists themselves are kept.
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

    ''' <summary>
    ''' Fills grid with readers. An empty parametro lists everyone by code. Otherwise parametro1, a
    ''' string read as a Boolean such as "True" or "False", chooses between an exact code search and
    ''' a name search.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim sSqlx As String
            If parametro = "" Then
                sSqlx = "SELECT * FROM tb_leiturista_agua ORDER BY codigo"
            Else
                ' A parametro1 that cannot convert to Boolean throws here. The outer Catch takes
                ' it, and the grid is left unchanged.
                If parametro1 Then
                    sSqlx = "SELECT * FROM tb_leiturista_agua WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sSqlx = "SELECT * FROM tb_leiturista_agua WHERE nome LIKE @nome ORDER BY nome"
                End If
            End If
            Dim cmd As New SqlCommand(sSqlx, conn)
            Try
                If Not conn.State = ConnectionState.Open Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    If parametro1 Then
                        ' The text is converted to Int when the command runs. A non-numeric code
                        ' therefore fails inside Fill and is reported by the MsgBox below.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        ' Wrapping in % makes the search match the text anywhere in the name. For
                        ' example, "sil" becomes "%sil%" and matches "Silva".
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim adp As New SqlDataAdapter(cmd)
                ' Constraint checks are turned off before Fill, so no constraint error is raised
                ' while the DataSet is filled.
                ds.EnforceConstraints = False
                adp.Fill(ds)
            Catch x As OleDb.OleDbException
                Throw New Exception("Erro BD : " & x.Message)
            Catch ex As Exception
                ' The error is shown and execution continues. If Fill did not run, ds has no
                ' table, ds.Tables(0) below throws, and the outer Catch ends the method.
                MsgBox(ex.Message)
            Finally
                ' Closing in Finally releases the connection whether or not Fill succeeded.
                conn.Close()
                cmd.Dispose()
            End Try
            '        CAMPOS GRID
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString 'Define a tabela do datatset
            ' Widths are set by position: the first three columns in the table's order get 50, 50
            ' and 470. A result with fewer columns throws and is caught by the outer Catch.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470
        Catch ex As Exception

        End Try
    End Sub
End Class
