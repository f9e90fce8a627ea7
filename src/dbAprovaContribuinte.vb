' Moves taxpayer registrations submitted in web_tb_contribuinte into the internal tables. It lists
' web records that are pending, approved or refused into a grid and marks them approved or
' refused. An approved record is copied into tb_contribuinte, either as a new row or as a password
' and type update of an existing row. Further helpers read a registration's partners, services and
' CNAE codes and write tb_socios, tb_cadastro_fiscal, tb_cadastro_fiscal_cnae, tb_cnae_fiscal and
' tb_itens_prestador, with delete and insert helpers that return 1 or 0. All methods share the
' connection conn: command-based ones open it when it is closed and close it afterwards, while
' data adapters open and close it themselves during Fill.
Imports System.Data
Imports System.Data.OleDb
Imports System.Net.Mail
''' <summary>
''' Holds no data besides objContribuinte. Each database call goes through conn, and the user and
''' fiscal-year values come from WkCodUsuario and WkExercicio, which this class reads but does not
''' declare.
''' </summary>
Public Class dbAprovaContribuinte
    ''' <summary>
    ''' Used only by GravarContribuinte, which reads its codigoautomatico member as the code for a
    ''' newly inserted tb_contribuinte row. One instance is created with each object of this class.
    ''' </summary>
    Protected objContribuinte As New dbContribuinte

    ''' <summary>
    ''' Fills grid with web registrations filtered by their aceite state: 'aguardando' selects rows
    ''' where aceite is NULL, 'aprovado' selects 'S' and 'recusado' selects 'N'. Any other value
    ''' leaves the query text empty, so Fill raises an exception and its text is shown in a message
    ''' box, like every other exception in this method.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal aceite As String)
        Try
            ' Rows are added by hand below, which a data-bound DataGridView does not allow, so the
            ' grid is emptied and its DataSource detached before loading.
            grid.Rows.Clear()
            grid.DataSource = Nothing
            ' These holders are reassigned for every row, with an empty string for NULL, so a NULL
            ' column shows as an empty cell and never as the previous row's value.
            Dim tipo_contribuinte As String = ""
            Dim cpf As String = ""
            Dim cnpj As String = ""
            Dim rg As String = ""
            Dim email As String = ""
            Dim select_str As String = ""
            ' The three If blocks are independent rather than ElseIf, but only one can match
            ' because aceite holds a single value.
            If aceite = "aguardando" Then
                ' aceite NULL means the registration has been neither approved nor refused. The
                ' two update methods below are what set it to 'S' or 'N'.
                select_str = "Select codigo, nome, cpf, rg, cnpj, email,tipo_contribuinte from web_tb_contribuinte where aceite IS NULL"
            End If
            If aceite = "aprovado" Then
                select_str = "Select codigo, nome, cpf, rg, cnpj, email,tipo_contribuinte from web_tb_contribuinte where aceite ='S'"
            End If
            If aceite = "recusado" Then
                select_str = "Select codigo, nome, cpf, rg, cnpj, email,tipo_contribuinte from web_tb_contribuinte where aceite ='N'"
            End If
            Dim DtSet As New DataSet
            ' Fill opens conn when it is closed and returns it to its earlier state afterwards, so
            ' this method needs no Open or Close of its own.
            Dim adp As New SqlClient.SqlDataAdapter(select_str, conn)
            adp.Fill(DtSet)
            ' codigo and nome are passed on without a NULL check, so every selected row is
            ' expected to have both filled. The other five columns go through the IsDBNull checks
            ' that follow.
            For Each dtRow As DataRow In DtSet.Tables(0).Rows
                If Not IsDBNull(dtRow("tipo_contribuinte")) Then
                    tipo_contribuinte = dtRow("tipo_contribuinte")
                Else
                    tipo_contribuinte = ""
                End If
                If Not IsDBNull(dtRow("cpf")) Then
                    cpf = dtRow("cpf")
                Else
                    cpf = ""
                End If
                If Not IsDBNull(dtRow("rg")) Then
                    rg = dtRow("rg")
                Else
                    rg = ""
                End If
                If Not IsDBNull(dtRow("cnpj")) Then
                    cnpj = dtRow("cnpj")
                Else
                    cnpj = ""
                End If
                If Not IsDBNull(dtRow("email")) Then
                    email = dtRow("email")
                Else
                    email = ""
                End If
                ' The seven values are passed in the grid's column order: code, name, CPF, RG,
                ' CNPJ, email and type.
                AdicionarGrid(grid, dtRow("codigo"), dtRow("nome"), cpf, rg, cnpj, email, tipo_contribuinte)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one row of seven text cells in a fixed order. The grid must already define its
    ''' columns in that same order, because values are placed by position and not by column name.
    ''' </summary>
    Public Sub AdicionarGrid(ByVal grid As DataGridView, ByVal codigo As String, ByVal nome As String, ByVal cpf As String, ByVal rg As String, ByVal cnpj As String, ByVal email As String, ByVal tipo_contribuinte As String)
        Dim newRow As New DataGridViewRow()
        Dim col As DataGridViewCell
        col = New DataGridViewTextBoxCell
        col.Value = codigo
        newRow.Cells.Add(col)
        col = New DataGridViewTextBoxCell
        col.Value = nome
        newRow.Cells.Add(col)

        col = New DataGridViewTextBoxCell
        col.Value = cpf
        newRow.Cells.Add(col)

        col = New DataGridViewTextBoxCell
        col.Value = rg
        newRow.Cells.Add(col)

        col = New DataGridViewTextBoxCell
        col.Value = cnpj
        newRow.Cells.Add(col)

        col = New DataGridViewTextBoxCell
        col.Value = email
        newRow.Cells.Add(col)
        col = New DataGridViewTextBoxCell
        col.Value = tipo_contribuinte
        newRow.Cells.Add(col)
        grid.Rows.Add(newRow)
        ' DoEvents lets the window repaint and process input between rows while AlimentaGrid loads
        ' a long result. Event handlers triggered here run before the loading loop continues.
        My.Application.DoEvents()
        newRow = Nothing
    End Sub

    ''' <summary>
    ''' Marks one web registration as refused. It sets aceite to 'N', data_aprovacao to the current
    ''' time, usuario to WkCodUsuario and observacao to the note. codigo is a string bound as Int,
    ''' so it must hold an integer. Any exception is caught and discarded, so the caller gets no
    ''' signal of failure.
    ''' </summary>
    Public Sub AlterarWebContribuinteRecusado(ByVal codigo As String, ByVal observacao As String)
        Try
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("Update web_tb_contribuinte set aceite = @aceite, data_aprovacao = @data_aprovacao, usuario = @usuario, observacao = @observacao where codigo = @codigo", conn)
            ' The flag letters must match what AlimentaGrid filters on: 'N' for refused and 'S'
            ' for approved.
            cmd.Parameters.Add("@aceite", SqlDbType.VarChar).Value = "N"
            cmd.Parameters.Add("@data_aprovacao", SqlDbType.DateTime).Value = Date.Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            ' Opens conn only when it is closed and closes it after the command. This
            ' open-if-closed-then-close sequence recurs in every command-based method here, so a
            ' connection a caller left open ends up closed.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Approval counterpart of AlterarWebContribuinteRecusado; observacao is left untouched.
    ''' Because no return type is declared, it returns Object: an empty string on success or 'Erro'
    ''' after any exception. GravarContribuinte treats any non-empty result as failure.
    ''' </summary>
    Public Function AlterarWebContribuinteAprovado(ByVal codigo As String)
        Try
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("Update web_tb_contribuinte set aceite = @aceite, data_aprovacao = @data_aprovacao, usuario = @usuario where codigo = @codigo", conn)
            cmd.Parameters.Add("@aceite", SqlDbType.VarChar).Value = "S"
            cmd.Parameters.Add("@data_aprovacao", SqlDbType.DateTime).Value = Date.Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            ' The empty string is the success signal. Changing it would make GravarContribuinte
            ' report an error after every approval.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the password and type of an existing tb_contribuinte row with values taken from
    ''' its web registration. Exceptions are rethrown, so the caller GravarContribuinte stops before
    ''' it marks the web row approved.
    ''' </summary>
    Public Sub AtualizarSenhaContribuinte(ByVal codigo As String, ByVal senha As String, ByVal tipo_contribuinte As String)
        Try
            Dim insert As String = ""
            ' The variable is named insert but holds an UPDATE. Only the row whose codigo matches
            ' changes, so a code of 0 from a failed lookup updates only a row whose code is 0, if
            ' one exists.
            insert = "Update tb_contribuinte set senha = @senha,tipo_contribuinte=@tipo_contribuinte where codigo = @codigo"
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(insert, conn)
            cmd.Parameters.Add("@senha", SqlDbType.VarChar).Value = senha
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Parameters.Add("@tipo_contribuinte", SqlDbType.VarChar).Value = tipo_contribuinte
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns the code of the first tb_contribuinte row whose CPF and/or CNPJ match the non-empty
    ''' arguments. An empty argument adds no filter, so if both are empty the first code the server
    ''' yields is returned. When no row matches, ExecuteScalar returns Nothing, which converts to 0
    ''' in the Integer. Exceptions are swallowed, leaving codigoCon at 0 when they happen before the
    ''' assignment.
    ''' </summary>
    Public Function ObterCodigoContribuinte(ByVal cpf As String, ByVal cnpj As String) As Integer
        Dim codigoCon As Integer
        Try
            ' The 'not codigo is null' condition gives the WHERE clause a first term, so each
            ' optional filter can be appended with ' and ...' without tracking whether a condition
            ' already exists.
            Dim insert As String = "Select codigo from tb_contribuinte where not codigo is null "
            If cpf <> "" Then
                insert = insert & " and cpf = @cpf"
            End If
            If cnpj <> "" Then
                insert = insert & " and cnpj = @cnpj"
            End If


            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(insert, conn)
            ' Parameters are added under the same conditions that appended their placeholders, so
            ' the SQL text and the parameter list stay in step. A placeholder without its
            ' parameter makes the command fail; an extra parameter without a placeholder is
            ' ignored.
            If cpf <> "" Then cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
            If cnpj <> "" Then cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
            If conn.State = ConnectionState.Closed Then conn.Open()
            codigoCon = cmd.ExecuteScalar()
            conn.Close()
        Catch ex As Exception

        End Try
        Return codigoCon
    End Function
    ''' <summary>
    ''' Uses the same CPF/CNPJ filtering as ObterCodigoContribuinte but reads tipo_contribuinte
    ''' through a DataSet. It returns an empty string when no row matches, when the column is NULL
    ''' or after any exception. GravarContribuinte reads that empty string as the cue to use the web
    ''' record's type instead.
    ''' </summary>
    Public Function ObterTipoContribuinte(ByVal cpf As String, ByVal cnpj As String)
        Dim select_str As String = ""
        Dim retorno As String = ""
        Try

            Dim insert As String = "Select tipo_contribuinte from tb_contribuinte where not codigo is null "
            If cpf <> "" Then
                insert = insert & " and cpf = @cpf"
            End If
            If cnpj <> "" Then
                insert = insert & " and cnpj = @cnpj"
            End If
            Dim DtSet As New DataSet
            ' Parameters are attached to the adapter's SelectCommand after construction, which
            ' works because Fill is called only afterwards.
            Dim adp As New SqlClient.SqlDataAdapter(insert, conn)

            If cpf <> "" Then adp.SelectCommand.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
            If cnpj <> "" Then adp.SelectCommand.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
            adp.Fill(DtSet)
            ' Only the first row is read; when several rows match, the server's row order decides
            ' which type is returned.
            If DtSet.Tables(0).Rows.Count > 0 Then
                Dim dtRow As DataRow = DtSet.Tables(0).Rows(0)
                If Not IsDBNull(dtRow("tipo_contribuinte")) Then
                    retorno = dtRow("tipo_contribuinte").ToString
                Else
                    retorno = ""
                End If
            Else

                retorno = ""
            End If
            Return retorno
        Catch ex As Exception
            Return retorno
        End Try

    End Function

    ''' <summary>
    ''' Approves one web registration by copying it into tb_contribuinte. If existe is False, a new
    ''' row is inserted with the code from objContribuinte and all web fields. If existe is True,
    ''' the existing row is found by CPF/CNPJ and only its password and type are refreshed. In both
    ''' cases the web row is then marked 'S'. Insert and update exceptions propagate, so a failed
    ''' copy leaves the web row unapproved.
    ''' </summary>
    Public Sub GravarContribuinte(ByVal codigo As Integer, ByVal existe As Boolean)
        Try
            Dim insert As String = ""
            Dim select_str As String = ""
            Dim objRetorno As String = ""

            Dim DtSet As New DataSet
            ' When no web row has this codigo, the loop body never runs: nothing is copied,
            ' nothing is approved and no message appears.
            Dim adp As New SqlClient.SqlDataAdapter("Select * from web_tb_contribuinte where codigo = @codigo", conn)
            adp.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            adp.Fill(DtSet)
            For Each dtRow As DataRow In DtSet.Tables(0).Rows
                ' codigo is overwritten on the next lines with the new internal code, so the web
                ' code is saved first. AlterarWebContribuinteAprovado below must receive this
                ' saved value and not codigo.
                Dim codigoWeb As Integer = codigo
                ' The internal code is read on both paths, but it reaches the database only
                ' through NovoRegistroContribuinte when existe is False.
                Dim codigoconti As Integer = objContribuinte.codigoautomatico
                codigo = codigoconti
                ' ToString turns a NULL column into an empty string, which
                ' NovoRegistroContribuinte then writes back as database NULL.
                Dim nome As String = dtRow("nome").ToString
                Dim cpf As String = dtRow("cpf").ToString
                Dim rg As String = dtRow("rg").ToString
                Dim cnpj As String = dtRow("cnpj").ToString
                Dim logradouro As String = dtRow("logradouro").ToString
                Dim numero As String = dtRow("numero").ToString
                Dim bairro As String = dtRow("bairro").ToString
                Dim complemento As String = dtRow("complemento").ToString
                Dim cidade As String = dtRow("cidade").ToString
                Dim uf As String = dtRow("uf").ToString
                Dim cep As String = dtRow("cep").ToString
                Dim tel_residencial As String = dtRow("tel_residencial").ToString
                Dim tel_comercial As String = dtRow("tel_comercial").ToString
                Dim celular As String = dtRow("celular").ToString
                Dim estadocivil As String = dtRow("estadocivil").ToString
                Dim nacionalidade As String = dtRow("nacionalidade").ToString
                Dim pessoa As String = dtRow("pessoa").ToString
                Dim sexo As String = dtRow("sexo").ToString
                Dim email As String = dtRow("email").ToString
                Dim senha As String = dtRow("senha").ToString
                Dim tipo_contribuinte As String = dtRow("tipo_contribuinte").ToString

                If existe = False Then

                    Call NovoRegistroContribuinte(codigo, nome, cpf, rg, cnpj, logradouro, numero, bairro, complemento, cidade, uf, cep, tel_residencial, tel_comercial, celular, estadocivil, nacionalidade, pessoa, sexo, email, senha, tipo_contribuinte)
                Else

                    ' The internal row is found again by the web record's CPF/CNPJ, not by a code
                    ' passed in. When none matches, cod is 0.
                    Dim cod As Integer = ObterCodigoContribuinte(cpf, cnpj)
                    Dim tipo_contribuinte_cod As String = ObterTipoContribuinte(cpf, cnpj)
                    ' The internal type wins, and the web type is used only when the internal one
                    ' is empty or missing. Example: internal 'A' with web 'B' keeps 'A'; internal
                    ' NULL with web 'B' writes 'B'.
                    If tipo_contribuinte_cod = "" Then
                        tipo_contribuinte_cod = tipo_contribuinte
                    End If
                    AtualizarSenhaContribuinte(cod, senha, tipo_contribuinte_cod)
                End If
                ' The Integer is converted implicitly to the function's string parameter. A
                ' non-empty result means the approval update failed. The user is asked to retry,
                ' while the tb_contribuinte row written above stays in place.
                objRetorno = AlterarWebContribuinteAprovado(codigoWeb)
                If objRetorno <> "" Then
                    MsgBox("Ocorreu um erro na operação, favor tente novamente!")
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a complete tb_contribuinte row. Any string argument that is empty or Nothing is
    ''' written as NULL; nome, logradouro, bairro and complemento are stored upper-case, and the
    ''' rest go in as given. codigo, cidade and uf are bound as Int, so their text must convert to
    ''' an integer, or the command throws and the exception is rethrown to the caller.
    ''' </summary>
    Public Sub NovoRegistroContribuinte(ByVal codigo As String, ByVal nome As String, ByVal cpf As String, ByVal rg As String, ByVal cnpj As String, ByVal logradouro As String, ByVal numero As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As String, ByVal uf As String, ByVal cep As String, ByVal tel_residencial As String, ByVal tel_comercial As String, ByVal celular As String, ByVal estadocivil As String, ByVal nacionalidade As String, ByVal pessoa As String, ByVal sexo As String, ByVal email As String, ByVal senha As String, ByVal tipo_contribuinte As String)
        Try

            Dim insert As String = ""

            ' Column list and VALUES placeholders are in the same order, and each placeholder gets
            ' exactly one parameter below. Adding a column means touching both lists and adding a
            ' parameter.
            insert = "Insert into tb_contribuinte (codigo, nome, cpf, rg, cnpj, logradouro, numero, bairro, complemento, cidade, uf, cep, tel_residencial, tel_comercial, celular, estadocivil, nacionalidade, pessoa, sexo, email, senha,tipo_contribuinte) " &
                                    "values (@codigo, @nome, @cpf, @rg, @cnpj, @logradouro, @numero, @bairro, @complemento, @cidade, @uf, @cep, @tel_residencial, @tel_comercial, @celular, @estadocivil, @nacionalidade, @pessoa, @sexo, @email, @senha,@tipo_contribuinte)"
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(insert, conn)
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

            ' For a String, both comparisons are true for an empty string and for Nothing, so
            ' together they accept either. The same test guards every field below.
            If nome = "" Or nome = Nothing Then
                cmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = DBNull.Value
            Else
                ' Upper-casing applies only to name and address text; document numbers, phones,
                ' email and password keep their original casing.
                cmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome.ToUpper
            End If
            If cpf = "" Or cpf = Nothing Then
                cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf

            End If

            If rg = "" Or rg = Nothing Then
                cmd.Parameters.Add("@rg", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@rg", SqlDbType.VarChar).Value = rg
            End If

            If cnpj = "" Or cnpj = Nothing Then
                cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
            End If

            If logradouro = "" Or logradouro = Nothing Then
                cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro.ToUpper
            End If

            If numero = "" Or numero = Nothing Then
                cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            End If

            If bairro = "" Or bairro = Nothing Then
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro.ToUpper
            End If

            If complemento = "" Or complemento = Nothing Then
                cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = complemento.ToUpper
            End If


            ' Unlike the neighbouring fields, cidade and uf are bound as Int although they arrive
            ' as strings. A non-numeric value fails when the command executes.
            If cidade = "" Or cidade = Nothing Then
                cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            End If

            If uf = "" Or uf = Nothing Then
                cmd.Parameters.Add("@uf", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            End If

            If cep = "" Or cep = Nothing Then
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            End If

            If tel_residencial = "" Or tel_residencial = Nothing Then
                cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = tel_residencial
            End If

            If tel_comercial = "" Or tel_comercial = Nothing Then
                cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = tel_comercial
            End If

            If celular = "" Or celular = Nothing Then
                cmd.Parameters.Add("@celular", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@celular", SqlDbType.VarChar).Value = celular
            End If

            If estadocivil = "" Or estadocivil = Nothing Then
                cmd.Parameters.Add("@estadocivil", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@estadocivil", SqlDbType.VarChar).Value = estadocivil
            End If

            If nacionalidade = "" Or nacionalidade = Nothing Then
                cmd.Parameters.Add("@nacionalidade", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@nacionalidade", SqlDbType.VarChar).Value = nacionalidade
            End If

            If pessoa = "" Or pessoa = Nothing Then
                cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = pessoa
            End If

            If sexo = "" Or sexo = Nothing Then
                cmd.Parameters.Add("@sexo", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@sexo", SqlDbType.VarChar).Value = sexo
            End If

            If email = "" Or email = Nothing Then
                cmd.Parameters.Add("@email", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@email", SqlDbType.VarChar).Value = email
            End If

            ' The password is stored as it arrives from the web row, with no transformation in
            ' this method.
            If senha = "" Or senha = Nothing Then
                cmd.Parameters.Add("@senha", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@senha", SqlDbType.VarChar).Value = senha
            End If

            If tipo_contribuinte = "" Or tipo_contribuinte = Nothing Then
                cmd.Parameters.Add("@tipo_contribuinte", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@tipo_contribuinte", SqlDbType.VarChar).Value = tipo_contribuinte
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Counts tb_contribuinte rows matching the non-empty CPF and/or CNPJ, using the same filter
    ''' building as ObterCodigoContribuinte; with both arguments empty it counts every row that has
    ''' a code. It has no declared return type and returns Object. A result of 0 means either no
    ''' match or an exception, and callers cannot distinguish the two.
    ''' </summary>
    Public Function ContaCPFCNPJ(ByVal cpf As String, ByVal cnpj As String)
        Dim numero As Integer = 0
        Try
            ' Same 'not codigo is null' starting term as above, so each optional condition can be
            ' appended with ' and '.
            Dim select_str As String = "Select count(*) from tb_contribuinte where not codigo is null"
            If cpf <> "" Then
                select_str = select_str & " and cpf = @cpf "
            End If
            If cnpj <> "" Then
                select_str = select_str & " and cnpj = @cnpj "
            End If
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
            numero = 0
            cmd.CommandText = select_str
            If cpf <> "" Then cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
            If cnpj <> "" Then cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' COUNT(*) always yields exactly one row, so ExecuteScalar returns a number here and
            ' not Nothing.
            numero = cmd.ExecuteScalar
            conn.Close()
            Return numero
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Checks that outbound email settings exist in tb_configuracao_web_adm under nome
    ''' 'administracao'. It returns an empty string when address, password, port and SMTP host are
    ''' all filled; otherwise it returns a message naming the problem, or a generic error text after
    ''' any exception. The values are only checked here and then discarded.
    ''' </summary>
    Public Function VeririficaConfigEmail()
        Dim emailFrom As String = ""
        Dim senhaFrom As String = ""
        Dim portaFrom As String = ""
        Dim smtp_email As String = ""
        Dim retorno As String = ""
        Try
            Dim DtSet As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
            ' The settings row is looked up by this fixed name, so the check passes only when a
            ' row with exactly that nome exists.
            adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
            adp.Fill(DtSet)
            If DtSet.Tables(0).Rows.Count > 0 Then
                Dim dtRow As DataRow = DtSet.Tables(0).Rows(0)
                emailFrom = dtRow("email_email").ToString
                ' The stored password goes through Crypt before the emptiness check, so the check
                ' tests Crypt's result and not the raw column.
                senhaFrom = Crypt(dtRow("senha_email").ToString)
                portaFrom = dtRow("porta_email").ToString
                ' smtp_email is read without ToString, so a NULL column raises a cast exception
                ' and the method returns the generic error text instead of the invalid-parameter
                ' message.
                smtp_email = dtRow("smtp_email")

                ' Or evaluates all four comparisons; any one empty value is enough to report the
                ' configuration as invalid.
                If emailFrom = "" Or senhaFrom = "" Or portaFrom = "" Or smtp_email = "" Then
                    retorno = "EMAIL - Parâmetros de configuração inválido!"
                End If
            Else
                ' A missing row gives a different message that tells the user which configuration
                ' name to create.
                retorno = "Configurar Parâmetros para envio de email! - Nome: administracao"

            End If
            Return retorno
        Catch ex As Exception
            Return "Erro - Email não enviado!"
        End Try

    End Function

    '-------------------------------- contribuintes web

    Public Function BuscaSituacaoContribuinte(ByVal codigo As Double)
        ' Returns the aceite flag of one web registration: 'S' for approved or 'N' for refused,
        ' following AlimentaGrid's mapping. It returns an empty string when the flag is NULL, when
        ' no row has this code or after any exception. The Double codigo is bound as Int and
        ' converted when the command runs.
        Dim aceite As String = ""
        Try
            Dim dtSet As New DataSet
            Dim sadp As New SqlClient.SqlDataAdapter("Select aceite from web_tb_contribuinte where codigo = @codigo", conn)
            sadp.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sadp.Fill(dtSet)
            ' With one matching row the loop runs once; if several rows matched, the last one read
            ' would decide.
            For Each dtRow As DataRow In dtSet.Tables(0).Rows
                If Not IsDBNull(dtRow("aceite")) Then
                    aceite = dtRow("aceite").ToString
                Else
                    aceite = ""
                End If
            Next

            Return aceite
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Fetches at most one web registration by CPF or CNPJ. A non-empty cnpj takes precedence and
    ''' cpf is then ignored; otherwise cpf is matched, even when it is empty. The result is an empty
    ''' DataTable when nothing matches, and also after a SqlException, which is shown in a critical
    ''' message box.
    ''' </summary>
    Public Function BuscarContribuinteWeb(ByVal cpf As String, ByVal cnpj As String)
        Dim dt = New DataTable()

        Try

            ' C.codigo is selected twice. Fill names the second copy codigo1, so reading the
            ' column 'codigo' returns the first copy.
            Dim sql As String = "SELECT TOP 1 " &
                                "C.codigo, C.nome, C.cpf, C.cnpj, C.rg, " &
                                "C.inscrEstadual, C.logradouro, C.numero, C.bairro, " &
                                "C.complemento, C.cidade, C.uf, C.cep, C.tel_residencial, C.tel_comercial, C.celular, " &
                                "C.pessoa, C.sexo, C.email, C.senha, C.codigo, C.tipo_contribuinte, C.nomeFantasia, " &
                                "C.aceite, C.observacao, C.optante_simples, C.regime, C.nacionalidade " &
                                "FROM [dbo].[web_tb_contribuinte] C WHERE "

            ' Only one of the two conditions enters the SQL; the other value still travels as an
            ' unused parameter.
            If cnpj <> "" Then
                sql = sql & "C.cnpj = @cnpj "
            Else
                sql = sql & "C.cpf = @cpf"
            End If

            ' TOP 1 combined with descending codigo picks the highest-numbered registration, so
            ' when the same document was submitted more than once, the latest-numbered one is
            ' returned.
            sql = sql & " ORDER BY C.codigo DESC"


            Dim sadp As New SqlClient.SqlDataAdapter(sql, conn)

            ' Both parameters are always added even though the text uses only one; SQL Server
            ' accepts a declared parameter that the statement does not reference.
            sadp.SelectCommand.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
            sadp.SelectCommand.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj

            sadp.Fill(dt)

            ' Fill already returned conn to its earlier state; this Close also closes a connection
            ' a caller had left open.
            conn.Close()

        Catch ex As SqlClient.SqlException
            MsgBox("Erro ao buscar o contribuinte: " & ex.Message, vbCritical)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Finds a street code by substring match on tb_logradouro.nome. The '%' wildcards are joined
    ''' to the parameter on the server, so the text stays a parameter value. An empty string matches
    ''' every street. When several match, ExecuteScalar gives the code of the first row produced, in
    ''' an order the query does not define. A SqlException shows a message and cod keeps its initial
    ''' 0.
    ''' </summary>
    Public Function BuscarLogradouro(ByVal logradouro As String)
        Dim cod = 0

        Dim sql As String = "SELECT [dbo].[tb_logradouro].[codigo] FROM [dbo].[tb_logradouro] WHERE [dbo].[tb_logradouro].[nome] LIKE '%' + @logradouro + '%'"

        Try
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)

            cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro

            If conn.State = ConnectionState.Closed Then conn.Open()

            cod = cmd.ExecuteScalar()

            conn.Close()
        Catch ex As SqlClient.SqlException
            MsgBox("Erro ao buscar o logradouro " & logradouro & ": " & ex.Message, vbCritical)
        End Try

        Return cod
    End Function

    ''' <summary>
    ''' Returns the cadastro of the tb_cadastro_fiscal row whose cpfcnpj equals the argument
    ''' exactly, so any punctuation must match what is stored. With no match, ExecuteScalar's
    ''' Nothing is what gets assigned to cod. A SqlException shows a message and cod keeps 0.
    ''' </summary>
    Public Function BuscarCadastroFiscal(ByVal cpfcnpj As String)
        Dim cod = 0

        Try

            Dim sql As String = "SELECT CF.cadastro FROM [dbo].[tb_cadastro_fiscal] CF WHERE CF.cpfcnpj = @cpfcnpj"

            Dim cmd As New SqlClient.SqlCommand(sql, conn)

            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj

            If conn.State = ConnectionState.Closed Then conn.Open()

            cod = cmd.ExecuteScalar()

            conn.Close()
        Catch ex As SqlClient.SqlException
            MsgBox("Erro na busca do cadastro fiscal: " & ex.Message, vbCritical)
        End Try


        Return cod
    End Function

    ''' <summary>
    ''' Chooses the column by length: 11 characters or fewer searches cpf and anything longer
    ''' searches cnpj. Example: an 11-character value searches cpf, a 14-character value searches
    ''' cnpj, and an empty string searches cpf. A CPF written with its three dots and dash is 14
    ''' characters long and would be searched as a CNPJ, so unpunctuated digits are expected. A
    ''' SqlException is swallowed.
    ''' </summary>
    Public Function BuscarContribuinte(ByVal CpfCnpj As String)
        Dim cod = 0

        Dim sql As String = "SELECT [dbo].[tb_contribuinte].[codigo] FROM [dbo].[tb_contribuinte] WHERE "
        ' Length is read outside the Try, so a Nothing argument raises a NullReferenceException in
        ' the caller.
        If CpfCnpj.Length <= 11 Then
            sql = sql & "[dbo].[tb_contribuinte].[cpf] = @CpfCnpj"
        Else
            sql = sql & "[dbo].[tb_contribuinte].[cnpj] = @CpfCnpj"
        End If
        Try
            Dim cmd As New SqlClient.SqlCommand(sql, conn)

            cmd.Parameters.Add("@CpfCnpj", SqlDbType.VarChar).Value = CpfCnpj

            If conn.State = ConnectionState.Closed Then conn.Open()

            cod = cmd.ExecuteScalar()

            conn.Close()

        Catch ex As SqlClient.SqlException

        End Try

        Return cod
    End Function

    ''' <summary>
    ''' Inserts a tb_contribuinte row with identity, address and email taken from a web-registration
    ''' DataRow; codigo, cpf and cnpj are supplied separately by the caller. OUTPUT Inserted.Codigo
    ''' makes the INSERT return the stored code, which ExecuteScalar reads and the method returns. A
    ''' SqlException returns 0, so callers treat 0 as failure.
    ''' </summary>
    Public Function InserirContribuinte(ByVal codigo As Integer, ByVal cpf As String, ByVal cnpj As String, ByVal tb_contribuinte As DataRow)
        Try
            Dim cod As Integer

            Dim sql As String = ""
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

            ' The OUTPUT clause sits between the column list and VALUES, which is where SQL Server
            ' requires it for an INSERT.
            sql = "INSERT INTO [dbo].[tb_contribuinte] " &
                  "([dbo].[tb_contribuinte].[codigo], " &
                  "[dbo].[tb_contribuinte].[nome], " &
                  "[dbo].[tb_contribuinte].[cpf], " &
                  "[dbo].[tb_contribuinte].[cnpj], " &
                  "[dbo].[tb_contribuinte].[logradouro], " &
                  "[dbo].[tb_contribuinte].[numero], " &
                  "[dbo].[tb_contribuinte].[bairro], " &
                  "[dbo].[tb_contribuinte].[complemento], " &
                  "[dbo].[tb_contribuinte].[cidade], " &
                  "[dbo].[tb_contribuinte].[uf], " &
                  "[dbo].[tb_contribuinte].[cep], " &
                  "[dbo].[tb_contribuinte].[email]) OUTPUT Inserted.Codigo " &
                  "VALUES (@codigo, @nome, @cpf, @cnpj, @logradouro, @numero, @bairro, @complemento, @cidade, @uf, @cep, @email)"

            cmd.CommandText = sql

            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            ' nome passes through ToString before ToUpper, so a NULL name becomes an empty string
            ' instead of raising an exception.
            cmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = tb_contribuinte("nome").ToString.ToUpper
            cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
            cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
            ' cidade and uf are copied from the row without a NULL check; a DBNull value is sent
            ' as database NULL.
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = tb_contribuinte("cidade")
            cmd.Parameters.Add("@uf", SqlDbType.Int).Value = tb_contribuinte("uf")

            ' The IsDBNull test must run first, in the outer If: comparing DBNull to an empty
            ' string with = would throw, so the two tests cannot be joined with a plain Or.
            If IsDBNull(tb_contribuinte("logradouro")) Then
                cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("logradouro") = "" Then
                    cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = tb_contribuinte("logradouro").ToString.ToUpper
                End If

            End If
            If IsDBNull(tb_contribuinte("numero")) Then
                cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("numero") = "" Then
                    cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = tb_contribuinte("numero")
                End If

            End If
            If IsDBNull(tb_contribuinte("bairro")) Then
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("bairro") = "" Then
                    cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = tb_contribuinte("bairro").ToString.ToUpper
                End If

            End If
            If IsDBNull(tb_contribuinte("complemento")) Then
                cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("complemento") = "" Then
                    cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = tb_contribuinte("complemento").ToString.ToUpper
                End If
            End If

            If IsDBNull(tb_contribuinte("cep")) Then
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("cep") = "" Then
                    cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = tb_contribuinte("cep")
                End If
            End If

            If IsDBNull(tb_contribuinte("email")) Then
                cmd.Parameters.Add("@email", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("email") = "" Then
                    cmd.Parameters.Add("@email", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@email", SqlDbType.VarChar).Value = tb_contribuinte("email")
                End If
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' Only SqlException is caught, so other errors, such as a failed conversion of cidade
            ' or uf to Int, reach the caller.
            cod = cmd.ExecuteScalar()
            conn.Close()
            Return cod
        Catch ex As SqlClient.SqlException
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Deletes every tb_socios row linking this contribuinte to this cadastro. It returns 1 on
    ''' success, including when no row was deleted, and 0 after showing a SqlException message.
    ''' </summary>
    Public Function DeletarSocios(ByVal cadastro As Integer, ByVal contribuinte As Integer)
        Try
            Dim sql As String = "DELETE FROM [dbo].[tb_socios] WHERE contribuinte = @contribuinte AND cadastro = @cadastro"

            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)

            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro

            If conn.State = ConnectionState.Closed Then conn.Open()

            cmd.ExecuteNonQuery()
            conn.Close()

            Return 1
        Catch ex As SqlClient.SqlException
            MsgBox("Erro ao limpar os sócios para atualização: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the partner rows submitted with web registration contribuinte_web. It returns an empty
    ''' table when there are none, but Nothing after a SqlException, so callers must check for
    ''' Nothing before iterating.
    ''' </summary>
    Public Function BuscarSocio(ByVal contribuinte_web As Integer)
        Dim dt = New DataTable()

        Try
            ' Partner rows carry a single cpfcnpj column, unlike the separate cpf and cnpj columns
            ' of the registration itself.
            Dim sql As String = "SELECT S.contribuinte_web, S.nome, S.cpfcnpj, S.logradouro, S.numero, S.complemento, S.bairro, S.UF, S.cidade, S.cep, S.email " &
            "FROM [dbo].[web_tb_contribuinte_socio] S WHERE S.contribuinte_web = @contribuinte_web"

            Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
            adp.SelectCommand.Parameters.Add("@contribuinte_web", SqlDbType.Int).Value = contribuinte_web

            adp.Fill(dt)

            conn.Close()

            Return dt
        Catch ex As SqlClient.SqlException
            MsgBox("Erro na busca dos socios do contribuinte " & contribuinte_web & " : " & ex.Message, vbCritical)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Adds one tb_socios row linking a contribuinte to a cadastro for the given sistema and
    ''' exercicio. Every exception is caught here, not only SqlException. It returns 1 on success
    ''' and 0 after a message. ExecuteScalar runs an INSERT without OUTPUT, so its result is Nothing
    ''' and is discarded.
    ''' </summary>
    Public Function InserirSocio(ByVal sistema As Integer, ByVal cadastro As Integer, ByVal contribuinte As Integer, ByVal exercicio As Integer)
        Try
            Dim sql As String = ""
            Dim cmd As New SqlClient.SqlCommand("", conn)

            sql = "INSERT INTO [dbo].[tb_socios] " &
                  "([dbo].[tb_socios].[sistema], " &
                  "[dbo].[tb_socios].[cadastro], " &
                  "[dbo].[tb_socios].[contribuinte], " &
                  "[dbo].[tb_socios].[exercicio]) " &
                  "VALUES (@sistema, @cadastro, @contribuinte, @exercicio)"

            cmd.CommandText = sql

            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteScalar()
            conn.Close()

            Return 1
        Catch ex As Exception
            MsgBox("Erro ao gravar o socio " & contribuinte & " no banco de dados: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the grupo and subitem service rows of one web registration: an empty table when there
    ''' are none, or Nothing after a SqlException message.
    ''' </summary>
    Public Function BuscarServico(ByVal contribuinte_web As Integer)
        Dim dt = New DataTable()

        Try
            Dim sql As String = "SELECT S.contribuinte_web, S.grupo, S.subitem " &
                                "FROM [dbo].[web_tb_contribuinte_servico] S WHERE S.contribuinte_web = @contribuinte_web"
            Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
            adp.SelectCommand.Parameters.Add("@contribuinte_web", SqlDbType.Int).Value = contribuinte_web

            adp.Fill(dt)

            conn.Close()

            Return dt
        Catch ex As SqlClient.SqlException
            MsgBox("Erro na busca do servico do contribuinte" & contribuinte_web & " : " & ex.Message, vbCritical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the CNAE codes and descriptions submitted with one web registration, with the same
    ''' empty-table or Nothing contract as BuscarServico.
    ''' </summary>
    Public Function BuscarCnae(ByVal contribuinte_web As Integer)
        Dim dt = New DataTable()

        Try
            Dim sql As String = "SELECT S.contribuinte_web, S.codigo, S.descricao " &
                                "FROM [dbo].[web_tb_contribuinte_cnae] S WHERE S.contribuinte_web = @contribuinte_web"
            Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
            adp.SelectCommand.Parameters.Add("@contribuinte_web", SqlDbType.Int).Value = contribuinte_web

            adp.Fill(dt)

            conn.Close()

            Return dt
        Catch ex As SqlClient.SqlException
            MsgBox("Erro na busca do servico do contribuinte" & contribuinte_web & " : " & ex.Message, vbCritical)
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Counts tb_cnae_fiscal rows with this exact codigo, so a result above 0 means the code
    ''' already exists. COUNT yields one row, so the loop runs once. Any exception also returns 0,
    ''' which reads the same as absent.
    ''' </summary>
    Public Function BuscarCnaeFiscal(ByVal codigo As String)
        Dim numero As Integer
        Try
            numero = 0
            Dim dtSet As New DataSet
            Dim sadp As New SqlClient.SqlDataAdapter("SELECT COUNT(c.codigo) AS contador FROM [dbo].[tb_cnae_fiscal] c WHERE c.codigo = @codigo", conn)
            sadp.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            sadp.Fill(dtSet)
            For Each dtRow As DataRow In dtSet.Tables(0).Rows
                If Not IsDBNull(dtRow("contador")) Then
                    numero = dtRow("contador")
                Else
                    numero = 0
                End If
            Next

            Return numero
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Removes all CNAE links of one fiscal cadastro. It returns 1 on success, even when nothing
    ''' was deleted, and 0 after a SqlException message.
    ''' </summary>
    Public Function DeletarCnaes(ByVal cadastro As Integer)
        Try
            Dim sql As String = "DELETE FROM [dbo].[tb_cadastro_fiscal_cnae] WHERE cadastro = @cadastro"

            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)

            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro

            If conn.State = ConnectionState.Closed Then conn.Open()

            cmd.ExecuteNonQuery()
            conn.Close()

            Return 1
        Catch ex As SqlClient.SqlException
            MsgBox("Erro ao limpar os sócios para atualização: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Links one CNAE code to a fiscal cadastro. The Double cadastro is bound as BigInt and
    ''' converted when the command runs. It returns 1, or 0 after a message for any exception.
    ''' </summary>
    Public Function InserirCnae(ByVal cadastro As Double, ByVal cnae As String)
        Try
            Dim sql As String = ""
            Dim cmd As New SqlClient.SqlCommand("", conn)

            sql = "INSERT INTO [dbo].[tb_cadastro_fiscal_cnae] (cadastro, cnae) " &
                  "VALUES (@cadastro, @cnae)"

            cmd.CommandText = sql

            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteScalar()
            conn.Close()

            Return 1
        Catch ex As Exception
            MsgBox("Erro ao gravar o cnae " & cnae & " no banco de dados: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Adds a code and its description to tb_cnae_fiscal. BuscarCnaeFiscal reports whether the code
    ''' is already present. Any exception shows a message and returns 0.
    ''' </summary>
    Public Function InserirCnaeFiscal(ByVal codigo As String, ByVal descricao As String)
        Try
            Dim sql As String = ""
            Dim cmd As New SqlClient.SqlCommand("", conn)

            sql = "INSERT INTO [dbo].[tb_cnae_fiscal] (codigo, descricao) " &
                  "VALUES (@codigo, @descricao)"

            cmd.CommandText = sql

            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteScalar()
            conn.Close()

            Return 1
        Catch ex As Exception
            MsgBox("Erro ao gravar o cnae " & codigo & " na tabela cnae fiscal: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Deletes every service item stored under this exact cpfcnpj text in tb_itens_prestador. It
    ''' returns 1 on success, even when nothing was deleted, and 0 after a message.
    ''' </summary>
    Public Function DeletarItensServico(ByVal cpfcnpj As String)
        Try
            Dim sql As String = "DELETE FROM [dbo].[tb_itens_prestador] WHERE [dbo].[tb_itens_prestador].[cpfcnpj] = @cpfcnpj"
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)

            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj

            If conn.State = ConnectionState.Closed Then conn.Open()

            cmd.ExecuteNonQuery()
            conn.Close()

            Return 1
        Catch ex As SqlClient.SqlException
            MsgBox("Erro ao limpar os serviços para atualização: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Stores one service item for a CPF/CNPJ after turning the integer item into dotted code text.
    ''' </summary>
    Public Function InserirItensServico(ByVal cpfcnpj As String, ByVal item As Integer)
        Try
            Dim sql As String = ""
            Dim cmd As New SqlClient.SqlCommand("", conn)

            sql = "INSERT INTO [dbo].[tb_itens_prestador] (cpfcnpj, item) " &
                  "VALUES (@cpfcnpj, @item)"

            cmd.CommandText = sql

            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            ' item is divided by 100 and formatted with two decimals. A comma produced by a
            ' comma-decimal culture is replaced by a dot, and the text is left-padded with zeros
            ' to five characters. Example: 1401 gives 14.01, which is already '14.01'; 105 gives
            ' '1.05', padded to '01.05'. Values of 10000 or more give text longer than five
            ' characters, which is not cut.
            cmd.Parameters.Add("@item", SqlDbType.VarChar).Value = (item / 100).ToString("0.00").Replace(",", ".").PadLeft(5, "0"c)

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteScalar()
            conn.Close()

            Return 1
        Catch ex As Exception
            MsgBox("Erro ao gravar o servico " & item & " no banco de dados: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inserts a tb_cadastro_fiscal row from a web-registration DataRow plus values the caller has
    ''' resolved: cadastro, the internal contribuinte code, cpfcnpj, the street code and
    ''' fora_municipio. OUTPUT Inserted.Cadastro returns the stored cadastro, which becomes the
    ''' method's result. A SqlException shows a message and returns 0; other exceptions reach the
    ''' caller.
    ''' </summary>
    Public Function InserirCadastroFiscal(ByVal cadastro As Integer, ByVal contribuinte As Integer, ByVal cpfcnpj As String, ByVal logradouro As Integer, ByVal fora_municipio As String, ByVal tb_contribuinte As DataRow)
        Dim novoCadastro As Integer = 0

        Try
            Dim sql As String = ""
            Dim cmd As New SqlClient.SqlCommand("", conn)

            ' The row's nome column fills razaosocial, and the separate street code replaces the
            ' row's logradouro text.
            sql = "INSERT INTO [dbo].[tb_cadastro_fiscal] " &
                  "(cadastro, contribuinte, razaosocial, nomefantasia, pessoa, cpfcnpj, rg, inscr_estadual, logradouro, " &
                  "numero, bairro, complemento, cidade, uf, cep, tel_residencial, tel_comercial, celular, fora_municipio, " &
                  "optante_simples, regime) " &
                  "OUTPUT Inserted.Cadastro VALUES (@cadastro, @contribuinte, @razaosocial, @nomefantasia, @pessoa, @cpfcnpj, @rg, " &
                  "@inscr_estadual, @logradouro, " &
                  "@numero, @bairro, @complemento, @cidade, @uf, @cep, @tel_residencial, @tel_comercial, " &
                  "@celular, @fora_municipio, @optante_simples, @regime)"

            cmd.CommandText = sql

            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = tb_contribuinte("cidade")
            cmd.Parameters.Add("@uf", SqlDbType.Int).Value = tb_contribuinte("uf")
            cmd.Parameters.Add("@fora_municipio", SqlDbType.VarChar).Value = fora_municipio

            ' OrElse stops before the = comparison when the column is NULL; with a plain Or the
            ' comparison would run on DBNull and throw.
            If IsDBNull(tb_contribuinte("regime")) OrElse tb_contribuinte("regime") = "" Then
                cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = DBNull.Value
            Else
                ' The regime text is upper-cased only for this comparison, so the long MEI
                ' description in any casing is stored as 'MEI'. Any other regime is stored exactly
                ' as submitted.
                If tb_contribuinte("regime").ToString.ToUpper = "MICROEMPRESÁRIO INDIVIDUAL (MEI)" Then
                    cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = "MEI"
                Else
                    cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = tb_contribuinte("regime")
                End If
            End If

            If IsDBNull(tb_contribuinte("optante_simples")) OrElse tb_contribuinte("optante_simples") = "" Then
                cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = DBNull.Value
            Else
                ' optante_simples is stored upper-cased, so any casing of the same answer ends up
                ' as one value.
                cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = tb_contribuinte("optante_simples").ToString.ToUpper
            End If

            If IsDBNull(tb_contribuinte("nome")) OrElse tb_contribuinte("nome") = "" Then
                cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = tb_contribuinte("nome").ToString.ToUpper
            End If

            If IsDBNull(tb_contribuinte("pessoa")) OrElse tb_contribuinte("pessoa") = "" Then
                cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = tb_contribuinte("pessoa")
            End If

            If IsDBNull(tb_contribuinte("numero")) OrElse tb_contribuinte("numero") = "" Then
                cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = tb_contribuinte("numero")
            End If

            ' The nested If performs the same NULL-then-empty check as the OrElse form used for
            ' the other fields.
            If IsDBNull(tb_contribuinte("nomefantasia")) Then
                cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("nomefantasia") = "" Then
                    cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = tb_contribuinte("nomefantasia").ToString.ToUpper
                End If
            End If

            If IsDBNull(tb_contribuinte("rg")) OrElse tb_contribuinte("rg") = "" Then
                cmd.Parameters.Add("@rg", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@rg", SqlDbType.VarChar).Value = tb_contribuinte("rg")
            End If

            ' The web column inscrEstadual fills the internal column inscr_estadual.
            If IsDBNull(tb_contribuinte("inscrEstadual")) Then
                cmd.Parameters.Add("@inscr_estadual", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("inscrEstadual") = "" Then
                    cmd.Parameters.Add("@inscr_estadual", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@inscr_estadual", SqlDbType.VarChar).Value = tb_contribuinte("inscrEstadual")
                End If
            End If

            If IsDBNull(tb_contribuinte("bairro")) OrElse tb_contribuinte("bairro") = "" Then
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = tb_contribuinte("bairro").ToString.ToUpper
            End If

            If IsDBNull(tb_contribuinte("complemento")) OrElse tb_contribuinte("complemento") = "" Then
                cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = tb_contribuinte("complemento").ToString.ToUpper
            End If

            If IsDBNull(tb_contribuinte("cep")) OrElse tb_contribuinte("cep") = "" Then
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = tb_contribuinte("cep")
            End If

            If IsDBNull(tb_contribuinte("tel_residencial")) Then
                cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("tel_residencial") = "" Then
                    cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = tb_contribuinte("tel_residencial")
                End If
            End If

            If IsDBNull(tb_contribuinte("tel_comercial")) Then
                cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("tel_comercial") = "" Then
                    cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = tb_contribuinte("tel_comercial")
                End If
            End If

            If IsDBNull(tb_contribuinte("celular")) Then
                cmd.Parameters.Add("@celular", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("celular") = "" Then
                    cmd.Parameters.Add("@celular", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@celular", SqlDbType.VarChar).Value = tb_contribuinte("celular")
                End If
            End If

            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteScalar returns the OUTPUT value. Its assignment to the Integer is what the
            ' method returns.
            novoCadastro = cmd.ExecuteScalar()
            conn.Close()

            Return novoCadastro
        Catch ex As SqlClient.SqlException
            MsgBox("Erro ao gravar o cadastro fiscal: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every listed column of the tb_cadastro_fiscal row selected by cadastro, with the
    ''' same value rules as InserirCadastroFiscal. An empty or NULL source field becomes NULL
    ''' instead of keeping the stored value. It returns 1 once the command runs, even when no row
    ''' has that cadastro, and 0 after a SqlException message.
    ''' </summary>
    Public Function AtualizarCadastroFiscal(ByVal cadastro As Integer, ByVal contribuinte As Integer, ByVal cpfcnpj As String, ByVal logradouro As Integer, ByVal fora_municipio As String, ByVal tb_contribuinte As DataRow)
        Try
            Dim sql As String = ""
            Dim cmd As New SqlClient.SqlCommand("", conn)

            sql = "UPDATE [dbo].[tb_cadastro_fiscal] SET " &
                  "[dbo].[tb_cadastro_fiscal].[contribuinte] = @contribuinte, " &
                  "[dbo].[tb_cadastro_fiscal].[razaosocial] = @razaosocial, " &
                  "[dbo].[tb_cadastro_fiscal].[nomefantasia] = @nomefantasia, " &
                  "[dbo].[tb_cadastro_fiscal].[pessoa] = @pessoa, " &
                  "[dbo].[tb_cadastro_fiscal].[cpfcnpj] = @cpfcnpj, " &
                  "[dbo].[tb_cadastro_fiscal].[rg] = @rg, " &
                  "[dbo].[tb_cadastro_fiscal].[inscr_estadual] = @inscr_estadual, " &
                  "[dbo].[tb_cadastro_fiscal].[logradouro] = @logradouro, " &
                  "[dbo].[tb_cadastro_fiscal].[numero] = @numero, " &
                  "[dbo].[tb_cadastro_fiscal].[bairro] = @bairro, " &
                  "[dbo].[tb_cadastro_fiscal].[complemento] = @complemento, " &
                  "[dbo].[tb_cadastro_fiscal].[cidade] = @cidade, " &
                  "[dbo].[tb_cadastro_fiscal].[uf] = @uf, " &
                  "[dbo].[tb_cadastro_fiscal].[cep] = @cep, " &
                  "[dbo].[tb_cadastro_fiscal].[tel_residencial] = @tel_residencial, " &
                  "[dbo].[tb_cadastro_fiscal].[tel_comercial] = @tel_comercial, " &
                  "[dbo].[tb_cadastro_fiscal].[celular] = @celular, " &
                  "[dbo].[tb_cadastro_fiscal].[fora_municipio] = @fora_municipio, " &
                  "[dbo].[tb_cadastro_fiscal].[optante_simples] = @optante_simples, " &
                  "[dbo].[tb_cadastro_fiscal].[regime] = @regime " &
                  "WHERE [dbo].[tb_cadastro_fiscal].[cadastro] = @cadastro"

            cmd.CommandText = sql

            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            ' cadastro appears only in the WHERE clause, so the key itself is never changed by
            ' this update.
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = tb_contribuinte("cidade")
            cmd.Parameters.Add("@uf", SqlDbType.Int).Value = tb_contribuinte("uf")
            cmd.Parameters.Add("@fora_municipio", SqlDbType.VarChar).Value = fora_municipio

            ' Two regime texts are mapped here, compared against their exact written spelling
            ' rather than an upper-cased copy. The MEI description becomes 'MEI', and the ME EPP
            ' description becomes its upper-case form without the accent. Any other text is stored
            ' as submitted.
            If IsDBNull(tb_contribuinte("regime")) OrElse tb_contribuinte("regime") = "" Then
                cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = DBNull.Value
            ElseIf tb_contribuinte("regime") = "Microempresário Individual (MEI)" Then
                cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = "MEI"
            ElseIf tb_contribuinte("regime") = "Microempresário e Empresa de Pequeno Porte (ME EPP)" Then
                cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = "MICROEMPRESARIO E EMPRESA DE PEQUENO PORTE (ME EPP)"
            Else
                cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = tb_contribuinte("regime")
            End If

            If IsDBNull(tb_contribuinte("optante_simples")) OrElse tb_contribuinte("optante_simples") = "" Then
                cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = tb_contribuinte("optante_simples").ToString.ToUpper
            End If

            If IsDBNull(tb_contribuinte("nome")) OrElse tb_contribuinte("nome") = "" Then
                cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = tb_contribuinte("nome").ToString.ToUpper
            End If

            If IsDBNull(tb_contribuinte("pessoa")) OrElse tb_contribuinte("pessoa") = "" Then
                cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = tb_contribuinte("pessoa")
            End If

            If IsDBNull(tb_contribuinte("numero")) OrElse tb_contribuinte("numero") = "" Then
                cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = tb_contribuinte("numero")
            End If

            If IsDBNull(tb_contribuinte("cep")) OrElse tb_contribuinte("cep") = "" Then
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = tb_contribuinte("cep")
            End If

            If IsDBNull(tb_contribuinte("nomefantasia")) Then
                cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("nomefantasia") = "" Then
                    cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = tb_contribuinte("nomefantasia").ToString.ToUpper
                End If
            End If

            If IsDBNull(tb_contribuinte("rg")) OrElse tb_contribuinte("rg") = "" Then
                cmd.Parameters.Add("@rg", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@rg", SqlDbType.VarChar).Value = tb_contribuinte("rg")
            End If

            If IsDBNull(tb_contribuinte("inscrEstadual")) Then
                cmd.Parameters.Add("@inscr_estadual", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("inscrEstadual") = "" Then
                    cmd.Parameters.Add("@inscr_estadual", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@inscr_estadual", SqlDbType.VarChar).Value = tb_contribuinte("inscrEstadual")
                End If
            End If

            If IsDBNull(tb_contribuinte("bairro")) OrElse tb_contribuinte("bairro") = "" Then
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = tb_contribuinte("bairro").ToString.ToUpper
            End If

            If IsDBNull(tb_contribuinte("complemento")) OrElse tb_contribuinte("complemento") = "" Then
                cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = tb_contribuinte("complemento").ToString.ToUpper
            End If

            If IsDBNull(tb_contribuinte("tel_residencial")) Then
                cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("tel_residencial") = "" Then
                    cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = tb_contribuinte("tel_residencial")
                End If
            End If

            If IsDBNull(tb_contribuinte("tel_comercial")) Then
                cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("tel_comercial") = "" Then
                    cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = tb_contribuinte("tel_comercial")
                End If
            End If

            If IsDBNull(tb_contribuinte("celular")) Then
                cmd.Parameters.Add("@celular", SqlDbType.VarChar).Value = DBNull.Value
            Else
                If tb_contribuinte("celular") = "" Then
                    cmd.Parameters.Add("@celular", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@celular", SqlDbType.VarChar).Value = tb_contribuinte("celular")
                End If
            End If

            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteScalar runs the UPDATE, which has no OUTPUT, so its result is not used.
            cmd.ExecuteScalar()
            conn.Close()

            Return 1
        Catch ex As SqlClient.SqlException
            MsgBox("Erro ao atualizar o cadastro fiscal: " & ex.Message, vbCritical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the cidade of the tb_empresa row whose exercicio_corrente equals WkExercicio.
    ''' Assigning to the function name sets a default of 0, which the Return statements override.
    ''' </summary>
    Public Function BuscarCidadePrefeitura()
        BuscarCidadePrefeitura = 0

        Try
            Dim sql As String = "SELECT M.cidade FROM [dbo].[tb_empresa] M WHERE M.exercicio_corrente = @exercicio"
            Dim cidade As Integer
            Dim cmd As New SqlClient.SqlCommand(sql, conn)

            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio

            If conn.State = ConnectionState.Closed Then conn.Open()

            ' With no matching row ExecuteScalar returns Nothing, which becomes 0 in the Integer;
            ' several matches give the first row produced.
            cidade = cmd.ExecuteScalar()

            conn.Close()

            Return cidade
        Catch ex As System.Data.SqlClient.SqlException
            ' A SqlException also yields 0, the same value as a missing row, so callers cannot
            ' tell the two apart.
            Return 0
        End Try

    End Function

End Class
