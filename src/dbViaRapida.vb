''' <summary>
''' Every method runs one parameterized statement on the shared CadSis.conn. It opens the connection
''' only when its State is Closed and closes it after the statement, so a connection another caller
''' left open is reused and then closed here. No method declares a return type, so callers get
''' Object wrapping an Integer code or a String. Lookups yield 0 when nothing matches. Writers
''' return the stored key or 1 on success, and 0 on a caught failure.
''' </summary>
Public Class dbViaRapida

    ''' <summary>
    ''' Returns the codigo of the taxpayer whose CPF or CNPJ equals documento; its length decides
    ''' which column is searched. When no row matches, ExecuteScalar gives Nothing, which becomes 0
    ''' when assigned to the Integer. A SqlException leaves codigo at its default 0 too, so 0 means
    ''' either not found or failed.
    ''' </summary>
    Public Function BuscarContribuinte(ByVal documento As String)
        Dim codigo As Integer
        Try
            Dim sql As String = "SELECT [dbo].[tb_contribuinte].[codigo] " & _
                                "FROM [dbo].[tb_contribuinte] " & _
                                "WHERE "
            ' Strings longer than 11 characters are matched against cnpj and the rest against cpf:
            ' a 14-character value goes to cnpj and an 11-character one to cpf. The count includes
            ' every character as passed, so any separators in documento count toward the limit. A
            ' Nothing documento raises here, and the Catch below handles only SqlException, so
            ' that error is not stopped.
            If documento.Length > 11 Then
                sql &= "[dbo].[tb_contribuinte].[cnpj] = @documento"
            Else
                sql &= "[dbo].[tb_contribuinte].[cpf] = @documento"
            End If

            Dim cmd As New SqlClient.SqlCommand(sql, CadSis.conn)
            ' Only the value is parameterized; the column name comes from the branch above, so the
            ' statement text has just two possible forms.
            cmd.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' ExecuteScalar reads the first column of the first row, so if two taxpayers share the
            ' same document the code of whichever row the server yields first is returned.
            codigo = cmd.ExecuteScalar()
            CadSis.conn.Close()
        Catch ex As SqlClient.SqlException
        End Try
        Return codigo
    End Function

    ''' <summary>
    ''' Finds a street code by partial name: the LIKE has wildcards on both sides, so it matches any
    ''' nome that contains logradouro, and "Flores" matches every nome with that text anywhere in
    ''' it. With several matches, ExecuteScalar takes the first row the server returns, because no
    ''' ORDER BY fixes which one. An empty logradouro matches every row. No match or a SqlException
    ''' yields 0.
    ''' </summary>
    Public Function BuscarLogradouro(ByVal logradouro As String)
        Dim codigo As Integer
        Try
            Dim sql As String = "SELECT [dbo].[tb_logradouro].[codigo] " & _
                                "FROM [dbo].[tb_logradouro] " & _
                                "WHERE [dbo].[tb_logradouro].[nome] LIKE '%' + @logradouro + '%'"
            Dim cmd As New SqlClient.SqlCommand(sql, CadSis.conn)
            cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            codigo = cmd.ExecuteScalar()
            CadSis.conn.Close()
        Catch ex As SqlClient.SqlException
        End Try
        Return codigo
    End Function

    ''' <summary>
    ''' Reads the city name joined from tb_empresa and keeps only the row with the greatest
    ''' exercicio_corrente, so the most recent company row decides the city. With no rows,
    ''' ExecuteScalar returns Nothing, which replaces the initial empty string, so callers can
    ''' receive Nothing rather than "". The "" survives only when a SqlException is caught.
    ''' </summary>
    Public Function BuscarCidadeEmpresa()
        Dim cidade As String = ""
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT TOP 1 [dbo].[tb_cidades].[CidNome] " & _
                                "FROM [dbo].[tb_empresa] INNER JOIN [dbo].[tb_cidades] " & _
                                "ON [dbo].[tb_empresa].[cidade] = [dbo].[tb_cidades].[CidadeID] " & _
                                "ORDER BY [dbo].[tb_empresa].[exercicio_corrente] DESC"
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cidade = cmd.ExecuteScalar()
            CadSis.conn.Close()
        Catch ex As SqlClient.SqlException
        End Try
        Return cidade
    End Function

    ''' <summary>
    ''' Uses the same join and ordering as BuscarCidadeEmpresa but selects CidadeID. The String
    ''' variable receives it in text form, so an ID of 35 comes back as "35". No row gives Nothing,
    ''' and a SqlException keeps "".
    ''' </summary>
    Public Function BuscarCidade()
        Dim cidade As String = ""
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT TOP 1 [dbo].[tb_cidades].[CidadeID] " & _
                                "FROM [dbo].[tb_empresa] INNER JOIN [dbo].[tb_cidades] " & _
                                "ON [dbo].[tb_empresa].[cidade] = [dbo].[tb_cidades].[CidadeID] " & _
                                "ORDER BY [dbo].[tb_empresa].[exercicio_corrente] DESC"
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cidade = cmd.ExecuteScalar()
            CadSis.conn.Close()
        Catch ex As SqlClient.SqlException
        End Try
        Return cidade
    End Function

    ''' <summary>
    ''' Maps a state abbreviation to its EstadoID by exact match on EstadoSigla; upper and lower
    ''' case are compared according to the column's collation. Not found and a SqlException both
    ''' give 0.
    ''' </summary>
    Public Function BuscarUF(ByVal UF As String)
        Dim codigo As Integer
        Try
            Dim sql As String = "SELECT [dbo].[tb_estados].[EstadoID] " & _
                                "FROM [dbo].[tb_estados] " & _
                                "WHERE [dbo].[tb_estados].[EstadoSigla] = @uf"
            Dim cmd As New SqlClient.SqlCommand(sql, CadSis.conn)
            cmd.Parameters.Add("@uf", SqlDbType.VarChar).Value = UF
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            codigo = cmd.ExecuteScalar()
            CadSis.conn.Close()
        Catch ex As SqlClient.SqlException
        End Try
        Return codigo
    End Function


