' Backs the water-excess band screen, where each band is keyed by year (exercicio) and a minimum
' and maximum quantity, and carries four water and four sewage values. The navigation methods find
' a neighbouring row's key in year-then-minimum order and pass it to Carregar. Carregar reads the
' full row again and writes it into FrmCadExcesso_Agua's text boxes after limpar resets them.
' VerificaChave, DeletaRegistro and Gravar work on the same three-part key. Those command-based
' methods open the shared conn only when it is closed and close it afterwards, while the
' adapter-based reads leave opening and closing to Fill.
Imports MySql.Data.MySqlClient
Imports Arrecadacao.ConsultarPessoasCidadao
Imports System.Data.SqlClient

Public Class dbCadExcesso_Agua

    ''' <summary>
    ''' Loads the whole table sorted by year then minimum and shows the first row; on an empty table
    ''' Rows(0) throws and the exception goes back to the caller.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim obj_dataset As New DataSet
            Dim obj_da As New SqlDataAdapter("Select * from tb_cadexcesso_agua order by exercicio,qtd_minima", conn)
            obj_da.Fill(obj_dataset)
            Dim row As DataRow = obj_dataset.Tables(0).Rows(0)
            ' Only the key columns are passed on; Carregar fetches the row again by year, minimum
            ' and maximum to fill every field.
            Carregar(row.Item("exercicio").ToString, row.Item("qtd_minima").ToString, row.Item("qtd_maxima").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Finds the band right after the given key in year-then-minimum order. For a current key of
    ''' (2020, 10), a row (2020, 20) qualifies through the second condition and sorts before (2021,
    ''' 0), so it is chosen.
    ''' </summary>
    Public Sub moveproximo(exercicio As Integer, qtd_minima As Integer)
        Try
            limpar()
            Dim obj_dataset As New DataSet
            Dim obj_da As New SqlDataAdapter("Select top 1 * from tb_cadexcesso_agua where exercicio > @exercicio " & _
                                             "or (exercicio = @exercicio and qtd_minima > @qtd_minima) Order by exercicio,qtd_minima", conn)
            obj_da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            obj_da.SelectCommand.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
            obj_da.Fill(obj_dataset)
            ' When no later row exists, Rows(0) throws IndexOutOfRangeException and the handler
            ' below swallows it, so at the end of the list the form stays as limpar left it.
            Dim row As DataRow = obj_dataset.Tables(0).Rows(0)

            Carregar(row.Item("exercicio").ToString, row.Item("qtd_minima").ToString, row.Item("qtd_maxima").ToString)
        Catch ex As IndexOutOfRangeException
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of moveproximo: the descending sort makes top 1 the nearest earlier key, so from
    ''' (2021, 0) it picks (2020, 20) before (2020, 10). At the start of the list the form is left
    ''' cleared.
    ''' </summary>
    Public Sub moveanterior(exercicio As Integer, qtd_minima As Integer)
        Try
            limpar()
            Dim obj_dataset As New DataSet
            Dim obj_da As New SqlDataAdapter("Select top 1 * from tb_cadexcesso_agua where exercicio < @exercicio " & _
                                             "or (exercicio = @exercicio and qtd_minima < @qtd_minima) Order by exercicio desc,qtd_minima desc", conn)
            obj_da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            obj_da.SelectCommand.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
            obj_da.Fill(obj_dataset)
            Dim row As DataRow = obj_dataset.Tables(0).Rows(0)
            Carregar(row.Item("exercicio").ToString, row.Item("qtd_minima").ToString, row.Item("qtd_maxima").ToString)
        Catch ex As IndexOutOfRangeException
        End Try

    End Sub
    ''' <summary>
    ''' Same as MovePrimeiro with the sort reversed, so Rows(0) is the last band; an empty table
    ''' raises to the caller.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            limpar()
            Dim obj_dataset As New DataSet
            Dim obj_da As New SqlDataAdapter("Select * from tb_cadexcesso_agua order by exercicio desc,qtd_minima desc", conn)
            obj_da.Fill(obj_dataset)
            Dim row As DataRow = obj_dataset.Tables(0).Rows(0)
            Carregar(row.Item("exercicio").ToString, row.Item("qtd_minima").ToString, row.Item("qtd_maxima").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows hold exactly this year, minimum and maximum, so 0 means the key is
    ''' free; with no declared return type the count reaches callers as Object.
    ''' </summary>
    Public Function VerificaChave(exercicio As Integer, qtd_minima As Integer, qtd_maxima As Integer)
        Dim sql As SqlCommand
        Dim resultado As Integer
        sql = New SqlCommand("", conn)
        sql.CommandText = "Select count(*) from tb_cadexcesso_agua WHERE exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima"
        sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
        sql.Parameters.Add("@qtd_maxima", SqlDbType.Int).Value = qtd_maxima
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        resultado = sql.ExecuteScalar
        conn.Close()
        Return resultado
    End Function
    ''' <summary>
    ''' Removes the rows matching all three key parts; a key with no match deletes nothing and
    ''' raises no error.
    ''' </summary>
    Public Sub DeletaRegistro(exercicio As Integer, qtd_minima As Integer, qtd_maxima As Integer)
        Dim sql As SqlCommand
        sql = New SqlCommand("", conn)
        sql.CommandText = "delete from tb_cadexcesso_agua WHERE exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima"
        sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
        sql.Parameters.Add("@qtd_maxima", SqlDbType.Int).Value = qtd_maxima
        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        sql.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Saves a band by counting rows with its key, then running INSERT when the count is 0 and
    ''' UPDATE otherwise. One command is reused, so the three key parameters added for the count
    ''' also serve the write.
    ''' </summary>
    Public Sub Gravar(exercicio As Integer, qtd_minima As Integer, qtd_maxima As Integer, valor_agua_resid As Decimal, valor_agua_comercial As decimal, _
                      valor_agua_industrial As Decimal, valor_agua_outros As decimal, valor_esgoto_resid As Decimal, valor_esgoto_comercial As Decimal, _
                      valor_esgoto_industrial As decimal, valor_esgoto_outros As decimal)
        Dim sql As SqlCommand
        Dim resultado As Integer
        sql = New SqlCommand("", conn)
        sql.CommandText = "Select count(*) from tb_cadexcesso_agua WHERE exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima"
        sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sql.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
        sql.Parameters.Add("@qtd_maxima", SqlDbType.Int).Value = qtd_maxima
        sql.Connection = conn
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            resultado = sql.ExecuteScalar
        Finally
            conn.Close()
        End Try

        If resultado = 0 Then
            ' The INSERT has no column list, so its eleven values must follow the table's column
            ' order: the key first, then the four water and four sewage values.
            sql.CommandText = "INSERT INTO tb_cadexcesso_agua" & _
                              " VALUES ( @exercicio, @qtd_minima, @qtd_maxima, @valor_agua_resid, @valor_agua_comercial, @valor_agua_industrial, @valor_agua_outros, @valor_esgoto_resid, @valor_esgoto_comercial, @valor_esgoto_industrial, @valor_esgoto_outros )"

        Else
            ' The key columns appear only in the WHERE clause, so an update changes the eight
            ' values and never the key.
            sql.CommandText = "UPDATE tb_cadexcesso_agua" & _
                              " SET valor_agua_resid =@valor_agua_resid, valor_agua_comercial =@valor_agua_comercial, valor_agua_industrial =@valor_agua_industrial, " & _
                              "valor_agua_outros = @valor_agua_outros, valor_esgoto_resid =@valor_esgoto_resid, valor_esgoto_comercial =@valor_esgoto_comercial, " & _
                              "valor_esgoto_industrial =@valor_esgoto_industrial, valor_esgoto_outros = @valor_esgoto_outros " & _
                              "WHERE exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima"
        End If
        ' Value parameters are added after the statement is chosen because both the INSERT and the
        ' UPDATE use the same eight names.
        sql.Parameters.Add("@valor_agua_resid", SqlDbType.Decimal).Value = valor_agua_resid
        sql.Parameters.Add("@valor_agua_comercial", SqlDbType.Decimal).Value = valor_agua_comercial
        sql.Parameters.Add("@valor_agua_industrial", SqlDbType.Decimal).Value = valor_agua_industrial
        sql.Parameters.Add("@valor_agua_outros", SqlDbType.Decimal).Value = valor_agua_outros
        sql.Parameters.Add("@valor_esgoto_resid", SqlDbType.Decimal).Value = valor_esgoto_resid
        sql.Parameters.Add("@valor_esgoto_comercial", SqlDbType.Decimal).Value = valor_esgoto_comercial
        sql.Parameters.Add("@valor_esgoto_industrial", SqlDbType.Decimal).Value = valor_esgoto_industrial
        sql.Parameters.Add("@valor_esgoto_outros", SqlDbType.Decimal).Value = valor_esgoto_outros

        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            sql.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Pushes every column of the matching row into the form's text boxes as ToString text, so the
    ''' decimals appear in the format of the running culture.
    ''' </summary>
    Public Sub Carregar(exercicio As Integer, qtd_minima As Integer, qtd_maxima As Integer)
        ' Clearing first means a failed lookup leaves an empty form instead of the previous band.
        ' The query matches on year, minimum and maximum, and when no row matches, Rows(0) throws.
        limpar()
        Dim obj_dataset As New DataSet
        Dim obj_da As New SqlDataAdapter("Select * from tb_cadexcesso_agua where exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima", conn)
        obj_da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        obj_da.SelectCommand.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
        obj_da.SelectCommand.Parameters.Add("@qtd_maxima", SqlDbType.Int).Value = qtd_maxima
        obj_da.Fill(obj_dataset)
        Dim row As DataRow = obj_dataset.Tables(0).Rows(0)
        FrmCadExcesso_Agua.TxtExercicio.Text = row.Item("exercicio").ToString
        FrmCadExcesso_Agua.TxtQtdMinima.Text = row.Item("qtd_minima").ToString
        FrmCadExcesso_Agua.TxtQtdMaxima.Text = row.Item("qtd_maxima").ToString
        FrmCadExcesso_Agua.TxtValor_agua_resid.Text = row.Item("valor_agua_resid").ToString
        FrmCadExcesso_Agua.TxtValor_agua_comercial.Text = row.Item("valor_agua_comercial").ToString
        FrmCadExcesso_Agua.TxtValor_agua_industrial.Text = row.Item("valor_agua_industrial").ToString
        FrmCadExcesso_Agua.TxtValor_agua_outros.Text = row.Item("valor_agua_outros").ToString
        FrmCadExcesso_Agua.TxtValor_esgoto_resid.Text = row.Item("valor_esgoto_resid").ToString
        FrmCadExcesso_Agua.TxtValor_esgoto_comercial.Text = row.Item("valor_esgoto_comercial").ToString
        FrmCadExcesso_Agua.TxtValor_esgoto_industrial.Text = row.Item("valor_esgoto_industrial").ToString
        FrmCadExcesso_Agua.TxtValor_esgoto_outros.Text = row.Item("valor_esgoto_outros").ToString
    End Sub

    ''' <summary>
    ''' Resets the key boxes to empty and the eight value boxes to 0,00, the zero written with a
    ''' comma as decimal separator.
    ''' </summary>
    Public Sub limpar()
        FrmCadExcesso_Agua.TxtExercicio.Text = ""
        FrmCadExcesso_Agua.TxtQtdMinima.Text = ""
        FrmCadExcesso_Agua.TxtQtdMaxima.Text = ""
        FrmCadExcesso_Agua.TxtValor_agua_resid.Text = "0,00"
        FrmCadExcesso_Agua.TxtValor_agua_comercial.Text = "0,00"
        FrmCadExcesso_Agua.TxtValor_agua_industrial.Text = "0,00"
        FrmCadExcesso_Agua.TxtValor_agua_outros.Text = "0,00"
        FrmCadExcesso_Agua.TxtValor_esgoto_resid.Text = "0,00"
        FrmCadExcesso_Agua.TxtValor_esgoto_comercial.Text = "0,00"
        FrmCadExcesso_Agua.TxtValor_esgoto_industrial.Text = "0,00"
        FrmCadExcesso_Agua.TxtValor_esgoto_outros.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Binds the grid to all bands when parametro is empty, or otherwise to the bands of one year,
    ''' both sorted by year then minimum.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String)
        Dim sql As String
        Try
            Dim obj_dataset As New DataSet
            If parametro = "" Then
                sql = "SELECT * FROM tb_cadexcesso_agua ORDER BY exercicio,qtd_minima"
            Else
                sql = "SELECT * FROM tb_cadexcesso_agua WHERE exercicio = @exercicio ORDER BY exercicio,qtd_minima"
            End If
            Dim obj_cmd_sql As New SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' The parameter exists only in the filtered query, so it is added only then. The
                ' text in parametro is assigned to an Int parameter and converted when the command
                ' runs, so "2021" becomes 2021.
                If parametro <> "" Then obj_cmd_sql.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro
                Dim obj_da As New SqlDataAdapter(obj_cmd_sql)
                obj_dataset.EnforceConstraints = False
                obj_da.Fill(obj_dataset)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' Any other failure is shown in a message box and execution goes on to the binding
                ' below. If no table was filled, Tables(0) throws there and the outer handler ends
                ' the method without a message.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                obj_cmd_sql.Dispose()
            End Try
            grid.DataSource = obj_dataset
            ' DataMember takes the filled table's name, so the grid shows that single table.
            grid.DataMember = obj_dataset.Tables(0).ToString
            ' Narrows the first three columns, which by the INSERT's value order hold the year and
            ' the minimum and maximum quantities.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception
        End Try

    End Sub

End Class
