' Backs the form that moves an execution debt (certidão) to another taxpayer, reading and writing
' its controls directly and using the shared connection conn. AlimentaContribuinte fills the
' taxpayer combo. BuscaDadosExecucao loads the debt's current holder into the plain labels, and
' BuscaContribuinteNovo loads the chosen taxpayer into the labels ending in 1. Gravar logs the
' prior holder's data, and Atualizar overwrites the debt row. Most methods report their outcome as
' "" for success or "Erro" instead of raising; BuscaDadosExecucao is the one that lets exceptions
' reach its caller.
Imports System.Data.SqlClient

''' <summary>
''' Keeps no state of its own: results live in the form's labels or in the returned strings, and the
''' connection is the external conn.
''' </summary>
Public Class dbExecucao_AlteracaoContribuinte
    ''' <summary>
    ''' Checks that a taxpayer code exists by counting matching rows: 0 gives "Erro" and any other
    ''' count gives "". The Double code is bound as Float, so it is compared as a floating value.
    ''' </summary>
    Function BuscaContribuinte(codigo As Double)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Float).Value = codigo
        cmd.Connection = conn
        ' Opens only when closed so an already open connection is reused, but the Close that
        ' follows runs either way and leaves conn closed for the next caller.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim total As Integer = cmd.ExecuteScalar()
        conn.Close()
        If total = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Fills the 1-suffixed labels from the tb_contribuinte row with the given code. It returns ""
    ''' on success and "Erro" when the code has no row or any lookup fails.
    ''' </summary>
    Function BuscaContribuinteNovo(Contribuinte As Integer)
        Try
            ' Clearing first means a null column shows blank instead of the previous taxpayer's
            ' value.
            LimparDadosContribuinte1()
            Dim tabela As New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(tabela)
            ' With no matching row, Rows(0) throws, the Catch returns "Erro", and the labels stay
            ' cleared.
            With tabela.Tables(0).Rows(0)
                If Not IsDBNull(.Item("logradouro")) Then
                    ' Street and number are joined, so "Rua A" and 10 become "Rua A,N.º 10". A
                    ' null numero leaves "Rua A,N.º ".
                    FrmExecucao_AlteracaoContribuinte.LblEndereco1.Text = .Item("logradouro").ToString & ",N.º " & .Item("numero").ToString
                End If
                If Not IsDBNull(.Item("bairro")) Then
                    FrmExecucao_AlteracaoContribuinte.LblBairro1.Text = .Item("bairro").ToString
                End If
                If Not IsDBNull(.Item("complemento")) Then
                    FrmExecucao_AlteracaoContribuinte.LblComplemento1.Text = .Item("complemento").ToString
                End If
                If Not IsDBNull(.Item("uf")) Then
                    ' The state label gets the abbreviation from BuscaEstado, while LblEstado1Cod
                    ' keeps the raw numeric code. The city uses the same pair of labels, and
                    ' Atualizar binds both columns as Int.
                    FrmExecucao_AlteracaoContribuinte.LblEstado1.Text = BuscaEstado(.Item("uf").ToString)
                End If
                If Not IsDBNull(.Item("uf")) Then
                    FrmExecucao_AlteracaoContribuinte.LblEstado1Cod.Text = .Item("uf").ToString
                End If
                If Not IsDBNull(.Item("cidade")) Then
                    FrmExecucao_AlteracaoContribuinte.LblCidade1.Text = BuscaCidade(.Item("cidade").ToString)
                End If
                If Not IsDBNull(.Item("cidade")) Then
                    FrmExecucao_AlteracaoContribuinte.LblCidade1Cod.Text = .Item("cidade").ToString
                End If
                If Not IsDBNull(.Item("cep")) Then
                    FrmExecucao_AlteracaoContribuinte.LblCep1.Text = .Item("cep").ToString
                End If
                If Not IsDBNull(.Item("cpf")) Then
                    FrmExecucao_AlteracaoContribuinte.LblCpfCnpj1.Text = .Item("cpf").ToString
                End If
                ' Runs after the cpf step, so a non-empty cnpj replaces the cpf in the shared
                ' label. A null cnpj gives "" from ToString, so the second test also fails.
                If Not IsDBNull(.Item("cnpj")) And .Item("cnpj").ToString <> "" Then
                    FrmExecucao_AlteracaoContribuinte.LblCpfCnpj1.Text = .Item("cnpj").ToString
                End If
                If Not IsDBNull(.Item("rg")) Then
                    FrmExecucao_AlteracaoContribuinte.LblRGInscr1.Text = .Item("rg").ToString
                End If
                Return ""
            End With
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Lists only taxpayers without dt_exclusao, sorted by name. nome is shown and codigo is
    ''' the selected value. On error the combo keeps its previous contents and the message is
    ''' shown.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim da5 As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds5 As New DataSet
            da5.Fill(ds5)
            FrmExecucao_AlteracaoContribuinte.CmbContribuinte.DataSource = ds5.Tables(0).DefaultView
            FrmExecucao_AlteracaoContribuinte.CmbContribuinte.DisplayMember = "nome"
            FrmExecucao_AlteracaoContribuinte.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the plain labels from the live tb_execucao_debitos row for the exercício and CDA
    ''' number. Unlike the other readers, it passes failures to the caller.
    ''' </summary>
    Sub BuscaDadosExecucao(exercicio As Integer, numero As Double)
        Try
            LimparDadosContribuinte()
            Dim ds As New DataSet
            ' Rows with data_exclusao set are ignored, so a deleted certidão reads as not found.
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_execucao_debitos where certidao_exercicio=@exercicio and certidao_numero=@cda and tb_execucao_debitos.data_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cda", SqlDbType.BigInt).Value = numero
            da.Fill(ds)
            ' Only the first matching row is shown. When none match, the labels stay empty from
            ' the clear above, and a message is shown.
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    If Not IsDBNull(.Item("contribuinte")) Then
                        FrmExecucao_AlteracaoContribuinte.LblContribuinte.Text = .Item("contribuinte").ToString
                    End If
                    If Not IsDBNull(.Item("contribuinte")) Then
                        ' BuscaNomeContribuinte returns "" both when the code is missing and when
                        ' the lookup fails, so the two cases look the same here.
                        FrmExecucao_AlteracaoContribuinte.LblNomeContribuinte.Text = BuscaNomeContribuinte(.Item("contribuinte").ToString)
                    End If
                    If Not IsDBNull(.Item("cpf_cnpj")) Then
                        FrmExecucao_AlteracaoContribuinte.LblCpfCnpj.Text = .Item("cpf_cnpj").ToString
                    End If
                    If Not IsDBNull(.Item("rg_inscrestadual")) Then
                        FrmExecucao_AlteracaoContribuinte.LblRGInscr.Text = .Item("rg_inscrestadual").ToString
                    End If
                    If Not IsDBNull(.Item("endereco")) Then
                        FrmExecucao_AlteracaoContribuinte.LblEndereco.Text = .Item("endereco").ToString
                    End If
                    If Not IsDBNull(.Item("bairro")) Then
                        FrmExecucao_AlteracaoContribuinte.LblBairro.Text = .Item("bairro").ToString
                    End If
                    If Not IsDBNull(.Item("complemento")) Then
                        FrmExecucao_AlteracaoContribuinte.LblComplemento.Text = .Item("complemento").ToString
                    End If
                    If Not IsDBNull(.Item("cidade")) Then
                        ' BuscaCidade and BuscaEstado return "Erro" when the code has no row, and
                        ' that text then appears in the label.
                        FrmExecucao_AlteracaoContribuinte.lblCidade.Text = BuscaCidade(.Item("cidade").ToString)
                    End If
                    If Not IsDBNull(.Item("estado")) Then
                        FrmExecucao_AlteracaoContribuinte.LblUF.Text = BuscaEstado(.Item("estado").ToString)
                    End If
                    If Not IsDBNull(.Item("cep")) Then
                        FrmExecucao_AlteracaoContribuinte.LblCEP.Text = .Item("cep").ToString
                    End If
                    If Not IsDBNull(.Item("setor")) Then
                        FrmExecucao_AlteracaoContribuinte.LblSetor.Text = .Item("setor").ToString
                    End If
                    If Not IsDBNull(.Item("quadra")) Then
                        FrmExecucao_AlteracaoContribuinte.LblQuadra.Text = .Item("quadra").ToString
                    End If
                    If Not IsDBNull(.Item("lote")) Then
                        FrmExecucao_AlteracaoContribuinte.LblLote.Text = .Item("lote").ToString
                    End If

                End With
            Else
                MsgBox("Número CDA não Encontrada!")
            End If
        Catch ex As Exception
            ' The exception goes to the caller instead of turning into a returned string.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one history row in tb_execucao_alteracao_contribuinte with the holder's values as
    ''' given, the current time and WkCodUsuario. It returns "" on success and "Erro" on failure. To
    ''' keep the values that Atualizar replaces, it has to be given them before Atualizar runs.
    ''' </summary>
    Function Gravar(certidao_exercicio As Integer, certidao_numero As Double, contribuinte_anterior As Double, cpf_cnpj_anterior As String, rg_inscrestadual_anterior As String, endereco_anterior As String, bairro_anterior As String, complemento_anterior As String, cidade_anterior As String, estado_anterior As String, cep_anterior As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_execucao_alteracao_contribuinte(certidao_exercicio,certidao_numero,contribuinte_anterior,cpf_cnpj_anterior,rg_inscrestadual_anterior,endereco_anterior,bairro_anterior,complemento_anterior,cidade_anterior,estado_anterior,cep_anterior,alteracao,usuario) VALUES (@certidao_exercicio,@certidao_numero,@contribuinte_anterior,@cpf_cnpj_anterior,@rg_inscrestadual_anterior,@endereco_anterior,@bairro_anterior,@complemento_anterior,@cidade_anterior,@estado_anterior,@cep_anterior,@alteracao,@usuario)"
            cmd.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            cmd.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = certidao_numero
            cmd.Parameters.Add("@contribuinte_anterior", SqlDbType.BigInt).Value = contribuinte_anterior
            cmd.Parameters.Add("@cpf_cnpj_anterior", SqlDbType.VarChar, 14).Value = cpf_cnpj_anterior
            cmd.Parameters.Add("@rg_inscrestadual_anterior", SqlDbType.VarChar, 20).Value = rg_inscrestadual_anterior
            cmd.Parameters.Add("@endereco_anterior", SqlDbType.VarChar, 200).Value = endereco_anterior
            cmd.Parameters.Add("@bairro_anterior", SqlDbType.VarChar, 150).Value = bairro_anterior
            cmd.Parameters.Add("@complemento_anterior", SqlDbType.VarChar, 150).Value = complemento_anterior
            cmd.Parameters.Add("@cidade_anterior", SqlDbType.VarChar, 150).Value = cidade_anterior
            cmd.Parameters.Add("@estado_anterior", SqlDbType.VarChar, 2).Value = estado_anterior
            cmd.Parameters.Add("@cep_anterior", SqlDbType.VarChar, 15).Value = cep_anterior
            ' Now takes the time from the client machine's clock, not from the database server.
            cmd.Parameters.Add("@alteracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            ' Closing here too means a failed insert does not leave conn open.
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Turns a city id into its name. It returns "" when cidnome is null and "Erro" when the id has
    ''' no row or the query fails. Callers pass the code as a string, which is converted to Integer
    ''' at the call.
    ''' </summary>
    Function BuscaCidade(codigo As Integer)
        Try
            Dim cidade As String = ""

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("cidnome")) Then
                    cidade = .Item("cidnome").ToString
                End If
            End With
            Return cidade
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Turns a state id into its abbreviation (estadosigla) and follows the same rules as
    ''' BuscaCidade: "" for null, "Erro" for no row or failure.
    ''' </summary>
    Function BuscaEstado(codigo As Integer)
        Try
            Dim estado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("estadosigla")) Then
                    estado = .Item("estadosigla").ToString
                End If
            End With
            Return estado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the taxpayer's name. It gives "" for a missing code, a null name or any error alike,
    ''' so callers cannot tell these apart.
    ''' </summary>
    Function BuscaNomeContribuinte(Contribuinte As Integer)
        Try
            Dim nome_contribuinte As String = ""
            Dim tabela As New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(tabela)
            If tabela.Tables(0).Rows.Count > 0 Then
                With tabela.Tables(0).Rows(0)
                    If Not IsDBNull(.Item("nome")) Then
                        nome_contribuinte = .Item("nome").ToString
                    End If
                End With
            Else
                nome_contribuinte = ""
            End If
            Return nome_contribuinte
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Clears only the current-holder labels; the 1-suffixed set is left as it is.
    ''' </summary>
    Sub LimparDadosContribuinte()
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
    ''' Also clears the hidden code labels, so an update cannot pick up the city or state codes of
    ''' an earlier selection.
    ''' </summary>
    Sub LimparDadosContribuinte1()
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
    ''' Resets the three inputs, the combo selection and both label sets, so the form returns to its
    ''' empty state.
    ''' </summary>
    Sub Limpar()
        FrmExecucao_AlteracaoContribuinte.TxtCda.Text = ""
        FrmExecucao_AlteracaoContribuinte.TxtExercicio.Text = ""
        FrmExecucao_AlteracaoContribuinte.TxtContribuinte.Text = ""
        FrmExecucao_AlteracaoContribuinte.CmbContribuinte.SelectedValue = -1
        LimparDadosContribuinte()
        LimparDadosContribuinte1()
    End Sub
    ''' <summary>
    ''' Rewrites the holder columns on tb_execucao_debitos for the certidão pair. It returns "" or
    ''' "Erro" and closes conn in both cases.
    ''' </summary>
    Function Atualizar(certidao_exercicio As Integer, certidao_numero As Double, contribuinte As Double, cpf_cnpj As String, rg_inscrestadual As String, endereco As String, bairro As String, complemento As String, cidade As String, estado As String, cep As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            ' The WHERE matches every row with this exercício and number. It has no data_exclusao
            ' condition, unlike BuscaDadosExecucao.
            cmd.CommandText = "update tb_execucao_debitos set contribuinte=@contribuinte,cpf_cnpj=@cpf_cnpj,rg_inscrestadual=@rg_inscrestadual,endereco=@endereco,bairro=@bairro,complemento=@complemento,cidade=@cidade,estado=@estado,cep=@cep where certidao_exercicio=@certidao_exercicio and certidao_numero=@certidao_numero"
            cmd.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            cmd.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = certidao_numero
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@cpf_cnpj", SqlDbType.VarChar, 14).Value = cpf_cnpj
            cmd.Parameters.Add("@rg_inscrestadual", SqlDbType.VarChar, 20).Value = rg_inscrestadual
            cmd.Parameters.Add("@endereco", SqlDbType.VarChar, 200).Value = endereco
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = bairro
            cmd.Parameters.Add("@complemento", SqlDbType.VarChar, 150).Value = complemento
            ' cidade and estado arrive as strings but are bound as Int, so they must hold numeric
            ' codes like those in LblCidade1Cod and LblEstado1Cod. Text such as a city name fails
            ' when the command runs and returns "Erro".
            cmd.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
            cmd.Parameters.Add("@estado", SqlDbType.Int).Value = estado
            cmd.Parameters.Add("@cep", SqlDbType.VarChar, 15).Value = cep
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
End Class
