' Maintains the tb_cadminimo_agua table, whose rows are keyed by the pair exercicio and
' quantidade, and shows one row at a time in the text boxes of Arrecadacao.FrmCadMinimo_Agua. The
' four Move methods find a key by ordering rows on exercicio, then quantidade. Each passes that
' key to Carregar, which reads the whole row again and fills the form. limpar runs first, so a
' move that finds nothing leaves the form blank. Gravar inserts or updates a row depending on
' whether its key already exists. Every method uses the connection conn, opening it when it is
' closed and closing it afterwards.
Imports System.Data.SqlClient
Public Class dbCadMinimo_Agua

    ''' <summary>
    ''' Loads every row in key order and shows the first. On an empty table Rows(0) throws
    ''' IndexOutOfRangeException, and the Catch rethrows it to the caller after limpar has already
    ''' blanked the form.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim oDs As New DataSet
            Dim adpt As New System.Data.SqlClient.SqlDataAdapter("Select * from tb_cadminimo_agua order by exercicio,quantidade", conn)
            adpt.Fill(oDs)
            Dim linha As DataRow = oDs.Tables(0).Rows(0)
            ' The key values are passed as strings and converted to Integer for Carregar's
            ' parameters. Carregar queries the row again rather than reusing linha.
            Carregar(linha("exercicio").ToString, linha("quantidade").ToString)
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Finds the key that follows (exercicio, quantidade) in year-then-quantity order: either a
    ''' later year, or the same year with a larger quantidade. With rows (2023,10), (2023,20) and
    ''' (2024,5), starting from (2023,20) gives (2024,5), and starting from (2023,10) gives
    ''' (2023,20).
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As Integer, ByVal quantidade As Integer)
        Try
            limpar()
            Dim oDs As New DataSet
            Dim adpt As New System.Data.SqlClient.SqlDataAdapter("Select top 1 * from tb_cadminimo_agua where exercicio > @exercicio or (exercicio = @exercicio and quantidade > @quantidade) Order by exercicio,quantidade", conn)
            adpt.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            adpt.SelectCommand.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
            adpt.Fill(oDs)
            ' Past the last row the result is empty, so Rows(0) throws IndexOutOfRangeException.
            ' The Catch ends the method quietly, leaving the form as limpar set it. Other
            ' exceptions still reach the caller.
            Dim linha As DataRow = oDs.Tables(0).Rows(0)
            Carregar(linha("exercicio").ToString, linha("quantidade").ToString)
        Catch ex As IndexOutOfRangeException
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of moveproximo: it looks for a smaller year, or the same year with a smaller
    ''' quantidade. The descending order makes TOP 1 pick the nearest key, so from (2024,5) in the
    ''' rows above it returns (2023,20). Before the first row the form is left cleared.
    ''' </summary>
    Public Sub moveanterior(ByVal exercicio As Integer, ByVal quantidade As Integer)
        Try
            limpar()
            Dim oDs As New DataSet
            Dim adpt As New System.Data.SqlClient.SqlDataAdapter("Select top 1 * from tb_cadminimo_agua where exercicio < @exercicio or (exercicio = @exercicio and quantidade < @quantidade) Order by exercicio desc,quantidade desc", conn)
            adpt.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            adpt.SelectCommand.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
            adpt.Fill(oDs)
            Dim linha As DataRow = oDs.Tables(0).Rows(0)
            Carregar(linha("exercicio").ToString, linha("quantidade").ToString)
        Catch ex As IndexOutOfRangeException
        End Try
    End Sub

    ''' <summary>
    ''' Same as MovePrimeiro but with descending order, so Rows(0) holds the largest key.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            limpar()
            Dim oDs As New DataSet
            Dim adpt As New System.Data.SqlClient.SqlDataAdapter("Select * from tb_cadminimo_agua order by exercicio desc,quantidade desc", conn)
            adpt.Fill(oDs)
            Dim linha As DataRow = oDs.Tables(0).Rows(0)
            Carregar(linha("exercicio").ToString, linha("quantidade").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows have this key: 0 means the key is free, and 1 or more means it exists.
    ''' The key values are written into the SQL text as integers.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, quantidade As Integer)

        Dim cmd As SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadminimo_agua WHERE exercicio = " & exercicio & " and quantidade = " & quantidade
        cmd.Connection = conn

        Dim obj As Integer
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            obj = cmd.ExecuteScalar()
        Finally
            ' The Finally closes conn even if it was already open when the method began, so
            ' callers cannot count on it staying open.
            conn.Close()
        End Try

        Return obj

    End Function

    ''' <summary>
    ''' Removes every row with this key. A key that is not present simply deletes nothing.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, quantidade As Integer)
        Dim cmd As SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_cadminimo_agua WHERE exercicio = " & exercicio & " and quantidade = " & quantidade
        cmd.Connection = conn
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Saves one row as an upsert: a count on the key decides between INSERT and UPDATE, and both
    ''' statements take the same ten Decimal parameters. One SqlCommand object runs the count query
    ''' and then the write; this works because the count query has no parameters.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal quantidade As Integer, _
                      ByVal valor_agua_resid As Decimal, ByVal valor_agua_comercial As Decimal, ByVal valor_agua_industrial As Decimal, ByVal valor_agua_outros As Decimal, _
                      ByVal valor_esgoto_resid As Decimal, ByVal valor_esgoto_comercial As Decimal, ByVal valor_esgoto_industrial As Decimal, ByVal valor_esgoto_outros As Decimal, _
                      ByVal valor_hidrometro As Decimal, ByVal valor_expediente As Decimal)
        Dim Contador As Integer

        Dim cmd As SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadminimo_agua WHERE exercicio = " & exercicio & " and quantidade = " & quantidade
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        Contador = cmd.ExecuteScalar()
        conn.Close()

        ' The INSERT names no columns, so its twelve values must follow the table's column order:
        ' the key first, then the water, sewage, hidrometro and expediente amounts.
        If Contador = 0 Then
            cmd.CommandText = "INSERT INTO tb_cadminimo_agua VALUES (@exercicio,@quantidade,@valor_agua_resid,@valor_agua_comercial,@valor_agua_industrial, @valor_agua_outros, " & _
                              "@valor_esgoto_resid,@valor_esgoto_comercial,@valor_esgoto_industrial, @valor_esgoto_outros, @valor_hidrometro,@valor_expediente)"
            ' Only the INSERT needs the key as parameters; the UPDATE writes the key into its
            ' WHERE text.
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade

        Else
            cmd.CommandText = "UPDATE tb_cadminimo_agua " & _
                              "SET valor_agua_resid =@valor_agua_resid, valor_agua_comercial =@valor_agua_comercial, valor_agua_industrial =@valor_agua_industrial, " & _
                              "valor_agua_outros = @valor_agua_outros, valor_esgoto_resid =@valor_esgoto_resid, valor_esgoto_comercial =@valor_esgoto_comercial, " & _
                              "valor_esgoto_industrial =@valor_esgoto_industrial, valor_esgoto_outros = @valor_esgoto_outros, " & _
                              "valor_hidrometro =@valor_hidrometro, valor_expediente =@valor_expediente WHERE exercicio = " & exercicio & " and quantidade = " & quantidade
        End If
        ' These are added after the branch so both statements receive them. Their names must match
        ' the placeholders in whichever command text was chosen.
        cmd.Parameters.Add("@valor_agua_resid", SqlDbType.Decimal).Value = valor_agua_resid
        cmd.Parameters.Add("@valor_agua_comercial", SqlDbType.Decimal).Value = valor_agua_comercial
        cmd.Parameters.Add("@valor_agua_industrial", SqlDbType.Decimal).Value = valor_agua_industrial
        cmd.Parameters.Add("@valor_agua_outros", SqlDbType.Decimal).Value = valor_agua_outros
        cmd.Parameters.Add("@valor_esgoto_resid", SqlDbType.Decimal).Value = valor_esgoto_resid
        cmd.Parameters.Add("@valor_esgoto_comercial", SqlDbType.Decimal).Value = valor_esgoto_comercial
        cmd.Parameters.Add("@valor_esgoto_industrial", SqlDbType.Decimal).Value = valor_esgoto_industrial
        cmd.Parameters.Add("@valor_esgoto_outros", SqlDbType.Decimal).Value = valor_esgoto_outros
        cmd.Parameters.Add("@valor_hidrometro", SqlDbType.Decimal).Value = valor_hidrometro
        cmd.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente

        Try
            If conn.State = ConnectionState.Closed Then conn.Open()

            cmd.ExecuteNonQuery()

        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the row for this key and copies each column into its matching text box through
    ''' ToString, so the amounts appear in the current culture's number format. If the key is not
    ''' found, Rows(0) throws IndexOutOfRangeException, which the Move methods either swallow or
    ''' rethrow as described above.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal quantidade As Integer)
        limpar()
        Dim oDs As New DataSet
        Dim adpt As New System.Data.SqlClient.SqlDataAdapter("Select * from tb_cadminimo_agua where exercicio = @exercicio and quantidade = @quantidade", conn)
        adpt.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        adpt.SelectCommand.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade

        adpt.Fill(oDs)
        Dim linha As DataRow = oDs.Tables(0).Rows(0)

        Arrecadacao.FrmCadMinimo_Agua.TxtExercicio.Text = linha("exercicio").ToString
        Arrecadacao.FrmCadMinimo_Agua.TxtQuantidade.Text = linha("quantidade").ToString

        Arrecadacao.FrmCadMinimo_Agua.TxtValor_agua_resid.Text = linha("valor_agua_resid").ToString
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_agua_comercial.Text = linha("valor_agua_comercial").ToString
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_agua_industrial.Text = linha("valor_agua_industrial").ToString
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_agua_outros.Text = linha("valor_agua_outros").ToString

        Arrecadacao.FrmCadMinimo_Agua.TxtValor_esgoto_resid.Text = linha("valor_esgoto_resid").ToString
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_esgoto_comercial.Text = linha("valor_esgoto_comercial").ToString
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_esgoto_industrial.Text = linha("valor_esgoto_industrial").ToString
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_esgoto_outros.Text = linha("valor_esgoto_outros").ToString

        Arrecadacao.FrmCadMinimo_Agua.TxtValor_hidrometro.Text = linha("valor_hidrometro").ToString
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_expediente.Text = linha("valor_expediente").ToString

    End Sub
    ''' <summary>
    ''' Blanks both key boxes and resets each amount box to the text 0,00, which uses a comma as the
    ''' decimal separator.
    ''' </summary>
    Public Sub limpar()
        Arrecadacao.FrmCadMinimo_Agua.TxtExercicio.Text = ""
        Arrecadacao.FrmCadMinimo_Agua.TxtQuantidade.Text = ""
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_agua_resid.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_agua_comercial.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_agua_industrial.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_agua_outros.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_esgoto_resid.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_esgoto_comercial.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_esgoto_industrial.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_esgoto_outros.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_hidrometro.Text = "0,00"
        Arrecadacao.FrmCadMinimo_Agua.TxtValor_expediente.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Binds the grid to every row when parametro is empty, or only to the rows for the year given
    ''' in parametro. Both cases use key order.
    ''' </summary>
    Public Sub AlimentaGrid(grid As System.Windows.Forms.DataGridView, parametro As String)
        Try
            Dim oDs As New DataSet
            Dim StrSQL As String

            If parametro = "" Then
                StrSQL = "SELECT * FROM tb_cadminimo_agua ORDER BY exercicio,quantidade"
            Else
                StrSQL = "SELECT * FROM tb_cadminimo_agua WHERE exercicio = @exercicio ORDER BY exercicio,quantidade"
            End If

            Dim cmd As New System.Data.SqlClient.SqlCommand(StrSQL, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    ' parametro is a string assigned to an Int parameter and is converted only
                    ' when the command runs. Non-numeric text therefore fails during Fill and
                    ' lands in the generic Catch, which shows the message box.
                    cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro
                End If

                Dim ad As New SqlDataAdapter(cmd)
                ' Constraint checks on the dataset are switched off before it is filled.
                oDs.EnforceConstraints = False
                ad.Fill(oDs)

            Catch oExcept As System.Data.OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & oExcept.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            ' If Fill failed above, oDs has no table, so Tables(0) on the next line throws. The
            ' outer Catch then leaves the method with the grid bound to the empty dataset.
            grid.DataSource = oDs
            ' DataTable.ToString returns the table name that Fill assigned.
            grid.DataMember = oDs.Tables(0).ToString

            ' Sets the first three columns to 50 pixels wide; going by the INSERT order, these are
            ' exercicio, quantidade and valor_agua_resid.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50

        Catch ex As Exception

        End Try

    End Sub


End Class
