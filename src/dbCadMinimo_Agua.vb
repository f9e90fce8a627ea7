''' <summary>
''' Data access for tb_cadminimo_agua rows keyed by the pair exercicio and quantidade. Every method
''' opens the shared CadSis.conn when it is needed and closes it afterward, and the navigation
''' methods write their result straight into the default FrmCadMinimo_Agua instance through
''' Carregar.
''' </summary>
Public Class dbCadMinimo_Agua

  ''' <summary>
  ''' Loads the row with the lowest exercicio and, within that exercicio, the lowest quantidade. The
  ''' whole table is read in key order, only the first row's key is kept, and Carregar then re-reads
  ''' that row by key to fill the form. On an empty table Rows(0) throws, and the error is rethrown
  ''' to the caller after limpar has already cleared the form.
  ''' </summary>
  Public Sub MovePrimeiro()
    Try
      limpar()
      Dim ds As New DataSet
      Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadminimo_agua order by exercicio,quantidade", CadSis.conn)
      da.Fill(ds)
      Dim dr As DataRow = ds.Tables(0).Rows(0)
      Carregar(CInt(dr.Item("exercicio").ToString), CInt(dr.Item("quantidade").ToString))
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Steps to the next key in (exercicio, quantidade) order. The WHERE clause compares the pair
  ''' lexicographically. With rows (10, 5), (10, 20), (10, 30) and (11, 0), calling it from (10, 20)
  ''' returns (10, 30). Calling it from (10, 30) returns (11, 0), because a larger exercicio wins
  ''' whatever the quantidade.
  ''' </summary>
  Public Sub moveproximo(ByVal exercicio As Integer, ByVal quantidade As Integer)
    Try
      limpar()
      Dim ds As New DataSet
      Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cadminimo_agua where exercicio > @exercicio or (exercicio = @exercicio and quantidade > @quantidade) Order by exercicio,quantidade", CadSis.conn)
      da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
      da.SelectCommand.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
      da.Fill(ds)
      ' When no later row exists the current record is loaded again and stays on screen.
      If ds.Tables(0).Rows.Count = 0 Then
        Carregar(exercicio, quantidade)
        Exit Sub
      End If
      Dim dr As DataRow = ds.Tables(0).Rows(0)
      Carregar(CInt(dr.Item("exercicio").ToString), CInt(dr.Item("quantidade").ToString))
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Works like moveproximo in reverse. A strict less-than on the pair, combined with descending
  ''' order, makes top 1 the immediate predecessor, so from (11, 0) it returns (10, 30).
  ''' </summary>
  Public Sub moveanterior(ByVal exercicio As Integer, ByVal quantidade As Integer)
    Try
      limpar()
      Dim ds As New DataSet
      Dim da As New SqlClient.SqlDataAdapter("Select top 1 * from tb_cadminimo_agua where exercicio < @exercicio or (exercicio = @exercicio and quantidade < @quantidade) Order by exercicio desc,quantidade desc", CadSis.conn)
      da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
      da.SelectCommand.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
      da.Fill(ds)
      ' At the first key the current record is loaded again and stays on screen.
      If ds.Tables(0).Rows.Count = 0 Then
        Carregar(exercicio, quantidade)
        Exit Sub
      End If
      Dim dr As DataRow = ds.Tables(0).Rows(0)
      Carregar(CInt(dr.Item("exercicio").ToString), CInt(dr.Item("quantidade").ToString))
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Works like MovePrimeiro with both sort keys descending, so the first fetched row is the
  ''' highest quantidade of the latest exercicio. An empty table rethrows the error.
  ''' </summary>
  Public Sub MoveUltimo()
    Try
      limpar()
      Dim ds As New DataSet
      Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadminimo_agua order by exercicio desc,quantidade desc", CadSis.conn)
      da.Fill(ds)
      Dim dr As DataRow = ds.Tables(0).Rows(0)
      Carregar(CInt(dr.Item("exercicio").ToString), CInt(dr.Item("quantidade").ToString))
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Returns how many rows have this exact key, so zero means the key is free. The shared
  ''' connection is closed afterward even if it was already open on entry.
  ''' </summary>
  Public Function VerificaChave(ByVal exercicio As Integer, ByVal quantidade As Integer)
    Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
    cmd.CommandText = "Select count(*) from tb_cadminimo_agua WHERE exercicio = " & exercicio & " and quantidade = " & quantidade
    cmd.Connection = CadSis.conn
    If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
    Dim vZero As Integer = CInt(cmd.ExecuteScalar())
    CadSis.conn.Close()
    Return vZero
  End Function

  ''' <summary>
  ''' Removes every row matching the key. A key with no matching row affects nothing and raises no
  ''' error.
  ''' </summary>
  Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal quantidade As Integer)
    Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
    cmd.CommandText = "delete from tb_cadminimo_agua WHERE exercicio = " & exercicio & " and quantidade = " & quantidade
    cmd.Connection = CadSis.conn
    If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
    cmd.ExecuteNonQuery()
    CadSis.conn.Close()
  End Sub

  ''' <summary>
  ''' Inserts or updates one row. A count on the key decides between INSERT and UPDATE, and the same
  ''' SqlCommand is reused for the write, with only its text and parameters changed.
  ''' </summary>
  Public Sub Gravar(ByVal exercicio As Integer, ByVal quantidade As Integer, ByVal valor_agua_resid As Decimal, ByVal valor_agua_comercial As Decimal, ByVal valor_agua_industrial As Decimal, ByVal valor_agua_outros As Decimal, ByVal valor_esgoto_resid As Decimal, ByVal valor_esgoto_comercial As Decimal, ByVal valor_esgoto_industrial As Decimal, ByVal valor_esgoto_outros As Decimal, ByVal valor_hidrometro As Decimal, ByVal valor_expediente As Decimal)
    Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
    cmd.CommandText = "Select count(*) from tb_cadminimo_agua WHERE exercicio = " & exercicio & " and quantidade = " & quantidade
    cmd.Connection = CadSis.conn
    If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
    Dim vZero As Integer = CInt(cmd.ExecuteScalar())
    CadSis.conn.Close()
    ' The INSERT lists no columns, so its twelve values must stay in the table's column order, key
    ' first. Only this branch binds the key parameters, because the UPDATE puts the key in its
    ' WHERE text and never changes it.
    If vZero = 0 Then
      cmd.CommandText = "INSERT INTO tb_cadminimo_agua VALUES (@exercicio,@quantidade,@valor_agua_resid,@valor_agua_comercial,@valor_agua_industrial, @valor_agua_outros, @valor_esgoto_resid,@valor_esgoto_comercial,@valor_esgoto_industrial, @valor_esgoto_outros, @valor_hidrometro,@valor_expediente)"
      cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
      cmd.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
    Else
      cmd.CommandText = "UPDATE tb_cadminimo_agua SET valor_agua_resid =@valor_agua_resid, valor_agua_comercial =@valor_agua_comercial, valor_agua_industrial =@valor_agua_industrial, valor_agua_outros = @valor_agua_outros, valor_esgoto_resid =@valor_esgoto_resid, valor_esgoto_comercial =@valor_esgoto_comercial, valor_esgoto_industrial =@valor_esgoto_industrial, valor_esgoto_outros = @valor_esgoto_outros, valor_hidrometro =@valor_hidrometro, valor_expediente =@valor_expediente WHERE exercicio = " & exercicio & " and quantidade = " & quantidade
    End If
    ' These ten parameters are bound after the branch because both statements reference all of
    ' them.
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

    ' The connection was closed after the count, so it has to be reopened here before the write.
    If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
    cmd.ExecuteNonQuery()
    CadSis.conn.Close()
  End Sub

  ''' <summary>
  ''' Copies one row into the text boxes of FrmCadMinimo_Agua. This method has no Catch, so a
  ''' missing key makes Rows(0) throw to the caller. When the caller is a move method, that
  ''' exception is caught there.
  ''' </summary>
  Public Sub Carregar(ByVal exercicio As Integer, ByVal quantidade As Integer)
    limpar()
    Dim ds As New DataSet
    Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadminimo_agua where exercicio = @exercicio and quantidade = @quantidade", CadSis.conn)
    da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
    da.SelectCommand.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
    da.Fill(ds)
    Dim dr As DataRow = ds.Tables(0).Rows(0)
    ' Each value is written as the row's ToString text, so decimal formatting follows the current
    ' culture.
    My.Forms.FrmCadMinimo_Agua.TxtExercicio.Text = dr.Item("exercicio").ToString
    My.Forms.FrmCadMinimo_Agua.TxtQuantidade.Text = dr.Item("quantidade").ToString

    My.Forms.FrmCadMinimo_Agua.TxtValor_agua_resid.Text = dr.Item("valor_agua_resid").ToString
    My.Forms.FrmCadMinimo_Agua.TxtValor_agua_comercial.Text = dr.Item("valor_agua_comercial").ToString
    My.Forms.FrmCadMinimo_Agua.TxtValor_agua_industrial.Text = dr.Item("valor_agua_industrial").ToString
    My.Forms.FrmCadMinimo_Agua.TxtValor_agua_outros.Text = dr.Item("valor_agua_outros").ToString

    My.Forms.FrmCadMinimo_Agua.TxtValor_esgoto_resid.Text = dr.Item("valor_esgoto_resid").ToString
    My.Forms.FrmCadMinimo_Agua.TxtValor_esgoto_comercial.Text = dr.Item("valor_esgoto_comercial").ToString
    My.Forms.FrmCadMinimo_Agua.TxtValor_esgoto_industrial.Text = dr.Item("valor_esgoto_industrial").ToString
    My.Forms.FrmCadMinimo_Agua.TxtValor_esgoto_outros.Text = dr.Item("valor_esgoto_outros").ToString

    My.Forms.FrmCadMinimo_Agua.TxtValor_hidrometro.Text = dr.Item("valor_hidrometro").ToString
    My.Forms.FrmCadMinimo_Agua.TxtValor_expediente.Text = dr.Item("valor_expediente").ToString
  End Sub

  ''' <summary>
  ''' Resets the form to an empty entry: the key fields become blank and every money field gets the
  ''' placeholder text written here. Every move method and Carregar call this first, so a failed
  ''' lookup never leaves an earlier record on screen.
  ''' </summary>
  Public Sub limpar()
    My.Forms.FrmCadMinimo_Agua.TxtExercicio.Text = ""
    My.Forms.FrmCadMinimo_Agua.TxtQuantidade.Text = ""
    My.Forms.FrmCadMinimo_Agua.TxtValor_agua_resid.Text = "0,00"
    My.Forms.FrmCadMinimo_Agua.TxtValor_agua_comercial.Text = "0,00"
    My.Forms.FrmCadMinimo_Agua.TxtValor_agua_industrial.Text = "0,00"
    My.Forms.FrmCadMinimo_Agua.TxtValor_agua_outros.Text = "0,00"

    My.Forms.FrmCadMinimo_Agua.TxtValor_esgoto_resid.Text = "0,00"
    My.Forms.FrmCadMinimo_Agua.TxtValor_esgoto_comercial.Text = "0,00"
    My.Forms.FrmCadMinimo_Agua.TxtValor_esgoto_industrial.Text = "0,00"
    My.Forms.FrmCadMinimo_Agua.TxtValor_esgoto_outros.Text = "0,00"

    My.Forms.FrmCadMinimo_Agua.TxtValor_hidrometro.Text = "0,00"
    My.Forms.FrmCadMinimo_Agua.TxtValor_expediente.Text = "0,00"
  End Sub

  ''' <summary>
  ''' Binds the grid to all rows, or, when parametro is not empty, only to the rows of that
  ''' exercicio. Both cases are sorted in key order.
  ''' </summary>
  Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)
    Try
      Dim ds As New DataSet
      Dim sql As String
      If parametro = "" Then
        sql = "SELECT * FROM tb_cadminimo_agua ORDER BY exercicio,quantidade"
      Else
        sql = "SELECT * FROM tb_cadminimo_agua WHERE exercicio = @exercicio ORDER BY exercicio,quantidade"
      End If
      Dim cmd As New SqlClient.SqlCommand(sql, CadSis.conn)
      Try
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        If parametro <> "" Then
          ' parametro is a string assigned to an Int parameter, so it is converted when the
          ' command runs. Text that is not a number fails at that point and reaches the general
          ' Catch below.
          cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro
        End If
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        ds.EnforceConstraints = False
        da.Fill(ds)
      Catch ex As Data.OleDb.OleDbException
        Throw New Exception("Erro BD : " & ex.Message)
      Catch ex2 As Exception
        ' A failure here is only shown to the user. The DataSet then has no table, so the
        ' ds.Tables(0) access below throws and the outer empty Catch skips the binding.
        MsgBox(ex2.Message)
      Finally
        ' The Finally block closes the shared connection and disposes the command whether or not
        ' the fill succeeded.
        CadSis.conn.Close()
        cmd.Dispose()
      End Try
      grid.DataSource = ds
      ' DataMember takes the name of the only table that Fill created.
      grid.DataMember = ds.Tables(0).ToString
      ' Narrows the first three grid columns. With SELECT * these follow the table's column order,
      ' which is exercicio, quantidade and valor_agua_resid, as the INSERT in Gravar lays them
      ' out.
      grid.Columns(0).Width = 50
      grid.Columns(1).Width = 50
      grid.Columns(2).Width = 50
    Catch ex3 As Exception
    End Try
  End Sub

End Class
