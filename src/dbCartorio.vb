Imports System.Data.SqlClient

''' <summary>
''' Data access and form-filling routines for the notary office registry screen, mostly working
''' directly on the FrmCartorio form's controls through the shared conn connection. AlimentaUF binds
''' the state combo and then passes its selected state to AlimentaCidade, while AlimentaLogradouro
''' loads the street names that FiltraCmbRua matches as the user types. The navigation methods clear
''' the form with limpar, find a neighbouring or end codigo in tb_cartorio and hand it to Carregar,
''' which reloads that row into the controls. Gravar inserts or updates by codigo, DeletaRegistro
''' removes a row, and AlimentaGrid binds a search result to a grid. Commands open conn only when it
''' is closed and close it afterwards, while adapter fills rely on Fill to open and close it.
''' </summary>
Public Class dbCartorio

    ''' <summary>
    ''' Binds the city combo to one state's cities sorted by name, showing CidNome and holding
    ''' CidadeId as the value; any error empties the combo and shows its message.
    ''' </summary>
    Sub AlimentaCidade(ByVal iUFID As Integer)

        Try
            Dim dCidade As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            dCidade.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim dsCidade As New DataSet
            dCidade.Fill(dsCidade)
            FrmCartorio.CmbCidade.DataSource = dsCidade.Tables(0).DefaultView
            FrmCartorio.CmbCidade.DisplayMember = "CidNome"
            FrmCartorio.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            FrmCartorio.CmbCidade.DataSource = Nothing
            MsgBox(ex.Message)
        End Try

    End Sub
   
    ''' <summary>
    ''' Binds the state combo sorted by abbreviation, then loads cities for the state the combo
    ''' selects right after binding, which is the first abbreviation in sort order; errors are
    ''' shown in a message, as in AlimentaCidade.
    ''' </summary>
    Sub AlimentaUF()

        Try
            Dim dUF As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim dsUF As New DataSet
            dUF.Fill(dsUF)
            FrmCartorio.CmbUf.DataSource = dsUF.Tables(0).DefaultView
            FrmCartorio.CmbUf.DisplayMember = "EstadoSigla"
            FrmCartorio.CmbUf.ValueMember = "EstadoID"
            ' SelectedValue is an Object holding the EstadoID, converted implicitly to the Integer
            ' that AlimentaCidade expects.
            AlimentaCidade(FrmCartorio.CmbUf.SelectedValue)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Prefix autocomplete for the street combo: the text before the caret is the prefix, and the
    ''' first item whose start matches it, ignoring case, replaces the text. Example: with items
    ''' "RUA ALFA" and "RUA BETA", typing "rua b" with the caret at 5 gives "RUA BETA" with the
    ''' caret back at 5. Typing "rua x" matches nothing, so the text is cut to "rua x", dropping
    ''' anything after the caret. A caret at 0 leaves the combo untouched.
    ''' </summary>
    Public Sub FiltraCmbRua(ByVal filtro As String)
        Dim i As Integer
        Dim TI As String
        Dim codcli As Integer
        Dim achado As Boolean

        With FrmCartorio.CmbEndereco
            TI = .Text
            ' SelectionStart is the caret position, so codcli is the prefix length used on both
            ' sides of the comparison below.
            codcli = .SelectionStart
            If codcli <> 0 Then
                achado = False
                For i = 0 To .Items.Count - 1
                    If UCase(Mid(.Items(i), 1, codcli)) = UCase(Mid(TI, 1, codcli)) Then
                        .Text = .Items(i)
                        ' Puts the caret back at the end of the typed prefix once the full item
                        ' text has replaced it.
                        .SelectionStart = codcli
                        achado = True
                        Exit For
                    End If
                Next
                If Not achado Then
                    .Text = Mid(TI, 1, codcli)
                    .SelectionStart = codcli
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Reloads the street combo from tb_logradouro rows with no exclusion date, each shown as tipo
    ''' followed by nome. The order is by nome alone, so FiltraCmbRua, which takes the first match
    ''' in list order, picks the earliest name among items sharing a prefix.
    ''' </summary>
    Sub AlimentaLogradouro()

        Dim oDs As New DataSet
        With New SqlDataAdapter
            With .TableMappings
                ' Maps the adapter's default "Table" result to the name tb_logradouro, so the
                ' filled table carries that name.
                .Add("Table", "tb_logradouro")
            End With

            Dim psSQL As String
            Dim poCmdSqlServer As SqlClient.SqlCommand
            psSQL = "Select tipo,nome from tb_logradouro where dt_exclusao is null order by nome"
            poCmdSqlServer = New SqlClient.SqlCommand(psSQL, conn)
            poCmdSqlServer.CommandType = CommandType.Text
            .SelectCommand = poCmdSqlServer
            .Fill(oDs)
            .Dispose()
        End With

        oDs.AcceptChanges()

        Dim oDt As DataTable
        Dim oDr As DataRow
        oDt = oDs.Tables(0)
        oDs.Dispose()
        conn.Close()

        ' Text and items are cleared first, so a reload never keeps earlier entries or a stale
        ' typed street.
        FrmCartorio.CmbEndereco.Text = ""
        FrmCartorio.CmbEndereco.Items.Clear()

        ' BeginUpdate stops the combo from repainting on each Add until EndUpdate, which matters
        ' when many streets are loaded.
        FrmCartorio.CmbEndereco.BeginUpdate()
        For Each oDr In oDt.Rows
            FrmCartorio.CmbEndereco.Items.Add(oDr("tipo").ToString & " " & oDr("Nome").ToString)
        Next
        FrmCartorio.CmbEndereco.EndUpdate()


    End Sub
    
    ''' <summary>
    ''' Clears the form, reads every office ordered by codigo and loads the lowest one. With no
    ''' rows, Rows(0) throws and the exception reaches the caller, leaving the form blank.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Call limpar()

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cartorio order by codigo", conn)

            da.Fill(ds)


            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)

            ' The codigo text is converted back to Integer for Carregar, which clears the form
            ' again and queries that row by its key.
            Call Carregar(dr("codigo").ToString)

        Catch ex As Exception
            Throw ex
        End Try


    End Sub
    ''' <summary>
    ''' Loads the office with the smallest codigo above the given one. Example: with codes 3, 7 and
    ''' 12, moveproximo(7) loads 12, while moveproximo(12) finds no row and loads 12 again; a
    ''' database error is shown.
    ''' </summary>
    Public Sub moveproximo(ByVal codigo As Integer)

        Try
            Call limpar()

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cartorio where codigo > @codigo order by codigo", conn)

            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            ' Past the last record no row comes back, so the current record is loaded again.
            If ds.Tables(0).Rows.Count = 0 Then
                Call Carregar(codigo)
                Exit Sub
            End If

            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)

            Call Carregar(dr("codigo").ToString)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Mirror of moveproximo: the descending order puts the nearest lower codigo in row 0, so from
    ''' 7 among 3, 7 and 12 it loads 3. Below the first record the current record is loaded again.
    ''' </summary>
    Public Sub moveanterior(ByVal codigo As Integer)

        Try
            Call limpar()

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cartorio where codigo < @codigo order by codigo desc", conn)

            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then
                Call Carregar(codigo)
                Exit Sub
            End If

            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)

            Call Carregar(dr("codigo").ToString)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Works like MovePrimeiro but with descending order, so row 0 holds the highest codigo; an
    ''' empty table throws to the caller.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Call limpar()

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cartorio order by codigo desc", conn)

            da.Fill(ds)

            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)

            Call Carregar(dr("codigo").ToString)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns how many offices carry the given codigo, so 0 means the code is free. No return type
    ''' is declared, so the count comes back as an Object holding an Integer.
    ''' </summary>
    Function VerificaChave(ByVal codigo As Integer)
        Dim sqlchave As New SqlCommand("", conn)
        sqlchave.CommandText = "Select count(*) from tb_cartorio WHERE codigo = " & codigo
        sqlchave.Connection = conn
        ' Opens the connection only if it is closed, and the Close below leaves conn closed
        ' whatever its state was before.
        If (conn.State = ConnectionState.Closed) Then conn.Open()
        Dim it As Integer = sqlchave.ExecuteScalar
        conn.Close()
        Return it
    End Function
    ''' <summary>
    ''' Deletes the office with that codigo; a codigo with no row affects nothing and raises no
    ''' error, while command errors reach the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim sqldeleta As New SqlCommand("", conn)
        sqldeleta.CommandText = "delete from tb_cartorio WHERE codigo = " & codigo
        sqldeleta.Connection = conn
        If (conn.State = ConnectionState.Closed) Then conn.Open()
        sqldeleta.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Saves one office keyed by codigo: a count decides between an INSERT when the code is new and
    ''' an UPDATE of every other column when it exists. The same command object serves the count and
    ''' the write, and the connection is closed between the two.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, _
                      ByVal descricao As String, _
                      ByVal endereco As String, _
                      ByVal numero As String, _
                      ByVal bairro As String, _
                      ByVal complemento As String, _
                      ByVal cidade As Integer, _
                      ByVal uf As Integer, _
                      ByVal cep As String, _
                      ByVal telefone As String, _
                      ByVal contato As String, _
                      ByVal cnpj As String)

       
        Dim sql As New SqlCommand("", conn)
        sql.CommandText = "Select count(*) from tb_cartorio WHERE codigo = " & codigo

        sql.Connection = conn
        If (conn.State = ConnectionState.Closed) Then conn.Open()
        Dim it As Integer = sql.ExecuteScalar
        conn.Close()


        ' On INSERT the codigo travels as a parameter, while on UPDATE it is written into the
        ' WHERE clause, so @codigo is added only in this branch.
        If it = 0 Then
            sql.CommandText = "INSERT INTO tb_cartorio (codigo,descricao,endereco,numero,bairro,complemento,cidade,uf,cep,telefone,contato,cnpj)" & _
                              " VALUES (@codigo,@descricao,@endereco,@numero,@bairro,@complemento,@cidade,@uf,@cep,@telefone,@contato,@cnpj)"
            sql.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            sql.CommandText = "UPDATE tb_cartorio SET descricao = @descricao,endereco = @endereco,numero = @numero,bairro = @bairro,complemento = @complemento" & _
                             ",cidade = @cidade,uf = @uf,cep = @cep,telefone = @telefone,contato = @contato,cnpj=@cnpj WHERE codigo = " & codigo
        End If


        ' The parameter sizes cap the text sent to the server: a longer value, such as a
        ' 15-character cnpj against a size of 14, is cut to that length.
        sql.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        sql.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
        sql.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        sql.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        sql.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        sql.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        sql.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        sql.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        sql.Parameters.Add("@telefone", SqlDbType.VarChar, 50).Value = telefone
        sql.Parameters.Add("@contato", SqlDbType.VarChar, 100).Value = contato
        sql.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj

        ' conn was closed after the count, so it is opened again for the write and closed once the
        ' write ends.
        If (conn.State = ConnectionState.Closed) Then conn.Open()
        sql.ExecuteNonQuery()
        conn.Close()


    End Sub
    ''' <summary>
    ''' Fills every control from the tb_cartorio row with the given codigo. A codigo with no row
    ''' makes Rows(0) throw after limpar has already blanked the form, and the error goes to the
    ''' caller.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)

        Call limpar()

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_cartorio where codigo = @codigo", conn)

        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)


        Dim dr As DataRow
        dr = ds.Tables(0).Rows(0)

        FrmCartorio.TxtCodigo.Text = dr("codigo").ToString
        FrmCartorio.TxtDescricao.Text = dr("descricao").ToString
        FrmCartorio.CmbEndereco.Text = dr("endereco").ToString
        FrmCartorio.TxtNumero.Text = dr("numero").ToString
        FrmCartorio.TxtBairro.Text = dr("bairro").ToString
        FrmCartorio.TxtComplemento.Text = dr("complemento").ToString
        ' These select by bound value, so they only take effect once AlimentaUF and AlimentaCidade
        ' have filled the combos with lists containing these ids.
        FrmCartorio.CmbUf.SelectedValue = CInt(Val(dr("uf").ToString))
        FrmCartorio.CmbCidade.SelectedValue = CInt(Val(dr("cidade").ToString))
        FrmCartorio.TxtCep.Text = dr("cep").ToString
        FrmCartorio.TxtTelefone.Text = dr("telefone").ToString
        FrmCartorio.TxtContato.Text = dr("contato").ToString
        FrmCartorio.TxtCnpj.Text = dr("cnpj").ToString


    End Sub
    ''' <summary>
    ''' Blanks every input; SelectedIndex -1 leaves the state and city combos with no selection
    ''' while keeping their loaded lists.
    ''' </summary>
    Public Sub limpar()

        FrmCartorio.TxtCodigo.Text = ""
        FrmCartorio.TxtDescricao.Text = ""
        FrmCartorio.CmbEndereco.Text = ""
        FrmCartorio.TxtNumero.Text = ""
        FrmCartorio.TxtBairro.Text = ""
        FrmCartorio.TxtComplemento.Text = ""
        FrmCartorio.CmbCidade.SelectedIndex = -1
        FrmCartorio.CmbUf.SelectedIndex = -1
        FrmCartorio.TxtCep.Text = ""
        FrmCartorio.TxtTelefone.Text = ""
        FrmCartorio.TxtContato.Text = ""
        FrmCartorio.TxtCnpj.Text = ""

    End Sub
    ''' <summary>
    ''' Binds the grid to offices. An empty parametro lists all offices by codigo; otherwise
    ''' parametro1 is read as a Boolean, with True meaning parametro is an exact codigo and False
    ''' meaning it is a fragment of descricao. Example: parametro "silva" with parametro1 "False"
    ''' lists every office whose descricao contains "silva", ordered by descricao.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)

        Try
            Dim ds As New DataSet
            Dim strSQL As String
            Dim da As SqlDataAdapter
            Dim oCmdSqlServer As SqlClient.SqlCommand
            If parametro = "" Then
                strSQL = "SELECT * FROM tb_cartorio ORDER BY codigo"
            Else
                ' parametro1 is a String converted to Boolean here. Text such as "True", "False"
                ' or a number converts, while other text throws and the outer Catch ends the
                ' method with the grid unchanged.
                If parametro1 Then
                    strSQL = "SELECT * FROM tb_cartorio WHERE codigo = @codigo ORDER BY codigo"
                Else
                    strSQL = "SELECT * FROM tb_cartorio WHERE descricao LIKE @descricao ORDER BY descricao"
                End If

            End If

            oCmdSqlServer = New SqlClient.SqlCommand(strSQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        oCmdSqlServer.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        ' Wrapping the text in % turns LIKE into a contains match.
                        oCmdSqlServer.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If

                End If
                da = New SqlDataAdapter(oCmdSqlServer)

                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch odbce As OleDb.OleDbException
                Throw New Exception("Erro BD : " & odbce.Message)
            Catch ex As Exception
                ' Errors during the fill show their message and the method goes on; with no table
                ' filled, ds.Tables(0) below throws and the outer Catch leaves the grid as it was.
                MsgBox(ex.Message)
            Finally
                ' Closes conn and disposes the command whether or not the fill succeeded.
                conn.Close()
                oCmdSqlServer.Dispose()
            End Try

            grid.DataSource = ds
            ' DataMember takes the filled table's name, so the grid shows that table from the
            ' DataSet.
            grid.DataMember = ds.Tables(0).ToString

            ' Narrows the first three columns to 50 pixels; these follow the column order of
            ' tb_cartorio as returned by SELECT *.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50

        Catch ex As Exception

        End Try

    End Sub
End Class
