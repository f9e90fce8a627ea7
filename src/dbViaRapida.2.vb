' Reads and writes tax-registry tables in SQL Server through the shared connection CadSis.conn,
' returning codes, strings or 1/0 status values to the caller. Each method builds a parameterized
' SqlCommand, opens the connection only if it is closed, runs ExecuteScalar and closes the
' connection again, so calls made one after another share one connection object. The Buscar
' lookups turn documents, street names and state abbreviations into integer codes that the Inserir
' and Atualizar methods store as foreign keys. Failed fiscal-record inserts and updates write a
' row through InserirLog. Config values live in a key/value table: AtualizarConfigs only changes
' rows that already exist, and InserirConfig creates a row with an empty value.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

''' <summary>
''' Every method is declared without a return type, so each returns Object holding an Integer, a
''' String or Nothing, and callers convert the result themselves.
''' </summary>
Public Class dbViaRapida

    ''' <summary>
    ''' Returns the contributor code that matches a CPF or CNPJ, or 0 when no row matches, because
    ''' Nothing converted to Integer is 0. Only SqlException is caught, so a conversion or
    ''' null-reference error reaches the caller.
    ''' </summary>
    Public Function BuscarContribuinte(documento As String)
        Dim _codigo As Integer
        Try
            'SETA A QUERY DE BUSCA, DEPENDENDO D TAMANHO DA STRING SELECIONA O WHERE
            Dim _cmdText As String = "SELECT [dbo].[tb_contribuinte].[codigo] FROM [dbo].[tb_contribuinte] WHERE "

            ' The length alone picks the column: "12345678901" (11 characters) is looked up in cpf
            ' and "12345678000190" (14 characters) in cnpj. A formatted CPF such as
            ' "123.456.789-01" has 14 characters and is therefore looked up in cnpj. documento
            ' must not be Nothing, since reading .Length would throw before the query runs.
            If Not documento.Length > 11 Then
                _cmdText += "[dbo].[tb_contribuinte].[cpf] = @documento"
            Else
                _cmdText += "[dbo].[tb_contribuinte].[cnpj] = @documento"
            End If

            ' The command text is fixed before this point, and the document reaches SQL Server
            ' only as the @documento parameter.
            Dim _cmd As New SqlCommand(_cmdText, CadSis.conn)
            '------------------------------------------------------------------------------------------------------
            _cmd.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            ' With several matching rows, ExecuteScalar reads the first column of the first row
            ' returned.
            _codigo = _cmd.ExecuteScalar
            CadSis.conn.Close()
        Catch ex As SqlException
        End Try
        Return _codigo
    End Function

    ''' <summary>
    ''' Substring match: "Brasil" matches any street name that contains it, and an empty string
    ''' matches every row. With no ORDER BY, the code returned for several matches depends on the
    ''' server's row order. No match gives 0.
    ''' </summary>
    Public Function BuscarLogradouro(logradouro As String)
        Dim _codigo As Integer
        Try
            ' The wildcards are joined to the parameter on the server side, so the value is never
            ' pasted into the SQL text.
            Dim _cmd As New SqlCommand("SELECT [dbo].[tb_logradouro].[codigo] FROM [dbo].[tb_logradouro] WHERE [dbo].[tb_logradouro].[nome] LIKE '%' + @logradouro + '%'", CadSis.conn)
            '------------------------------------------------------------------------------------------------------
            _cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _codigo = _cmd.ExecuteScalar
            CadSis.conn.Close()
        Catch ex As SqlException
        End Try
        Return _codigo
    End Function

    ''' <summary>
    ''' Returns the city name of the tb_empresa row with the highest exercicio_corrente.
    ''' </summary>
    Public Function BuscarCidadeEmpresa()
        Dim _info As String = ""
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = "SELECT TOP 1 [dbo].[tb_cidades].[CidNome] FROM [dbo].[tb_empresa] INNER JOIN [dbo].[tb_cidades] ON [dbo].[tb_empresa].[cidade] = [dbo].[tb_cidades].[CidadeID] ORDER BY [dbo].[tb_empresa].[exercicio_corrente] DESC"
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            ' When there is no company row, ExecuteScalar returns Nothing and _info becomes
            ' Nothing rather than "". The initial "" is returned only when a SqlException skips
            ' this assignment.
            _info = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
        Catch ex As SqlException
        End Try
        Return _info
    End Function

    ''' <summary>
    ''' Uses the same join and ordering as BuscarCidadeEmpresa but returns CidadeID converted to
    ''' String, so an id of 42 comes back as "42". No row gives Nothing, and a SqlException gives
    ''' "".
    ''' </summary>
    Public Function BuscarCidade()
        Dim _info As String = ""
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = "SELECT TOP 1 [dbo].[tb_cidades].[CidadeID] FROM [dbo].[tb_empresa] INNER JOIN [dbo].[tb_cidades] ON [dbo].[tb_empresa].[cidade] = [dbo].[tb_cidades].[CidadeID] ORDER BY [dbo].[tb_empresa].[exercicio_corrente] DESC"
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _info = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
        Catch ex As SqlException
        End Try
        Return _info
    End Function

    ''' <summary>
    ''' Turns a state abbreviation such as "SP" into its EstadoID, or 0 when no state matches.
    ''' InserirContribuinte and InserirCadastroFiscal take that id in their uf parameter.
    ''' </summary>
    Public Function BuscarUF(UF As String)
        Dim _codigo As Integer
        Try
            Dim _cmd As New SqlCommand("SELECT [dbo].[tb_estados].[EstadoID] FROM [dbo].[tb_estados] WHERE [dbo].[tb_estados].[EstadoSigla] = @uf", CadSis.conn)
            '------------------------------------------------------------------------------------------------------
            _cmd.Parameters.Add("@uf", SqlDbType.VarChar).Value = UF
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _codigo = _cmd.ExecuteScalar
            CadSis.conn.Close()
        Catch ex As SqlException
        End Try
        Return _codigo
    End Function

    ''' <summary>
    ''' The caller supplies the new contributor's codigo explicitly. The value handed back comes
    ''' from the OUTPUT clause, which is the code actually stored.
    ''' </summary>
    Public Function InserirContribuinte(codigo As Integer, nome As String, cpf As String, cnpj As String, logradouro As String, numero As String, bairro As String, complemento As String, cidade As Integer, uf As Integer, cep As String, telefone_1 As String, telefone_2 As String, nacionalidade As String, pessoa As Char, email As String, viarapida_dataimportacao As DateTime, viarapida_usuarioimportacao As Integer)
        Dim _codigo As Integer
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)

            ' OUTPUT Inserted.Codigo makes the INSERT return a one-row result set, which is why
            ' ExecuteScalar yields the new code instead of Nothing.
            _cmd.CommandText = "INSERT INTO [dbo].[tb_contribuinte] ([dbo].[tb_contribuinte].[codigo], [dbo].[tb_contribuinte].[nome], [dbo].[tb_contribuinte].[cpf], [dbo].[tb_contribuinte].[cnpj], [dbo].[tb_contribuinte].[logradouro], [dbo].[tb_contribuinte].[numero], [dbo].[tb_contribuinte].[bairro], [dbo].[tb_contribuinte].[complemento], [dbo].[tb_contribuinte].[cidade], [dbo].[tb_contribuinte].[uf], [dbo].[tb_contribuinte].[cep], [dbo].[tb_contribuinte].[tel_residencial], [dbo].[tb_contribuinte].[tel_comercial], [dbo].[tb_contribuinte].[nacionalidade], [dbo].[tb_contribuinte].[pessoa], [dbo].[tb_contribuinte].[email], [dbo].[tb_contribuinte].[viarapida_dataimportacao], [dbo].[tb_contribuinte].[viarapida_usuarioimportacao]) OUTPUT Inserted.Codigo VALUES (@codigo, @nome, @cpf, @cnpj, @logradouro, @numero, @bairro, @complemento, @cidade, @uf, @cep, @tel_residencial, @tel_comercial, @nacionalidade, @pessoa, @email, @viarapida_dataimportacao, @viarapida_usuarioimportacao)"
            _cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            _cmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
            _cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
            _cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
            _cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro
            _cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            _cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            _cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = complemento
            _cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            _cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            _cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            ' The parameters telefone_1 and telefone_2 are stored in the tel_residencial and
            ' tel_comercial columns.
            _cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = telefone_1
            _cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = telefone_2
            _cmd.Parameters.Add("@nacionalidade", SqlDbType.VarChar).Value = nacionalidade
            ' The single Char pessoa is sent as a one-character VarChar.
            _cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = pessoa
            _cmd.Parameters.Add("@email", SqlDbType.VarChar).Value = email
            _cmd.Parameters.Add("@viarapida_dataimportacao", SqlDbType.DateTime).Value = viarapida_dataimportacao
            _cmd.Parameters.Add("@viarapida_usuarioimportacao", SqlDbType.Int).Value = viarapida_usuarioimportacao
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _codigo = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
            Return _codigo
        Catch ex As SqlException
            ' 0 signals failure to the caller, so a contributor that really has codigo 0 would
            ' look the same as a failed insert. Only a SqlException is handled here.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the fiscal registration number for an exact cpfcnpj match, or 0. Every exception
    ''' type is caught, so a NULL cadastro value or a conversion error also gives 0.
    ''' </summary>
    Public Function BuscarCadastroFiscal(documento As String)
        Dim _codigo As Integer
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = "SELECT [dbo].[tb_cadastro_fiscal].[cadastro] FROM [dbo].[tb_cadastro_fiscal] WHERE [dbo].[tb_cadastro_fiscal].[cpfcnpj]  = @documento"
            '------------------------------------------------------------------------------------------------------
            _cmd.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _codigo = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
        Catch ex As Exception
        End Try
        Return _codigo
    End Function

    ''' <summary>
    ''' Inserts a fiscal registration linked to a contributor code and a street code (logradouro is
    ''' an Integer here, unlike the street text stored by InserirContribuinte). It returns the
    ''' stored cadastro, or 0 after logging a SqlException.
    ''' </summary>
    Public Function InserirCadastroFiscal(cadastro As Integer, contribuinte As Integer, razaosocial As String, nomefantasia As String, pessoa As String, data_abertura As Date, cpfcnpj As String, logradouro As Integer, numero As String, bairro As String, complemento As String, cidade As Integer, uf As Integer, cep As String, tel_residencial As String, tel_comercial As String, area_predio As Decimal, codigo_isencao As Integer, codigo_cnae_principal As String, codigo_cnae_secundario As String, regime As String, optante_simples As Char, fora_municipio As String, viarapida_dataimportacao As DateTime, viarapida_usuarioimportacao As Integer)
        Dim _codigo As Integer
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            ' OUTPUT Inserted.Cadastro makes ExecuteScalar return the stored cadastro number.
            _cmd.CommandText = "INSERT INTO [dbo].[tb_cadastro_fiscal] ([dbo].[tb_cadastro_fiscal].[cadastro], [dbo].[tb_cadastro_fiscal].[contribuinte], [dbo].[tb_cadastro_fiscal].[razaosocial], [dbo].[tb_cadastro_fiscal].[nomefantasia], [dbo].[tb_cadastro_fiscal].[pessoa], [dbo].[tb_cadastro_fiscal].[data_abertura], [dbo].[tb_cadastro_fiscal].[cpfcnpj], [dbo].[tb_cadastro_fiscal].[logradouro], [dbo].[tb_cadastro_fiscal].[numero], [dbo].[tb_cadastro_fiscal].[bairro], [dbo].[tb_cadastro_fiscal].[complemento], [dbo].[tb_cadastro_fiscal].[cidade], [dbo].[tb_cadastro_fiscal].[uf], [dbo].[tb_cadastro_fiscal].[cep], [dbo].[tb_cadastro_fiscal].[tel_residencial], [dbo].[tb_cadastro_fiscal].[tel_comercial], [dbo].[tb_cadastro_fiscal].[area_predio], [dbo].[tb_cadastro_fiscal].[codigo_isencao], [dbo].[tb_cadastro_fiscal].[codigo_cnae_principal], [dbo].[tb_cadastro_fiscal].[codigo_cnae_secundario], [dbo].[tb_cadastro_fiscal].[regime], [dbo].[tb_cadastro_fiscal].[optante_simples], [dbo].[tb_cadastro_fiscal].[fora_municipio], [dbo].[tb_cadastro_fiscal].[viarapida_dataimportacao], [dbo].[tb_cadastro_fiscal].[viarapida_usuarioimportacao]) OUTPUT Inserted.Cadastro VALUES (@cadastro, @contribuinte, @razaosocial, @nomefantasia, @pessoa, @data_abertura, @cpfcnpj, @logradouro, @numero, @bairro, @complemento, @cidade, @uf, @cep, @tel_residencial, @tel_comercial, @area_predio, @codigo_isencao, @codigo_cnae_principal, @codigo_cnae_secundario, @regime, @optante_simples, @fora_municipio, @viarapida_dataimportacao, @viarapida_usuarioimportacao)"
            _cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            _cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            _cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = razaosocial
            _cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = nomefantasia
            _cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = pessoa
            ' SqlDbType.Date sends only the date part of data_abertura.
            _cmd.Parameters.Add("@data_abertura", SqlDbType.Date).Value = data_abertura
            _cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            _cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            _cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            _cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            _cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = complemento
            _cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            _cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            _cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            _cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = tel_residencial
            _cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = tel_comercial
            _cmd.Parameters.Add("@area_predio", SqlDbType.Decimal).Value = area_predio
            _cmd.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = codigo_isencao
            _cmd.Parameters.Add("@codigo_cnae_principal", SqlDbType.VarChar).Value = codigo_cnae_principal
            _cmd.Parameters.Add("@codigo_cnae_secundario", SqlDbType.VarChar).Value = codigo_cnae_secundario
            _cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = regime
            _cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = optante_simples
            _cmd.Parameters.Add("@fora_municipio", SqlDbType.VarChar).Value = fora_municipio
            _cmd.Parameters.Add("@viarapida_dataimportacao", SqlDbType.DateTime).Value = viarapida_dataimportacao
            _cmd.Parameters.Add("@viarapida_usuarioimportacao", SqlDbType.Int).Value = viarapida_usuarioimportacao
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _codigo = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
            Return _codigo
        Catch ex As SqlException
            ' The failing command leaves CadSis.conn open. InserirLog sees that it is not Closed,
            ' reuses it and closes it afterwards. InserirLog catches all of its own errors, so a
            ' logging failure still ends here with 0.
            InserirLog(Now, cadastro, contribuinte, cpfcnpj, "ERRO", "CADASTRO: " + ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Overwrites most columns of the fiscal registration whose cadastro matches. cpfcnpj,
    ''' data_abertura, codigo_isencao and regime are not changed. cpfcnpj is taken only so it can be
    ''' written to the log on failure.
    ''' </summary>
    Public Function AtualizarCadastroFiscal(cadastro As Integer, contribuinte As Integer, razaosocial As String, nomefantasia As String, pessoa As String, cpfcnpj As String, logradouro As Integer, numero As String, bairro As String, complemento As String, cidade As Integer, uf As Integer, cep As String, tel_residencial As String, tel_comercial As String, area_predio As Decimal, codigo_cnae_principal As String, codigo_cnae_secundario As String, fora_municipio As String, viarapida_dataatualizacao As DateTime, viarapida_usuarioatualizacao As Integer, optante_simples As Char)
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = "UPDATE [dbo].[tb_cadastro_fiscal] SET [dbo].[tb_cadastro_fiscal].[contribuinte] = @contribuinte, [dbo].[tb_cadastro_fiscal].[razaosocial] = @razaosocial, [dbo].[tb_cadastro_fiscal].[nomefantasia] = @nomefantasia, [dbo].[tb_cadastro_fiscal].[pessoa] = @pessoa, [dbo].[tb_cadastro_fiscal].[logradouro] = @logradouro, [dbo].[tb_cadastro_fiscal].[numero] = @numero, [dbo].[tb_cadastro_fiscal].[bairro] = @bairro, [dbo].[tb_cadastro_fiscal].[complemento] = @complemento, [dbo].[tb_cadastro_fiscal].[cidade] = @cidade, [dbo].[tb_cadastro_fiscal].[uf] = @uf, [dbo].[tb_cadastro_fiscal].[cep] = @cep, [dbo].[tb_cadastro_fiscal].[tel_residencial] = @tel_residencial, [dbo].[tb_cadastro_fiscal].[tel_comercial] = @tel_comercial, [dbo].[tb_cadastro_fiscal].[area_predio] = @area_predio, [dbo].[tb_cadastro_fiscal].[codigo_cnae_principal] = @codigo_cnae_principal, [dbo].[tb_cadastro_fiscal].[codigo_cnae_secundario] = @codigo_cnae_secundario, [dbo].[tb_cadastro_fiscal].[optante_simples] = @optante_simples, [dbo].[tb_cadastro_fiscal].[fora_municipio] = @fora_municipio, [dbo].[tb_cadastro_fiscal].[viarapida_dataatualizacao] = @viarapida_dataatualizacao, [dbo].[tb_cadastro_fiscal].[viarapida_usuarioatualizacao] = @viarapida_usuarioatualizacao WHERE [dbo].[tb_cadastro_fiscal].[cadastro] = @cadastro"
            '------------------------------------------------------------------------------------------------------
            _cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            ' SqlClient binds parameters by name, so the order of these Add calls does not have to
            ' follow the SET clause.
            _cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            _cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = razaosocial
            _cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = nomefantasia
            _cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = pessoa
            _cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            _cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            _cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            _cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = complemento
            _cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            _cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            _cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            _cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = tel_residencial
            _cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = tel_comercial
            _cmd.Parameters.Add("@area_predio", SqlDbType.Decimal).Value = area_predio
            _cmd.Parameters.Add("@codigo_cnae_principal", SqlDbType.VarChar).Value = codigo_cnae_principal
            _cmd.Parameters.Add("@codigo_cnae_secundario", SqlDbType.VarChar).Value = codigo_cnae_secundario
            _cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = optante_simples
            _cmd.Parameters.Add("@fora_municipio", SqlDbType.VarChar).Value = fora_municipio
            _cmd.Parameters.Add("@viarapida_dataatualizacao", SqlDbType.DateTime).Value = viarapida_dataatualizacao
            _cmd.Parameters.Add("@viarapida_usuarioatualizacao", SqlDbType.Int).Value = viarapida_usuarioatualizacao
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            ' An UPDATE gives no result set, so the scalar is discarded and the number of rows
            ' changed is never read. An unknown cadastro still reaches Return 1.
            _cmd.ExecuteScalar()
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
            Return 1
        Catch ex As SqlException
            ' Same recovery path as InserirCadastroFiscal, tagged "ATUALIZAÇÃO: " so the two kinds
            ' of failure can be told apart in tb_viarapida_log.
            InserirLog(Now, cadastro, contribuinte, cpfcnpj, "ERRO", "ATUALIZAÇÃO: " + ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Checks whether a cadastro already has a given CNAE code by selecting the code itself. A
    ''' non-zero result means the pair exists.
    ''' </summary>
    Public Function BuscarCnae(cadastro As Integer, cnae As String)
        Dim _codigo As Integer
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = "SELECT [dbo].[tb_cadastro_fiscal_cnae].[cnae] FROM [dbo].[tb_cadastro_fiscal_cnae] WHERE [dbo].[tb_cadastro_fiscal_cnae].[cadastro] = @cadastro AND [dbo].[tb_cadastro_fiscal_cnae].[cnae] = @cnae"
            '------------------------------------------------------------------------------------------------------
            _cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            _cmd.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            ' A numeric cnae column value is returned as Integer; a found value that is not
            ' numeric gives 1. Any exception leaves the result at 0, the same value as "not found".
            Dim _valor As Object = _cmd.ExecuteScalar
            ' A cnae stored with separators, such as "62.01-5", fails TryParse and becomes 1, so
            ' callers only need to test the result against 0.
            If _valor IsNot Nothing Then _codigo = If(Integer.TryParse(CStr(_valor), _codigo), _codigo, 1)
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
        Catch ex As Exception
        End Try
        Return _codigo
    End Function

    ''' <summary>
    ''' Adds one CNAE code to a registration and returns 1 on success or 0 on any exception. Nothing
    ''' here checks for an existing pair, so BuscarCnae is the lookup to run before it.
    ''' </summary>
    Public Function InserirCnae(cadastro As Integer, cnae As String)
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)

            _cmd.CommandText = "INSERT INTO [dbo].[tb_cadastro_fiscal_cnae] ([dbo].[tb_cadastro_fiscal_cnae].[cadastro], [dbo].[tb_cadastro_fiscal_cnae].[cnae]) VALUES (@cadastro, @cnae)"
            ' @cadastro is declared as VarChar while the value is an Integer. The text is sent and
            ' the server converts it to the column's type.
            _cmd.Parameters.Add("@cadastro", SqlDbType.VarChar).Value = cadastro
            _cmd.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae

            _cmd.Connection = CadSis.conn

            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _cmd.ExecuteScalar()
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------

            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Looks up a partner link by all four keys and returns the contribuinte column, which equals
    ''' the contribuinte argument when found. For example, contribuinte 123 returns 123 if the link
    ''' exists and 0 otherwise. Passing contribuinte 0 therefore gives 0 whether the link exists or
    ''' not.
    ''' </summary>
    Public Function BuscarSocio(sistema As Integer, cadastro As Integer, contribuinte As Integer, exercicio As Integer)
        Dim _codigo As Integer
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = "SELECT [dbo].[tb_socios].[contribuinte] FROM [dbo].[tb_socios] WHERE [dbo].[tb_socios].[sistema] = @sistema AND [dbo].[tb_socios].[cadastro] = @cadastro AND [dbo].[tb_socios].[contribuinte] = @contribuinte AND [dbo].[tb_socios].[exercicio] = @exercicio"
            '------------------------------------------------------------------------------------------------------
            _cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            _cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            _cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            _cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _codigo = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
        Catch ex As Exception
        End Try
        Return _codigo
    End Function

    ''' <summary>
    ''' Stores the four-key partner link and returns 1, or 0 on any exception. It pairs with
    ''' BuscarSocio, which can check whether the link is already present.
    ''' </summary>
    Public Function InserirSocio(sistema As Integer, cadastro As Integer, contribuinte As Integer, exercicio As Integer)
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)

            _cmd.CommandText = "INSERT INTO [dbo].[tb_socios] ([dbo].[tb_socios].[sistema], [dbo].[tb_socios].[cadastro], [dbo].[tb_socios].[contribuinte], [dbo].[tb_socios].[exercicio]) VALUES (@sistema, @cadastro, @contribuinte, @exercicio)"
            _cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            _cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            _cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            _cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            _cmd.Connection = CadSis.conn

            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _cmd.ExecuteScalar()
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------

            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Appends one row to tb_viarapida_log and returns 1, or 0 on any exception. Because it never
    ''' throws, it can be called from the catch blocks of the fiscal-registration methods without
    ''' hiding their own return value.
    ''' </summary>
    Public Function InserirLog(data As DateTime, cadastro As Integer, contribuinte As Integer, documento As String, log_tipo As String, log As String)
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)

            ' The named parameters bind to the VALUES list even though they are added in a
            ' different order below. @documento is the value stored in cpfcnpj.
            _cmd.CommandText = "INSERT INTO [dbo].[tb_viarapida_log] ([dbo].[tb_viarapida_log].[data_importacao], [dbo].[tb_viarapida_log].[cpfcnpj], [dbo].[tb_viarapida_log].[cadastro], [dbo].[tb_viarapida_log].[contribuinte], [dbo].[tb_viarapida_log].[log_tipo], [dbo].[tb_viarapida_log].[log] ) VALUES ( @data, @documento, @cadastro, @contribuinte, @log_tipo, @log)"
            _cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            _cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            _cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            _cmd.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            _cmd.Parameters.Add("@log_tipo", SqlDbType.VarChar).Value = log_tipo
            _cmd.Parameters.Add("@log", SqlDbType.VarChar).Value = log

            _cmd.Connection = CadSis.conn

            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _cmd.ExecuteScalar()
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------

            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    'CONFIG.....................................................................................

    Public Function AtualizarConfigs(chave As String, valor As String)
        ' Sets valor for an existing chave and returns 1, or 0 on any exception. A key with no row
        ' is not created: the UPDATE changes nothing and 1 is still returned. ContarConfig and
        ' InserirConfig can make sure the row exists first.
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = "UPDATE [dbo].[tb_viarapida_configs] SET [dbo].[tb_viarapida_configs].[valor]=@valor WHERE [dbo].[tb_viarapida_configs].[chave] = @chave"
            _cmd.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            _cmd.Parameters.Add("@valor", SqlDbType.VarChar).Value = valor
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            ' ExecuteScalar runs the UPDATE and its scalar result, Nothing, is ignored.
            _cmd.ExecuteScalar()
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the valor of the row with the highest id for a key, so the newest row wins when a
    ''' key appears more than once. A missing key returns Nothing, and any exception, such as a NULL
    ''' valor that cannot become a String, returns "".
    ''' </summary>
    Public Function BuscarConfig(chave As String)
        Dim _info As String = ""
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            ' ORDER BY id DESC with TOP 1 picks a single row even when InserirConfig has been
            ' called more than once for the same key.
            _cmd.CommandText = "SELECT TOP 1 [dbo].[tb_viarapida_configs].[valor] FROM [dbo].[tb_viarapida_configs] WHERE [dbo].[tb_viarapida_configs].[chave] = @chave ORDER BY [dbo].[tb_viarapida_configs].[id] DESC"
            _cmd.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            _info = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
            Return _info
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Counts the rows for a key. 0 means either no row or a failed query, and a result above 1
    ''' means the key has been inserted more than once.
    ''' </summary>
    Public Function ContarConfig(chave As String)
        Dim _info As Integer = 0
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = "SELECT count(*) FROM [dbo].[tb_viarapida_configs] WHERE [dbo].[tb_viarapida_configs].[chave] = @chave"
            _cmd.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            ' COUNT(*) always yields one row, so ExecuteScalar never returns Nothing here.
            _info = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
            Return _info
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Creates a config row with an empty valor, so a later AtualizarConfigs for this key has a row
    ''' to update. This method does not check whether the key already exists.
    ''' </summary>
    Public Function InserirConfig(chave As String)
        ' The table name has no dbo schema, unlike the other queries, so the server resolves it
        ' through the login's default schema.
        Dim _cmdText As String = "insert into tb_viarapida_configs(chave,valor) values (@chave,'')"
        Dim _info As String = ""
        Try
            Dim _cmd As New SqlCommand("", CadSis.conn)
            _cmd.CommandText = _cmdText
            _cmd.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            _cmd.Connection = CadSis.conn
            '------------------------------------------------------------------------------------------------------
            If (CadSis.conn.State = ConnectionState.Closed) Then CadSis.conn.Open()
            ' An INSERT without OUTPUT returns no result set, so on success _info becomes Nothing.
            ' The method therefore returns Nothing when it succeeds and "" when it fails.
            _info = _cmd.ExecuteScalar
            CadSis.conn.Close()
            '------------------------------------------------------------------------------------------------------
            Return _info
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
