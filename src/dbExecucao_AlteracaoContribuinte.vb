Imports System.Data.SqlClient
''' <summary>
''' Loads and saves the data of one debt certificate and its taxpayer for
''' FrmExecucao_AlteracaoContribuinte, writing straight into that form's labels and combo box. It
''' holds no state of its own; every query runs on the shared conn.
''' </summary>
Public Class dbExecucao_AlteracaoContribuinte
    ''' <summary>
    ''' Returns "" when at least one tb_contribuinte row has the given code and "Erro" when none
    ''' does, so callers test the string and not a Boolean.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim sqlcmd As New SqlCommand("", conn)
        sqlcmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        sqlcmd.Parameters.Add("@codigo", SqlDbType.Float).Value = codigo
        ' ExecuteScalar needs an open connection, unlike SqlDataAdapter.Fill, which opens and
        ' closes it on its own. That is why this method, Gravar and Atualizar check the state
        ' before running.
        sqlcmd.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        ' count(*) always returns one row, so the scalar is never Nothing here. A code with no
        ' match gives 0, not an exception.
        Dim resultado As Integer = sqlcmd.ExecuteScalar()
        conn.Close()
        If resultado = 0 Then
            Return "Erro"
        Else
            Return ""

        End If

    End Function

    ''' <summary>
    ''' Fills the "1" set of labels with the taxpayer picked as the new owner. It returns "" when
    ''' the row was shown and "Erro" on any failure, including an unknown code.
    ''' </summary>
    Public Function BuscaContribuinteNovo(ByVal Contribuinte As Integer)
        Try
            ' The labels are cleared first so that any column that is DBNull below stays blank
            ' instead of keeping the previous taxpayer's value.
            LimparDadosContribuinte1()
            Dim dscontribuintenovo As New DataSet
            Dim dacontribuintenovo As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            dacontribuintenovo.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            dacontribuintenovo.Fill(dscontribuintenovo)
            Dim dr As DataRow
            ' An unknown code leaves the table empty, so Rows(0) throws and the Catch turns that
            ' into "Erro", with the labels already blank.
            dr = dscontribuintenovo.Tables(0).Rows(0)

            If Not IsDBNull(dr("logradouro")) Then
                ' The street and number are joined as one line, so logradouro "Rua A" with numero
                ' 10 shows "Rua A,N.º 10". A null numero converts to "" and leaves "Rua A,N.º ".
                FrmExecucao_AlteracaoContribuinte.LblEndereco1.Text = dr("logradouro").ToString & ",N.º " & dr("numero").ToString
            End If
            If Not IsDBNull(dr("bairro")) Then
                FrmExecucao_AlteracaoContribuinte.LblBairro1.Text = dr("bairro").ToString
            End If
            If Not IsDBNull(dr("complemento")) Then
                FrmExecucao_AlteracaoContribuinte.LblComplemento1.Text = dr("complemento").ToString
            End If
            If Not IsDBNull(dr("uf")) Then
                ' The text uf is converted implicitly to BuscaEstado's Integer parameter. The
                ' label shows the abbreviation that method returns, or "Erro".
                FrmExecucao_AlteracaoContribuinte.LblEstado1.Text = BuscaEstado(dr("uf").ToString)
            End If
            If Not IsDBNull(dr("uf")) Then
                ' The raw uf code is kept in a separate label next to the displayed abbreviation.
                FrmExecucao_AlteracaoContribuinte.LblEstado1Cod.Text = dr("uf").ToString
            End If
            If Not IsDBNull(dr("cidade")) Then
                FrmExecucao_AlteracaoContribuinte.LblCidade1.Text = BuscaCidade(dr("cidade").ToString)
            End If
            If Not IsDBNull(dr("cidade")) Then
                ' The same split is used for the city: the name goes to LblCidade1 and the numeric
                ' code goes to LblCidade1Cod.
                FrmExecucao_AlteracaoContribuinte.LblCidade1Cod.Text = dr("cidade").ToString
            End If
            If Not IsDBNull(dr("cep")) Then
                FrmExecucao_AlteracaoContribuinte.LblCep1.Text = dr("cep").ToString
            End If
            If Not IsDBNull(dr("cpf")) Then
                FrmExecucao_AlteracaoContribuinte.LblCpfCnpj1.Text = dr("cpf").ToString
            End If
            ' A non-empty cnpj overwrites the cpf just written to the same label. With cpf
            ' "12345678901" and cnpj "" the cpf stays; with cnpj "12345678000199" the cnpj
            ' replaces it. A DBNull cnpj gives "" from ToString, so the second test also fails.
            If Not IsDBNull(dr("cnpj")) And dr("cnpj").ToString <> "" Then
                FrmExecucao_AlteracaoContribuinte.LblCpfCnpj1.Text = dr("cnpj").ToString
            End If
            If Not IsDBNull(dr("rg")) Then
                FrmExecucao_AlteracaoContribuinte.LblRGInscr1.Text = dr("rg").ToString
            End If

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try


    End Function
    ''' <summary>
    ''' Binds the taxpayer combo to every row whose dt_exclusao is null, ordered by nome. The combo
    ''' shows nome and its SelectedValue is codigo.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExecucao_AlteracaoContribuinte.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmExecucao_AlteracaoContribuinte.CmbContribuinte.DisplayMember = "nome"
            FrmExecucao_AlteracaoContribuinte.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the taxpayer data currently stored on the certificate identified by exercise and
    ''' number. Rows whose data_exclusao is set are ignored. These are the values that Gravar
    ''' records as previous before Atualizar overwrites them.
    ''' </summary>
    Public Sub BuscaDadosExecucao(ByVal exercicio As Integer, ByVal numero As Double)
        Try
            ' Clearing first means a missing certificate or a null column leaves the
            ' current-taxpayer labels blank rather than stale.
            LimparDadosContribuinte()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_execucao_debitos where certidao_exercicio=@exercicio and certidao_numero=@cda and tb_execucao_debitos.data_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cda", SqlDbType.BigInt).Value = numero
            da.Fill(ds)
            ' Only the first matching row is read, even if several match.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)

                If Not IsDBNull(dr("contribuinte")) Then
                    FrmExecucao_AlteracaoContribuinte.LblContribuinte.Text = dr("contribuinte").ToString
                End If
                If Not IsDBNull(dr("contribuinte")) Then
                    ' The name comes from a second query on tb_contribuinte. An unknown code gives
                    ' "" there, not "Erro".
                    FrmExecucao_AlteracaoContribuinte.LblNomeContribuinte.Text = BuscaNomeContribuinte(dr("contribuinte").ToString)
                End If
                If Not IsDBNull(dr("cpf_cnpj")) Then
                    FrmExecucao_AlteracaoContribuinte.LblCpfCnpj.Text = dr("cpf_cnpj").ToString
                End If
                If Not IsDBNull(dr("rg_inscrestadual")) Then
                    FrmExecucao_AlteracaoContribuinte.LblRGInscr.Text = dr("rg_inscrestadual").ToString
                End If
                If Not IsDBNull(dr("endereco")) Then
                    FrmExecucao_AlteracaoContribuinte.LblEndereco.Text = dr("endereco").ToString
                End If
                If Not IsDBNull(dr("bairro")) Then
                    FrmExecucao_AlteracaoContribuinte.LblBairro.Text = dr("bairro").ToString
                End If
                If Not IsDBNull(dr("complemento")) Then
                    FrmExecucao_AlteracaoContribuinte.LblComplemento.Text = dr("complemento").ToString
                End If
                If Not IsDBNull(dr("cidade")) Then
                    ' The certificate stores city and state as codes, and both are translated to
                    ' text through the lookups below.
                    FrmExecucao_AlteracaoContribuinte.lblCidade.Text = BuscaCidade(dr("cidade").ToString)
                End If
                If Not IsDBNull(dr("estado")) Then
                    FrmExecucao_AlteracaoContribuinte.LblUF.Text = BuscaEstado(dr("estado").ToString)
                End If
                If Not IsDBNull(dr("cep")) Then
                    FrmExecucao_AlteracaoContribuinte.LblCEP.Text = dr("cep").ToString
                End If
                If Not IsDBNull(dr("setor")) Then
                    FrmExecucao_AlteracaoContribuinte.LblSetor.Text = dr("setor").ToString
                End If
                If Not IsDBNull(dr("quadra")) Then
                    FrmExecucao_AlteracaoContribuinte.LblQuadra.Text = dr("quadra").ToString
                End If
                If Not IsDBNull(dr("lote")) Then
                    FrmExecucao_AlteracaoContribuinte.LblLote.Text = dr("lote").ToString
                End If
            Else
                ' A missing certificate is reported to the user here and not to the caller, which
                ' gets no result either way.
                MsgBox("Número CDA não Encontrada!")
            End If
        Catch ex As Exception
            ' Unlike the other methods, errors here are rethrown to the caller instead of being
            ' turned into "Erro".
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one history row holding the taxpayer data the certificate had before the change,
    ''' stamped with the local time and the logged-in user code. It returns "" on success and "Erro"
    ''' on failure. It has to run before Atualizar, because Atualizar overwrites the same columns on
    ''' tb_execucao_debitos.
    ''' </summary>
    Public Function Gravar(ByVal certidao_exercicio As Integer, ByVal certidao_numero As Double, ByVal contribuinte_anterior As Double, ByVal cpf_cnpj_anterior As String, ByVal rg_inscrestadual_anterior As String, ByVal endereco_anterior As String, ByVal bairro_anterior As String, ByVal complemento_anterior As String, ByVal cidade_anterior As String, ByVal estado_anterior As String, ByVal cep_anterior As String)
        Try

            Dim usuario As New SqlCommand("", conn)

            usuario.CommandText = "INSERT INTO tb_execucao_alteracao_contribuinte(certidao_exercicio,certidao_numero,contribuinte_anterior,cpf_cnpj_anterior,rg_inscrestadual_anterior,endereco_anterior,bairro_anterior,complemento_anterior,cidade_anterior,estado_anterior,cep_anterior,alteracao,usuario) VALUES (@certidao_exercicio,@certidao_numero,@contribuinte_anterior,@cpf_cnpj_anterior,@rg_inscrestadual_anterior,@endereco_anterior,@bairro_anterior,@complemento_anterior,@cidade_anterior,@estado_anterior,@cep_anterior,@alteracao,@usuario)"
            usuario.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            usuario.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = certidao_numero
            ' The Double parameters are sent as BigInt, so the values passed must be whole
            ' numbers.
            usuario.Parameters.Add("@contribuinte_anterior", SqlDbType.BigInt).Value = contribuinte_anterior
            ' The VarChar sizes limit how many characters of each string are sent to the server.
            usuario.Parameters.Add("@cpf_cnpj_anterior", SqlDbType.VarChar, 14).Value = cpf_cnpj_anterior
            usuario.Parameters.Add("@rg_inscrestadual_anterior", SqlDbType.VarChar, 20).Value = rg_inscrestadual_anterior
            usuario.Parameters.Add("@endereco_anterior", SqlDbType.VarChar, 200).Value = endereco_anterior
            usuario.Parameters.Add("@bairro_anterior", SqlDbType.VarChar, 150).Value = bairro_anterior
            usuario.Parameters.Add("@complemento_anterior", SqlDbType.VarChar, 150).Value = complemento_anterior
            usuario.Parameters.Add("@cidade_anterior", SqlDbType.VarChar, 150).Value = cidade_anterior
            usuario.Parameters.Add("@estado_anterior", SqlDbType.VarChar, 2).Value = estado_anterior
            usuario.Parameters.Add("@cep_anterior", SqlDbType.VarChar, 15).Value = cep_anterior
            ' Now is the client machine's local clock, not the database server's.
            usuario.Parameters.Add("@alteracao", SqlDbType.DateTime).Value = Now
            ' WkCodUsuario is read at call time, so the user code recorded is whoever is logged in
            ' when the save runs.
            usuario.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            usuario.ExecuteNonQuery()

            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Returns the city name for a city code. It returns "" when the name column is null, and
    ''' "Erro" when no row matches, because Rows(0) then throws. The caller shows whichever string
    ''' comes back in its label.
    ''' </summary>
    Public Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim reg As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("cidnome")) Then
                reg = dr("cidnome").ToString
            End If
            Return reg
        Catch ex As Exception
            Return "Erro"

        End Try
    End Function

    ''' <summary>
    ''' Same lookup pattern as BuscaCidade, against tb_estados. It returns the state abbreviation,
    ''' "" for a null one, or "Erro" when the code is not found.
    ''' </summary>
    Public Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim reg As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("estadosigla")) Then
                reg = dr("estadosigla").ToString
            End If
            Return reg
        Catch ex As Exception
            Return "Erro"

        End Try
    End Function

    ''' <summary>
    ''' Returns the taxpayer's name, or "" when the code is unknown, the name is null or the query
    ''' fails. A failed lookup therefore leaves the label blank instead of showing "Erro".
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nomecontribuinte As String = ""
            Dim dscontribuinte As New DataSet
            Dim dacontribuinte As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @contribuinte", conn)
            dacontribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            dacontribuinte.Fill(dscontribuinte)
            If dscontribuinte.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = dscontribuinte.Tables(0).Rows(0)

                If Not IsDBNull(dr("nome")) Then
                    nomecontribuinte = dr("nome").ToString
                End If
            Else
                nomecontribuinte = ""
            End If

            Return nomecontribuinte
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Blanks the labels for the certificate's current taxpayer. BuscaDadosExecucao fills these
    ''' labels.
    ''' </summary>
    Public Sub LimparDadosContribuinte()
        FrmExecucao_AlteracaoContribuinte.LblContribuinte.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblNomeContribuinte.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblCpfCnpj.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblRGInscr.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblEndereco.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblComplemento.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblSetor.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblQuadra.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblLote.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblBairro.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblCEP.Text = ""
        FrmExecucao_AlteracaoContribuinte.lblCidade.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblUF.Text = ""
    End Sub

    ''' <summary>
    ''' Blanks the labels for the newly chosen taxpayer, including the hidden city and state code
    ''' labels. BuscaContribuinteNovo fills these labels. Setor, quadra and lote are cleared here
    ''' even though BuscaContribuinteNovo never fills them.
    ''' </summary>
    Public Sub LimparDadosContribuinte1()
        FrmExecucao_AlteracaoContribuinte.LblCpfCnpj1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblRGInscr1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblEndereco1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblComplemento1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblSetor1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblQuadra1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblLote1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblBairro1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblCep1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblCidade1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblEstado1.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblCidade1Cod.Text = ""
        FrmExecucao_AlteracaoContribuinte.LblEstado1Cod.Text = ""

    End Sub

    ''' <summary>
    ''' Resets the whole screen: the input boxes, the combo selection, and both label groups.
    ''' </summary>
    Public Sub Limpar()
        FrmExecucao_AlteracaoContribuinte.TxtCda.Text = ""
        FrmExecucao_AlteracaoContribuinte.TxtExercicio.Text = ""
        FrmExecucao_AlteracaoContribuinte.TxtContribuinte.Text = ""
        FrmExecucao_AlteracaoContribuinte.CmbContribuinte.SelectedValue = -1
        LimparDadosContribuinte()
        LimparDadosContribuinte1()
    End Sub

    ''' <summary>
    ''' Moves the certificate to the new taxpayer by overwriting the taxpayer columns of
    ''' tb_execucao_debitos. It returns "" on success and "Erro" on failure. The WHERE clause has no
    ''' data_exclusao test, so it updates every row with that exercise and number.
    ''' </summary>
    Public Function Atualizar(ByVal certidao_exercicio As Integer, ByVal certidao_numero As Double, ByVal contribuinte As Double, ByVal cpf_cnpj As String, ByVal rg_inscrestadual As String, ByVal endereco As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As String, ByVal estado As String, ByVal cep As String)
        Try
            Dim usuario As New SqlCommand("", conn)
            usuario.CommandText = "update tb_execucao_debitos set contribuinte=@contribuinte,cpf_cnpj=@cpf_cnpj,rg_inscrestadual=@rg_inscrestadual,endereco=@endereco,bairro=@bairro,complemento=@complemento,cidade=@cidade,estado=@estado,cep=@cep " &
                                   "where certidao_exercicio=@certidao_exercicio and certidao_numero=@certidao_numero"
            usuario.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            usuario.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = certidao_numero
            usuario.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            usuario.Parameters.Add("@cpf_cnpj", SqlDbType.VarChar, 14).Value = cpf_cnpj
            usuario.Parameters.Add("@rg_inscrestadual", SqlDbType.VarChar, 20).Value = rg_inscrestadual
            usuario.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
            usuario.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
            usuario.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
            ' cidade and estado arrive as strings but are sent as Int. A non-numeric value such as
            ' an empty string fails when the command runs and ends in "Erro".
            usuario.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            usuario.Parameters.Add("@estado", SqlDbType.Int).Value = estado
            usuario.Parameters.Add("@cep", SqlDbType.VarChar, 15).Value = cep
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Nothing here ties this update to the history row from Gravar in one transaction.
            ' Each statement commits on its own.
            usuario.ExecuteNonQuery()

            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function


End Class
