' Fills and clears the requirement form FrmRequerimento from SQL Server lookups over the shared
' connection CadSis.conn, and inserts new requirement rows. BuscaDadosIptu reads one IPTU row for
' a year and registration, turns its street code into a name through BuscaLogradouro, and on any
' failure shows a message and calls Limpar to blank the fields. The lookup functions return "" for
' a null column and "Erro" on any exception. Gravar inserts a row, then calls fIdentity on the
' same still-open connection to get the new id before closing it.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient

Public Class dbRequerimento

    Sub Limpar()
        FrmRequerimento.TxtBairro.Text = ""
        FrmRequerimento.TxtCadastro.Text = ""
        FrmRequerimento.TxtCEP.Text = ""
        FrmRequerimento.TxtContribuinte.Text = ""
        ' This sets the combo's value to -1 while the text boxes are blanked.
        FrmRequerimento.CmbContribuinte.SelectedValue = -1
        FrmRequerimento.TxtLogradouro.Text = ""
        FrmRequerimento.TxtNumero.Text = ""
        FrmRequerimento.TxtProtocolo.Text = ""
        FrmRequerimento.TxtSetorQuadraLote.Text = ""
        FrmRequerimento.TxtID.Text = ""
    End Sub

    Sub BuscaDadosIptu(exercicio As Integer, cadastro As Double)
        Try
            Dim dsc As DataSet = New DataSet()
            Dim dac As SqlDataAdapter
            dac = New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", CadSis.conn)
            dac.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dac.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dac.Fill(dsc)

            ' Rows(0) throws when no row matches, so a missing registration ends in the Catch
            ' exactly like a query error.
            Dim drw As DataRow = dsc.Tables(0).Rows(0)

            FrmRequerimento.TxtContribuinte.Text = drw("contribuinte").ToString
            ' The text is matched against the codigo values that AlimentaContribuinte binds as the
            ' combo's ValueMember.
            FrmRequerimento.CmbContribuinte.SelectedValue = drw("contribuinte").ToString

            ' The code text is converted implicitly to the Integer parameter. A street that is
            ' missing or deleted gives "Erro", which is shown in the box instead of stopping the
            ' load.
            FrmRequerimento.TxtLogradouro.Text = BuscaLogradouro(drw("codigo_logradouro").ToString)
            FrmRequerimento.TxtNumero.Text = drw("numero").ToString
            FrmRequerimento.TxtBairro.Text = drw("bairro").ToString
            ' Builds setor, quadra and lote joined by " \ ", so values 1, 23 and 45 give "1 \ 23 \
            ' 45".
            FrmRequerimento.TxtSetorQuadraLote.Text = drw("codigo_setor").ToString
            FrmRequerimento.TxtSetorQuadraLote.Text += " \ " + drw("quadra").ToString
            FrmRequerimento.TxtSetorQuadraLote.Text += " \ " + drw("lote_inscricao").ToString
            FrmRequerimento.TxtCEP.Text = drw("cep").ToString

        Catch ex As Exception
            ' The message shows the registration number, not ex.Message.
            MsgBox("Erro na consulta cadastro: " & cadastro)
            Limpar()
        End Try
    End Sub


    ''' <summary>
    ''' No return type is declared, so the result is an Object holding a String: the name, "" when
    ''' the column is null, or "Erro" when no row matches or the query fails.
    ''' </summary>
    Function BuscaCidade(codigo As Integer)
        Try
            Dim cidade As String = ""
            Dim dsc As DataSet = New DataSet()
            Dim dac As SqlDataAdapter
            dac = New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", CadSis.conn)
            dac.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dac.Fill(dsc)

            Dim drw As DataRow = dsc.Tables(0).Rows(0)

            If Not IsDBNull(drw("cidnome")) Then
                cidade = drw("cidnome").ToString
            End If
            Return cidade
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    Function BuscaEstado(codigo As Integer)
        Try
            Dim estado As String = ""
            Dim dsc As DataSet = New DataSet()
            Dim dac As SqlDataAdapter
            dac = New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", CadSis.conn)
            dac.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dac.Fill(dsc)

            Dim drw As DataRow = dsc.Tables(0).Rows(0)

            If Not IsDBNull(drw("estadosigla")) Then
                estado = drw("estadosigla").ToString
            End If
            Return estado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Same pattern as BuscaCidade. The query also excludes streets whose dt_exclusao is set.
    ''' </summary>
    Function BuscaLogradouro(codigo As Integer)
        Try
            Dim logradouro As String = ""
            Dim dsc As DataSet = New DataSet()
            Dim dac As SqlDataAdapter
            dac = New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", CadSis.conn)
            dac.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dac.Fill(dsc)

            Dim drw As DataRow = dsc.Tables(0).Rows(0)

            If Not IsDBNull(drw("nome")) Then
                logradouro = drw("nome").ToString
            End If
            Return logradouro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    Sub AlimentaContribuinte()

        Try
            Dim dac As SqlDataAdapter
            ' Only taxpayers not deleted, sorted by name. The code is the value and the name is
            ' shown. Errors show a message, and the combo may stay unbound.
            dac = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", CadSis.conn)
            Dim dsc As DataSet = New DataSet()
            dac.Fill(dsc)
            FrmRequerimento.CmbContribuinte.DataSource = dsc.Tables(0).DefaultView
            FrmRequerimento.CmbContribuinte.DisplayMember = "nome"
            FrmRequerimento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro na consulta contribuintes: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Counts taxpayers with the code and returns "Erro" when there are none and "" otherwise, so
    ''' callers test for the empty string. There is no Catch, so a query error reaches the caller
    ''' after Finally closes the connection.
    ''' </summary>
    Function BuscaContribuinte(codigo As Double)
        Dim cmd As SqlCommand = New SqlCommand("", CadSis.conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Float).Value = codigo
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim n As Integer
        Try
            n = cmd.ExecuteScalar
        Finally
            CadSis.conn.Close()
        End Try
        If n = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns the new id as a Double on success, 0 when no row was inserted, -99 when the id
    ''' lookup fails, and "Erro" on any exception. Date, user and year come from Now and CadSis.
    ''' </summary>
    Function Gravar(tipo As String, requerente As Double, cadastro As Double, protocolo As String)
        Try
            Dim cmd As SqlCommand = New SqlCommand("", CadSis.conn)
            cmd.CommandText = "INSERT INTO tb_requerimento(tipo,requerente,cadastro,protocolo,data,usuario,exercicio) VALUES (@tipo,@requerente,@cadastro,@protocolo,@data,@usuario,@exercicio)"
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd.Parameters.Add("@requerente", SqlDbType.BigInt).Value = requerente
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@protocolo", SqlDbType.VarChar, 50).Value = protocolo
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim n As Double = cmd.ExecuteNonQuery()
            If n > 0 Then
                n = fIdentity()
            End If
            ' Closing happens only after fIdentity, because @@IDENTITY belongs to the session and
            ' the adapter uses the already open connection.
            CadSis.conn.Close()
            Return n
        Catch ex As Exception
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function

    Public Function fIdentity() As Double
        Try
            Dim dsc As DataSet = New DataSet
            Dim dac As SqlDataAdapter
            dac = New SqlDataAdapter("Select @@IDENTITY", CadSis.conn)
            dac.Fill(dsc)
            Return Double.Parse(dsc.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function

End Class
