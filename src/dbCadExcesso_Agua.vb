Option Explicit On
Imports System.Data.SqlClient

''' <summary>
''' Moves a tariff form through the rows of tb_cadexcesso_agua in exercicio, then qtd_minima, order,
''' and also saves, deletes and lists those rows. Each navigation method finds the key of the target
''' row and passes exercicio, qtd_minima and qtd_maxima to Carregar. Carregar reads that row again
''' and writes every column into the text boxes of FrmCadExcesso_Agua. limpar resets those boxes
''' first, so a failed lookup leaves a blank form. Every method shares conn: commands open it only
''' when it is closed and close it after running, so each call leaves it closed. Gravar counts rows
''' that match the full three-part key to choose between INSERT and UPDATE.
''' </summary>
Public Class dbCadExcesso_Agua


    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim ds As New DataSet
            ' Reads the whole table only to take its first row in (exercicio, qtd_minima) order.
            ' On an empty table Rows(0) throws, the exception is rethrown and the form stays
            ' cleared.
            Dim da = New SqlDataAdapter("Select * from tb_cadexcesso_agua order by exercicio,qtd_minima", conn)
            da.Fill(ds)
            Dim myrow As DataRow = ds.Tables(0).Rows(0)
            Carregar(CInt(myrow("exercicio").ToString()), CInt(myrow("qtd_minima").ToString()), CInt(myrow("qtd_maxima").ToString()))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub moveproximo(ByVal exercicio As Integer, ByVal qtd_minima As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            ' The next row is the one with a later exercicio, or with the same exercicio and a
            ' larger qtd_minima. Example: with rows (2020, 10), (2020, 20) and (2021, 0), starting
            ' from (2020, 10) picks (2020, 20), and starting from (2020, 20) picks (2021, 0).
            Dim da = New SqlDataAdapter("Select top 1 * from tb_cadexcesso_agua where exercicio > @exercicio or (exercicio = @exercicio and qtd_minima > @qtd_minima) Order by exercicio,qtd_minima", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
            da.Fill(ds)
            ' Past the last row the result is empty and Rows(0) throws. The empty Catch then
            ' leaves the form as limpar cleared it, and no error reaches the caller.
            Dim myrow As DataRow = ds.Tables(0).Rows(0)
            Carregar(CInt(myrow("exercicio").ToString()), CInt(myrow("qtd_minima").ToString()), CInt(myrow("qtd_maxima").ToString()))
        Catch ex As IndexOutOfRangeException
        End Try
    End Sub

    Public Sub moveanterior(ByVal exercicio As Integer, ByVal qtd_minima As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            ' Mirrors moveproximo: the filter keeps only rows before the current key, and the
            ' descending sort puts the nearest one first. Starting from (2021, 0) it lands on
            ' (2020, 20).
            Dim da = New SqlDataAdapter("Select top 1 * from tb_cadexcesso_agua where exercicio < @exercicio or (exercicio = @exercicio and qtd_minima < @qtd_minima) Order by exercicio desc,qtd_minima desc", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
            da.Fill(ds)
            ' Before the first row the same empty result is swallowed, so the form stays blank.
            Dim myrow As DataRow = ds.Tables(0).Rows(0)
            Carregar(CInt(myrow("exercicio").ToString()), CInt(myrow("qtd_minima").ToString()), CInt(myrow("qtd_maxima").ToString()))
        Catch ex As IndexOutOfRangeException
        End Try
    End Sub

    Public Sub MoveUltimo()
        Try
            limpar()
            Dim ds As New DataSet
            ' The descending sort makes Rows(0) the row with the largest exercicio and, within
            ' that year, the largest qtd_minima.
            Dim da = New SqlDataAdapter("Select * from tb_cadexcesso_agua order by exercicio desc,qtd_minima desc", conn)
            da.Fill(ds)
            Dim myrow As DataRow = ds.Tables(0).Rows(0)
            Carregar(CInt(myrow("exercicio").ToString()), CInt(myrow("qtd_minima").ToString()), CInt(myrow("qtd_maxima").ToString()))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows that match all three key columns, boxed as Object. Zero means the
    ''' band is not stored yet.
    ''' </summary>
    Public Function VerificaChave(exercicio As Integer, qtd_minima As Integer, qtd_maxima As Integer) As Object
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadexcesso_agua WHERE exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
        cmd.Parameters.Add("@qtd_maxima", SqlDbType.Int).Value = qtd_maxima

        cmd.Connection = conn
        ' Opens the connection only when it is closed. The Close after ExecuteScalar always runs,
        ' so conn is closed when this returns.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim exists As Integer = CInt(cmd.ExecuteScalar())
        conn.Close()

        Return exists
    End Function

    Public Sub DeletaRegistro(exercicio As Integer, qtd_minima As Integer, qtd_maxima As Integer)
        Dim cmdGravar As New SqlCommand("", conn)
        ' Deletes by all three key columns. A row whose qtd_maxima differs from the value passed
        ' is left in place, and nothing is raised when no row matches.
        cmdGravar.CommandText = "delete from tb_cadexcesso_agua WHERE exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima"
        cmdGravar.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmdGravar.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
        cmdGravar.Parameters.Add("@qtd_maxima", SqlDbType.Int).Value = qtd_maxima
        cmdGravar.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmdGravar.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Gravar(exercicio As Integer, qtd_minima As Integer, qtd_maxima As Integer, valor_agua_resid As Decimal, valor_agua_comercial As Decimal, valor_agua_industrial As Decimal, valor_agua_outros As Decimal,
                      valor_esgoto_resid As Decimal, valor_esgoto_comercial As Decimal, valor_esgoto_industrial As Decimal, valor_esgoto_outros As Decimal)

        'Antes de gravar, verifica se ja existe registro
        Dim cmd As New SqlCommand("", conn)
        ' Runs the same count as VerificaChave. The command keeps its three key parameters
        ' afterwards, and both the INSERT and the UPDATE below reuse them.
        cmd.CommandText = "Select count(*) from tb_cadexcesso_agua WHERE exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
        cmd.Parameters.Add("@qtd_maxima", SqlDbType.Int).Value = qtd_maxima
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' Any non-zero count takes the UPDATE branch; only zero leads to INSERT.
        Dim existe As Integer = CInt(cmd.ExecuteScalar())
        conn.Close()


        'Prepara para UPDATE ou INSERT 
        If existe = 0 Then
            'Cria INSERT
            cmd.CommandText = "INSERT INTO tb_cadexcesso_agua VALUES ( @exercicio, @qtd_minima, @qtd_maxima, @valor_agua_resid, @valor_agua_comercial, @valor_agua_industrial, @valor_agua_outros, @valor_esgoto_resid, @valor_esgoto_comercial, @valor_esgoto_industrial, @valor_esgoto_outros )"
        Else
            'Cria UPDATE
            cmd.CommandText = "UPDATE tb_cadexcesso_agua SET " &
                              "valor_agua_resid =@valor_agua_resid, " &
                              "valor_agua_comercial =@valor_agua_comercial, " &
                              "valor_agua_industrial =@valor_agua_industrial, " &
                              "valor_agua_outros = @valor_agua_outros, " &
                              "valor_esgoto_resid =@valor_esgoto_resid, " &
                              "valor_esgoto_comercial =@valor_esgoto_comercial, " &
                              "valor_esgoto_industrial =@valor_esgoto_industrial, " &
                              "valor_esgoto_outros = @valor_esgoto_outros " &
                              "WHERE exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima"
        End If


        ' The value parameters are added after CommandText is chosen. Both statements use the same
        ' eleven names, so one parameter set serves either branch. The INSERT lists no columns, so
        ' its value order must follow the table's column order.
        cmd.Parameters.Add("@valor_agua_resid", SqlDbType.Decimal).Value = valor_agua_resid
        cmd.Parameters.Add("@valor_agua_comercial", SqlDbType.Decimal).Value = valor_agua_comercial
        cmd.Parameters.Add("@valor_agua_industrial", SqlDbType.Decimal).Value = valor_agua_industrial
        cmd.Parameters.Add("@valor_agua_outros", SqlDbType.Decimal).Value = valor_agua_outros
        cmd.Parameters.Add("@valor_esgoto_resid", SqlDbType.Decimal).Value = valor_esgoto_resid
        cmd.Parameters.Add("@valor_esgoto_comercial", SqlDbType.Decimal).Value = valor_esgoto_comercial
        cmd.Parameters.Add("@valor_esgoto_industrial", SqlDbType.Decimal).Value = valor_esgoto_industrial
        cmd.Parameters.Add("@valor_esgoto_outros", SqlDbType.Decimal).Value = valor_esgoto_outros

        ' Reopens the connection that was closed after the count; it is closed again once the
        ' write has run.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try


    End Sub

    Public Sub Carregar(exercicio As Integer, qtd_minima As Integer, qtd_maxima As Integer)
        limpar()
        Dim ds As New DataSet
        ' Finds the row by exercicio, qtd_minima and qtd_maxima. If no row matches, Rows(0) throws to the
        ' caller, and the form keeps the values limpar set.
        Dim da = New SqlDataAdapter("Select * from tb_cadexcesso_agua where exercicio = @exercicio and qtd_minima = @qtd_minima and qtd_maxima = @qtd_maxima", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@qtd_minima", SqlDbType.Int).Value = qtd_minima
        da.SelectCommand.Parameters.Add("@qtd_maxima", SqlDbType.Int).Value = qtd_maxima
        da.Fill(ds)
        Dim myrow As DataRow = ds.Tables(0).Rows(0)
        ' Every column is written with ToString, so numbers appear in the current culture's format
        ' and a DBNull becomes an empty box.
        FrmCadExcesso_Agua.TxtExercicio.Text = myrow("exercicio").ToString()
        FrmCadExcesso_Agua.TxtQtdMinima.Text = myrow("qtd_minima").ToString()
        FrmCadExcesso_Agua.TxtQtdMaxima.Text = myrow("qtd_maxima").ToString()
        FrmCadExcesso_Agua.TxtValor_agua_resid.Text = myrow("valor_agua_resid").ToString()
        FrmCadExcesso_Agua.TxtValor_agua_comercial.Text = myrow("valor_agua_comercial").ToString()
        FrmCadExcesso_Agua.TxtValor_agua_industrial.Text = myrow("valor_agua_industrial").ToString()
        FrmCadExcesso_Agua.TxtValor_agua_outros.Text = myrow("valor_agua_outros").ToString()
        FrmCadExcesso_Agua.TxtValor_esgoto_resid.Text = myrow("valor_esgoto_resid").ToString()
        FrmCadExcesso_Agua.TxtValor_esgoto_comercial.Text = myrow("valor_esgoto_comercial").ToString()
        FrmCadExcesso_Agua.TxtValor_esgoto_industrial.Text = myrow("valor_esgoto_industrial").ToString()
        FrmCadExcesso_Agua.TxtValor_esgoto_outros.Text = myrow("valor_esgoto_outros").ToString()

    End Sub

    ''' <summary>
    ''' Empties the three key boxes and sets the eight rate boxes to a zero written with a comma as
    ''' decimal separator. Every navigation and every load calls this first.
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

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)

        Try
            Dim ds As New DataSet
            Dim sql As String

            ' An empty parametro lists every row; any other value lists only that exercicio. Both
            ' queries sort in navigation order.
            If parametro = "" Then
                sql = "SELECT * FROM tb_cadexcesso_agua ORDER BY exercicio,qtd_minima"
            Else
                sql = "SELECT * FROM tb_cadexcesso_agua WHERE exercicio = @exercicio ORDER BY exercicio,qtd_minima"
            End If

            Dim Cmd = New SqlCommand(sql, conn)

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    ' The string goes into an Int parameter, so a non-numeric value fails when
                    ' Fill runs. The general Catch below then shows that message in a message box.
                    Cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro
                End If
                Dim da As New SqlDataAdapter(Cmd)
                ' With constraints off, Fill does not enforce keys or constraints on the rows it
                ' loads.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch exc As System.Data.OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & exc.Message)
            Catch goEx As Exception
                MsgBox(goEx.Message)
            Finally
                ' Closes conn and disposes the command whether or not Fill succeeded.
                conn.Close()
                Cmd.Dispose()
            End Try

            ' If Fill failed, ds holds no table and Tables(0) throws here. The outer empty Catch
            ' then leaves the grid as it was.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            'Alimenta o grid
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50

        Catch goEx As Exception
        End Try

    End Sub


End Class
