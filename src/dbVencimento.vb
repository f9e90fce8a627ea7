''' <summary>
''' objetivo da Tabela : cadastrar os vencimento do IPTU
''' </summary>
Public Class dbVencimento
    ''' <summary>
    ''' Loads the row with the lowest exercicio, and the lowest cod_sistema within that exercicio,
    ''' into FrmVencimento. It fetches the whole table only to read its first key, then Carregar
    ''' queries that single row again. The form is cleared first. If the table is empty, Rows(0)
    ''' throws, and the error is rethrown to the caller.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Call limpar()
            Dim ds As New DataSet
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_vencimento " & _
                                                                              "order by exercicio,cod_sistema", conn)
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            ' The key values are passed as strings into Carregar's Integer parameters and are
            ' converted implicitly on the call.
            Call Carregar(row("exercicio").ToString, row("cod_sistema").ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Finds the record that follows the composite key (exercicio, sistema) in the same order
    ''' MovePrimeiro uses. For example, from (5, 2) it picks (5, 3) if that exists, otherwise the
    ''' lowest sistema with exercicio 6 or higher.
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As Integer, ByVal sistema As Integer)
        Try
            ' The form is cleared before the query. If no later row exists, Rows(0) throws and the
            ' empty Catch below swallows it, so the form stays blank instead of keeping the
            ' current record.
            Call limpar()
            Dim ds As New DataSet
            ' The OR condition treats the pair as one ordered key: a later exercicio, or the same
            ' exercicio with a greater cod_sistema. TOP 1 with the ascending ORDER BY returns only
            ' the nearest such row.
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select top 1 * from tb_vencimento " & _
                                             "where exercicio > @exercicio or (exercicio = @exercicio and cod_sistema > @sistema) Order by exercicio,cod_sistema", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.Fill(ds)

            Dim row As DataRow = ds.Tables(0).Rows(0)

            Call Carregar(row("exercicio").ToString, row("cod_sistema").ToString)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of moveproximo. The comparisons are reversed and the order is descending, so TOP 1
    ''' returns the nearest earlier key. From (5, 2) it picks (5, 1) if that exists, otherwise the
    ''' highest sistema of the nearest lower exercicio.
    ''' </summary>
    Public Sub moveanterior(ByVal exercicio As Integer, ByVal sistema As Integer)
        Try
            ' As in moveproximo, if no earlier row exists the form is left cleared and the error
            ' is silently ignored.
            Call limpar()
            Dim ds As New DataSet
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select top 1 * from tb_vencimento " & _
                                             "where exercicio < @exercicio or (exercicio = @exercicio and cod_sistema < @sistema) Order by exercicio desc,cod_sistema desc", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.Fill(ds)

            Dim row As DataRow = ds.Tables(0).Rows(0)

            Call Carregar(row("exercicio").ToString, row("cod_sistema").ToString)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Counterpart of MovePrimeiro. The descending sort puts the highest exercicio/cod_sistema pair
    ''' in Rows(0). Errors, including an empty table, are rethrown.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Call limpar()
            Dim ds As New DataSet
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_vencimento " & _
                                             "order by exercicio desc,cod_sistema desc", conn)
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            Call Carregar(row("exercicio").ToString, row("cod_sistema").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows that have this key, as an Object because no return type is
    ''' declared. With the key pair used throughout this class, 0 means the record is absent and any
    ''' other value means it exists.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal cod_sistema As Integer)

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_vencimento " & _
                           "WHERE exercicio = @exercicio and cod_sistema = @cod_sistema"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        cmd.Connection = conn
        ' The connection is opened only if it is closed, and the Finally always closes it. Callers
        ' must not expect conn to stay open after this call.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim i As Integer
        Try
            i = cmd.ExecuteScalar
        Finally
            conn.Close()
        End Try

        Return i

    End Function


    ''' <summary>
    ''' Deletes the single record identified by the exercicio/cod_sistema pair. If no row matches,
    ''' nothing happens and no error is raised.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal cod_sistema As Integer)

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "delete from tb_vencimento " & _
                           "WHERE exercicio = @exercicio and cod_sistema = @cod_sistema"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Saves a record by inserting it or updating it. It first counts rows with the key. A count of
    ''' 0 leads to an INSERT; otherwise an UPDATE of every non-key column. Empty date strings are
    ''' stored as NULL.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal cod_sistema As Integer, ByVal qtd_parcela As Integer, _
                      ByVal vencto1 As String, ByVal vencto2 As String, ByVal vencto3 As String, ByVal vencto4 As String, _
                      ByVal vencto5 As String, ByVal vencto6 As String, ByVal vencto7 As String, ByVal vencto8 As String, _
                      ByVal vencto9 As String, ByVal vencto10 As String, ByVal vencto11 As String, ByVal vencto12 As String, _
                      ByVal vencto_unica As String, ByVal desconto_unica As Decimal, ByVal vlr_expediente As Decimal, _
                      ByVal vlr_expediente_finan As Decimal, ByVal valor_minimo As Decimal)

        ' One command object serves both statements. The @exercicio and @cod_sistema parameters
        ' added for the count stay in its collection and are reused by the INSERT or UPDATE that
        ' follows. They must not be cleared between the two steps.
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_vencimento " & _
                           "WHERE exercicio = @exercicio and cod_sistema = @cod_sistema"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim i As Integer
        Try
            i = cmd.ExecuteScalar
        Finally
            ' The connection is closed after the count and reopened before the write. The check
            ' and the write therefore run as two separate round trips.
            conn.Close()
        End Try


        If i = 0 Then
            ' The VALUES list names no columns, so it depends on tb_vencimento having exactly
            ' these 20 columns in this order. Changing the table layout requires changing this
            ' statement too.
            cmd.CommandText = "INSERT INTO tb_vencimento VALUES (@exercicio,@cod_sistema,@qtd_parcela,@vencto1,@vencto2," & _
                               "@vencto3,@vencto4,@vencto5,@vencto6,@vencto7,@vencto8,@vencto9,@vencto10,@vencto11,@vencto12," & _
                               "@vencto_unica,@desconto_unica,@vlr_expediente,@vlr_expediente_finan,@valor_minimo)"
        Else
            cmd.CommandText = "UPDATE tb_vencimento SET qtd_parcela=@qtd_parcela," & _
                              "vencto1 = @vencto1,vencto2 = @vencto2,vencto3=@vencto3," & _
                              "vencto4=@vencto4,vencto5=@vencto5,vencto6=@vencto6," & _
                              "vencto7=@vencto7,vencto8=@vencto8,vencto9=@vencto9," & _
                              "vencto10=@vencto10,vencto11=@vencto11,vencto12=@vencto12," & _
                              "vencto_unica=@vencto_unica,desconto_unica=@desconto_unica," & _
                              "vlr_expediente=@vlr_expediente,vlr_expediente_finan=@vlr_expediente_finan," & _
                              "valor_minimo=@valor_minimo" & _
                              " WHERE exercicio = @exercicio and cod_sistema = @cod_sistema"
        End If
        ' Parameters are added after CommandText is chosen. Both statements use the same names, so
        ' one set of parameter code serves either branch.
        cmd.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
        ' An empty string becomes DBNull, so an unused installment date is stored as NULL. A
        ' non-empty string is given to a Date parameter and converted to a date when the command
        ' executes, so text that is not a valid date fails there.
        If vencto1 = "" Then
            cmd.Parameters.Add("@vencto1", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto1", SqlDbType.Date).Value = vencto1
        End If
        If vencto2 = "" Then
            cmd.Parameters.Add("@vencto2", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto2", SqlDbType.Date).Value = vencto2
        End If
        If vencto3 = "" Then
            cmd.Parameters.Add("@vencto3", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto3", SqlDbType.Date).Value = vencto3
        End If
        If vencto4 = "" Then
            cmd.Parameters.Add("@vencto4", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto4", SqlDbType.Date).Value = vencto4
        End If
        If vencto5 = "" Then
            cmd.Parameters.Add("@vencto5", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto5", SqlDbType.Date).Value = vencto5
        End If
        If vencto6 = "" Then
            cmd.Parameters.Add("@vencto6", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto6", SqlDbType.Date).Value = vencto6
        End If
        If vencto7 = "" Then
            cmd.Parameters.Add("@vencto7", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto7", SqlDbType.Date).Value = vencto7
        End If
        If vencto8 = "" Then
            cmd.Parameters.Add("@vencto8", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto8", SqlDbType.Date).Value = vencto8
        End If
        If vencto9 = "" Then
            cmd.Parameters.Add("@vencto9", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto9", SqlDbType.Date).Value = vencto9
        End If
        If vencto10 = "" Then
            cmd.Parameters.Add("@vencto10", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto10", SqlDbType.Date).Value = vencto10
        End If
        If vencto11 = "" Then
            cmd.Parameters.Add("@vencto11", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto11", SqlDbType.Date).Value = vencto11
        End If
        If vencto12 = "" Then
            cmd.Parameters.Add("@vencto12", SqlDbType.Date).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@vencto12", SqlDbType.Date).Value = vencto12
        End If
        ' Same rule as the installment dates, with the test inverted: a non-empty vencto_unica is
        ' stored as a date, an empty one as NULL.
        If vencto_unica <> "" Then
            cmd.Parameters.Add("@vencto_unica", SqlDbType.Date).Value = vencto_unica
        Else
            cmd.Parameters.Add("@vencto_unica", SqlDbType.Date).Value = DBNull.Value
        End If
        ' The four decimal amounts are always written as given. There is no NULL case for them,
        ' unlike the dates.
        cmd.Parameters.Add("@desconto_unica", SqlDbType.Decimal).Value = desconto_unica
        cmd.Parameters.Add("@vlr_expediente", SqlDbType.Decimal).Value = vlr_expediente
        cmd.Parameters.Add("@vlr_expediente_finan", SqlDbType.Decimal).Value = vlr_expediente_finan
        cmd.Parameters.Add("@valor_minimo", SqlDbType.Decimal).Value = valor_minimo
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads one record by its key and copies each column into the matching FrmVencimento control.
    ''' Every navigation method ends here. If the key does not exist, Rows(0) throws to the caller.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Call limpar()
        Dim ds As New DataSet
        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_vencimento " & _
                                                                          "where exercicio = @exercicio" & _
                                                                          " and cod_sistema = @cod_sistema", conn)

        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        da.Fill(ds)

        Dim row As DataRow = ds.Tables(0).Rows(0)
        FrmVencimento.TxtExercicio.Text = row.Item("exercicio").ToString
        ' Val then CInt turns the key text into an Integer. A combo bound by AlimentaSistema with
        ' ValueMember "codigo" then selects the item with that code. AlimentaSistema must have run
        ' first for the selection to take effect.
        FrmVencimento.CmbSistema.SelectedValue = CInt(Val(row.Item("cod_sistema").ToString))
        FrmVencimento.CmbQtd_Parcela.Text = row.Item("qtd_parcela").ToString
        ' A date column's ToString includes a time part, for example "dd/MM/yyyy 00:00:00" under a
        ' day-first culture. Keeping the first 10 characters leaves only the date. A NULL date
        ' converts to an empty string, so the text box ends up empty.
        FrmVencimento.TxtVencto1.Text = Mid(row.Item("vencto1").ToString, 1, 10)
        FrmVencimento.TxtVencto2.Text = Mid(row.Item("vencto2").ToString, 1, 10)
        FrmVencimento.TxtVencto3.Text = Mid(row.Item("vencto3").ToString, 1, 10)
        FrmVencimento.TxtVencto4.Text = Mid(row.Item("vencto4").ToString, 1, 10)
        FrmVencimento.TxtVencto5.Text = Mid(row.Item("vencto5").ToString, 1, 10)
        FrmVencimento.TxtVencto6.Text = Mid(row.Item("vencto6").ToString, 1, 10)
        FrmVencimento.TxtVencto7.Text = Mid(row.Item("vencto7").ToString, 1, 10)
        FrmVencimento.TxtVencto8.Text = Mid(row.Item("vencto8").ToString, 1, 10)
        FrmVencimento.TxtVencto9.Text = Mid(row.Item("vencto9").ToString, 1, 10)
        FrmVencimento.TxtVencto10.Text = Mid(row.Item("vencto10").ToString, 1, 10)
        FrmVencimento.TxtVencto11.Text = Mid(row.Item("vencto11").ToString, 1, 10)
        FrmVencimento.TxtVencto12.Text = Mid(row.Item("vencto12").ToString, 1, 10)
        FrmVencimento.TxtVencto_Unica.Text = Mid(row.Item("vencto_unica").ToString, 1, 10)
        FrmVencimento.TxtDesconto_Unica.Text = row.Item("Desconto_Unica").ToString
        FrmVencimento.TxtVlr_Expediente.Text = row.Item("Vlr_Expediente").ToString
        FrmVencimento.TxtVlr_Expediente_Finan.Text = row.Item("Vlr_Expediente_Finan").ToString
        FrmVencimento.TxtValor_Minimo.Text = row.Item("Valor_Minimo").ToString

    End Sub

    ''' <summary>
    ''' Resets every FrmVencimento field to its blank state. Amounts are reset to "0,00", which uses
    ''' a comma as the decimal separator.
    ''' </summary>
    Public Sub limpar()

        FrmVencimento.TxtExercicio.Text = ""
        FrmVencimento.CmbSistema.SelectedIndex = -1
        ' SelectedIndex 0 requires CmbQtd_Parcela to hold at least one item. CmbSistema is set to
        ' -1 so that no system is selected.
        FrmVencimento.CmbQtd_Parcela.SelectedIndex = 0
        FrmVencimento.TxtVencto1.Text = ""
        FrmVencimento.TxtVencto2.Text = ""
        FrmVencimento.TxtVencto3.Text = ""
        FrmVencimento.TxtVencto4.Text = ""
        FrmVencimento.TxtVencto5.Text = ""
        FrmVencimento.TxtVencto6.Text = ""
        FrmVencimento.TxtVencto7.Text = ""
        FrmVencimento.TxtVencto8.Text = ""
        FrmVencimento.TxtVencto9.Text = ""
        FrmVencimento.TxtVencto10.Text = ""
        FrmVencimento.TxtVencto11.Text = ""
        FrmVencimento.TxtVencto12.Text = ""
        FrmVencimento.TxtVencto_Unica.Text = ""
        FrmVencimento.TxtDesconto_Unica.Text = "0,00"
        FrmVencimento.TxtVlr_Expediente.Text = "0,00"
        FrmVencimento.TxtVlr_Expediente_Finan.Text = "0,00"
        FrmVencimento.TxtValor_Minimo.Text = "0,00"

    End Sub

    ''' <summary>
    ''' Binds the grid to tb_vencimento rows. An empty parametro lists every row; otherwise it lists
    ''' only the rows whose exercicio equals parametro, converted to Int when the query runs. Both
    ''' cases use the same ordering as the navigation methods.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String)
        Try

            Dim ds As DataSet = New DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT * FROM tb_vencimento ORDER BY exercicio,cod_sistema"
            Else
                sql = "SELECT * FROM tb_vencimento WHERE exercicio = @exercicio ORDER BY exercicio,cod_sistema"
            End If
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = parametro

                Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
                ' Turning constraint checks off lets Fill load the rows without the DataSet
                ' enforcing schema constraints on them.
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch excec As OleDb.OleDbException
                Throw New Exception("Erro BD : " & excec.Message)
            Catch ex As Exception
                ' A general failure is only shown in a message box. Execution then continues to
                ' the binding below, where a DataSet with no tables makes Tables(0) throw, and the
                ' outer empty Catch swallows that.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            ' DataMember names the table inside the DataSet, because DataSource is the whole
            ' DataSet rather than a single table.
            grid.DataMember = ds.Tables(0).ToString
            ' The first three column positions (exercicio, cod_sistema and qtd_parcela when the
            ' table keeps the order used by Gravar's INSERT) are narrowed to 50 pixels.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills CmbSistema from tb_vencimento's partner table tb_sistemas. The combo shows the
    ''' combined text and keeps codigo as its value, which Carregar sets through SelectedValue. Any
    ''' error is ignored, which leaves the combo unbound.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' Each item is shown as "codigo - descricao". CAST to varchar(max) keeps the whole
            ' description.
            Dim cmd As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim _ds As New DataSet()
            cmd.Fill(_ds)

            FrmVencimento.CmbSistema.DataSource = _ds.Tables(0).DefaultView
            FrmVencimento.CmbSistema.DisplayMember = "coluna12"
            FrmVencimento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
End Class
