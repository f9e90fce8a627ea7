' Loads, browses, saves and deletes rows of tb_analise_agua, keyed by exercicio, mes and setor,
' and moves their values to and from the FrmAnalise_Agua form through the shared connection conn.
' The four Move methods each find one key and pass it to Carregar, which calls limpar and then
' fills the form's text boxes and the setor combo. Gravar and GravarTodos insert a key when its
' count is zero and update it otherwise. AlimentaSetor binds the setor combo with codigo as its
' value, and Carregar selects a setor through that value, so the combo must be bound before a row
' is loaded.
Imports System.Data.SqlClient

Public Class dbAnalise_Agua
    ''' <summary>
    ''' Reads the whole table in key order and loads its first row. If the table is empty, Rows(0)
    ''' throws and the error is rethrown to the caller.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_analise_agua order by exercicio,mes,setor", conn)
            da.Fill(ds)
            Dim linha As DataRow = ds.Tables(0).Rows(0)
            ' The key values pass to Carregar as strings, and VB converts them to its Int32
            ' parameters on the call.
            Carregar(linha.Item("exercicio").ToString, linha.Item("mes").ToString, linha.Item("setor").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Finds the row that follows the given key in (exercicio, mes, setor) order. For example, from
    ''' (2023, 5, 3) the candidates (2023, 5, 4), (2023, 6, 1) and (2024, 1, 1) all qualify, and TOP
    ''' 1 with the ascending sort picks (2023, 5, 4).
    ''' </summary>
    Public Sub moveproximo(exercicio As Int32, mes As Int32, setor As Int32)
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select top 1 * from tb_analise_agua where exercicio > @exercicio or (exercicio = @exercicio and (mes > @mes or (mes = @mes and setor > @setor))) Order by exercicio,mes,setor", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@setor", SqlDbType.Int).Value = setor
            da.Fill(ds)
            ' At the last row the result is empty, so Rows(0) throws. The general Catch below ends
            ' the method quietly, and the form stays blank from limpar.
            Dim linha As DataRow = ds.Tables(0).Rows(0)
            Carregar(linha.Item("exercicio").ToString, linha.Item("mes").ToString, linha.Item("setor").ToString)
        Catch ex As SqlException
            MsgBox(ex.Message)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors moveproximo: every comparison is reversed and the sort is descending, so TOP 1 is
    ''' the nearest earlier key. From (2023, 5, 3) it picks (2023, 5, 2) before (2023, 4, 9). Before
    ''' the first row the form is left blank.
    ''' </summary>
    Public Sub moveanterior(exercicio As Int32, mes As Int32, setor As Int32)
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select top 1 * from tb_analise_agua where exercicio < @exercicio or (exercicio = @exercicio and (mes < @mes or (mes = @mes and setor < @setor))) Order by exercicio desc,mes desc,setor desc", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@setor", SqlDbType.Int).Value = setor
            da.Fill(ds)
            Dim linha As DataRow = ds.Tables(0).Rows(0)
            Carregar(linha.Item("exercicio").ToString, linha.Item("mes").ToString, linha.Item("setor").ToString)
        Catch ex As SqlException
            MsgBox(ex.Message)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sorts descending and takes the first row, which is the highest key. An empty table throws to
    ''' the caller, as in MovePrimeiro.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_analise_agua order by exercicio desc,mes desc,setor desc", conn)
            da.Fill(ds)
            Dim linha As DataRow = ds.Tables(0).Rows(0)
            Carregar(linha.Item("exercicio").ToString, linha.Item("mes").ToString, linha.Item("setor").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows have this exact key, normally 0 or 1. The Function has no As clause,
    ''' so it returns an Object that holds the Int32 count.
    ''' </summary>
    Public Function VerificaChave(exercicio As Int32, mes As Int32, setor As Int32)
        Dim SQLcomm As New SqlCommand("", conn)
        ' The keys are concatenated into the SQL text. Since they are Int32, each one can only add
        ' digits and a sign.
        SQLcomm.CommandText = "Select count(*) from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor
        SQLcomm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim pcodigo As Int32 = SQLcomm.ExecuteScalar
        ' The connection is closed after each call, so every method here opens it again when it
        ' needs it.
        conn.Close()

        Return pcodigo
    End Function

    ''' <summary>
    ''' Removes every row with the given key. A missing key deletes nothing and raises no error.
    ''' </summary>
    Public Sub DeletaRegistro(exercicio As Int32, mes As Int32, setor As Int32)
        Dim SQLcomm As New SqlCommand("", conn)
        SQLcomm.CommandText = "delete from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor
        SQLcomm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        SQLcomm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts or updates one row. It first counts the key. A count of 0 chooses INSERT, and any
    ''' other count chooses UPDATE of valor1 to valor7 for that key.
    ''' </summary>
    Public Sub Gravar(exercicio As Integer,
                      mes As Integer,
                      setor As Integer,
                      valor1 As String,
                      valor2 As String,
                      valor3 As String,
                      valor4 As String,
                      valor5 As String,
                      valor6 As String,
                      valor7 As String)

        Dim SQLcomm As New SqlCommand("", conn)
        SQLcomm.CommandText = "Select count(*) from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor
        SQLcomm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim pcodigo As Int32 = SQLcomm.ExecuteScalar
        ' The connection is closed between the count and the write, so the choice of INSERT or
        ' UPDATE rests on the count read at that moment.
        conn.Close()

        If pcodigo = 0 Then
            ' The VALUES list has no column names, so it relies on the table's columns being in
            ' this order: the three keys, then valor1 to valor7.
            SQLcomm.CommandText = "INSERT INTO tb_Analise_Agua VALUES (" & "@exercicio,@mes,@setor,@valor1,@valor2,@valor3,@valor4,@valor5,@valor6,@valor7)"
            SQLcomm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            SQLcomm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            SQLcomm.Parameters.Add("@setor", SqlDbType.Int).Value = setor
        Else
            ' The key columns are not changed here. They appear only in the WHERE clause, and the
            ' INSERT branch is the only one that binds the key parameters.
            SQLcomm.CommandText = "UPDATE tb_Analise_Agua SET " & "valor1=@valor1,valor2 = @valor2,valor3 = @valor3,valor4 = @valor4,valor5 = @valor5,valor6 = @valor6,valor7 = @valor7 WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor
        End If

        ' These are added after the branch because both the INSERT and UPDATE texts use @valor1 to
        ' @valor7. As VarChar(30) parameters, longer strings are cut to 30 characters.
        SQLcomm.Parameters.Add("@valor1", SqlDbType.VarChar, 30).Value = valor1
        SQLcomm.Parameters.Add("@valor2", SqlDbType.VarChar, 30).Value = valor2
        SQLcomm.Parameters.Add("@valor3", SqlDbType.VarChar, 30).Value = valor3
        SQLcomm.Parameters.Add("@valor4", SqlDbType.VarChar, 30).Value = valor4
        SQLcomm.Parameters.Add("@valor5", SqlDbType.VarChar, 30).Value = valor5
        SQLcomm.Parameters.Add("@valor6", SqlDbType.VarChar, 30).Value = valor6
        SQLcomm.Parameters.Add("@valor7", SqlDbType.VarChar, 30).Value = valor7

        If conn.State = ConnectionState.Closed Then conn.Open()
        SQLcomm.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Writes the same seven values for exercicio and mes to every codigo in tb_setor_agua. Each
    ''' setor goes through the same count-then-insert-or-update steps as Gravar, so with 4 setores
    ''' it runs 4 counts and 4 writes.
    ''' </summary>
    Public Sub GravarTodos(exercicio As Integer,
                           mes As Integer,
                           setor As Integer,
                           valor1 As String,
                           valor2 As String,
                           valor3 As String,
                           valor4 As String,
                           valor5 As String,
                           valor6 As String,
                           valor7 As String)

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select codigo from tb_setor_agua order by codigo", conn)
        da.Fill(ds)

        For Each linha As DataRow In ds.Tables(0).Rows
            Dim SQLcomm As New SqlCommand("", conn)
            SQLcomm.CommandText = "Select count(*) from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & linha.Item("codigo").ToString
            SQLcomm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim pcodigo As Int32 = SQLcomm.ExecuteScalar
            conn.Close()

            If pcodigo = 0 Then
                SQLcomm.CommandText = "INSERT INTO tb_Analise_Agua VALUES (" & "@exercicio,@mes,@setor,@valor1,@valor2,@valor3,@valor4,@valor5,@valor6,@valor7)"
                SQLcomm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                SQLcomm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                ' codigo is read as a string and converted to Int for the parameter.
                SQLcomm.Parameters.Add("@setor", SqlDbType.Int).Value = linha.Item("codigo").ToString
            Else
                SQLcomm.CommandText = "UPDATE tb_Analise_Agua SET " & "valor1=@valor1,valor2 = @valor2,valor3 = @valor3,valor4 = @valor4,valor5 = @valor5,valor6 = @valor6,valor7 = @valor7 WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & linha.Item("codigo").ToString
            End If

            SQLcomm.Parameters.Add("@valor1", SqlDbType.VarChar, 30).Value = valor1
            SQLcomm.Parameters.Add("@valor2", SqlDbType.VarChar, 30).Value = valor2
            SQLcomm.Parameters.Add("@valor3", SqlDbType.VarChar, 30).Value = valor3
            SQLcomm.Parameters.Add("@valor4", SqlDbType.VarChar, 30).Value = valor4
            SQLcomm.Parameters.Add("@valor5", SqlDbType.VarChar, 30).Value = valor5
            SQLcomm.Parameters.Add("@valor6", SqlDbType.VarChar, 30).Value = valor6
            SQLcomm.Parameters.Add("@valor7", SqlDbType.VarChar, 30).Value = valor7

            If conn.State = ConnectionState.Closed Then conn.Open()
            SQLcomm.ExecuteNonQuery()
            conn.Close()

            pcodigo = 0
            SQLcomm = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Counts all setores. Like VerificaChave, it returns an Object that holds the Int32 count.
    ''' </summary>
    Public Function ContarSetor()
        Dim SQLcomm As New SqlCommand("", conn)
        SQLcomm.CommandText = "Select count(*) from tb_setor_agua"
        SQLcomm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim pcodigo As Int32 = SQLcomm.ExecuteScalar
        conn.Close()

        Return pcodigo
    End Function


    ''' <summary>
    ''' Loads one exact key into the form. It has no Try, so a key that does not exist throws from
    ''' Rows(0) to the caller.
    ''' </summary>
    Public Sub Carregar(exercicio As Int32, mes As Int32, setor As Int32)
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_Analise_Agua where exercicio = @exercicio and mes = @mes and setor = @setor", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        da.SelectCommand.Parameters.Add("@setor", SqlDbType.Int).Value = setor

        da.Fill(ds)
        Dim linha As DataRow = ds.Tables(0).Rows(0)
        FrmAnalise_Agua.TxtExercicio.Text = linha.Item("exercicio").ToString
        FrmAnalise_Agua.TxtMes.Text = linha.Item("mes").ToString
        ' This selects by value, which only matches once AlimentaSetor has set ValueMember to
        ' codigo.
        FrmAnalise_Agua.CmbSetor.SelectedValue = linha.Item("setor").ToString

        FrmAnalise_Agua.TxtValor1.Text = linha.Item("valor1").ToString
        FrmAnalise_Agua.TxtValor2.Text = linha.Item("valor2").ToString
        FrmAnalise_Agua.TxtValor3.Text = linha.Item("valor3").ToString
        FrmAnalise_Agua.TxtValor4.Text = linha.Item("valor4").ToString
        FrmAnalise_Agua.TxtValor5.Text = linha.Item("valor5").ToString
        FrmAnalise_Agua.TxtValor6.Text = linha.Item("valor6").ToString
        FrmAnalise_Agua.TxtValor7.Text = linha.Item("valor7").ToString

    End Sub

    ''' <summary>
    ''' Blanks every field. SelectedIndex -1 leaves the setor combo with no selection.
    ''' </summary>
    Public Sub limpar()
        FrmAnalise_Agua.TxtExercicio.Text = ""
        FrmAnalise_Agua.CmbSetor.SelectedIndex = -1
        FrmAnalise_Agua.TxtMes.Text = ""
        FrmAnalise_Agua.TxtValor1.Text = ""
        FrmAnalise_Agua.TxtValor2.Text = ""
        FrmAnalise_Agua.TxtValor3.Text = ""
        FrmAnalise_Agua.TxtValor4.Text = ""
        FrmAnalise_Agua.TxtValor5.Text = ""
        FrmAnalise_Agua.TxtValor6.Text = ""
        FrmAnalise_Agua.TxtValor7.Text = ""
    End Sub

    ''' <summary>
    ''' An empty parametro lists the whole table. Any other value filters by exercicio, and the
    ''' value is passed as a parameter only when CBool(parametro) gives True. A numeric string such
    ''' as "2023" gives True, and a string that is neither a number nor a Boolean makes CBool throw,
    ''' which the MsgBox reports.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String)
        Try
            Dim ds As New DataSet
            Dim strSQL As String
            If parametro = "" Then
                strSQL = "SELECT * FROM tb_Analise_Agua ORDER BY exercicio,mes,setor"
            Else
                strSQL = "SELECT * FROM tb_Analise_Agua WHERE exercicio = @exercicio ORDER BY  exercicio,mes,setor"
            End If
            Dim dCommand As New SqlCommand(strSQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If CBool(parametro) Then dCommand.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro
                End If

                Dim da As New SqlDataAdapter(dCommand)
                ' Constraints are turned off so that the fill does not check keys or nulls in the
                ' loaded rows.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch o As OleDb.OleDbException
                Throw New Exception("Erro BD : " & o.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                dCommand.Dispose()
            End Try
            grid.DataSource = ds
            ' If the fill failed, ds has no table. Tables(0) then throws, and the outer Catch ends
            ' the method with the grid unchanged.
            grid.DataMember = ds.Tables(0).ToString

            ' Sets the width of the first three columns of the result to 50 pixels.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AlimentaSetor()
        Try
            ' Each item is shown as "codigo - descricao" and carries codigo as its value. In SQL
            ' Server, CAST to varchar without a length gives at most 30 characters, so a longer
            ' descricao is shortened in the list.
            Dim da1 As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_setor_agua order by codigo", conn)
            Dim ds1 As New DataSet
            da1.Fill(ds1)

            FrmAnalise_Agua.CmbSetor.DataSource = ds1.Tables(0).DefaultView
            FrmAnalise_Agua.CmbSetor.DisplayMember = "coluna12"
            FrmAnalise_Agua.CmbSetor.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
