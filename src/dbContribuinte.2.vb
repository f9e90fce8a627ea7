''' <summary>
''' Reads and writes contributor records in tb_contribuinte and copies them to and from the controls
''' of FrmContribuinte, all through the shared connection CadSis.conn. Most query methods open that
''' connection only when it is closed, run one command, and close it again, so callers get the
''' connection back closed. The four Move methods find a neighbouring codigo among rows whose
''' dt_exclusao is null and pass it to Carregar, which first calls limpar and then fills every field
''' from that row. Gravar chooses between insert and update by counting rows with the given codigo,
''' and DeletaRegistro hides a row by stamping dt_exclusao instead of removing it. AlimentaUF binds
''' the state combo and then calls AlimentaCidade to load the cities of the selected state.
''' </summary>
Public Class dbContribuinte
    ''' <summary>
    ''' Counts contributors that are not deleted and have this document, matched on cpf when tipo is
    ''' exactly "CPF" and on cnpj for any other tipo. On any error it shows the message and returns
    ''' 0, so a failure looks the same as "not found".
    ''' </summary>
    Public Function ContaCPFCNPJ(ByVal tipo As String, ByVal cpfcnpj As String)
        Try

            Dim command As New SqlClient.SqlCommand("", CadSis.conn)
            Dim cont As Integer = 0

            If tipo = "CPF" Then
                command.CommandText = "Select count(*) from tb_contribuinte where cpf = @cpfcnpj and dt_exclusao is null"
            Else
                command.CommandText = "Select count(*) from tb_contribuinte where cnpj = @cpfcnpj and dt_exclusao is null"
            End If
            ' A Nothing document is sent as an empty string so the parameter always has a value,
            ' and it then matches only rows that store an empty string.
            command.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))

            command.Connection = CadSis.conn
            ' The connection opens only when it is closed, but the Close below runs either way, so
            ' a connection that was already open also ends up closed.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            ' ExecuteScalar returns the count as an Object, and the implicit conversion to Integer
            ' depends on Option Strict being off.
            cont = command.ExecuteScalar
            CadSis.conn.Close()

            Return cont
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts the rows in a related registry that point to this contributor, with the table chosen
    ''' by sistema: 1 is tb_cadlig_agua, 2 is tb_cadastro_iptu limited to CadSis.WkExercicio, 3 or 4
    ''' is tb_cadastro_fiscal, and 5 is tb_cadastro_estrada. Any other sistema leaves the command
    ''' text empty. This method has no Try, so exceptions reach the caller.
    ''' </summary>
    Public Function VerificaContribuinteCadastro(ByVal sistema As Integer, ByVal contribuinte As Double)

        Dim command As New SqlClient.SqlCommand("", CadSis.conn)
        Dim cont As Integer = 0
        Dim cmdtext As String = ""

        ' The Double is joined into the SQL as text. For example, 123 gives "where contribuinte =
        ' 123".
        If sistema = 1 Then cmdtext = "Select count(*) from tb_cadlig_agua where contribuinte = " & contribuinte
        If sistema = 2 Then cmdtext = "Select count(*) from tb_cadastro_iptu where contribuinte = " & contribuinte & " and exercicio = " & CadSis.WkExercicio
        If sistema = 3 Or sistema = 4 Then cmdtext = "Select count(*) from tb_cadastro_fiscal where contribuinte = " & contribuinte
        If sistema = 5 Then cmdtext = "Select count(*) from tb_cadastro_estrada where contribuinte = " & contribuinte

        command.CommandText = cmdtext

        command.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        cont = command.ExecuteScalar
        CadSis.conn.Close()

        Return cont
    End Function
    ''' <summary>
    ''' Works like ContaCPFCNPJ but leaves out the row whose codigo equals cadastro, so a record
    ''' being edited does not count itself. For example, record 10 holding a CPF that no other live
    ''' row has gives 0. Errors are rethrown unchanged instead of being shown.
    ''' </summary>
    Public Function ContaCPFCNPJDuplic(ByVal tipo As String, ByVal cpfcnpj As String, ByVal cadastro As Double)
        Try
            Dim command As New SqlClient.SqlCommand("", CadSis.conn)
            Dim cont As Integer = 0

            If tipo = "CPF" Then
                command.CommandText = "Select count(*) from tb_contribuinte where cpf = @cpfcnpj and dt_exclusao is null and codigo  <> " & cadastro
            Else
                command.CommandText = "Select count(*) from tb_contribuinte where cnpj = @cpfcnpj and dt_exclusao is null and codigo <> " & cadastro
            End If
            command.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))

            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cont = command.ExecuteScalar
            CadSis.conn.Close()

            Return cont
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fills CmbCidade with the cities of state iUFID in name order, showing CidNome and using
    ''' CidadeId as the value.
    ''' </summary>
    Public Sub AlimentaCidade(ByVal iUFID As Integer)
        Try

            Dim data As New SqlClient.SqlDataAdapter("select * " _
                                                     & "from tb_cidades where estadoid = @EstadoID order by cidnome", CadSis.conn)
            data.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID

            Dim dsCidade As New DataSet
            ' Fill opens a closed connection and closes it again on its own, which is why this
            ' method has no explicit Open.
            data.Fill(dsCidade)
            FrmContribuinte.CmbCidade.DataSource = dsCidade.Tables(0).DefaultView
            FrmContribuinte.CmbCidade.DisplayMember = "CidNome"
            FrmContribuinte.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Binds tb_estados to CmbUf sorted by EstadoSigla and then loads the cities of whichever state
    ''' is selected after binding.
    ''' </summary>
    Public Sub AlimentaUF()

        Try
            Dim data As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select * from tb_estados order by EstadoSigla", CadSis.conn)
            Dim ds As New DataSet

            data.Fill(ds)
            FrmContribuinte.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmContribuinte.CmbUf.DisplayMember = "EstadoSigla"
            FrmContribuinte.CmbUf.ValueMember = "EstadoID"

            ' SelectedValue is an Object passed to an Integer parameter. When the state table is
            ' empty it is Nothing, which converts to 0.
            AlimentaCidade(FrmContribuinte.CmbUf.SelectedValue)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Autocompletes CmbRua. It takes the text before the caret, finds the first item that starts
    ''' with it (ignoring case), shows that item's full text and puts the caret back, so the
    ''' completion appears after the cursor.
    ''' </summary>
    Public Sub FiltraCmbRua(ByVal filtro As String)

            Dim CMB As ComboBox = FrmContribuinte.CmbRua
            Dim TEXTO As String = CMB.Text
            Dim cursor As Integer = CMB.SelectionStart
            Dim iTamNomeBroker As Integer
            Dim j As Integer
            Dim bAchouCod As Boolean = False
            ' A caret at position 0 means nothing has been typed, so nothing is matched or
            ' changed.
            If cursor <> 0 Then

                'Exclui os espaços em branco no início e no fim da descrição

                For j = 0 To CMB.Items.Count - 1
                    ' Items are trimmed in place first so that leading spaces cannot block a
                    ' prefix match.
                    CMB.Items(j) = Trim(CMB.Items(j))
                Next

                iTamNomeBroker = CMB.Items.Count - 1
                For j = 0 To iTamNomeBroker
                    ' Mid is 1-based and returns a shorter string when the text is short. For
                    ' example, with cursor 3 and text "Ave", item "Av. Brasil" gives "AV." against
                    ' "AVE" and is skipped, while "Avenida X" gives "AVE" and is chosen.
                    If UCase(Mid(CMB.Items(j), 1, cursor)) = UCase(Mid(TEXTO, 1, cursor)) Then
                        CMB.Text = CMB.Items(j)
                        CMB.SelectionStart = cursor
                        bAchouCod = True
                        Exit For
                    End If
                Next j
                ' When nothing matches, the text is cut back to the typed prefix, and whatever
                ' followed the caret is dropped.
                If bAchouCod = False Then
                    CMB.Text = Mid(TEXTO, 1, cursor)
                    CMB.SelectionStart = cursor
                End If

            End If
    End Sub
    ''' <summary>
    ''' Fills CmbRua with the names of non-deleted tb_logradouro rows in name order. The tipo column
    ''' is fetched, but only nome is added to the list.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Dim ds As New DataSet
        Dim sql As String
        Dim command As SqlClient.SqlCommand
        Dim data As New SqlClient.SqlDataAdapter
        With data
            ' Maps the adapter's default "Table" name to tb_logradouro, so the filled table takes
            ' that name; the code below still reaches it by index 0.
            .TableMappings.Add("Table", "tb_logradouro")

            sql = "Select tipo,nome from tb_logradouro where dt_exclusao is null order by nome"

            command = New SqlClient.SqlCommand(sql, CadSis.conn)

            command.CommandType = CommandType.Text
            .SelectCommand = command
            .Fill(ds)
            .Dispose()
        End With


        ds.AcceptChanges()
        Dim dt_ As DataTable
        dt_ = ds.Tables(0)
        ' Disposing the DataSet does not empty its tables, so dt_ can still be read in the loop
        ' below.
        ds.Dispose()
        CadSis.conn.Close()

        FrmContribuinte.CmbRua.Text = ""
        FrmContribuinte.CmbRua.Items.Clear()
        Dim row As DataRow
        ' BeginUpdate and EndUpdate stop the combo from repainting after each added item.
        FrmContribuinte.CmbRua.BeginUpdate()
        For Each row In dt_.Rows
            FrmContribuinte.CmbRua.Items.Add(row("Nome").ToString)
        Next
        FrmContribuinte.CmbRua.EndUpdate()
    End Sub
    ''' <summary>
    ''' Suggests the next codigo: 1 for an empty table, otherwise the highest codigo plus one.
    ''' Deleted rows count because there is no dt_exclusao filter, so codes 1, 2 and 7 give 8. On
    ''' error it shows the message and returns 0.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim command As New SqlClient.SqlCommand("", CadSis.conn)
            command.CommandText = "Select count(*) from tb_contribuinte"
            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = command.ExecuteScalar
            CadSis.conn.Close()
            ' The count is checked first because max(codigo) on an empty table returns NULL.
            If cont > 0 Then
                command.CommandText = "Select max(codigo) from tb_contribuinte"
                command.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim code As Integer = command.ExecuteScalar + 1
                CadSis.conn.Close()
                Return code
            Else
                Return 1
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the non-deleted contributor with the smallest codigo into the form, and leaves the
    ''' form unchanged when there is none. Errors are swallowed after the connection is closed.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim command As New SqlClient.SqlCommand("", CadSis.conn)
            command.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null"
            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = command.ExecuteScalar
            CadSis.conn.Close()
            If cont > 0 Then
                ' ExecuteScalar returns only the first column of the first row, so ascending order
                ' gives the smallest codigo.
                command.CommandText = "Select codigo from tb_contribuinte where dt_exclusao is null order by codigo"
                command.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim code As Integer = command.ExecuteScalar
                ' Carregar fills through its own adapter while this connection is open. Fill
                ' leaves an open connection open, and the connection is closed right after.
                Call Carregar(code)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Loads the nearest non-deleted record below codigo. Descending order puts the largest lower
    ''' code first, so from 10 with rows 3, 7 and 12 it loads 7. At the first record the count is 0
    ''' and nothing changes.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim command As New SqlClient.SqlCommand("", CadSis.conn)
            command.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null and codigo < " & codigo
            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = command.ExecuteScalar
            CadSis.conn.Close()
            If cont > 0 Then
                command.CommandText = "Select codigo from tb_contribuinte where dt_exclusao is null and codigo < " & codigo & " order by codigo desc"
                command.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim code As Integer = command.ExecuteScalar
                Call Carregar(code)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the nearest non-deleted record above codigo. Ascending order puts the smallest higher
    ''' code first, so from 10 with rows 3, 7 and 12 it loads 12. At the last record the count is 0
    ''' and the form stays as it is.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim command As New SqlClient.SqlCommand("", CadSis.conn)
            command.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null and codigo > " & codigo
            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = command.ExecuteScalar
            CadSis.conn.Close()
            If cont > 0 Then
                command.CommandText = "Select codigo from tb_contribuinte where dt_exclusao is null and codigo > " & codigo & " order by codigo"
                command.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim code As Integer = command.ExecuteScalar
                Call Carregar(code)
                CadSis.conn.Close()
            End If

        Catch ex As Exception
            CadSis.conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Descending order makes the first row returned by ExecuteScalar the highest non-deleted
    ''' codigo.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim command As New SqlClient.SqlCommand("", CadSis.conn)
            command.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null"
            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = command.ExecuteScalar
            CadSis.conn.Close()
            If cont > 0 Then
                command.CommandText = "Select codigo from tb_contribuinte where dt_exclusao is null  Order By codigo desc"
                command.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim code As Integer = command.ExecuteScalar
                Call Carregar(code)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows have this codigo, deleted ones included, so 0 means the code has never
    ''' been used.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)
        Dim command As New SqlClient.SqlCommand("", CadSis.conn)
        command.CommandText = "Select count(*) from tb_contribuinte WHERE codigo = " & codigo
        command.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim cont As Integer = command.ExecuteScalar
        CadSis.conn.Close()

        Return cont
    End Function

    ''' <summary>
    ''' Marks the row deleted by setting dt_exclusao to the local time and usuario_exclusao to
    ''' CadSis.WkCodUsuario. The row stays in the table, and only the queries that filter on
    ''' dt_exclusao is null stop seeing it.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim command As New SqlClient.SqlCommand("", CadSis.conn)
        command.CommandText = "update tb_contribuinte set dt_exclusao = @dt_exclusao,usuario_exclusao=" & CadSis.WkCodUsuario & " WHERE codigo = " & codigo
        command.Parameters.Add("@dt_exclusao", SqlDbType.DateTime).Value = Now
        command.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        command.ExecuteNonQuery()
        CadSis.conn.Close()

    End Sub

    ''' <summary>
    ''' Inserts when no row has this codigo and updates otherwise. Deleted rows count in that check,
    ''' so saving with a deleted row's code updates that row and leaves its dt_exclusao set.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, ByVal nome As String, ByVal cpf As String, ByVal rg As String, ByVal cnpj As String, ByVal logradouro As String, ByVal numero As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As Integer, ByVal uf As Integer, ByVal cep As String, ByVal tel_residencial As String, ByVal tel_comercial As String, ByVal celular As String, ByVal nacionalidade As String, ByVal email As String, ByVal datanascimento As String, ByVal senha As String, ByVal pessoa As String)

        Dim command As New SqlClient.SqlCommand("", CadSis.conn)
        command.CommandText = "Select count(*) from tb_contribuinte WHERE codigo = " & codigo
        command.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim cont As Integer = command.ExecuteScalar
        CadSis.conn.Close()
        ' Only the insert sends codigo, usuario and criado_em, so an update keeps the original
        ' creator and creation time.
        If cont = 0 Then
            command.CommandText = "INSERT INTO tb_contribuinte" _
            & " (codigo,nome,cpf,rg,cnpj,logradouro,numero,bairro,complemento,cidade,uf,cep,tel_residencial,tel_comercial,celular,nacionalidade,email,datanascimento,senha,usuario,criado_em,pessoa)" _
            & " VALUES (@codigo,@nome,@cpf,@rg,@cnpj,@logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@tel_residencial,@tel_comercial,@celular,@nacionalidade,@email,@datanascimento,@senha,@usuario,@criado_em,@pessoa)"

            command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            command.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            command.Parameters.Add("@criado_em", SqlDbType.DateTime).Value = Now
        Else
            command.CommandText = "UPDATE tb_contribuinte" _
            & " SET nome = @nome,cpf = @cpf,rg = @rg,cnpj = @cnpj,logradouro = @logradouro,numero = @numero,bairro = @bairro,complemento = @complemento,cidade = @cidade,uf = @uf,cep = @cep,tel_residencial = @tel_residencial,tel_comercial = @tel_comercial,celular = @celular,nacionalidade = @nacionalidade,email = @email,datanascimento=@datanascimento,senha=@senha,pessoa=@pessoa" _
            & " WHERE codigo = " & codigo
        End If

        ' These parameters are added after the branch so that both the INSERT and the UPDATE get
        ' them. A sized VarChar parameter sends at most its size, so a 16-character cpf goes out
        ' as its first 14 characters.
        command.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        command.Parameters.Add("@cpf", SqlDbType.VarChar, 14).Value = cpf
        command.Parameters.Add("@rg", SqlDbType.VarChar, 14).Value = rg
        command.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
        command.Parameters.Add("@logradouro", SqlDbType.VarChar, 200).Value = logradouro
        command.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        command.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        command.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        command.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        command.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        command.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        command.Parameters.Add("@tel_residencial", SqlDbType.VarChar, 14).Value = tel_residencial
        command.Parameters.Add("@tel_comercial", SqlDbType.VarChar, 14).Value = tel_comercial
        command.Parameters.Add("@celular", SqlDbType.VarChar, 14).Value = celular
        command.Parameters.Add("@nacionalidade", SqlDbType.VarChar, 50).Value = nacionalidade
        command.Parameters.Add("@email", SqlDbType.VarChar, 200).Value = email
        command.Parameters.Add("@datanascimento", SqlDbType.VarChar, 10).Value = datanascimento
        command.Parameters.Add("@senha", SqlDbType.VarChar, 20).Value = senha
        command.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa

        ' The command still holds CadSis.conn from its constructor; this reopens the connection
        ' after the count closed it.
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        command.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the form and then loads the contributor with this codigo. Rows(0) needs a match; with
    ''' none, indexing throws, and the exception goes to the caller, which the Move methods catch.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        Call limpar()
        Dim ds As New DataSet
        Dim data As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", CadSis.conn)

        data.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

        data.Fill(ds)
        Dim rowX As DataRow = ds.Tables(0).Rows(0)

        FrmContribuinte.TxtCodigo.Text = rowX("codigo").ToString
        FrmContribuinte.TxtNome.Text = rowX("nome").ToString
        FrmContribuinte.TxtCpf.Text = rowX("cpf").ToString
        FrmContribuinte.TxtRg.Text = rowX("rg").ToString
        FrmContribuinte.TxtCnpj.Text = rowX("cnpj").ToString
        FrmContribuinte.CmbRua.Text = rowX("logradouro").ToString
        FrmContribuinte.TxtNumero.Text = rowX("numero").ToString
        FrmContribuinte.TxtBairro.Text = rowX("bairro").ToString
        FrmContribuinte.TxtComplemento.Text = rowX("complemento").ToString
        ' uf and cidade are assigned only when not null, so a null keeps the empty selection that
        ' limpar set. The city is looked up in whatever city list CmbCidade is bound to at that
        ' moment.
        If Not IsDBNull(rowX("uf")) Then
            FrmContribuinte.CmbUf.SelectedValue = rowX("uf").ToString
        End If
        If Not IsDBNull(rowX("cidade")) Then
            FrmContribuinte.CmbCidade.SelectedValue = rowX("cidade").ToString
        End If
        FrmContribuinte.TxtCep.Text = rowX("cep").ToString
        FrmContribuinte.TxtTel_Residencial.Text = rowX("tel_residencial").ToString
        FrmContribuinte.TxtTel_Comercial.Text = rowX("tel_comercial").ToString
        FrmContribuinte.TxtCelular.Text = rowX("celular").ToString
        FrmContribuinte.TxtNacionalidade.Text = rowX("nacionalidade").ToString
        FrmContribuinte.TxtEmail.Text = rowX("email").ToString
        FrmContribuinte.TxtDataNascimento.Text = rowX("datanascimento").ToString
        FrmContribuinte.TxtSenhaWEB.Text = rowX("senha").ToString

        ' The person type is settled in order: a filled CPF checks RaFisica, a filled CNPJ then
        ' checks RaJuridica, and a non-null pessoa column is applied last. For example, a filled
        ' CPF with pessoa "J" ends with RaJuridica checked.
        If FrmContribuinte.TxtCpf.Text <> "" Then
            FrmContribuinte.RaFisica.Checked = True
        End If

        If FrmContribuinte.TxtCnpj.Text <> "" Then
            FrmContribuinte.RaJuridica.Checked = True
        End If
        If Not IsDBNull(rowX("pessoa")) Then
            If rowX("pessoa") = "J" Then
                FrmContribuinte.RaJuridica.Checked = True
            End If
            If rowX("pessoa") = "F" Then
                FrmContribuinte.RaFisica.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets every field to empty, clears both combo selections with SelectedIndex -1, unchecks
    ''' both person options and enables TxtCodigo again.
    ''' </summary>
    Public Sub limpar()
        FrmContribuinte.TxtCodigo.Enabled = True
        FrmContribuinte.TxtCodigo.Text = ""
        FrmContribuinte.TxtNome.Text = ""
        FrmContribuinte.TxtCpf.Text = ""
        FrmContribuinte.TxtRg.Text = ""
        FrmContribuinte.TxtCnpj.Text = ""
        FrmContribuinte.CmbRua.Text = ""
        FrmContribuinte.TxtNumero.Text = ""
        FrmContribuinte.TxtBairro.Text = ""
        FrmContribuinte.TxtComplemento.Text = ""
        FrmContribuinte.CmbUf.SelectedIndex = -1
        FrmContribuinte.CmbCidade.SelectedIndex = -1
        FrmContribuinte.TxtCep.Text = ""
        FrmContribuinte.TxtTel_Residencial.Text = ""
        FrmContribuinte.TxtTel_Comercial.Text = ""
        FrmContribuinte.TxtCelular.Text = ""
        FrmContribuinte.TxtNacionalidade.Text = ""
        FrmContribuinte.TxtEmail.Text = ""
        FrmContribuinte.TxtDataNascimento.Text = ""
        FrmContribuinte.TxtSenhaWEB.Text = ""
        FrmContribuinte.RaFisica.Checked = False
        FrmContribuinte.RaJuridica.Checked = False

    End Sub

    ''' <summary>
    ''' Loads every non-deleted contributor together with its city and state names into grid, then
    ''' captions, sizes and locks the ten columns of grid1 by position.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)

        Try

            Dim ds As DataSet = New DataSet
            Dim sql As String
            ' The LEFT JOINs keep contributors that have no city or state, and show CidNome and
            ' EstadoSigla as null for them.
            sql = "SELECT dbo.tb_contribuinte.codigo, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, dbo.tb_contribuinte.rg, dbo.tb_contribuinte.cnpj, " _
                  & "dbo.tb_contribuinte.logradouro, dbo.tb_contribuinte.numero, dbo.tb_contribuinte.bairro, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla " _
                  & "FROM dbo.tb_contribuinte LEFT JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID LEFT JOIN " _
                  & "dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID where tb_contribuinte.dt_exclusao is null " _
                & "ORDER BY dbo.tb_contribuinte.codigo"
            Dim Command As New SqlClient.SqlCommand(sql, CadSis.conn)

            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim data As New SqlClient.SqlDataAdapter(Command)
                ds.EnforceConstraints = False
                data.Fill(ds)
            Catch excDB As OleDb.OleDbException
                Throw New Exception("Erro BD : " & excDB.Message)
            Catch exc As Exception
                ' Other errors are only shown, and execution goes on to bind ds even though it may
                ' have no tables.
                MsgBox(exc.Message)
            Finally
                ' The Finally block closes the connection and disposes the command whether or not
                ' Fill succeeded.
                CadSis.conn.Close()
                Command.Dispose()
            End Try

            grid.DataSource = ds
            ' DataMember uses the table's ToString, which is its name ("Table", as Fill names it
            ' by default). If Fill failed, Tables(0) throws, the empty outer Catch swallows it,
            ' and the columns are left unconfigured.
            grid.DataMember = ds.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False
            ' Column indexes follow the SELECT list, running from 0 for codigo to 9 for
            ' EstadoSigla, so reordering that list moves every caption and width below.
            grid1.Columns(0).Caption = "Código"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False
            grid1.Columns(1).Caption = "Nome/Razão Social"
            grid1.Columns(1).Width = 150
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False
            grid1.Columns(2).Caption = "Cpf"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(3).Caption = "RG"
            grid1.Columns(3).Width = 80
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False
            grid1.Columns(4).Caption = "Cnpj"
            grid1.Columns(4).Width = 100
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(5).Caption = "Endereço"
            grid1.Columns(5).Width = 150
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            grid1.Columns(6).Caption = "N.º"
            grid1.Columns(6).Width = 30
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False
            grid1.Columns(7).Caption = "Bairro"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False
            grid1.Columns(8).Caption = "Cidade"
            grid1.Columns(8).Width = 50
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False
            grid1.Columns(9).Caption = "UF"
            grid1.Columns(9).Width = 50
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try

    End Sub

End Class
