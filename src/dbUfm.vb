''' <summary>
''' Data access of the municipal index screen (FrmUfm): table tb_ufm, one value a year and month,
''' through the shared connection conn, filling the form's default instance.
''' </summary>
Public Class dbUfm

    ''' <summary>
    ''' Resets the form to a blank record: the year goes back to the working year WkExercicio, the
    ''' value shows zero with four decimals, and the month and note are emptied. Carregar calls this
    ''' first, so no field from the previous record stays on screen.
    ''' </summary>
    Public Sub limpar()
        FrmUfm.TxtExercicio.Text = WkExercicio
        FrmUfm.TxtMes.Text = ""
        FrmUfm.TxtReferencia.Text = "0,0000"
        FrmUfm.TxtObservacao.Text = ""
    End Sub

    ''' <summary>
    ''' Builds a command on the shared connection with the year and month as Int parameters. Every
    ''' lookup, save and delete uses it, so all of them match the same key pair; callers add any
    ''' other parameters themselves.
    ''' </summary>
    Private Function Comando(ByVal sql As String, ByVal exercicio As Integer, ByVal mes As Integer) As SqlClient.SqlCommand
        Dim cm As New SqlClient.SqlCommand(sql, conn)
        cm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        Return cm
    End Function

    ''' <summary>
    ''' Gravar reads a count of 0 as a new pair and any other count as an existing one. The
    ''' connection is opened only if it is closed, and it is closed after the count.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal mes As Integer)
        Dim cm = Comando("Select count(*) from tb_ufm WHERE exercicio = @exercicio and mes = @mes", exercicio, mes)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = CInt(cm.ExecuteScalar)
        conn.Close()
        Return existe
    End Function

    ''' <summary>
    ''' Inserts the year and month, or rewrites its value and note when it is already stored.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal referencia As Decimal, ByVal observacao As String)
        Dim sql As String
        If VerificaChave(exercicio, mes) = 0 Then
            sql = "INSERT INTO tb_ufm (exercicio,mes,referencia,observacao) VALUES (@exercicio,@mes,@referencia,@observacao)"
        Else
            sql = "UPDATE tb_ufm SET referencia = @referencia,observacao = @observacao WHERE exercicio = @exercicio and mes = @mes"
        End If
        ' Both the INSERT and UPDATE texts use @exercicio and @mes, so Comando supplies the key
        ' whichever statement was chosen.
        Dim cm = Comando(sql, exercicio, mes)
        cm.Parameters.Add("@referencia", SqlDbType.Decimal).Value = referencia
        cm.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Fills the grid with every stored value, the latest year first, months in order.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView)
        Try
            Dim ds As New DataSet
            ' The latest year comes first and months ascend within it, e.g. all months of one year
            ' from 1 to 12, then the year before.
            Dim da As New SqlClient.SqlDataAdapter("SELECT exercicio,mes,referencia,observacao FROM tb_ufm ORDER BY exercicio desc,mes", conn)
            Try
                da.Fill(ds)
            Catch ex As Exception
                ' If the fill fails, ds has no table, so ds.Tables(0) below throws and the outer
                ' empty Catch leaves the grid as it was.
                MsgBox(ex.Message)
            Finally
                conn.Close()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Widths are set by column position, which follows the SELECT order: year, month,
            ' value.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 40
            grid.Columns(2).Width = 80
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Carregar(ByVal exercicio As Integer, ByVal mes As Integer)
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter(Comando("Select * from tb_ufm where exercicio = @exercicio and mes = @mes", exercicio, mes))
        da.Fill(ds)
        ' Only the first row is read; Gravar inserts only when the pair's count is 0, so it stores
        ' at most one row per year and month.
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        FrmUfm.TxtExercicio.Text = dr("exercicio").ToString
        FrmUfm.TxtMes.Text = dr("mes").ToString
        ' Shows four decimal places, the same precision as the placeholder set by limpar.
        FrmUfm.TxtReferencia.Text = Format(dr("referencia"), "0.0000")
        FrmUfm.TxtObservacao.Text = dr("observacao").ToString
    End Sub

    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal mes As Integer)
        Dim cm = Comando("delete from tb_ufm WHERE exercicio = @exercicio and mes = @mes", exercicio, mes)
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

End Class
