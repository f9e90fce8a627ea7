Imports System.Data.Odbc
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Every method uses the connection conn, opens it only when it is closed and closes it after each
''' query, so a call that ends normally leaves conn closed for the next one.
''' </summary>
Public Class dbAnormalidade_Agua

    ''' <summary>
    ''' Suggests the next code: it counts the rows, returns 1 when the table is empty, and otherwise
    ''' returns max(codigo) + 1. For example, codes 1, 2 and 7 give 7 + 1 = 8. It has no declared
    ''' return type, so it returns Object.
    ''' </summary>
    Public Function codigoautomatico()

        Try
            Dim proximoCodigo As Integer

          Dim comando As New SqlCommand("", conn)

          comando.CommandText = "Select count(*) from tb_anormalidade_agua"
          comando.Connection = conn
          If conn.State = ConnectionState.Closed Then
             conn.Open()
          End If


          ' ExecuteScalar returns an Object that late binding converts to Integer.
          Dim totalRegistros As Integer = comando.ExecuteScalar

          conn.Close()


          If totalRegistros > 0 Then

             comando.CommandText = "Select max(codigo) from tb_anormalidade_agua"
             comando.Connection = conn
             If conn.State = ConnectionState.Closed Then
                conn.Open()
             End If

             ' The max query runs only when the count is above zero.
             proximoCodigo = comando.ExecuteScalar + 1

             conn.Close()
             Return proximoCodigo

          End If

          Return 1

       Catch ex As Exception
            ' Any exception returns 0, which the caller can tell apart from the 1 returned for an
            ' empty table.
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Loads the record with the lowest code into the form. When the table is empty the form is
    ''' not touched; a database error is shown to the user.
    ''' </summary>
    Public Sub MovePrimeiro()

        Try

           Dim comando As New SqlCommand("", conn)

           comando.CommandText = "Select count(*) from tb_anormalidade_agua"
           comando.Connection = conn
           If conn.State = ConnectionState.Closed Then
              conn.Open()
           End If

           Dim totalRegistros As Integer = comando.ExecuteScalar

           conn.Close()


           If totalRegistros > 0 Then

              comando.CommandText = "Select codigo from tb_anormalidade_agua order by codigo"
              comando.Connection = conn
              If conn.State = ConnectionState.Closed Then
                 conn.Open()
              End If

              ' ExecuteScalar takes the first column of the first row, so the ascending order
              ' gives the smallest code. Carregar then clears the form and fills it with that
              ' record.
              Carregar(comando.ExecuteScalar)

              conn.Close()


           End If

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the nearest record whose code is below the given code. For example, with codes 3, 5
    ''' and 9 and a codigo of 5, the count is 1 and record 3 is loaded. At the first record the
    ''' count is 0, so the form stays as it is.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As Integer)

        Try

           Dim comando As New SqlCommand("", conn)

           comando.CommandText = "Select count(*) from tb_anormalidade_agua where codigo < " + codigo.ToString
           comando.Connection = conn
           If conn.State = ConnectionState.Closed Then
              conn.Open()
           End If

           Dim totalRegistros As Integer = comando.ExecuteScalar
           conn.Close()


           If totalRegistros > 0 Then

              ' The descending order puts the highest of the lower codes first, which is the row
              ' ExecuteScalar returns.
              comando.CommandText = "Select codigo from tb_anormalidade_agua where codigo < " + codigo.ToString + " order by codigo desc"
              comando.Connection = conn
              If conn.State = ConnectionState.Closed Then
                 conn.Open()
              End If

              Carregar(comando.ExecuteScalar)

              conn.Close()


           End If

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The mirror of MoveAnterior. With codes 3, 5 and 9 and a codigo of 5, it loads 9, and at the
    ''' last record it does nothing. The given code does not need to exist, because the comparison
    ''' is only &lt; or &gt;.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As Integer)

        Try

           Dim comando As New SqlCommand("", conn)

           comando.CommandText = "Select count(*) from tb_anormalidade_agua where codigo > " + codigo.ToString
           comando.Connection = conn
           If conn.State = ConnectionState.Closed Then
              conn.Open()
           End If

           Dim totalRegistros As Integer = comando.ExecuteScalar

           conn.Close()


           If totalRegistros > 0 Then

              comando.CommandText = "Select codigo from tb_anormalidade_agua where codigo > " + codigo.ToString + " order by codigo"
              comando.Connection = conn
              If conn.State = ConnectionState.Closed Then
                 conn.Open()
              End If

              Carregar(comando.ExecuteScalar)

              conn.Close()


           End If

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record with the highest code, or does nothing on an empty table.
    ''' </summary>
    Public Sub MoveUltimo()

        Try
           Dim comando As New SqlCommand("", conn)

           comando.CommandText = "Select count(*) from tb_anormalidade_agua"
           comando.Connection = conn
           If conn.State = ConnectionState.Closed Then
              conn.Open()
           End If

           Dim totalRegistros As Integer = comando.ExecuteScalar

           conn.Close()


           If totalRegistros > 0 Then

              comando.CommandText = "Select codigo from tb_anormalidade_agua Order By codigo desc"
              comando.Connection = conn
              If conn.State = ConnectionState.Closed Then
                 conn.Open()
              End If

              Carregar(comando.ExecuteScalar)

              conn.Close()


           End If

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the number of rows that have this code, so 0 means the code is free. It has no Try
    ''' block, so database errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)


       Dim comando As New SqlCommand("", conn)

       comando.CommandText = "Select count(*) from tb_anormalidade_agua WHERE codigo = " + codigo.ToString
       comando.Connection = conn
       If conn.State = ConnectionState.Closed Then
          conn.Open()
       End If

       Dim totalRegistros As Integer = comando.ExecuteScalar


       conn.Close()
       Return totalRegistros


    End Function

    ''' <summary>
    ''' Deletes the record with this code. A code that does not exist affects no rows and raises no
    ''' error, and exceptions reach the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)

      Dim comando As New SqlCommand("", conn)
      comando.CommandText = "delete from tb_anormalidade_agua WHERE codigo = " + codigo.ToString
      comando.Connection = conn
      If conn.State = ConnectionState.Closed Then
         conn.Open()
      End If

      comando.ExecuteNonQuery()
      conn.Close()


   End Sub

   ''' <summary>
   ''' Saves a record by inserting it when the code is new and updating it otherwise. The count
   ''' query and the write share one command object, and the count query has no parameters, so the
   ''' collection holds only the ones added below.
   ''' </summary>
   Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal observacao As String, ByVal m_inicial As String, ByVal m_proximo As String, ByVal m_maximo As String, ByVal zerar_leitura_ant As String, ByVal media As String)


      Dim comando As New SqlCommand("", conn)

      comando.CommandText = "Select count(*) from tb_anormalidade_agua WHERE codigo = " + codigo.ToString
      comando.Connection = conn
      If conn.State = ConnectionState.Closed Then
         conn.Open()
      End If

      Dim totalRegistros As Integer = comando.ExecuteScalar


      conn.Close()

      If totalRegistros = 0 Then

         comando.CommandText = "INSERT INTO tb_anormalidade_agua(codigo,descricao,observacao,m3_inicial,m3_proximo,m3_maximo,zerar_leitura_ant,media) VALUES (@codigo,@descricao,@observacao,@m3_inicial,@m3_proximo,@m3_maximo,@zerar_leitura_ant,@media)"
         ' @codigo is added only for the insert, because the UPDATE puts the code directly into
         ' its WHERE text.
         comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

      Else

         comando.CommandText = "UPDATE tb_anormalidade_agua SET descricao = @descricao,observacao = @observacao,m3_inicial=@m3_inicial,m3_proximo = @m3_proximo,m3_maximo = @m3_maximo,zerar_leitura_ant=@zerar_leitura_ant,media=@media WHERE codigo = " + codigo.ToString

      End If


      comando.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
      comando.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
      ' An empty string is stored as NULL. Any other value goes into an Int parameter and is
      ' converted when the command executes, so it must be numeric text.
      If m_inicial <> "" Then
         comando.Parameters.Add("@m3_inicial", SqlDbType.Int).Value = m_inicial
      Else
         comando.Parameters.Add("@m3_inicial", SqlDbType.Int).Value = DBNull.Value
      End If

      If m_proximo <> "" Then
         comando.Parameters.Add("@m3_proximo", SqlDbType.Int).Value = m_proximo
      Else
         comando.Parameters.Add("@m3_proximo", SqlDbType.Int).Value = DBNull.Value
      End If

      If m_maximo <> "" Then
         comando.Parameters.Add("@m3_maximo", SqlDbType.Int).Value = m_maximo
      Else
         comando.Parameters.Add("@m3_maximo", SqlDbType.Int).Value = DBNull.Value
      End If

      ' These columns take at most 3 characters and 1 character. Carregar shows a media of "S" as
      ' Sim and any other value as Não.
      comando.Parameters.Add("@zerar_leitura_ant", SqlDbType.VarChar, 3).Value = zerar_leitura_ant
      comando.Parameters.Add("@media", SqlDbType.VarChar, 1).Value = media

      Try
         If conn.State = ConnectionState.Closed Then
            conn.Open()
         End If

         comando.ExecuteNonQuery()
      Finally
         conn.Close()
      End Try

   End Sub

   ''' <summary>
   ''' Clears the form and then fills it with the row for this code. When no row exists, Rows(0)
   ''' throws after the form has been cleared. The Move methods show that exception, and other
   ''' callers receive it.
   ''' </summary>
   Public Sub Carregar(ByVal codigo As Integer)

      limpar()
      Dim dataSet As New DataSet
      Dim comando As New SqlDataAdapter("Select * from tb_anormalidade_agua where codigo = @codigo", conn)
      comando.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
      comando.Fill(dataSet)
      Dim tabela As DataRow
      tabela = dataSet.Tables(0).Rows(0)


        With FrmAnormalidade_Agua
            .TxtCodigo.Text = tabela("codigo").ToString
            .TxtDescricao.Text = tabela("descricao").ToString
            .TxtObservacao.Text = tabela("observacao").ToString
            If Not IsDBNull(tabela("m3_inicial")) Then
                .TxtInicial.Text = tabela("m3_inicial").ToString
            End If

            If Not IsDBNull(tabela("m3_proximo")) Then
                .TxtProximo.Text = tabela("m3_proximo").ToString
            End If

            If Not IsDBNull(tabela("m3_maximo")) Then
                .TxtMaximo.Text = tabela("m3_maximo").ToString
            End If

            If Not IsDBNull(tabela("zerar_leitura_ant")) Then
                .CmbZeraLeitura.Text = tabela("zerar_leitura_ant").ToString
            End If
            If Not IsDBNull(tabela("media").ToString) Then
                ' Only "S" maps to Sim, and any other value, including an empty one, maps to Não.
                If tabela("media").ToString = "S" Then
                    .CmbMedia.Text = "Sim"
                Else
                    .CmbMedia.Text = "Não"
                End If
            End If



        End With


    End Sub

    ''' <summary>
    ''' Empties the text fields and sets both combos to Não, the same default Carregar shows for a
    ''' media other than "S".
    ''' </summary>
    Public Sub limpar()
        With FrmAnormalidade_Agua
            .TxtCodigo.Text = ""
            .TxtDescricao.Text = ""
            .TxtObservacao.Text = ""
            .TxtInicial.Text = ""
            .TxtProximo.Text = ""
            .TxtMaximo.Text = ""
            .CmbZeraLeitura.Text = "Não"
            .CmbMedia.Text = "Não"
        End With


    End Sub

   ''' <summary>
   ''' An empty parametro lists every row by code. Otherwise If converts parametro1 to Boolean: True
   ''' filters by exact code and False filters by description. For example, "agua" with "False"
   ''' matches descriptions that contain agua.
   ''' </summary>
   Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)

      Try

         Dim ds As New DataSet
         Dim sql As String

         If parametro = "" Then
            sql = "SELECT * FROM tb_anormalidade_agua ORDER BY codigo"
         Else
            If parametro1 Then
               sql = "SELECT * FROM tb_anormalidade_agua WHERE codigo = @codigo ORDER BY codigo"
            Else
               sql = "SELECT * FROM tb_anormalidade_agua WHERE descricao LIKE @nome ORDER BY descricao"
            End If

         End If


         Dim comando As New SqlCommand(sql, conn)

         Try
            If conn.State = ConnectionState.Closed Then
               conn.Open()
            End If

            If parametro <> "" Then
               If parametro1 Then
                  comando.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
               Else
                  ' The % signs on both sides let the text match anywhere in the description.
                  comando.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
               End If

            End If

            Dim da As New SqlDataAdapter(comando)

            ' With constraints off, the Fill does not fail on constraint checks while it loads the
            ' rows.
            ds.EnforceConstraints = False
            da.Fill(ds)


         Catch oExcept As System.Data.OleDb.OleDbException
            Throw New Exception("Erro BD : " + oExcept.Message)


         Catch ex As Exception
            ' Errors are shown to the user here, and execution then goes on to bind the grid.
            MsgBox(ex.Message)
         Finally
            ' The connection is closed and the command disposed whether or not the fill succeeded.
            conn.Close()
            comando.Dispose()
         End Try

         ' After a failed fill the DataSet has no tables, so Tables(0) throws after DataSource is
         ' set, and the outer Catch swallows the error.
         grid.DataSource = ds
         grid.DataMember = ds.Tables(0).ToString
         ' The fixed widths apply to the first three columns returned by SELECT *, in the table's
         ' column order.
         grid.Columns(0).Width = 50
         grid.Columns(1).Width = 50
         grid.Columns(2).Width = 470

      Catch ex As Exception

      End Try

   End Sub

End Class
