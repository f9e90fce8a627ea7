''' <summary>
''' Loads, navigates, saves and deletes bank-account records in tb_cadbanc, moving data between SQL
''' Server and the controls of FrmCadBanc. Every method goes through the shared connection
''' CadSis.conn. The command-based methods open it when it is closed and close it afterwards, while
''' the adapter reads let Fill open and close it. Navigation finds a neighbouring id, then Carregar
''' re-reads that single row into the form after limpar has blanked it. The state combo drives the
''' city combo, so states are bound or selected before cities. Gravar inserts when no id is given
''' and updates otherwise, writing a new record's identity back to the form.
''' </summary>
Public Class dbCadBanc
#Region "Alimenta Combo"
    ''' <summary>
    ''' Rebinds the city combo to the cities of one state, sorted by name, showing CidNome and
    ''' returning CidadeId as SelectedValue. Any database error is shown in a message box and leaves
    ''' the previous binding in place.
    ''' </summary>
    Public Sub AlimentaCidade(iUFID As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", CadSis.conn)
            da.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID

            Dim ds As New DataSet
            da.Fill(ds)

            FrmCadBanc.CmbCidade.DataSource = ds.Tables(0).DefaultView
            FrmCadBanc.CmbCidade.DisplayMember = "CidNome"
            FrmCadBanc.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub AlimentaUF()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_estados order by EstadoSigla", CadSis.conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCadBanc.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmCadBanc.CmbUf.DisplayMember = "EstadoSigla"
            FrmCadBanc.CmbUf.ValueMember = "EstadoID"
            ' Once the DataSource is bound, the first state in sigla order becomes selected, so
            ' its cities are loaded right away and the two combos agree from the start.
            AlimentaCidade(FrmCadBanc.CmbUf.SelectedValue)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Autocompletes the address combo as the user types. The text left of the caret is compared,
    ''' ignoring case, with the same number of leading characters of each item. For example, with
    ''' the caret at 2 after typing "ru", the first item starting "RU", such as "RUA A", replaces
    ''' the text and the caret goes back to 2. When nothing matches, the text is cut back to the
    ''' part left of the caret.
    ''' </summary>
    Public Sub FiltraCmbRua(filtro As String)
        With FrmCadBanc.CmbEndereco
            Dim posicao As Integer = 0, selstart As Integer
            Dim itemEncontrado As Boolean
            Dim textoDigitado As String = .Text
            selstart = .SelectionStart
            ' With the caret at position 0 there is no typed prefix to match, so the text is left
            ' as it is.
            If selstart <> 0 Then
                itemEncontrado = False
                ' loop no conteudo do combo
                For posicao = 0 To .Items.Count - 1
                    'compara a parte ja digitada, para alterar o proximo caractere
                    If UCase(Mid(.Items.Item(posicao), 1, selstart)) = UCase(Mid(textoDigitado, 1, selstart)) Then
                        'joga o texto do item q bate na 1a comparacao para o combo
                        .Text = .Items.Item(posicao)
                        'seta o Cursor
                        .SelectionStart = selstart
                        itemEncontrado = True
                        Exit For
                    End If
                Next
                If Not itemEncontrado Then
                    'remove o ultimo caractere
                    .Text = Mid(textoDigitado, 1, selstart)
                    'seta o Cursor
                    .SelectionStart = selstart
                End If
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Fills the address combo with one plain string per active street (dt_exclusao null), built as
    ''' tipo and nome joined by a space, for example "Rua" and "Central" giving "Rua Central".
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Dim sBase As New DataSet
        Dim das As New SqlClient.SqlDataAdapter
        With das
            ' Makes the table Fill creates be named tb_logradouro instead of the default "Table".
            .TableMappings.Add("Table", "tb_logradouro")
            Dim sSQL As String
            sSQL = "Select tipo,nome from tb_logradouro where dt_exclusao is null order by nome"
            Dim SelectSQL As New SqlClient.SqlCommand(sSQL, CadSis.conn)

            SelectSQL.CommandType = CommandType.Text
            .SelectCommand = SelectSQL

            .Fill(sBase)
            .Dispose()
        End With
        sBase.AcceptChanges()
        ' The DataTable reference is taken before the DataSet is disposed, and the loop below
        ' reads rows only through it.
        Dim linha As DataTable = sBase.Tables(0)
        Dim row As DataRow
        sBase.Dispose()
        CadSis.conn.Close()

        ' Text and items are cleared so the rebuilt list does not mix with an old selection;
        ' BeginUpdate and EndUpdate hold back repainting while the items are added.
        FrmCadBanc.CmbEndereco.Text = ""
        FrmCadBanc.CmbEndereco.Items.Clear()
        FrmCadBanc.CmbEndereco.BeginUpdate()
        For Each row In linha.Rows
            FrmCadBanc.CmbEndereco.Items.Add(row("tipo").ToString() & " " & row("Nome").ToString())
        Next
        FrmCadBanc.CmbEndereco.EndUpdate()

    End Sub

#Region "Movimentacao"
    ''' <summary>
    ''' Reads every record in id order only to get the lowest id, then hands that id to Carregar. On
    ''' an empty table the form is left blank by limpar.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadbanc order by id", CadSis.conn)
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)
                Carregar(CType(dr.Item("id").ToString(), Integer))
            End If
        Catch ex As Exception
            ' First and last rethrow errors, while next and previous show them.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Takes the smallest id greater than the current one. When the current record is the last, no
    ''' row comes back and the form stays cleared.
    ''' </summary>
    Public Sub moveproximo(id As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadbanc where id > @id order by id", CadSis.conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)
                Carregar(CType(dr.Item("id").ToString(), Integer))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sorting descending makes the first row the largest id below the current one, which is the
    ''' previous record.
    ''' </summary>
    Public Sub moveanterior(id As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadbanc where id < @id order by id desc", CadSis.conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id

            da.Fill(ds)
            ' When no lower id exists, the form stays cleared.
            If ds.Tables(0).Rows.Count > 0 Then
                Carregar(CType(ds.Tables(0).Rows(0).Item("id").ToString(), Integer))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveUltimo()
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadbanc order by id desc", CadSis.conn)
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)
                Carregar(CType(dr.Item("id").ToString(), Integer))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Counts the records that already use this bank, agency and account combination; a result
    ''' above zero means the key is taken. Appending "" turns a Nothing argument into an empty
    ''' string, so every parameter gets a value.
    ''' </summary>
    Public Function VerificaChave(banco As String, agencia As String, conta As String) As Object
        Dim SqlCom As New SqlClient.SqlCommand("", CadSis.conn)
        SqlCom.CommandText = "Select count(*) from tb_cadbanc WHERE banco = @banco and agencia = @agencia and conta = @conta"
        SqlCom.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco & ""
        SqlCom.Parameters.Add("@agencia", SqlDbType.VarChar).Value = agencia & ""
        SqlCom.Parameters.Add("@conta", SqlDbType.VarChar).Value = conta & ""
        SqlCom.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim Y As Integer = SqlCom.ExecuteScalar
        CadSis.conn.Close()
        Return Y
    End Function

    ''' <summary>
    ''' Deletes one record by id. The connection is opened when closed and closed after the delete.
    ''' </summary>
    Public Sub DeletaRegistro(id As Integer)
        Dim SqlCom As New SqlClient.SqlCommand("", CadSis.conn)
        SqlCom.CommandText = "delete from tb_cadbanc WHERE id = " & id
        SqlCom.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        SqlCom.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' An empty wid means a new record, anything else is the id to update. Agencia and conta are
    ''' bound only on insert, and the UPDATE does not set them, so on an existing record they keep
    ''' their stored values. SqlClient matches parameters by name, so the shared parameters can be
    ''' added after the branch.
    ''' </summary>
    Public Sub Gravar(wid As String,
                      banco As String,
                      agencia As String,
                      conta As String,
                      descricao As String,
                      endereco As String,
                      numero As String,
                      bairro As String,
                      complemento As String,
                      cidade As Integer,
                      uf As Integer,
                      cep As String,
                      telefone As String,
                      contato As String)
        Dim SqlCom As New SqlClient.SqlCommand("", CadSis.conn)
        If wid = "" Then ' Insert
            SqlCom.CommandText = "INSERT INTO tb_cadbanc (banco,agencia,conta,descricao,endereco,numero,bairro,complemento,cidade,uf,cep,telefone,contato) VALUES " +
                "(@banco,@agencia,@conta,@descricao,@endereco,@numero,@bairro,@complemento,@cidade,@uf,@cep,@telefone,@contato)"
            SqlCom.Parameters.Add("@agencia", SqlDbType.VarChar, 20).Value = agencia
            SqlCom.Parameters.Add("@conta", SqlDbType.VarChar, 30).Value = conta
        Else

            SqlCom.CommandText = "UPDATE tb_cadbanc SET  banco=@banco,descricao = @descricao,endereco = @endereco,numero = @numero,bairro = @bairro,complemento = @complemento," +
                "cidade = @cidade,uf = @uf,cep = @cep,telefone = @telefone,contato = @contato WHERE id = @id"
            SqlCom.Parameters.AddWithValue("@id", wid & "")
        End If
        SqlCom.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
        SqlCom.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        SqlCom.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
        SqlCom.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        SqlCom.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        SqlCom.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        SqlCom.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        SqlCom.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        SqlCom.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        SqlCom.Parameters.Add("@telefone", SqlDbType.VarChar, 14).Value = telefone
        SqlCom.Parameters.Add("@contato", SqlDbType.VarChar, 14).Value = contato

        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If


        If wid <> "" Then
            SqlCom.ExecuteNonQuery()
        Else
            ' On insert, wid briefly holds the affected-row count, for example "1". When it is
            ' above zero, the new id is read while the connection is still open and shown in
            ' TxtId.
            wid = (SqlCom.ExecuteNonQuery())
            If wid > 0 Then
                wid = fIdentity()
                FrmCadBanc.TxtId.Text = wid
            End If
        End If
        CadSis.conn.Close()
    End Sub

    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da2 As New SqlClient.SqlDataAdapter("Select @@IDENTITY", CadSis.conn)
            da2.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Fills every form field from the record with this id. Rows(0) assumes the id exists; a
    ''' missing id throws, and that error reaches the caller.
    ''' </summary>
    Public Sub Carregar(id As Integer)
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadbanc where id = @id", CadSis.conn)
        da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
        da.Fill(ds)
        Dim dr As DataRow
        dr = ds.Tables(0).Rows(0)
        FrmCadBanc.TxtId.Text = dr.Item("id").ToString
        FrmCadBanc.TxtBanco.Text = dr.Item("banco").ToString
        FrmCadBanc.TxtAgencia.Text = dr.Item("agencia").ToString
        FrmCadBanc.TxtConta.Text = dr.Item("conta").ToString
        FrmCadBanc.TxtDescricao.Text = dr.Item("descricao").ToString
        FrmCadBanc.CmbEndereco.Text = dr.Item("endereco").ToString
        FrmCadBanc.TxtNumero.Text = dr.Item("numero").ToString
        FrmCadBanc.TxtBairro.Text = dr.Item("bairro").ToString
        FrmCadBanc.TxtComplemento.Text = dr.Item("complemento").ToString
        ' limpar left no state selected, so choosing one fires CmbUf_SelectedIndexChanged, which
        ' loads that state's cities before the city is chosen.
        FrmCadBanc.CmbUf.SelectedValue = dr.Item("uf")
        ' Runs after the state has loaded its cities, so this city value can be found in the
        ' combo's list.
        FrmCadBanc.CmbCidade.SelectedValue = dr.Item("cidade")
        FrmCadBanc.TxtCep.Text = dr.Item("cep").ToString
        FrmCadBanc.TxtTelefone.Text = dr.Item("telefone").ToString
        FrmCadBanc.TxtContato.Text = dr.Item("contato").ToString
    End Sub

    ''' <summary>
    ''' Blanks every field and deselects both combos. Navigation relies on this, because a search
    ''' that finds no row leaves the form empty instead of showing the old record.
    ''' </summary>
    Public Sub limpar()
        FrmCadBanc.TxtId.Text = ""
        FrmCadBanc.TxtBanco.Text = ""
        FrmCadBanc.TxtAgencia.Text = ""
        FrmCadBanc.TxtConta.Text = ""
        FrmCadBanc.TxtDescricao.Text = ""
        FrmCadBanc.CmbEndereco.Text = ""
        FrmCadBanc.TxtNumero.Text = ""
        FrmCadBanc.TxtBairro.Text = ""
        FrmCadBanc.TxtComplemento.Text = ""
        FrmCadBanc.CmbCidade.SelectedIndex = -1
        FrmCadBanc.CmbUf.SelectedIndex = -1
        FrmCadBanc.TxtCep.Text = ""
        FrmCadBanc.TxtTelefone.Text = ""
        FrmCadBanc.TxtContato.Text = ""
    End Sub

    ''' <summary>
    ''' An empty parametro lists every record. Otherwise parametro1 is converted to a Boolean:
    ''' "True" looks for an exact bank, and "False" searches descricao anywhere in the text, so
    ''' "Centro" becomes the pattern "%Centro%". Results are always ordered by bank and agency.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String, parametro1 As String)
        Try
            Dim retorno As New DataSet
            Dim sSQL As String

            If parametro = "" Then
                sSQL = "SELECT * FROM tb_cadbanc ORDER BY banco,agencia"
            Else
                If parametro1 Then
                    sSQL = "SELECT * FROM tb_cadbanc WHERE banco = @banco ORDER BY banco,agencia"
                Else
                    sSQL = "SELECT * FROM tb_cadbanc WHERE descricao LIKE @descricao ORDER BY banco,agencia"

                End If
            End If

            Dim selectCommand As New SqlClient.SqlCommand(sSQL, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        selectCommand.Parameters.Add("banco", SqlDbType.Int).Value = parametro
                    Else
                        selectCommand.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlClient.SqlDataAdapter(selectCommand)
                ' Constraint checking is turned off so Fill loads the rows without enforcing keys
                ' or constraints in the DataSet.
                retorno.EnforceConstraints = False
                da.Fill(retorno)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)

            Catch e As Exception
                MsgBox(e.Message)
            Finally
                ' Runs whether the fill worked or failed, so the connection is closed and the
                ' command disposed on every path.
                CadSis.conn.Close()
                selectCommand.Dispose()
            End Try


            grid.DataSource = retorno
            ' Fill gave the table its default name "Table", and this makes that the grid's
            ' DataMember. If Fill failed, there is no table here, and the empty outer Catch
            ' absorbs the resulting error.
            grid.DataMember = retorno.Tables(0).ToString()
            ' Only the first three columns get a fixed width of 50; the others keep the grid's
            ' default sizing.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception
        End Try
    End Sub
End Class
