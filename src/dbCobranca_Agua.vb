Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Public Class dbCobranca_Agua
    ''' <summary>
    ''' Fills the category combo from tb_agua_categoria. The grid shows the combined text, and the
    ''' code is kept as the value that Carregar later selects with SelectedValue. If anything fails,
    ''' a message box appears and the combo stays as it was.
    ''' </summary>
    Sub AlimentaCategoria()
        Try
            ' CAST turns the integer codigo into text so it can be joined to descricao. For
            ' example, codigo 3 with descricao X is shown as "3 - X".
            Dim myadapter As New SqlDataAdapter("SELECT codigo, CAST(codigo AS varchar) + ' - ' + descricao AS descricao FROM tb_agua_categoria ORDER BY codigo", CadSis.conn)

            Dim mytable As New DataTable
            myadapter.Fill(mytable)

            FrmCobranca_Agua.CmbCategoria.DataSource = mytable.DefaultView
            FrmCobranca_Agua.CmbCategoria.DisplayMember = "descricao"
            FrmCobranca_Agua.CmbCategoria.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox("Erro ao carregar as categorias")

        End Try
    End Sub
    ''' <summary>
    ''' Reads the whole table sorted by exercicio, codigo and consumo_minimo and takes the first row.
    ''' Carregar then queries that row again by its key. On an empty table, Rows(0) throws and the
    ''' error is rethrown to the caller.
    ''' </summary>
    Sub MovePrimeiro()
        Try

            limpar()
            Dim myset As New DataSet
            Dim myadapter As New SqlDataAdapter("Select * from tb_cobranca_agua order by exercicio,codigo,isnull(consumo_minimo,0)", CadSis.conn)
            myadapter.Fill(myset)

            Dim linha As DataRow

            linha = myset.Tables(0).Rows(0)


            ' The key columns are passed as strings to Carregar's Integer parameters, so VB
            ' converts them back implicitly; Val makes a NULL consumo_minimo 0.
            Carregar(linha("exercicio").ToString, linha("codigo").ToString, Val(linha("consumo_minimo").ToString))
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Steps forward in (exercicio, codigo, consumo_minimo) order from the given key. The WHERE
    ''' clause keeps every row with a later year, or the same year and a larger codigo, or the same
    ''' year and codigo and a larger consumo_minimo. Top 1 with ascending order picks the nearest
    ''' one. For example, from (2023,5,0) with rows (2023,5,11) and (2023,7,0), it loads (2023,5,11).
    ''' </summary>
    Public Sub moveproximo(exercicio As Integer, codigo As Integer, consumo_minimo As Integer)
        Try
            Dim comando As String = "Select top 1 * from tb_cobranca_agua where exercicio > @exercicio " &
                                    "or (exercicio = @exercicio and codigo > @codigo) " &
                                    "or (exercicio = @exercicio and codigo = @codigo and isnull(consumo_minimo,0) > @consumo_minimo) " &
                                    "Order by exercicio,codigo,isnull(consumo_minimo,0)"
            Dim myset As New DataSet
            Dim myadapter As New SqlDataAdapter(comando, CadSis.conn)
            myadapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            myadapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            myadapter.SelectCommand.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
            myadapter.Fill(myset)
            Dim linha As DataRow

            ' When there is no next row, the current record stays on the form.
            If myset.Tables(0).Rows.Count = 0 Then Exit Sub
            linha = myset.Tables(0).Rows(0)


            Carregar(linha("exercicio").ToString, linha("codigo").ToString, Val(linha("consumo_minimo").ToString))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The mirror of moveproximo. The comparisons use &lt; and the sort is descending, so top 1 is
    ''' the nearest earlier key. From (2024,1,0) with rows (2023,7,11) and (2023,7,0), it loads
    ''' (2023,7,11).
    ''' </summary>
    Public Sub moveanterior(exercicio As Integer, codigo As Integer, consumo_minimo As Integer)
        Try
            Dim comando = "Select top 1 * from tb_cobranca_agua where exercicio < @exercicio " &
                          "or (exercicio = @exercicio and codigo < @codigo) " &
                          "or (exercicio = @exercicio and codigo = @codigo and isnull(consumo_minimo,0) < @consumo_minimo) " &
                          "Order by exercicio desc,codigo desc,isnull(consumo_minimo,0) desc"
            Dim myset As New DataSet
            Dim myadapter As New SqlDataAdapter(comando, CadSis.conn)
            myadapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            myadapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            myadapter.SelectCommand.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
            myadapter.Fill(myset)
            Dim linha As DataRow

            If myset.Tables(0).Rows.Count = 0 Then Exit Sub
            linha = myset.Tables(0).Rows(0)


            Carregar(linha("exercicio").ToString, linha("codigo").ToString, Val(linha("consumo_minimo").ToString))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same as MovePrimeiro with the sort keys descending, so the first row is the highest year,
    ''' codigo and consumo_minimo.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            limpar()
            Dim myset As New DataSet
            Dim myadapter As New SqlDataAdapter("Select * from tb_cobranca_agua order by exercicio desc,codigo desc,isnull(consumo_minimo,0) desc", CadSis.conn)
            myadapter.Fill(myset)

            Dim linha As DataRow

            linha = myset.Tables(0).Rows(0)


            Carregar(linha("exercicio").ToString, linha("codigo").ToString, Val(linha("consumo_minimo").ToString))
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns the number of rows that match year, category and consumo_minimo. There is no As
    ''' clause, so the Integer comes back typed as Object. The shared connection is opened only if
    ''' closed and is closed again afterwards.
    ''' </summary>
    Public Function VerificaChave(exercicio As Integer, codigo As Integer, consumo_minimo As Integer)
        Dim command As SqlCommand
        command = New SqlCommand("", CadSis.conn)
        command.CommandText = "Select count(*) from tb_cobranca_agua WHERE exercicio = @exercicio and codigo = @codigo" &
                              " and consumo_minimo = @consumo_minimo"
        command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        command.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
        command.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()

        End If
        Dim io As Integer = CInt(command.ExecuteScalar)
        CadSis.conn.Close()

        VerificaChave = io
    End Function
    ''' <summary>
    ''' Removes the row with this year, category and consumo_minimo (a NULL one taken as 0).
    ''' </summary>
    Public Sub DeletaRegistro(exercicio As Integer, codigo As Integer, consumo_minimo As Integer)
        Dim command As SqlCommand
        command = New SqlCommand("", CadSis.conn)
        command.CommandText = "delete from tb_cobranca_agua WHERE exercicio = @exercicio and codigo = @codigo and isnull(consumo_minimo,0) = @consumo_minimo"
        command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        command.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
        command.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()

        End If
        command.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Decides between INSERT and UPDATE with the same three-column count that VerificaChave uses,
    ''' and the UPDATE matches the same three columns. So saving (2024,2) with consumo_minimo 0 when
    ''' the stored row has 10 counts 0 and takes the INSERT branch.
    ''' </summary>
    Public Sub Gravar(exercicio As Integer, codigo As Integer, descricao As String, valor_agua As Decimal, valor_esgoto As Decimal, valor_expediente As Decimal, consumo_minimo As Integer, consumo_maximo As Integer)
        Dim command As SqlCommand
        command = New SqlCommand("", CadSis.conn)
        command.CommandText = "Select count(*) from tb_cobranca_agua WHERE exercicio = @exercicio and codigo = @codigo" &
                              " and consumo_minimo = @consumo_minimo"
        command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        command.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
        command.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()

        End If
        Dim io As Integer = CInt(command.ExecuteScalar)
        CadSis.conn.Close()
        ' The same command object is reused for the write, so the count's parameters must be
        ' cleared first. Adding them again would otherwise duplicate the names.
        command.Parameters.Clear()
        If io = 0 Then
            ' There is no column list, so the eight values must follow the table's physical column
            ' order.
            command.CommandText = "INSERT INTO tb_cobranca_agua VALUES (@exercicio,@codigo,@descricao,@valor_agua,@valor_esgoto,@valor_expediente,@consumo_minimo,@consumo_maximo)"
            command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            command.CommandText = "UPDATE tb_cobranca_agua SET descricao=@descricao," &
                                  "valor_agua=@valor_agua,valor_esgoto=@valor_esgoto," &
                                  "valor_expediente=@valor_expediente,consumo_minimo=@consumo_minimo," &
                                  "consumo_maximo=@consumo_maximo " &
                                  "WHERE exercicio = @exercicio and codigo = @codigo and consumo_minimo = @consumo_minimo"
            command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            command.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        End If
        ' The shared parameters are added after the branch. This makes them serve both the INSERT
        ' and the UPDATE text.
        command.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        command.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
        command.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
        command.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente
        command.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
        command.Parameters.Add("@consumo_maximo", SqlDbType.Int).Value = consumo_maximo
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()

        End If
        command.ExecuteNonQuery()
        CadSis.conn.Close()


    End Sub

    ''' <summary>
    ''' Fills the form from the row with this key (a NULL consumo_minimo taken as 0). limpar runs
    ''' first so that fields which may be NULL in the row keep their cleared values. If no row
    ''' matches, Rows(0) throws to the caller.
    ''' </summary>
    Public Sub Carregar(exercicio As Integer, codigo As Integer, consumo_minimo As Integer)
        limpar()
        Dim myset As New DataSet
        Dim myadapter As New SqlDataAdapter("Select * from tb_cobranca_agua where exercicio = @exercicio and codigo = @codigo and isnull(consumo_minimo,0) = @consumo_minimo", CadSis.conn)
        myadapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        myadapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        myadapter.SelectCommand.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
        myadapter.Fill(myset)

        Dim linha As DataRow

        linha = myset.Tables(0).Rows(0)
        FrmCobranca_Agua.TxtExercicio.Text = linha("exercicio").ToString
        ' The code is assigned as an Integer, the type of the codigo values bound in
        ' AlimentaCategoria, which the combo matches it against.
        FrmCobranca_Agua.CmbCategoria.SelectedValue = CInt(Val(linha("codigo").ToString))
        FrmCobranca_Agua.TxtValor_agua.Text = linha("valor_agua").ToString
        FrmCobranca_Agua.TxtValor_Esgoto.Text = linha("valor_esgoto").ToString
        FrmCobranca_Agua.TxtValor_Expediente.Text = linha("valor_expediente").ToString
        ' consumo_minimo and consumo_maximo can be DBNull. They are then left blank rather than
        ' showing an empty conversion.
        If Not IsDBNull(linha("consumo_minimo")) Then
            FrmCobranca_Agua.TxtConsumo_Minimo.Text = linha("consumo_minimo").ToString
        End If
        If Not IsDBNull(linha("consumo_maximo")) Then
            FrmCobranca_Agua.TxtConsumoMaximo.Text = linha("consumo_maximo").ToString
        End If


    End Sub
    ''' <summary>
    ''' Resets every field. The money boxes get "0,00", which uses a comma as the decimal separator.
    ''' SelectedValue -1 matches no category, which leaves the combo unselected.
    ''' </summary>
    Public Sub limpar()
        FrmCobranca_Agua.TxtExercicio.Text = ""
        FrmCobranca_Agua.CmbCategoria.SelectedValue = -1
        FrmCobranca_Agua.TxtValor_agua.Text = "0,00"
        FrmCobranca_Agua.TxtValor_Esgoto.Text = "0,00"
        FrmCobranca_Agua.TxtValor_Expediente.Text = "0,00"
        FrmCobranca_Agua.TxtConsumo_Minimo.Text = ""
        FrmCobranca_Agua.TxtConsumoMaximo.Text = ""

    End Sub

    ''' <summary>
    ''' Binds the grid to all rates, or to one year when parametro is not empty. The rows are sorted
    ''' by year then category either way.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, parametro As String)
        Try

            Dim List As New DataSet
            Dim comando As String
            If parametro = "" Then
                comando = "SELECT * FROM tb_cobranca_agua ORDER BY exercicio,codigo"
            Else


                comando = "SELECT * FROM tb_cobranca_agua WHERE exercicio = @exercicio ORDER BY exercicio,codigo"

            End If
            Dim da As SqlCommand = New SqlCommand(comando, CadSis.conn)
            Try

                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                If parametro <> "" Then
                    ' The text in parametro goes into an Int parameter and is converted when the
                    ' query runs. Non-numeric text fails in Fill, and the message box below shows
                    ' the error.
                    da.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro
                End If

                Dim adp As SqlDataAdapter = New SqlDataAdapter(da)

                ' Turning constraints off lets Fill load the rows without checking the schema
                ' rules it infers.
                List.EnforceConstraints = False
                adp.Fill(List)



            Catch OleDbEx As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & OleDbEx.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally

                ' Runs whether Fill succeeds or not, so the shared connection is always closed and
                ' the command disposed.
                CadSis.conn.Close()
                da.Dispose()

            End Try

            grid.DataSource = List

            ' Fill names its first table "Table" by default. Its name is used as DataMember so the
            ' grid shows that table.
            grid.DataMember = List.Tables(0).ToString

            ' Narrows the first three columns, which follow the table's column order because the
            ' query uses SELECT *.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50


        Catch ex As Exception

        End Try

    End Sub
End Class
