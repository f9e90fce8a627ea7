''' <summary>
''' Every method shares the connection conn: each opens it only if it is closed and closes it after
''' its query. Results go straight into the controls of the default instance Frmiptu_secao.
''' </summary>
Public Class dbIptu_secao
    ''' <summary>
    ''' Fills cmbLogradouro with streets whose dt_exclusao is null, sorted by name. The combo shows
    ''' nome and gives codigo as SelectedValue. Fill opens and closes the connection itself when it
    ''' is closed.
    ''' </summary>
    Sub AlimentaLogradouro1()
        Try

            Dim dacTipo As New SqlClient.SqlDataAdapter("select codigo,nome from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim dstTipo As New DataSet
            dacTipo.Fill(dstTipo)

            Frmiptu_secao.cmbLogradouro.DataSource = dstTipo.Tables(0).DefaultView
            Frmiptu_secao.cmbLogradouro.DisplayMember = "nome"
            Frmiptu_secao.cmbLogradouro.ValueMember = "codigo"


        Catch ex As Exception
            ' On any error only a message is shown, and the combo keeps whatever it held before.
            MsgBox("Erro ao carregar os tipos de cadastros, informe Norlevo Software!")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same query but binds the search combo cmbLograPesquisa. It uses a DataSet of its
    ''' own, so the two combos do not share a current row or a selection.
    ''' </summary>
    Sub AlimentaLogradouro2()
        Try

            Dim dacTipo As New SqlClient.SqlDataAdapter("select codigo,nome from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim dstTipo As New DataSet
            dacTipo.Fill(dstTipo)

            Frmiptu_secao.cmbLograPesquisa.DataSource = dstTipo.Tables(0).DefaultView
            Frmiptu_secao.cmbLograPesquisa.DisplayMember = "nome"
            Frmiptu_secao.cmbLograPesquisa.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de cadastros, informe Norlevo Software!")
        End Try
    End Sub

    ''' <summary>
    ''' Carregar calls this first, so fields missing from a loaded row never keep values from the
    ''' record shown before. A SelectedIndex of -1 leaves the combos with nothing selected.
    ''' </summary>
    Sub Limpar()
        Frmiptu_secao.txtExercicio.Text = ""
        Frmiptu_secao.txtLogradouro.Text = ""
        Frmiptu_secao.cmbLogradouro.SelectedIndex = -1
        Frmiptu_secao.cmbFace.SelectedIndex = -1
        Frmiptu_secao.txtSecao.Text = ""
        Frmiptu_secao.txtVrPredial.Text = ""
        Frmiptu_secao.txtVrTerritorial.Text = ""
    End Sub

    ''' <summary>
    ''' Deletes by primary code. A code that does not exist affects no rows and raises no error.
    ''' </summary>
    Sub DeletaRegistro(ByVal codigo As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_iptu_secao WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Returns the next free code as max(codigo)+1. For example, codes 1, 2 and 5 give 6, so gaps
    ''' left by deletions are never reused. The return type is Object because the function has no As
    ''' clause.
    ''' </summary>
    Function codigo()
        'SQL Serve
        Dim cont As Integer

        Try
            Dim Ok As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            'testar se tem registros na tabela
            cmd.CommandText = "Select count(*) from tb_iptu_secao"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Ok = cmd.ExecuteScalar
            conn.Close()
            ' The count is checked first because max over an empty table returns NULL, not a
            ' number. An empty table therefore yields 1.
            If Ok > 0 Then
                'se tiver registro na tabela, busca o maior código
                cmd.CommandText = "Select max(codigo) from tb_iptu_secao"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar returns Object, and the +1 is resolved late-bound on the returned
                ' maximum.
                cont = cmd.ExecuteScalar + 1
                conn.Close()
                codigo = cont
            Else
                'se não tiver registros na tabela, codigo sera = 1
                codigo = 1
            End If

        Catch ex As Exception
            ' Any failure, including a connection that cannot open, returns 0.
            codigo = 0
        End Try

    End Function

    '1. Botão Primeiro Registro
    Sub MovePrimeiro()
        ' The count guard keeps Carregar from being called when the table is empty. ExecuteScalar
        ' takes the first column of the first row, so ordering by codigo gives the smallest code.
        ' Errors are swallowed and the form is left as it is.
        Try
            Dim Ok As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            'testar se tem registros na tabela
            cmd.CommandText = "Select count(*) from tb_iptu_secao"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Ok = cmd.ExecuteScalar
            conn.Close()
            If Ok > 0 Then

                cmd.CommandText = "Select codigo from tb_iptu_secao order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Moves to the nearest lower code. Descending order puts that code in the first row, which is
    ''' the one ExecuteScalar returns. With codes 3, 7 and 9 and a current code of 9, it loads 7.
    ''' With no lower code, nothing changes.
    ''' </summary>
    Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim Ok As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_secao where codigo < " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Ok = cmd.ExecuteScalar
            conn.Close()
            If Ok > 0 Then

                cmd.CommandText = "Select codigo from tb_iptu_secao where codigo < " & codigo & " order by codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()

                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Loads the nearest greater code: ascending order puts it in the first row. When no greater
    ''' code exists, the form stays on the current record.
    ''' </summary>
    Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim Ok As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_secao where codigo > " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Ok = cmd.ExecuteScalar
            conn.Close()
            If Ok > 0 Then


                cmd.CommandText = "Select codigo from tb_iptu_secao where codigo > " & codigo & " order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Descending order makes the highest code the scalar result, so the last record is loaded.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim Ok As Integer
            Dim cmd As New SqlClient.SqlCommand("", conn)
            'testar se tem registros na tabela
            cmd.CommandText = "Select count(*) from tb_iptu_secao"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Ok = cmd.ExecuteScalar
            conn.Close()
            If Ok > 0 Then

                cmd.CommandText = "Select codigo from tb_iptu_secao Order By codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears the form, then reads one record by code through a parameter.
    ''' </summary>
    Sub Carregar(ByVal codigo As Integer)

        Limpar()

        'cria um dataset 
        Dim dst As New DataSet
        'cria um data adapter, com comando sql ' WHERE codigo = @codigo'
        Dim dac As New SqlClient.SqlDataAdapter("Select * from tb_iptu_secao where codigo = @codigo", conn)
        'Com data adapter ja pronto, incluir o parâmetro
        dac.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        'para setar os novos valores para as variáveis iguais ao Db
        dac.Fill(dst)
        ' If no row matches, Rows(0) throws. The Move methods catch that exception, so the form is
        ' left cleared.
        Dim row As DataRow = dst.Tables(0).Rows(0)

        Frmiptu_secao.txtExercicio.Text = row("exercicio").ToString
        ' The street code goes into txtLogradouro as text. cmbLogradouro stays unselected from
        ' Limpar.
        Frmiptu_secao.txtLogradouro.Text = row("logradouro").ToString
        Frmiptu_secao.cmbFace.Text = row("face").ToString
        Frmiptu_secao.txtSecao.Text = row("secao").ToString

        ' Both values are shown as stored text. A NULL column becomes an empty string through
        ' DBNull.ToString.
        Frmiptu_secao.txtVrTerritorial.Text = row("valor_territorial").ToString
        Frmiptu_secao.txtVrPredial.Text = row("valor_predial").ToString


    End Sub

    ''' <summary>
    ''' Saves by code: a count on codigo decides between INSERT and UPDATE. The INSERT has no column
    ''' list, so the values must follow the table's column order: codigo, exercicio, logradouro,
    ''' face, secao, valor_territorial, valor_predial.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal exercicio As Integer, ByVal logradouro As Integer, ByVal face As String, ByVal secao As String, ByVal vrTerritorial As String, ByVal vrPredial As String)
        Dim Ok As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_iptu_secao WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Ok = cmd.ExecuteScalar
        conn.Close()


        'se não tem, insert
        If Ok = 0 Then
            ' @codigo and @exercicio are added only here, because only the INSERT uses them. An
            ' update never changes a record's code or year.
            cmd.CommandText = "INSERT INTO tb_iptu_secao VALUES (@codigo,@exercicio,@logradouro,@face,@secao,@vrTerritorial,@vrPredial)"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Else
            'se já tem, update
            cmd.CommandText = "UPDATE tb_iptu_secao SET logradouro = @logradouro,face = @face,secao = @secao,valor_territorial = @vrTerritorial,valor_predial = @vrPredial WHERE codigo = " & codigo
        End If
        ' These five parameters are added after the branch because both the INSERT and the UPDATE
        ' reference them.
        cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro
        cmd.Parameters.Add("@face", SqlDbType.VarChar).Value = face
        cmd.Parameters.Add("@secao", SqlDbType.VarChar).Value = secao
        cmd.Parameters.Add("@vrTerritorial", SqlDbType.VarChar).Value = vrTerritorial
        cmd.Parameters.Add("@vrPredial", SqlDbType.VarChar).Value = vrPredial

        If conn.State = ConnectionState.Closed Then conn.Open()

        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub


    ''' <summary>
    ''' Returns True when no record has the same year, street, face and section, and False
    ''' otherwise. For example, an existing 2024 row for street 12, face A, section 3 gives a count
    ''' of 1, so the result is False. The return type is Object.
    ''' </summary>
    Function VerificaRegistro(ByVal exercicio As Integer, ByVal logradouro As Integer, ByVal face As String, ByVal secao As String)
        'opção de cadastro é True (pode)

        Dim Ok As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        'testar se tem registros na tabela

        cmd.CommandText = "Select count(codigo) from tb_iptu_secao where exercicio = " & exercicio & " and logradouro = " & logradouro & " and face = @face and secao = @secao"
        ' If() replaces Nothing with an empty string. A SqlParameter whose value is Nothing is not
        ' sent, and the query would then fail for a missing parameter.
        cmd.Parameters.Add("@face", SqlDbType.VarChar).Value = If(face, "")
        cmd.Parameters.Add("@secao", SqlDbType.VarChar).Value = If(secao, "")


        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Ok = cmd.ExecuteScalar
        conn.Close()
        If Ok > 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns the code of the record with the given year, street, face and section, or 0 when
    ''' there is none. If several rows match, the first row returned decides the result.
    ''' </summary>
    Function VerificaCodigo(ByVal exercicio As Integer, ByVal logradouro As Integer, ByVal face As String, ByVal secao As String)

        Dim Ok As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        'testar se tem registros na tabela

        cmd.CommandText = "Select codigo from tb_iptu_secao where exercicio = " & exercicio & " and logradouro = " & logradouro & " and face = @face and secao = @secao"
        cmd.Parameters.Add("@face", SqlDbType.VarChar).Value = If(face, "")
        cmd.Parameters.Add("@secao", SqlDbType.VarChar).Value = If(secao, "")


        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' With no matching row ExecuteScalar returns Nothing, which becomes 0 when assigned to an
        ' Integer. That makes the else branch return 0.
        Ok = cmd.ExecuteScalar
        conn.Close()
        If Ok > 0 Then
            Return Ok
        Else
            Return 0
        End If

    End Function

    'executar a pesquisa e enviar para a tabela do DB
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal logradouro As String)

        ' Lists the sections of the year held in WkExercicio, optionally filtered by street, and
        ' shapes the grid columns. Errors in binding or column setup are swallowed.
        Try
            Dim ds As New DataSet
            Dim sqlSelectCmd As String

            ' A value of 0 or "" lists every section of the year. Any other value filters by street.
            If logradouro = "" OrElse logradouro = 0 Then

                sqlSelectCmd = "SELECT codigo,exercicio,logradouro,face,secao,valor_territorial,valor_predial FROM tb_iptu_secao where exercicio = " & WkExercicio & " ORDER BY codigo"
            Else

                ' LIKE with surrounding % matches any street value containing the typed text. For
                ' example, "1" matches 1, 12 and 31.
                sqlSelectCmd = "SELECT codigo,exercicio,logradouro,face,secao,valor_territorial,valor_predial FROM tb_iptu_secao WHERE logradouro LIKE @logradouro and exercicio = " & WkExercicio & " ORDER BY codigo"
            End If


            Dim cmd As New SqlClient.SqlCommand(sqlSelectCmd, conn)

            Try
                'Abre a conexão
                If conn.State = ConnectionState.Closed Then conn.Open()

                'Se tiver código de servidor, começa a criar os parâmetros
                If logradouro <> "" Then cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = "%" & logradouro & "%"


                ' Cria o Adaptador
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ' Constraint checking is turned off so that Fill does not reject loaded rows on
                ' schema constraints.
                ds.EnforceConstraints = False
                da.Fill(ds)
                'Preenchendo o Dataset

            Catch oleExcep As OleDb.OleDbException
                Throw New Exception("Erro BD : " & oleExcep.Message)
            Catch ex As Exception
                ' Other errors are only displayed. Execution then continues to bind whatever the
                ' DataSet holds.
                MsgBox(ex.Message)
            Finally
                ' Runs whether or not Fill succeeded, so the shared connection is closed and the
                ' command disposed on both paths.
                conn.Close()
                cmd.Dispose()
            End Try


            grid.DataSource = ds
            ' DataTable.ToString returns the table name, which is "Table" by default, so the grid
            ' shows the first result table.
            grid.DataMember = ds.Tables(0).ToString

            ' Column indexes follow the SELECT column order. The widths and headers below depend
            ' on that order: code, year, street, face, section, land value, building value.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 60
            grid.Columns(2).Width = 80
            grid.Columns(3).Width = 100
            grid.Columns(4).Width = 80
            grid.Columns(5).Width = 100
            grid.Columns(6).Width = 100

            grid.Columns(0).HeaderText = "Código"
            grid.Columns(1).HeaderText = "Exercício"
            grid.Columns(2).HeaderText = "Cód.Logr."
            grid.Columns(3).HeaderText = "Face"
            grid.Columns(4).HeaderText = "Seção"
            grid.Columns(5).HeaderText = "Valor Territorial"
            grid.Columns(6).HeaderText = "Valor Predial"

        Catch ex As Exception
        End Try

    End Sub

End Class
