Imports System.Data.SqlClient


''' <summary>
''' Data access for the water-analysis form. Every method uses the shared connection CadSis.conn and
''' reads or writes FrmAnalise_Agua's controls directly. Records are keyed by the triple exercicio,
''' mes, setor. The sector combo must be bound by AlimentaSetor before Carregar can select a sector.
''' </summary>
Public Class dbAnalise_Agua

    ''' <summary>
    ''' Loads the lowest key in exercicio, mes, setor order. The whole table is fetched and only its
    ''' first row is used. On an empty table Rows(0) throws, and the exception reaches the caller
    ''' after limpar has already blanked the form.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim ds As New DataSet
            Dim DataAdapter1 As New SqlClient.SqlDataAdapter("Select * from tb_analise_agua order by exercicio,mes,setor", CadSis.conn)
            DataAdapter1.Fill(ds)

            ' Only the key is read from this row; Carregar queries the record again by that key to
            ' fill the controls.
            Dim row As DataRow = ds.Tables(0).Rows(0)

            Carregar(CInt(row.Item("exercicio").ToString), CInt(row.Item("mes").ToString), CInt(row.Item("setor").ToString))

        Catch exc As Exception

            Throw exc

        End Try

    End Sub
    ''' <summary>
    ''' Advances to the nearest key after the given one. If none exists, the method returns
    ''' early. The form stays as limpar cleared it and the caller sees no
    ''' error.
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal setor As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            ' Compares the composite key field by field. From (2023, 12, 5), a row (2023, 12, 7)
            ' qualifies through setor > 5, and (2024, 1, 1) qualifies through exercicio > 2023.
            ' Ascending order with top 1 picks (2023, 12, 7).
            Dim dataadapter1 As New SqlClient.SqlDataAdapter("Select top 1 * from tb_analise_agua where exercicio > @exercicio or (exercicio = @exercicio and (mes > @mes or (mes = @mes and setor > @setor))) Order by exercicio,mes,setor", CadSis.conn)
            dataadapter1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dataadapter1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dataadapter1.SelectCommand.Parameters.Add("@setor", SqlDbType.Int).Value = setor
            dataadapter1.Fill(ds)

            If ds.Tables(0).Rows.Count = 0 Then Exit Sub
            Dim row As DataRow = ds.Tables(0).Rows(0)

            Carregar(CInt(row.Item("exercicio").ToString), CInt(row.Item("mes").ToString), CInt(row.Item("setor").ToString))

        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of moveproximo: it steps back to the nearest earlier key. At the first record the
    ''' form stays cleared and no error is raised.
    ''' </summary>
    Public Sub moveanterior(ByVal exercicio As Integer, ByVal mes As Integer, ByVal setor As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            ' Every comparison is reversed and the order is descending, so top 1 is the nearest
            ' predecessor. From (2024, 1, 1) it returns (2023, 12, 7) ahead of (2023, 12, 5).
            Dim dataadapter1 As New SqlClient.SqlDataAdapter("Select top 1 * from tb_analise_agua where exercicio < @exercicio or (exercicio = @exercicio and (mes < @mes or (mes = @mes and setor < @setor))) Order by exercicio desc,mes desc,setor desc", CadSis.conn)
            dataadapter1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dataadapter1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dataadapter1.SelectCommand.Parameters.Add("@setor", SqlDbType.Int).Value = setor
            dataadapter1.Fill(ds)

            If ds.Tables(0).Rows.Count = 0 Then Exit Sub
            Dim row As DataRow = ds.Tables(0).Rows(0)

            Carregar(CInt(row.Item("exercicio").ToString), CInt(row.Item("mes").ToString), CInt(row.Item("setor").ToString))

        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the highest key. As in MovePrimeiro, an empty table sends an exception to the caller
    ''' after the form is cleared.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            limpar()
            Dim ds As New DataSet
            Dim dataadapter1 As New SqlClient.SqlDataAdapter("Select * from tb_analise_agua order by exercicio desc,mes desc,setor desc", CadSis.conn)

            dataadapter1.Fill(ds)

            Dim row As DataRow = ds.Tables(0).Rows(0)

            Carregar(CInt(row.Item("exercicio").ToString), CInt(row.Item("mes").ToString), CInt(row.Item("setor").ToString))

        Catch exc As Exception
            Throw exc
        End Try
    End Sub
    ''' <summary>
    ''' Returns the number of rows holding the given key, so zero means the record does not exist.
    ''' The return type is undeclared, so callers receive an Object that holds the Integer.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal mes As Integer, ByVal setor As Integer)
        Dim cont As Integer
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

        cmd.CommandText = "Select count(*) from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor

        cmd.Connection = CadSis.conn
        ' The shared connection is opened only if it is closed, and it is closed right after the
        ' query, so each method leaves it closed.
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cont = cmd.ExecuteScalar()
        CadSis.conn.Close()


        Return cont
    End Function
    ''' <summary>
    ''' Removes the record with the given key. A key with no row affects nothing and raises no
    ''' error.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal mes As Integer, ByVal setor As Integer)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

        cmd.CommandText = "delete from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Inserts the record when its key is new and otherwise overwrites its seven values, so saving
    ''' the same key twice never adds a second row. The same command object runs the count and then
    ''' the write.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal setor As Integer, ByVal valor1 As String, ByVal valor2 As String, ByVal valor3 As String, ByVal valor4 As String, ByVal valor5 As String, ByVal valor6 As String, ByVal valor7 As String)

        Dim cont As Integer
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)


        cmd.CommandText = "Select count(*) from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor

        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cont = cmd.ExecuteScalar()
        CadSis.conn.Close()

        If cont = 0 Then
            ' The INSERT relies on column position: the table's columns must be exercicio, mes,
            ' setor, then valor1 to valor7, in that order.
            cmd.CommandText = "INSERT INTO tb_Analise_Agua VALUES (@exercicio,@mes,@setor,@valor1,@valor2,@valor3,@valor4,@valor5,@valor6,@valor7)"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@setor", SqlDbType.Int).Value = setor
        Else
            ' The UPDATE carries the key in its WHERE text, so only the INSERT branch needs the
            ' three key parameters.
            cmd.CommandText = "UPDATE tb_Analise_Agua SET valor1=@valor1,valor2 = @valor2,valor3 = @valor3,valor4 = @valor4,valor5 = @valor5,valor6 = @valor6,valor7 = @valor7 WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & setor
        End If
        ' The value parameters are added after the branch because both statements use them. Each
        ' is declared VarChar of length 30.
        cmd.Parameters.Add("@valor1", SqlDbType.VarChar, 30).Value = valor1
        cmd.Parameters.Add("@valor2", SqlDbType.VarChar, 30).Value = valor2
        cmd.Parameters.Add("@valor3", SqlDbType.VarChar, 30).Value = valor3
        cmd.Parameters.Add("@valor4", SqlDbType.VarChar, 30).Value = valor4
        cmd.Parameters.Add("@valor5", SqlDbType.VarChar, 30).Value = valor5
        cmd.Parameters.Add("@valor6", SqlDbType.VarChar, 30).Value = valor6
        cmd.Parameters.Add("@valor7", SqlDbType.VarChar, 30).Value = valor7
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()

    End Sub
    ''' <summary>
    ''' Writes the same seven values for every sector listed in tb_setor_agua, inserting or updating
    ''' each one as Gravar does. The setor argument is not used; each sector comes from a row's
    ''' codigo.
    ''' </summary>
    Public Sub GravarTodos(ByVal exercicio As Integer, ByVal mes As Integer, ByVal setor As Integer, ByVal valor1 As String, ByVal valor2 As String, ByVal valor3 As String, ByVal valor4 As String, ByVal valor5 As String, ByVal valor6 As String, ByVal valor7 As String)

        Dim cont As Integer
        Dim ds2 As New DataSet
        ' Fill opens a closed connection itself and closes it again afterwards, so no explicit
        ' Open is needed here.
        Dim dataadapter2 As New SqlClient.SqlDataAdapter("Select codigo from tb_setor_agua order by codigo", CadSis.conn)
        dataadapter2.Fill(ds2)
        For Each row1 As DataRow In ds2.Tables(0).Rows

            ' A new command for each sector starts with an empty parameter collection. Reusing one
            ' command would add @valor1 and the others a second time.
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "Select count(*) from tb_Analise_Agua WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & row1("codigo").ToString

            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cont = cmd.ExecuteScalar()
            CadSis.conn.Close()

            If cont = 0 Then
                cmd.CommandText = "INSERT INTO tb_Analise_Agua VALUES (@exercicio,@mes,@setor,@valor1,@valor2,@valor3,@valor4,@valor5,@valor6,@valor7)"
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                ' codigo is passed as text into an Int parameter and is converted when the command
                ' runs, so it must hold a whole number.
                cmd.Parameters.Add("@setor", SqlDbType.Int).Value = row1("codigo").ToString
            Else
                cmd.CommandText = "UPDATE tb_Analise_Agua SET valor1=@valor1,valor2 = @valor2,valor3 = @valor3,valor4 = @valor4,valor5 = @valor5,valor6 = @valor6,valor7 = @valor7 WHERE exercicio = " & exercicio & " and mes = " & mes & " and setor = " & row1("codigo").ToString
            End If
            cmd.Parameters.Add("@valor1", SqlDbType.VarChar, 30).Value = valor1
            cmd.Parameters.Add("@valor2", SqlDbType.VarChar, 30).Value = valor2
            cmd.Parameters.Add("@valor3", SqlDbType.VarChar, 30).Value = valor3
            cmd.Parameters.Add("@valor4", SqlDbType.VarChar, 30).Value = valor4
            cmd.Parameters.Add("@valor5", SqlDbType.VarChar, 30).Value = valor5
            cmd.Parameters.Add("@valor6", SqlDbType.VarChar, 30).Value = valor6
            cmd.Parameters.Add("@valor7", SqlDbType.VarChar, 30).Value = valor7
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cmd.ExecuteNonQuery()
            CadSis.conn.Close()
            cont = 0
            cmd = Nothing

        Next
    End Sub
    ''' <summary>
    ''' Returns how many sectors exist, which is also how many records one GravarTodos call writes
    ''' for a month.
    ''' </summary>
    Public Function ContarSetor()
        Dim cont As Integer
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

        cmd.CommandText = "Select count(*) from tb_setor_agua"

        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cont = cmd.ExecuteScalar()
        CadSis.conn.Close()

        Return cont
    End Function
    ''' <summary>
    ''' Clears the form, then fills its controls from the record with the given key. A key with no
    ''' row makes Rows(0) throw; the exception reaches the caller and the form is left blank.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal setor As Integer)
        limpar()
        Dim ds As New DataSet
        Dim dataadapter1 As New SqlClient.SqlDataAdapter("Select * from tb_Analise_Agua where exercicio = @exercicio and mes = @mes and setor = @setor", CadSis.conn)
        dataadapter1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        dataadapter1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        dataadapter1.SelectCommand.Parameters.Add("@setor", SqlDbType.Int).Value = setor
        dataadapter1.Fill(ds)

        Dim row As DataRow = ds.Tables(0).Rows(0)

        FrmAnalise_Agua.TxtExercicio.Text = row.Item("exercicio").ToString
        FrmAnalise_Agua.TxtMes.Text = row.Item("mes").ToString
        ' The sector is chosen by value, matched against the codigo column that AlimentaSetor
        ' binds. Without that binding no item can be selected.
        FrmAnalise_Agua.CmbSetor.SelectedValue = row.Item("setor")
        FrmAnalise_Agua.TxtValor1.Text = row.Item("valor1").ToString
        FrmAnalise_Agua.TxtValor2.Text = row.Item("valor2").ToString
        FrmAnalise_Agua.TxtValor3.Text = row.Item("valor3").ToString
        FrmAnalise_Agua.TxtValor4.Text = row.Item("valor4").ToString
        FrmAnalise_Agua.TxtValor5.Text = row.Item("valor5").ToString
        FrmAnalise_Agua.TxtValor6.Text = row.Item("valor6").ToString
        FrmAnalise_Agua.TxtValor7.Text = row.Item("valor7").ToString

    End Sub
    ''' <summary>
    ''' Blanks every field of the form. Each move method and Carregar call it first, so a failed
    ''' load never leaves the previous record's values on screen.
    ''' </summary>
    Public Sub limpar()
        FrmAnalise_Agua.TxtExercicio.Text = ""
        ' An index of -1 leaves the sector combo with no selection, rather than showing its first
        ' item.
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
    ''' Binds the grid to all records in key order, or only to one year's records when parametro
    ''' holds a year. An empty string means no filter.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String)
        Try

            Dim ds As New DataSet
            Dim query As String
            If parametro = "" Then
                query = "SELECT * FROM tb_Analise_Agua ORDER BY exercicio,mes,setor"
            Else
                query = "SELECT * FROM tb_Analise_Agua WHERE exercicio = @exercicio ORDER BY  exercicio,mes,setor"
            End If
            Dim comando As New SqlClient.SqlCommand(query, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                ' The year text is bound to an Int parameter, so parametro must hold a whole
                ' number such as "2023".
                If parametro <> "" Then
                    If parametro Then
                        comando.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro
                    End If
                End If
                Dim DataAdapter = New SqlClient.SqlDataAdapter(comando)
                ds.EnforceConstraints = False
                DataAdapter.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch err As Exception
                ' After a failed fill the DataSet has no table, so Tables(0) below throws and the
                ' outer catch ends the method with the grid unchanged.
                MsgBox(err.Message)
            Finally
                ' The Finally closes the shared connection even when it was already open on entry,
                ' and disposes the command.
                CadSis.conn.Close()
                comando.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Given the INSERT's column order, the first three columns are exercicio, mes and
            ' setor; each gets a fixed width of 50.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Binds the sector combo so it shows "codigo - descricao" and stores codigo as its value. It
    ''' must run before Carregar. On any error the catch leaves the combo unbound.
    ''' </summary>
    Public Sub AlimentaSetor()
        Try

            ' Both columns are cast to varchar so that + joins text and does not add numbers. A
            ' cast to varchar with no size uses the default length of 30, so a longer descricao is
            ' cut to 30 characters.
            Dim dataadapter As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_setor_agua order by codigo", CadSis.conn)

            Dim ds As New DataSet()
            dataadapter.Fill(ds)
            FrmAnalise_Agua.CmbSetor.DataSource = ds.Tables(0).DefaultView
            FrmAnalise_Agua.CmbSetor.DisplayMember = "coluna12"
            FrmAnalise_Agua.CmbSetor.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
