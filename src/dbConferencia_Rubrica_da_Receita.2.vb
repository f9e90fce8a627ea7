' Builds and shows a per-user scratch list of the revenue classifications linked to the taxes of a
' fiscal year. GerarTemporario reads every tb_tributos row of the year. For each of its nine
' plan-local id columns that holds a positive id, it calls BuscaDadosPlanoLocal, which looks up
' that id and passes the result to GravarTMP for insertion into tmp_conferencia_rubricas.
' AlimentaGrid reads those rows back for the current user, and DeletarRegistros removes a user's
' rows for a year. The explicit statements all use the shared connection conn, opening it when it
' is closed and closing it afterwards.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class dbConferencia_Rubrica_da_Receita
    ''' <summary>
    ''' Shows the current user's scratch rows for one fiscal year. Errors are caught and shown
    ''' to the user in a message box.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try
            Dim dsGrid As New DataSet
            ' Only the current user's rows (WkCodUsuario) are read, so users filling the same
            ' scratch table do not see each other's rows. Fill opens and closes conn itself when
            ' it finds it closed.
            Dim daGrid As New SqlClient.SqlDataAdapter("select plano,ficha,id_planodecontas,codigo_rubrica,descricao from tmp_conferencia_rubricas where exercicio=@exercicio and id_usuario=@id_usuario", conn)
            daGrid.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daGrid.SelectCommand.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
            daGrid.Fill(dsGrid)
            grid.DataSource = dsGrid
            ' DataMember takes the name of the table the adapter created, so the grid binds to the
            ' one result set.
            grid.DataMember = dsGrid.Tables(0).ToString
            ' Column indexes follow the select list: plano, ficha, id_planodecontas,
            ' codigo_rubrica, descricao. The plan-local id and the chart-of-accounts id are
            ' hidden.
            grid.Columns(0).HeaderText = "ID"
            grid.Columns(0).Width = 70
            grid.Columns(0).Visible = False
            grid.Columns(1).HeaderText = "Ficha"
            grid.Columns(1).Width = 70
            grid.Columns(2).HeaderText = "ID Plano de Contas"
            grid.Columns(2).Width = 130
            grid.Columns(2).Visible = False
            grid.Columns(3).HeaderText = "Código"
            grid.Columns(3).Width = 100
            grid.Columns(4).HeaderText = "Descrição"
            grid.Columns(4).Width = 400
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when the loop completes and "Erro" when an exception escapes.
    ''' BuscaDadosPlanoLocal handles its own errors, so "Erro" comes only from reading tb_tributos
    ''' or from converting a column value, such as non-numeric text in sistema. Rows are ordered by
    ''' sistema and then tributo, so lookup messages appear in that order.
    ''' </summary>
    Public Function GerarTemporario(ByVal exercicio As Integer)
        Try
            Dim plano As Integer = 0
            Dim sistema As Integer = 0
            Dim tributo As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_tributos where exercicio=@exercicio order by sistema,tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            ' Each of the columns plano, correcao, multa, juros, correcao_div, multa_div,
            ' juros_div, dividaativa and honorario holds a plan-local id. A null, zero or negative
            ' value is skipped. A tax with plano 15 and multa 15 triggers two lookups but yields
            ' one scratch row, because GravarTMP writes a plan id only once per user and year.
            For Each rr As DataRow In ds.Tables(0).Rows
                If Not IsDBNull(rr.Item("plano")) Then
                    ' The value's text is converted implicitly back to Integer. A value outside
                    ' the Integer range throws, which ends the whole loop with "Erro".
                    plano = rr.Item("plano").ToString
                Else
                    plano = 0
                End If
                ' sistema and tributo are used only to name the tax in the message shown when a
                ' plan-local id is not found.
                sistema = rr.Item("sistema").ToString
                tributo = rr.Item("tributo").ToString
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)

                ''Busca o conteudo da correcao
                plano = 0
                If Not IsDBNull(rr.Item("correcao")) Then
                    plano = rr.Item("correcao").ToString
                Else
                    plano = 0
                End If
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)

                ''Busca o conteudo da multa
                plano = 0
                If Not IsDBNull(rr.Item("multa")) Then
                    plano = rr.Item("multa").ToString
                Else
                    plano = 0
                End If
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)


                ''Busca o conteudo do juros
                plano = 0
                If Not IsDBNull(rr.Item("juros")) Then
                    plano = rr.Item("juros").ToString
                Else
                    plano = 0
                End If
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)

                ''Busca o conteudo da correcao divida
                plano = 0
                If Not IsDBNull(rr.Item("correcao_div")) Then
                    plano = rr.Item("correcao_div").ToString
                Else
                    plano = 0
                End If
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)

                ''Busca o conteudo da multa divida
                plano = 0
                If Not IsDBNull(rr.Item("multa_div")) Then
                    plano = rr.Item("multa_div").ToString
                Else
                    plano = 0
                End If
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)

                ''Busca o conteudo do juros divida
                plano = 0
                If Not IsDBNull(rr.Item("juros_div")) Then
                    plano = rr.Item("juros_div").ToString
                Else
                    plano = 0
                End If
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)

                ''Busca o conteudo da Divida Ativa
                plano = 0
                If Not IsDBNull(rr.Item("dividaativa")) Then
                    plano = rr.Item("dividaativa").ToString
                Else
                    plano = 0
                End If
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)

                ''Busca o conteudo da honorário
                plano = 0
                If Not IsDBNull(rr.Item("honorario")) Then
                    plano = rr.Item("honorario").ToString
                Else
                    plano = 0
                End If
                If plano > 0 Then Call BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
                plano = 0
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' The LEFT JOIN keeps plan-local rows that have no chart-of-accounts match. They are written
    ''' with id_planodecontas 0 and an empty code. Exceptions are shown, conn is closed, and
    ''' GerarTemporario moves on to the next id.
    ''' </summary>
    Public Sub BuscaDadosPlanoLocal(ByVal exercicio As Integer, ByVal id_planolocal As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Try
            Dim id_planodecontas As Integer = 0
            Dim ficha As String = ""
            Dim descricao As String = ""
            Dim rubrica As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("SELECT tb_planolocal.*,tb_planodecontas.codigo from tb_planolocal  LEFT JOIN tb_planodecontas on tb_planolocal.exercicio = tb_planodecontas.exercicio and tb_planolocal.id_planodecontas = tb_planodecontas.id  where tb_planolocal.exercicio=@exercicio and tb_planolocal.id=@id_planolocal", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@id_planolocal", SqlDbType.Int).Value = id_planolocal
            da.Fill(ds)
            ' Only the first returned row is used. When nothing matches, no scratch row is written
            ' and the message names the tax's sistema and tributo.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim rr As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(rr.Item("id_planodecontas")) Then
                    id_planodecontas = rr.Item("id_planodecontas").ToString
                End If
                ' ficha and descricao come from tb_planolocal, and a null in either becomes an
                ' empty string through ToString.
                ficha = rr.Item("ficha").ToString
                descricao = rr.Item("descricao").ToString
                If Not IsDBNull(rr.Item("codigo")) Then
                    rubrica = rr.Item("codigo").ToString
                End If

                Call GravarTMP(id_planolocal, ficha, id_planodecontas, rubrica, descricao, exercicio)
            Else
                MsgBox("Erro de classificação de receita no Sistema: " & sistema & " Tributo: " & tributo)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a scratch row unless the current user already has one for the same year and
    ''' plan-local id. This keeps the list free of duplicates when several tax columns point at the
    ''' same plan. The count and the insert run as two separate statements. When a row already
    ''' exists, the command text stays the count query, so the second execution adds nothing.
    ''' </summary>
    Public Sub GravarTMP(ByVal plano As Integer, ByVal ficha As String, ByVal id_planodecontas As Integer, ByVal codigo_rubrica As String, ByVal descricao As String, ByVal exercicio As Integer)
        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "Select count(*) from tmp_conferencia_rubricas WHERE exercicio = @exerc and plano = @pl and id_usuario = @usuario"
        comando.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
        comando.Parameters.Add("@pl", SqlDbType.Int).Value = plano
        comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim result As Integer = comando.ExecuteScalar
        ' The shared connection is closed after each statement, whoever opened it; on an error,
        ' by the caller.
        conn.Close()
        If result = 0 Then
            ' The insert lists no columns, so the values must follow the table's column order,
            ' with id_usuario first and exercicio last.
            comando.CommandText = "INSERT INTO tmp_conferencia_rubricas VALUES (@id_usuario,@plano,@ficha,@id_planodecontas,@codigo_rubrica,@descricao,@exercicio)"
            comando.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
            comando.Parameters.Add("@plano", SqlDbType.Int).Value = plano
            comando.Parameters.Add("@ficha", SqlDbType.VarChar).Value = ficha
            comando.Parameters.Add("@id_planodecontas", SqlDbType.Int).Value = id_planodecontas
            comando.Parameters.Add("@codigo_rubrica", SqlDbType.VarChar).Value = codigo_rubrica
            comando.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        End If
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Removes the scratch rows for the given user and year. Unlike the other methods, it takes the
    ''' user id as an argument instead of reading WkCodUsuario. If no rows match, nothing is deleted
    ''' and no error is raised.
    ''' </summary>
    Sub DeletarRegistros(ByVal exercicio As Integer, ByVal id_usuario As Integer)
        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "delete from tmp_conferencia_rubricas WHERE id_usuario = @id_usuario and exercicio = @exercicio"
        comando.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
        comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

End Class
