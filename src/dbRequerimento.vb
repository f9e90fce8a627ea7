Public Class dbRequerimento

    ''' <summary>
    ''' Resets every request field so that a failed lookup never leaves one property's owner or
    ''' address beside another's cadastro; a SelectedValue of -1 matches no taxpayer code, so the
    ''' combo shows no selection.
    ''' </summary>
    Sub Limpar()
        FrmRequerimento.TxtBairro.Text = ""
        FrmRequerimento.TxtCadastro.Text = ""
        FrmRequerimento.TxtCEP.Text = ""
        FrmRequerimento.TxtContribuinte.Text = ""
        FrmRequerimento.CmbContribuinte.SelectedValue = -1
        FrmRequerimento.TxtLogradouro.Text = ""
        FrmRequerimento.TxtNumero.Text = ""
        FrmRequerimento.TxtProtocolo.Text = ""
        FrmRequerimento.TxtSetorQuadraLote.Text = ""
        FrmRequerimento.TxtID.Text = ""
    End Sub
    ''' <summary>
    ''' Fills the form from the property record for the given fiscal year and cadastro. If no row
    ''' matches, Rows(0) throws, and the catch shows the cadastro and clears the form.
    ''' </summary>
    Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Try
            Dim odtSet As New DataSet
            Dim sSQL As String = "Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro"
            Dim da As New SqlClient.SqlDataAdapter(sSQL, conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(odtSet)

            Dim dtr As DataRow
            ' Only the first matching row is used; any further rows for the same year and cadastro
            ' are ignored.
            dtr = odtSet.Tables(0).Rows(0)

            FrmRequerimento.TxtContribuinte.Text = dtr("contribuinte").ToString()
            ' The combo is bound with codigo as its ValueMember (see AlimentaContribuinte), so
            ' this selects the owner whose code equals the contribuinte column.
            FrmRequerimento.CmbContribuinte.SelectedValue = CInt(Val(dtr("contribuinte").ToString()))
            ' A null codigo_logradouro becomes an empty string, CInt then throws, and the whole
            ' lookup falls to the catch. A street code that exists but is excluded instead shows
            ' the text "Erro" returned by BuscaLogradouro.
            FrmRequerimento.TxtLogradouro.Text = BuscaLogradouro(CInt(dtr("codigo_logradouro").ToString()))
            FrmRequerimento.TxtNumero.Text = dtr("numero").ToString()
            FrmRequerimento.TxtBairro.Text = dtr("bairro").ToString()

            ' Builds one text from three columns, for example setor 01, quadra 023 and lote 0045
            ' give "01 \ 023 \ 0045".
            FrmRequerimento.TxtSetorQuadraLote.Text = dtr("codigo_setor").ToString()
            FrmRequerimento.TxtSetorQuadraLote.Text &= " \ " & dtr("quadra").ToString()
            FrmRequerimento.TxtSetorQuadraLote.Text &= " \ " & dtr("lote_inscricao").ToString()
            FrmRequerimento.TxtCEP.Text = dtr("cep").ToString()

        Catch ex As Exception
            MsgBox("Erro na consulta cadastro: " & cadastro)
            Limpar()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the city name, an empty string when the name is null, or "Erro" when the query fails
    ''' or no city has this id. The return type is Object, so callers compare the result with "Erro"
    ''' to tell a failure from a name.
    ''' </summary>
    Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim sCidade As String = ""
            Dim odtSet As New DataSet
            Dim sSQL As String = "Select cidnome from tb_cidades where cidadeid = @codigo"
            Dim da As New SqlClient.SqlDataAdapter(sSQL, conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(odtSet)

            Dim dtr As DataRow
            dtr = odtSet.Tables(0).Rows(0)

            If Not (IsDBNull(dtr("cidnome"))) Then
                sCidade = dtr("cidnome").ToString()
            End If

            Return sCidade
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as BuscaCidade, returning the state abbreviation, "" for a null value, or
    ''' "Erro" when nothing is found.
    ''' </summary>
    Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim sResultado As String = ""
            Dim odtSet As New DataSet
            Dim sSQL As String = "Select estadosigla from tb_estados where estadoid = @codigo"
            Dim da As New SqlClient.SqlDataAdapter(sSQL, conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(odtSet)

            Dim dtr As DataRow
            dtr = odtSet.Tables(0).Rows(0)

            If Not (IsDBNull(dtr("estadosigla"))) Then
                sResultado = dtr("estadosigla").ToString()
            End If

            Return sResultado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Only streets without an exclusion date match, so a code whose street was excluded returns
    ''' "Erro", the same as an unknown code.
    ''' </summary>
    Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim sResultado As String = ""
            Dim odtSet As New DataSet
            Dim sSQL As String = "Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null"
            Dim da As New SqlClient.SqlDataAdapter(sSQL, conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(odtSet)

            Dim dtr As DataRow
            dtr = odtSet.Tables(0).Rows(0)
            If Not (IsDBNull(dtr("nome"))) Then
                sResultado = dtr("nome").ToString()
            End If

            Return sResultado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Binds the taxpayer combo to all taxpayers that are not excluded, sorted by name. An error
    ''' shows a message and leaves the combo as it was.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRequerimento.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmRequerimento.CmbContribuinte.DisplayMember = "nome"
            FrmRequerimento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro na consulta contribuintes: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no taxpayer has this code and "" otherwise, so an empty result means the
    ''' taxpayer exists. Database errors are not caught and reach the caller.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Double)

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Dim Resultado As Integer

        Try
            Resultado = cmd.ExecuteScalar
        Finally
            ' Closes the shared connection even when it was already open before the call.
            conn.Close()
        End Try

        If Resultado = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Returns the new record id, 0 when no row was inserted, -99 when the id could not be read, or
    ''' "Erro" when the insert throws. The date, user and fiscal year come from the clock and from
    ''' WkCodUsuario and WkExercicio, not from the form.
    ''' </summary>
    Function Gravar(ByVal tipo As String, ByVal requerente As Double, ByVal cadastro As Double, ByVal protocolo As String)
        Try
            Dim iID As Double
            Dim cmd As New SqlClient.SqlCommand("", conn)

            cmd.CommandText = "INSERT INTO tb_requerimento(tipo,requerente,cadastro,protocolo,data,usuario,exercicio) VALUES (@tipo,@requerente,@cadastro,@protocolo,@data,@usuario,@exercicio)"
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd.Parameters.Add("@requerente", SqlDbType.BigInt).Value = requerente
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@protocolo", SqlDbType.VarChar, 50).Value = protocolo
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteNonQuery returns the number of rows affected, so this holds 1 after a
            ' successful insert and is replaced by the id only then.
            iID = cmd.ExecuteNonQuery()

            If iID > 0 Then
                ' Runs before conn.Close() so that @@IDENTITY is read in the same session that
                ' made the insert. It holds the last identity value generated in that session.
                iID = fIdentity()
            End If

            conn.Close()
            Return iID


        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    Function fIdentity() As Double
        Try
            Dim odtSet As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(odtSet)

            Return Double.Parse(odtSet.Tables(0).Rows(0)(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
    End Function

End Class