#Region "Contribuinte"

    ''' <summary>
    ''' Inserts a taxpayer under the codigo the caller supplies. OUTPUT Inserted.Codigo makes
    ''' ExecuteScalar return the stored code, so success returns the given codigo and a SqlException
    ''' returns 0. A caller that passes codigo 0 cannot tell the two outcomes apart.
    ''' </summary>
    Public Function InserirContribuinte(ByVal codigo As Integer, _
                            ByVal nome As String, _
                            ByVal cpf As String, _
                            ByVal cnpj As String, _
                            ByVal logradouro As String, _
                            ByVal numero As String, _
                            ByVal bairro As String, _
                            ByVal complemento As String, _
                            ByVal cidade As Integer, _
                            ByVal uf As Integer, _
                            ByVal cep As String, _
                            ByVal telefone_1 As String, _
                            ByVal telefone_2 As String, _
                            ByVal nacionalidade As String, _
                            ByVal pessoa As Char, _
                            ByVal email As String, _
                            ByVal viarapida_dataimportacao As Date, _
                            ByVal viarapida_usuarioimportacao As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "INSERT INTO [dbo].[tb_contribuinte] " & _
                                                        "([dbo].[tb_contribuinte].[codigo], " & _
                                                        "[dbo].[tb_contribuinte].[nome], " & _
                                                        "[dbo].[tb_contribuinte].[cpf], " & _
                                                        "[dbo].[tb_contribuinte].[cnpj], " & _
                                                        "[dbo].[tb_contribuinte].[logradouro], " & _
                                                        "[dbo].[tb_contribuinte].[numero], " & _
                                                        "[dbo].[tb_contribuinte].[bairro], " & _
                                                        "[dbo].[tb_contribuinte].[complemento], " & _
                                                        "[dbo].[tb_contribuinte].[cidade], " & _
                                                        "[dbo].[tb_contribuinte].[uf], " & _
                                                        "[dbo].[tb_contribuinte].[cep], " & _
                                                        "[dbo].[tb_contribuinte].[tel_residencial], " & _
                                                        "[dbo].[tb_contribuinte].[tel_comercial], " & _
                                                        "[dbo].[tb_contribuinte].[nacionalidade], " & _
                                                        "[dbo].[tb_contribuinte].[pessoa], " & _
                                                        "[dbo].[tb_contribuinte].[email], " & _
                                                        "[dbo].[tb_contribuinte].[viarapida_dataimportacao], " & _
                                                        "[dbo].[tb_contribuinte].[viarapida_usuarioimportacao]) " & _
                                    "OUTPUT Inserted.Codigo " & _
                                    "VALUES (@codigo, @nome, @cpf, @cnpj, @logradouro, @numero, @bairro, @complemento, @cidade, @uf, @cep, @tel_residencial, @tel_comercial, @nacionalidade, @pessoa, @email, @viarapida_dataimportacao, @viarapida_usuarioimportacao)"
            ' @codigo becomes the new row's key and is the value the OUTPUT clause hands back
            ' below.
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
            cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = cpf
            cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = cnpj
            cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro
            cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = complemento
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            ' telefone_1 is stored as tel_residencial and telefone_2 as tel_comercial.
            cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = telefone_1
            cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = telefone_2
            cmd.Parameters.Add("@nacionalidade", SqlDbType.VarChar).Value = nacionalidade
            ' pessoa is a Char sent as a one-character VarChar.
            cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = pessoa
            cmd.Parameters.Add("@email", SqlDbType.VarChar).Value = email
            cmd.Parameters.Add("@viarapida_dataimportacao", SqlDbType.DateTime).Value = viarapida_dataimportacao
            cmd.Parameters.Add("@viarapida_usuarioimportacao", SqlDbType.Int).Value = viarapida_usuarioimportacao
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' The value read back comes from the OUTPUT clause, so it is exactly what was stored
            ' in Codigo for this row.
            Dim cadastro As Integer = cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return cadastro
        Catch ex As SqlClient.SqlException
            ' Failures here return 0 without writing a log entry, unlike the fiscal registration
            ' insert and update.
            Return 0
        End Try
    End Function

#End Region

#Region "Cadastro_Fiscal"

    ''' <summary>
    ''' Looks up a fiscal registration by exact cpfcnpj. Unlike BuscarContribuinte, one column holds
    ''' both kinds of document, so no length test is needed. Every exception type is swallowed, so
    ''' not found, a conversion error and a database failure all return 0.
    ''' </summary>
    Public Function BuscarCadastroFiscal(ByVal documento As String)
        Dim cadastro As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT [dbo].[tb_cadastro_fiscal].[cadastro] " & _
                                "FROM [dbo].[tb_cadastro_fiscal] " & _
                                "WHERE [dbo].[tb_cadastro_fiscal].[cpfcnpj]  = @documento"
            cmd.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cadastro = cmd.ExecuteScalar()
            CadSis.conn.Close()
        Catch ex As Exception
        End Try
        Return cadastro
    End Function

    ''' <summary>
    ''' Inserts a fiscal registration under the caller's cadastro. It links the row to a taxpayer
    ''' code in contribuinte and a street code in logradouro, both integers of the kind
    ''' BuscarContribuinte and BuscarLogradouro return. It returns the cadastro read back through
    ''' OUTPUT Inserted.Cadastro, or logs the SqlException and returns 0.
    ''' </summary>
    Public Function InserirCadastroFiscal(ByVal cadastro As Integer, _
                            ByVal contribuinte As Integer, _
                            ByVal razaosocial As String, _
                            ByVal nomefantasia As String, _
                            ByVal pessoa As String, _
                            ByVal data_abertura As Date, _
                            ByVal cpfcnpj As String, _
                            ByVal logradouro As Integer, _
                            ByVal numero As String, _
                            ByVal bairro As String, _
                            ByVal complemento As String, _
                            ByVal cidade As Integer, _
                            ByVal uf As Integer, _
                            ByVal cep As String, _
                            ByVal tel_residencial As String, _
                            ByVal tel_comercial As String, _
                            ByVal area_predio As Decimal, _
                            ByVal codigo_isencao As Integer, _
                            ByVal codigo_cnae_principal As String, _
                            ByVal codigo_cnae_secundario As String, _
                            ByVal regime As String, _
                            ByVal optante_simples As Char, _
                            ByVal fora_municipio As String, _
                            ByVal viarapida_dataimportacao As Date, _
                            ByVal viarapida_usuarioimportacao As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            ' The OUTPUT clause emits the Cadastro column of the inserted row as a one-row result,
            ' which is what ExecuteScalar reads below.
            cmd.CommandText = "INSERT INTO [dbo].[tb_cadastro_fiscal] " & _
                                "([dbo].[tb_cadastro_fiscal].[cadastro], " & _
                                "[dbo].[tb_cadastro_fiscal].[contribuinte], " & _
                                "[dbo].[tb_cadastro_fiscal].[razaosocial], " & _
                                "[dbo].[tb_cadastro_fiscal].[nomefantasia], " & _
                                "[dbo].[tb_cadastro_fiscal].[pessoa], " & _
                                "[dbo].[tb_cadastro_fiscal].[data_abertura], " & _
                                "[dbo].[tb_cadastro_fiscal].[cpfcnpj], " & _
                                "[dbo].[tb_cadastro_fiscal].[logradouro], " & _
                                "[dbo].[tb_cadastro_fiscal].[numero], " & _
                                "[dbo].[tb_cadastro_fiscal].[bairro], " & _
                                "[dbo].[tb_cadastro_fiscal].[complemento], " & _
                                "[dbo].[tb_cadastro_fiscal].[cidade], " & _
                                "[dbo].[tb_cadastro_fiscal].[uf], " & _
                                "[dbo].[tb_cadastro_fiscal].[cep], " & _
                                "[dbo].[tb_cadastro_fiscal].[tel_residencial], " & _
                                "[dbo].[tb_cadastro_fiscal].[tel_comercial], " & _
                                "[dbo].[tb_cadastro_fiscal].[area_predio], " & _
                                "[dbo].[tb_cadastro_fiscal].[codigo_isencao], " & _
                                "[dbo].[tb_cadastro_fiscal].[codigo_cnae_principal], " & _
                                "[dbo].[tb_cadastro_fiscal].[codigo_cnae_secundario], " & _
                                "[dbo].[tb_cadastro_fiscal].[regime], " & _
                                "[dbo].[tb_cadastro_fiscal].[optante_simples], " & _
                                "[dbo].[tb_cadastro_fiscal].[fora_municipio], " & _
                                "[dbo].[tb_cadastro_fiscal].[viarapida_dataimportacao], " & _
                                "[dbo].[tb_cadastro_fiscal].[viarapida_usuarioimportacao]) " & _
                            "OUTPUT Inserted.Cadastro " & _
                            "VALUES (@cadastro, @contribuinte, @razaosocial, @nomefantasia, @pessoa, @data_abertura, @cpfcnpj, @logradouro, @numero, @bairro, @complemento, @cidade, @uf, @cep, @tel_residencial, @tel_comercial, @area_predio, @codigo_isencao, @codigo_cnae_principal, @codigo_cnae_secundario, @regime, @optante_simples, @fora_municipio, @viarapida_dataimportacao, @viarapida_usuarioimportacao)"
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = razaosocial
            cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = nomefantasia
            cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = pessoa
            ' data_abertura is sent as SqlDbType.Date, so any time part is dropped, while the
            ' import stamp below uses DateTime and keeps it.
            cmd.Parameters.Add("@data_abertura", SqlDbType.Date).Value = data_abertura
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = complemento
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = tel_residencial
            cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = tel_comercial
            ' area_predio is sent as Decimal with no precision or scale set on the parameter, so
            ' the provider infers them from the value.
            cmd.Parameters.Add("@area_predio", SqlDbType.Decimal).Value = area_predio
            cmd.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = codigo_isencao
            cmd.Parameters.Add("@codigo_cnae_principal", SqlDbType.VarChar).Value = codigo_cnae_principal
            cmd.Parameters.Add("@codigo_cnae_secundario", SqlDbType.VarChar).Value = codigo_cnae_secundario
            cmd.Parameters.Add("@regime", SqlDbType.VarChar).Value = regime
            ' optante_simples is a Char sent as a one-character VarChar.
            cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = optante_simples
            cmd.Parameters.Add("@fora_municipio", SqlDbType.VarChar).Value = fora_municipio
            cmd.Parameters.Add("@viarapida_dataimportacao", SqlDbType.DateTime).Value = viarapida_dataimportacao
            cmd.Parameters.Add("@viarapida_usuarioimportacao", SqlDbType.Int).Value = viarapida_usuarioimportacao
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim cadastro_novo As Integer = cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return cadastro_novo
        Catch ex As SqlClient.SqlException
            ' The failed statement skips Close, so CadSis.conn may still be open; InserirLog sees
            ' it is not Closed, reuses it and closes it afterwards. The entry records cadastro,
            ' contribuinte and cpfcnpj as passed in, tagged "ERRO". The "CADASTRO: " prefix lets
            ' insert failures be told apart from the "ATUALIZAÇÃO: " ones. InserirLog swallows its
            ' own failures, so 0 is still returned here.
            InserirLog(Date.Now, cadastro, contribuinte, cpfcnpj, "ERRO", "CADASTRO: " + ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the editable fields of the registration whose cadastro matches. Columns outside
    ''' the SET list, such as data_abertura, codigo_isencao, regime and the import stamps, keep
    ''' their stored values; the update stamps are written instead. cpfcnpj is not written and only
    ''' reaches the error log. optante_simples comes last in the signature, after the update stamps,
    ''' so callers must pass it there.
    ''' </summary>
    Public Function AtualizarCadastroFiscal(ByVal cadastro As Integer, _
                            ByVal contribuinte As Integer, _
                            ByVal razaosocial As String, _
                            ByVal nomefantasia As String, _
                            ByVal pessoa As String, _
                            ByVal cpfcnpj As String, _
                            ByVal logradouro As Integer, _
                            ByVal numero As String, _
                            ByVal bairro As String, _
                            ByVal complemento As String, _
                            ByVal cidade As Integer, _
                            ByVal uf As Integer, _
                            ByVal cep As String, _
                            ByVal tel_residencial As String, _
                            ByVal tel_comercial As String, _
                            ByVal area_predio As Decimal, _
                            ByVal codigo_cnae_principal As String, _
                            ByVal codigo_cnae_secundario As String, _
                            ByVal fora_municipio As String, _
                            ByVal viarapida_dataatualizacao As Date, _
                            ByVal viarapida_usuarioatualizacao As Integer, _
                            ByVal optante_simples As Char)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "UPDATE [dbo].[tb_cadastro_fiscal] " & _
                                "SET [dbo].[tb_cadastro_fiscal].[contribuinte] = @contribuinte, " & _
                                "[dbo].[tb_cadastro_fiscal].[razaosocial] = @razaosocial, " & _
                                "[dbo].[tb_cadastro_fiscal].[nomefantasia] = @nomefantasia, " & _
                                "[dbo].[tb_cadastro_fiscal].[pessoa] = @pessoa, " & _
                                "[dbo].[tb_cadastro_fiscal].[logradouro] = @logradouro, " & _
                                "[dbo].[tb_cadastro_fiscal].[numero] = @numero, " & _
                                "[dbo].[tb_cadastro_fiscal].[bairro] = @bairro, " & _
                                "[dbo].[tb_cadastro_fiscal].[complemento] = @complemento, " & _
                                "[dbo].[tb_cadastro_fiscal].[cidade] = @cidade, " & _
                                "[dbo].[tb_cadastro_fiscal].[uf] = @uf, " & _
                                "[dbo].[tb_cadastro_fiscal].[cep] = @cep, " & _
                                "[dbo].[tb_cadastro_fiscal].[tel_residencial] = @tel_residencial, " & _
                                "[dbo].[tb_cadastro_fiscal].[tel_comercial] = @tel_comercial, " & _
                                "[dbo].[tb_cadastro_fiscal].[area_predio] = @area_predio, " & _
                                "[dbo].[tb_cadastro_fiscal].[codigo_cnae_principal] = @codigo_cnae_principal, " & _
                                "[dbo].[tb_cadastro_fiscal].[codigo_cnae_secundario] = @codigo_cnae_secundario, " & _
                                "[dbo].[tb_cadastro_fiscal].[optante_simples] = @optante_simples, " & _
                                "[dbo].[tb_cadastro_fiscal].[fora_municipio] = @fora_municipio, " & _
                                "[dbo].[tb_cadastro_fiscal].[viarapida_dataatualizacao] = @viarapida_dataatualizacao, " & _
                                "[dbo].[tb_cadastro_fiscal].[viarapida_usuarioatualizacao] = @viarapida_usuarioatualizacao " & _
                            "WHERE [dbo].[tb_cadastro_fiscal].[cadastro] = @cadastro"
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@razaosocial", SqlDbType.VarChar).Value = razaosocial
            cmd.Parameters.Add("@nomefantasia", SqlDbType.VarChar).Value = nomefantasia
            cmd.Parameters.Add("@pessoa", SqlDbType.VarChar).Value = pessoa
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            cmd.Parameters.Add("@numero", SqlDbType.VarChar).Value = numero
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar).Value = bairro
            cmd.Parameters.Add("@complemento", SqlDbType.VarChar).Value = complemento
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            cmd.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            cmd.Parameters.Add("@cep", SqlDbType.VarChar).Value = cep
            cmd.Parameters.Add("@tel_residencial", SqlDbType.VarChar).Value = tel_residencial
            cmd.Parameters.Add("@tel_comercial", SqlDbType.VarChar).Value = tel_comercial
            cmd.Parameters.Add("@area_predio", SqlDbType.Decimal).Value = area_predio
            cmd.Parameters.Add("@codigo_cnae_principal", SqlDbType.VarChar).Value = codigo_cnae_principal
            cmd.Parameters.Add("@codigo_cnae_secundario", SqlDbType.VarChar).Value = codigo_cnae_secundario
            cmd.Parameters.Add("@optante_simples", SqlDbType.VarChar).Value = optante_simples
            cmd.Parameters.Add("@fora_municipio", SqlDbType.VarChar).Value = fora_municipio
            cmd.Parameters.Add("@viarapida_dataatualizacao", SqlDbType.DateTime).Value = viarapida_dataatualizacao
            cmd.Parameters.Add("@viarapida_usuarioatualizacao", SqlDbType.Int).Value = viarapida_usuarioatualizacao
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' An UPDATE returns no result set, so ExecuteScalar only runs the statement, and the
            ' affected-row count is not read.
            cmd.ExecuteScalar()
            CadSis.conn.Close()
            ' 1 is returned whenever no SqlException occurs, including when no row has this
            ' cadastro and nothing changed.
            Return 1
        Catch ex As SqlClient.SqlException
            ' Uses the same logging path as the insert, with "ATUALIZAÇÃO: " marking the message
            ' as coming from an update.
            InserirLog(Date.Now, cadastro, contribuinte, cpfcnpj, "ERRO", "ATUALIZAÇÃO: " + ex.Message)
            Return 0
        End Try
    End Function

#End Region

#Region "CNAE"

    ''' <summary>
    ''' Checks whether a registration already has a given activity code by selecting the cnae itself
    ''' for that pair. A numeric code comes back as its number, and a found code that is not numeric
    ''' (such as 4711-3/02) as 1; 0 is returned when no row exists or on an error. Treat any non-zero
    ''' result as found.
    ''' </summary>
    Public Function BuscarCnae(ByVal cadastro As Integer, ByVal cnae As String)
        Dim existe As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT [dbo].[tb_cadastro_fiscal_cnae].[cnae] " & _
                                "FROM [dbo].[tb_cadastro_fiscal_cnae] " & _
                                "WHERE [dbo].[tb_cadastro_fiscal_cnae].[cadastro] = @cadastro " & _
                                "AND [dbo].[tb_cadastro_fiscal_cnae].[cnae] = @cnae"
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim valor As Object = cmd.ExecuteScalar()
            If valor IsNot Nothing Then existe = If(Integer.TryParse(CStr(valor), existe), existe, 1)
            CadSis.conn.Close()
        Catch ex As Exception
        End Try
        Return existe
    End Function

    ''' <summary>
    ''' Adds one cadastro and cnae pair and does no existence check of its own; BuscarCnae provides
    ''' that test. Returns 1 on success and 0 on any exception.
    ''' </summary>
    Public Function InserirCnae(ByVal cadastro As Integer, ByVal cnae As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "INSERT INTO [dbo].[tb_cadastro_fiscal_cnae] " & _
                                "([dbo].[tb_cadastro_fiscal_cnae].[cadastro], " & _
                                "[dbo].[tb_cadastro_fiscal_cnae].[cnae]) " & _
                            "VALUES (@cadastro, @cnae)"
            cmd.Parameters.Add("@cadastro", SqlDbType.VarChar).Value = cadastro
            cmd.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' ExecuteScalar on an INSERT without OUTPUT returns Nothing, so success is signalled
            ' only by the absence of an exception.
            cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

#Region "Socios"

    ''' <summary>
    ''' Tests for a partner link identified by all four keys: sistema, cadastro, contribuinte and
    ''' exercicio. The selected column is contribuinte, which the WHERE already fixes, so the result
    ''' is either the contribuinte passed in or 0. With contribuinte 0 the two cases look the same.
    ''' Any exception also yields 0.
    ''' </summary>
    Public Function BuscarSocio(ByVal sistema As Integer, ByVal cadastro As Integer, ByVal contribuinte As Integer, ByVal exercicio As Integer)
        Dim existe As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT [dbo].[tb_socios].[contribuinte] " & _
                                "FROM [dbo].[tb_socios] " & _
                                "WHERE [dbo].[tb_socios].[sistema] = @sistema " & _
                                "AND [dbo].[tb_socios].[cadastro] = @cadastro " & _
                                "AND [dbo].[tb_socios].[contribuinte] = @contribuinte " & _
                                "AND [dbo].[tb_socios].[exercicio] = @exercicio"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' No match gives Nothing, which the Integer turns into 0.
            existe = cmd.ExecuteScalar()
            CadSis.conn.Close()
        Catch ex As Exception
        End Try
        Return existe
    End Function

    ''' <summary>
    ''' Links a taxpayer as partner of a registration for one sistema and exercicio. It does not
    ''' check for an existing link; BuscarSocio called with the same four values gives that test.
    ''' Returns 1 on success and 0 on any exception.
    ''' </summary>
    Public Function InserirSocio(ByVal sistema As Integer, ByVal cadastro As Integer, ByVal contribuinte As Integer, ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "INSERT INTO [dbo].[tb_socios] " & _
                                "([dbo].[tb_socios].[sistema], " & _
                                "[dbo].[tb_socios].[cadastro], " & _
                                "[dbo].[tb_socios].[contribuinte], " & _
                                "[dbo].[tb_socios].[exercicio]) " & _
                                "VALUES (@sistema, @cadastro, @contribuinte, @exercicio)"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

#Region "Log"

    ''' <summary>
    ''' Appends one row to the import log and returns 1, or 0 on any exception. Because of that, a
    ''' failed log write never propagates into the error handlers of InserirCadastroFiscal and
    ''' AtualizarCadastroFiscal that call it. data is stored in data_importacao and documento in
    ''' cpfcnpj.
    ''' </summary>
    Public Function InserirLog(ByVal data As DateTime, ByVal cadastro As Integer, ByVal contribuinte As Integer, ByVal documento As String, ByVal log_tipo As String, ByVal log As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "INSERT INTO [dbo].[tb_viarapida_log] " & _
                                "([dbo].[tb_viarapida_log].[data_importacao], " & _
                                "[dbo].[tb_viarapida_log].[cpfcnpj], " & _
                                "[dbo].[tb_viarapida_log].[cadastro], " & _
                                "[dbo].[tb_viarapida_log].[contribuinte], " & _
                                "[dbo].[tb_viarapida_log].[log_tipo], " & _
                                "[dbo].[tb_viarapida_log].[log] ) " & _
                                "VALUES ( @data, @documento, @cadastro, @contribuinte, @log_tipo, @log)"

            ' Parameters are bound by name, so their order here need not follow the column list
            ' above.
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@documento", SqlDbType.VarChar).Value = documento
            cmd.Parameters.Add("@log_tipo", SqlDbType.VarChar).Value = log_tipo
            cmd.Parameters.Add("@log", SqlDbType.VarChar).Value = log
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' The INSERT produces no result set, so ExecuteScalar serves only to run it.
            cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

#Region "Configs"
    ''' <summary>
    ''' Sets valor on every row whose chave matches, so duplicates of a key all receive the same
    ''' value. A missing key updates nothing and still returns 1, so the row has to be created first
    ''' through ContarConfig and InserirConfig.
    ''' </summary>
    Public Function AtualizarConfigs(ByVal chave As String, ByVal valor As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "UPDATE [dbo].[tb_viarapida_configs] SET [dbo].[tb_viarapida_configs].[valor]=@valor WHERE [dbo].[tb_viarapida_configs].[chave] = @chave"
            cmd.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            cmd.Parameters.Add("@valor", SqlDbType.VarChar).Value = valor
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads the value for a key and takes the row with the highest id when the key occurs more
    ''' than once: rows with ids 3 and 7 for the same chave yield the valor of id 7. A missing key
    ''' makes ExecuteScalar return Nothing, which is returned as is. "" comes back only when an
    ''' exception is caught, for example when a NULL valor cannot convert to String.
    ''' </summary>
    Public Function BuscarConfig(ByVal chave As String)
        Dim adicional As String = ""
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT TOP 1 [dbo].[tb_viarapida_configs].[valor] FROM [dbo].[tb_viarapida_configs] WHERE [dbo].[tb_viarapida_configs].[chave] = @chave ORDER BY [dbo].[tb_viarapida_configs].[id] DESC"
            cmd.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            adicional = cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return adicional
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Counts the rows for a key, so a caller can see whether the key exists before calling
    ''' InserirConfig, or spot duplicates: two rows with the same chave give 2. count(*) always
    ''' returns exactly one row, so 0 means either an absent key or a caught exception.
    ''' </summary>
    Public Function ContarConfig(ByVal chave As String)
        Dim quantidade As Integer = 0
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "SELECT count(*) FROM [dbo].[tb_viarapida_configs] WHERE [dbo].[tb_viarapida_configs].[chave] = @chave"
            cmd.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            quantidade = cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return quantidade
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Creates a key with an empty valor, ready for AtualizarConfigs to fill. The table name is
    ''' unqualified, so unlike the other statements it resolves through the connection user's
    ''' default schema.
    ''' </summary>
    Public Function InserirConfig(ByVal chave As String)
        Dim adicional As String = ""
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "insert into tb_viarapida_configs(chave,valor) values (@chave,'')"
            cmd.Parameters.Add("@chave", SqlDbType.VarChar).Value = chave
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' The INSERT returns no result set, so ExecuteScalar gives Nothing and the method
            ' returns Nothing on success; "" is returned only when an exception is caught.
            adicional = cmd.ExecuteScalar()
            CadSis.conn.Close()
            Return adicional
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region

End Class
