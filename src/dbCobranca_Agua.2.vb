' Loads, moves through, saves and deletes water billing rate rows of tb_cobranca_agua and shows
' them on FrmCobranca_Agua. A row is identified by the key (exercicio, codigo, consumo_minimo),
' and navigation, loading and deletion read a NULL consumo_minimo as 0. The navigation methods
' only find the key of the target row and pass it to Carregar, which clears the form through
' limpar, reads the row again and fills the controls. Every method shares the class-level conn:
' methods that open it close it again, while data adapters open and close it themselves when they
' find it closed. AlimentaCategoria must bind the category combo before Carregar can select a
' category in it.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class dbCobranca_Agua

    Public Sub AlimentaCategoria()
        Try
            ' The display text joins the code and the description, so code 3 with description
            ' "Residencial" shows "3 - Residencial". The numeric codigo stays the selected value.
            Dim da As New SqlDataAdapter("SELECT codigo, CAST(codigo AS varchar) + ' - ' + descricao AS descricao FROM tb_agua_categoria ORDER BY codigo", conn)
            Dim DsCategoria As New DataTable
            da.Fill(DsCategoria)
            FrmCobranca_Agua.CmbCategoria.DataSource = DsCategoria.DefaultView
            FrmCobranca_Agua.CmbCategoria.DisplayMember = "descricao"
            FrmCobranca_Agua.CmbCategoria.ValueMember = "codigo"
        Catch ex As Exception
            ' On failure the combo stays unbound, and the error is only reported, not rethrown.
            MsgBox("Erro ao carregar as categorias")
        End Try

    End Sub

    ''' <summary>
    ''' Reads every row in ascending key order and loads the first one. With an empty table, Rows(0)
    ''' throws. The error goes back to the caller, and the form is left cleared.
    ''' </summary>
    Sub MovePrimeiro()

        Try

            limpar()
            Dim DsMove As New DataSet
            Dim dasql As New SqlDataAdapter("Select * from tb_cobranca_agua order by exercicio,codigo,isnull(consumo_minimo,0)", conn)
            dasql.Fill(DsMove)
            Dim funcdata As DataRow
            funcdata = DsMove.Tables(0).Rows(0)
            ' A NULL consumo_minimo becomes "" through ToString, and Val("") gives 0. This matches
            ' the isnull(consumo_minimo,0) lookup in Carregar. exercicio and codigo are passed as
            ' strings and converted to Integer implicitly.
            Carregar(funcdata("exercicio").ToString, funcdata("codigo").ToString, Val(funcdata("consumo_minimo").ToString))
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' The caller supplies the key of the record now on the form. The query returns the single row
    ''' that follows it in the same three-column ordering.
    ''' </summary>
    Sub moveproximo(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal consumo_minimo As Integer) 'proximo da tabela
        Try
            Dim DsMove As New DataSet
            ' Steps forward by the (exercicio, codigo, consumo_minimo) key. After the last record
            ' the current record stays on the form.
            Dim dasql As New SqlDataAdapter("Select top 1 * from tb_cobranca_agua where exercicio > @exercicio or (exercicio = @exercicio and codigo > @codigo) or (exercicio = @exercicio and codigo = @codigo and isnull(consumo_minimo,0) > @consumo_minimo) Order by exercicio,codigo,isnull(consumo_minimo,0)", conn)
            dasql.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dasql.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dasql.SelectCommand.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
            dasql.Fill(DsMove)
            Dim funcdata As DataRow
            If DsMove.Tables(0).Rows.Count = 0 Then Exit Sub
            funcdata = DsMove.Tables(0).Rows(0)
            Carregar(funcdata("exercicio").ToString, funcdata("codigo").ToString, Val(funcdata("consumo_minimo").ToString))
        Catch ex As Exception
            ' Unlike MovePrimeiro and MoveUltimo, errors here are shown in a message box rather
            ' than passed to the caller.
            MsgBox(ex.Message)
        End Try

    End Sub

    Sub moveanterior(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal consumo_minimo As Integer) 'anterior da tabela
        Try
            Dim DsMove As New DataSet
            ' Mirror of moveproximo with descending order. Before the first record the current
            ' record stays on the form.
            Dim dasql As New SqlDataAdapter("Select top 1 * from tb_cobranca_agua where exercicio < @exercicio or (exercicio = @exercicio and codigo < @codigo) or (exercicio = @exercicio and codigo = @codigo and isnull(consumo_minimo,0) < @consumo_minimo) Order by exercicio desc,codigo desc,isnull(consumo_minimo,0) desc", conn)
            dasql.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dasql.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dasql.SelectCommand.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
            dasql.Fill(DsMove)
            Dim funcdata As DataRow
            If DsMove.Tables(0).Rows.Count = 0 Then Exit Sub
            funcdata = DsMove.Tables(0).Rows(0)
            Carregar(funcdata("exercicio").ToString, funcdata("codigo").ToString, Val(funcdata("consumo_minimo").ToString))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MovePrimeiro with descending order, so the row with the highest key is loaded. An
    ''' empty table throws the same way.
    ''' </summary>
    Sub MoveUltimo()
        Try
            limpar()
            Dim DsMove As New DataSet
            Dim dasql As New SqlDataAdapter("Select * from tb_cobranca_agua order by exercicio desc,codigo desc,isnull(consumo_minimo,0) desc", conn)
            dasql.Fill(DsMove)
            Dim funcdata As DataRow
            funcdata = DsMove.Tables(0).Rows(0)
            Carregar(funcdata("exercicio").ToString, funcdata("codigo").ToString, Val(funcdata("consumo_minimo").ToString))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows that match the exact key, as an untyped Object holding an
    ''' Integer. The plain equality on consumo_minimo means a row whose consumo_minimo is NULL is
    ''' never counted, even when 0 is passed.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal codigo As Integer, consumo_minimo As Integer)
        Dim sqlCmd = New SqlClient.SqlCommand("", conn)
        sqlCmd.CommandText = "Select count(*) from tb_cobranca_agua WHERE exercicio = " & exercicio & " and codigo = " & codigo & " and consumo_minimo = " & consumo_minimo
        sqlCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim wResult As Integer = CInt(sqlCmd.ExecuteScalar())
        ' The connection is closed afterwards even if it was already open when the method started.
        conn.Close()
        Return wResult
    End Function

    Sub DeletaRegistro(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal consumo_minimo As Integer)
        Dim sqlCmd = New SqlClient.SqlCommand("", conn)
        ' Removes the row of the year, category and consumo_minimo (a NULL one taken as 0).
        sqlCmd.CommandText = "delete from tb_cobranca_agua WHERE exercicio = " & exercicio & " and codigo = " & codigo & " and isnull(consumo_minimo,0) = @consumo_minimo"
        sqlCmd.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
        sqlCmd.Connection = conn
        ' Opens the connection only if it is closed. The close that follows ends it in every case.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlCmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Saves a record by first counting rows with the same key and then choosing between INSERT and
    ''' UPDATE on the same command object.
    ''' </summary>
    Sub Gravar(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal descricao As String, ByVal valor_agua As Decimal, ByVal valor_esgoto As Decimal, ByVal valor_expediente As Decimal, ByVal consumo_minimo As Integer, ByVal consumo_maximo As Integer)

        Dim sqlCmd = New SqlClient.SqlCommand("", conn)

        ' The existence check and the UPDATE below both match consumo_minimo, so a row with the
        ' same year and category and a different consumo_minimo leads to the INSERT branch.
        sqlCmd.CommandText = "Select count(*) from tb_cobranca_agua WHERE exercicio = " & exercicio & " and codigo = " & codigo & " and consumo_minimo = " & consumo_minimo 'Verificido se ja existe
        sqlCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' The count command adds no parameters, so the parameter collection is still empty when
        ' the branches below reuse the command.
        Dim wResult As Integer = CInt(sqlCmd.ExecuteScalar())
        conn.Close()

        If wResult = 0 Then 'caso nao exista sera adicionado 
            ' The positional VALUES list relies on the table's column order being exercicio,
            ' codigo, descricao, valor_agua, valor_esgoto, valor_expediente, consumo_minimo,
            ' consumo_maximo.
            sqlCmd.CommandText = "INSERT INTO tb_cobranca_agua VALUES (@exercicio,@codigo,@descricao,@valor_agua,@valor_esgoto,@valor_expediente,@consumo_minimo,@consumo_maximo)"
            sqlCmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlCmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

        Else 'caso ja exista sera atualizado 
            ' consumo_minimo is both set and matched through the same parameter, so an update
            ' never changes the key. Only the descriptive and monetary columns and consumo_maximo
            ' change.
            sqlCmd.CommandText = "UPDATE tb_cobranca_agua SET descricao=@descricao,valor_agua=@valor_agua,valor_esgoto=@valor_esgoto,valor_expediente=@valor_expediente,consumo_minimo=@consumo_minimo,consumo_maximo=@consumo_maximo WHERE exercicio = " & exercicio & " and codigo = " & codigo & " and consumo_minimo = @consumo_minimo"

        End If
            ' These parameters are added after the branch because both statements need them. The
            ' INSERT uses them together with the two key parameters added above, and the UPDATE
            ' uses only these. descricao is declared with a size of 150 characters.
            sqlCmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
            sqlCmd.Parameters.Add("@valor_agua", SqlDbType.Decimal).Value = valor_agua
            sqlCmd.Parameters.Add("@valor_esgoto", SqlDbType.Decimal).Value = valor_esgoto
            sqlCmd.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = valor_expediente
            sqlCmd.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
            sqlCmd.Parameters.Add("@consumo_maximo", SqlDbType.Int).Value = consumo_maximo

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sqlCmd.ExecuteNonQuery()
            conn.Close()
    End Sub

    ''' <summary>
    ''' Has no error handler, so a failed query goes to the calling method's handler.
    ''' </summary>
    Sub Carregar(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal consumo_minimo As Integer)

        limpar()

        Dim DsMove As New DataSet
        Dim dasql As New SqlDataAdapter("Select * from tb_cobranca_agua where exercicio = @exercicio and codigo = @codigo and isnull(consumo_minimo,0) = @consumo_minimo", conn)
        dasql.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        dasql.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        dasql.SelectCommand.Parameters.Add("@consumo_minimo", SqlDbType.Int).Value = consumo_minimo
        dasql.Fill(DsMove)
        Dim Cobranca As DataRow
        ' Throws when no row matches the key. The form has already been cleared by limpar.
        Cobranca = DsMove.Tables(0).Rows(0)

        FrmCobranca_Agua.TxtExercicio.Text = Cobranca("exercicio").ToString
        FrmCobranca_Agua.CmbCategoria.SelectedValue = Cobranca("codigo").ToString
        FrmCobranca_Agua.TxtValor_agua.Text = Cobranca("valor_agua").ToString
        FrmCobranca_Agua.TxtValor_Esgoto.Text = Cobranca("valor_esgoto").ToString
        FrmCobranca_Agua.TxtValor_Expediente.Text = Cobranca("valor_expediente").ToString
        ' A NULL consumo_minimo or consumo_maximo leaves that box empty, as limpar set it.
        If Not IsDBNull(Cobranca("consumo_minimo")) Then
            FrmCobranca_Agua.TxtConsumo_Minimo.Text = Cobranca("consumo_minimo").ToString
        End If
        If Not IsDBNull(Cobranca("consumo_maximo")) Then
            FrmCobranca_Agua.TxtConsumoMaximo.Text = Cobranca("consumo_maximo").ToString
        End If
    End Sub
    ''' <summary>
    ''' Resets every field so that values from a previous record never remain on the form. The money
    ''' boxes get zero written with a comma as the decimal separator.
    ''' </summary>
    Sub limpar()
        FrmCobranca_Agua.TxtExercicio.Text = ""
        FrmCobranca_Agua.CmbCategoria.SelectedValue = -1
        FrmCobranca_Agua.TxtValor_agua.Text = "0,00"
        FrmCobranca_Agua.TxtValor_Esgoto.Text = "0,00"
        FrmCobranca_Agua.TxtValor_Expediente.Text = "0,00"
        FrmCobranca_Agua.TxtConsumo_Minimo.Text = ""
        FrmCobranca_Agua.TxtConsumoMaximo.Text = ""

    End Sub
    ''' <summary>
    ''' An empty parametro lists every row; any other value limits the grid to that exercicio.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)

        Try
            Dim wDs As New DataSet
            Dim wSql As String
            If parametro = "" Then
                wSql = "SELECT * FROM tb_cobranca_agua ORDER BY exercicio,codigo"
            Else
                wSql = "SELECT * FROM tb_cobranca_agua WHERE exercicio = @exercicio ORDER BY exercicio,codigo"
            End If
            Dim sqlCmd As New SqlClient.SqlCommand(wSql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    ' The string is converted to an integer only when the command runs.
                    ' Non-numeric text then fails, and the general handler below reports the
                    ' error.
                    sqlCmd.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro
                End If
                Dim wDa As New SqlDataAdapter(sqlCmd)
                ' Turning constraints off lets Fill load the rows without the DataSet checking
                ' constraints while filling.
                wDs.EnforceConstraints = False
                wDa.Fill(wDs)
            Catch myerror As OleDbException
                Throw New Exception("Erro BD : " & myerror.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs on every path, so the connection is closed and the command disposed even
                ' after a failed fill.
                conn.Close()
                sqlCmd.Dispose()
            End Try
            'Alimenta o grid
            grid.DataSource = wDs
            ' A DataTable's ToString gives its TableName, so DataMember names the single table
            ' that Fill created.
            grid.DataMember = wDs.Tables(0).ToString
            ' Fixes the width of the first three columns. If the fill failed and no table or
            ' columns exist, the resulting error is discarded by the empty outer handler.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50

        Catch ex As Exception

        End Try

    End Sub

End Class
