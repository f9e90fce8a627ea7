Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class dbPlanodeContas

    ''' <summary>
    ''' Clears the form, reads every entry of the working year in CadSis.WkExercicio ordered by
    ''' code, and loads the first row through Carregar. With no entries, Rows(0) throws and the
    ''' error is rethrown with the form left empty.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            limpar()
            Dim m_dataset As New DataSet
            ' The whole year is fetched even though only the first row is used.
            Dim select_cmm As New SqlClient.SqlDataAdapter("Select * from tb_planodecontas where exercicio = @exercicio order by exercicio,codigo", conn)
            select_cmm.SelectCommand.Parameters.AddWithValue("@exercicio", CadSis.WkExercicio)
            select_cmm.Fill(m_dataset)
            Dim rw As DataRow
            rw = m_dataset.Tables(0).Rows(0)
            ' The year is passed as text, so Carregar's Integer parameter relies on implicit
            ' conversion.
            Carregar(rw("exercicio").ToString, rw("codigo").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the entry whose code follows the given one in the given year. Codes are compared as
    ''' varchar text, so with codes "1", "10" and "2", the entry after "1" is "10", not "2".
    ''' Past the last code the entry on screen is loaded again.
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As Integer, ByVal codigo As String)
        Try
            limpar()
            Dim m_dataset As New DataSet
            ' TOP 1 with ascending order picks the nearest larger code.
            Dim select_cmm As New SqlClient.SqlDataAdapter("Select top 1 * from tb_planodecontas where exercicio = @exercicio and codigo > @codigo Order by exercicio,codigo", conn)
            select_cmm.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            select_cmm.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
            select_cmm.Fill(m_dataset)
            Dim rw As DataRow
            If m_dataset.Tables(0).Rows.Count = 0 Then
                Carregar(exercicio, codigo)
                Exit Sub
            End If
            rw = m_dataset.Tables(0).Rows(0)
            Carregar(rw("exercicio").ToString, rw("codigo").ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of moveproximo: the descending order makes TOP 1 the nearest smaller code, and
    ''' before the first code the entry on screen is loaded again.
    ''' </summary>
    Public Sub moveanterior(ByVal exercicio As Integer, ByVal codigo As String)
        Try
            limpar()
            Dim m_dataset As New DataSet
            Dim select_cmm As New SqlClient.SqlDataAdapter("Select top 1 * from tb_planodecontas where exercicio = @exercicio and codigo < @codigo Order by exercicio desc,codigo desc", conn)
            select_cmm.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            select_cmm.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
            select_cmm.Fill(m_dataset)
            Dim rw As DataRow
            If m_dataset.Tables(0).Rows.Count = 0 Then
                Carregar(exercicio, codigo)
                Exit Sub
            End If
            rw = m_dataset.Tables(0).Rows(0)
            Carregar(rw("exercicio").ToString, rw("codigo").ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same query as MovePrimeiro but in descending order, so row 0 is the highest code of the
    ''' working year.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            limpar()
            Dim m_dataset As New DataSet
            Dim select_cmm As New SqlClient.SqlDataAdapter("Select * from tb_planodecontas where exercicio = @exercicio order by exercicio desc,codigo desc", conn)
            select_cmm.SelectCommand.Parameters.AddWithValue("@exercicio", CadSis.WkExercicio)
            select_cmm.Fill(m_dataset)
            Dim rw As DataRow
            rw = m_dataset.Tables(0).Rows(0)
            Carregar(rw("exercicio").ToString, rw("codigo").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns how many rows match the year and code pair, so 0 means the key is free. No return
    ''' type is declared, so the count comes back as Object.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal codigo As String)
        Dim cr As New SqlClient.SqlCommand("", conn)
        cr.CommandText = "Select count(*) from tb_planodecontas WHERE exercicio = @exercicio and codigo = @codigo"
        cr.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cr.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
        cr.Connection = conn
        ' Opens the shared connection only if it is closed, but always closes it afterwards.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            Dim contador As Integer = cr.ExecuteScalar()
            Return contador
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Removes every row matching the year and code. Finding no row is not an error.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal codigo As String)
        Dim cr As New SqlClient.SqlCommand("", conn)
        cr.CommandText = "delete from tb_planodecontas WHERE exercicio = @exercicio and codigo = @codigo"
        cr.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cr.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
        cr.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            cr.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An empty id inserts a new row. Any other id updates the row with that id.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal codigo As String, ByVal descricao As String, ByVal id As String)
        Dim cr As New SqlClient.SqlCommand("", conn)
        If id = "" Then
            ' No column list is given, so the three values must follow the table's own column
            ' order.
            cr.CommandText = "INSERT INTO tb_planodecontas VALUES (@exercicio,@codigo,@descricao)"
            cr.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Else
            ' The update changes code and description only. The year is never altered, and
            ' @exercicio is added only for the insert.
            cr.CommandText = "UPDATE tb_planodecontas SET descricao = @descricao,codigo=@codigo WHERE id = @id"
            cr.Parameters.AddWithValue("@id", id)
        End If
        ' Both branches share the code and description parameters, added after the branch.
        cr.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
        cr.Parameters.Add("@descricao", SqlDbType.VarChar, 200).Value = descricao
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            cr.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the single entry for the year and code and copies its fields, including the hidden id
    ''' that later drives Gravar's update branch, into the entry form. A missing row throws at
    ''' Rows(0), after the form has already been cleared.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal codigo As String)
        limpar()
        Dim m_dataset As New DataSet

        Dim select_cmm As New SqlClient.SqlDataAdapter("Select * from tb_planodecontas where exercicio = @exercicio and codigo = @codigo", conn)
        select_cmm.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        select_cmm.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar, 20).Value = codigo
        select_cmm.Fill(m_dataset)
        Dim rw As DataRow
        rw = m_dataset.Tables(0).Rows(0)
        FrmPlanodeContas.TxtExercicio.Text = rw("exercicio").ToString
        FrmPlanodeContas.TxtCodigo.Text = rw("codigo").ToString
        FrmPlanodeContas.TxtDescricao.Text = rw("descricao").ToString
        FrmPlanodeContas.TxtId.Text = rw("id").ToString
    End Sub
    ''' <summary>
    ''' Empties the four form fields. Every load or move calls it first, so a failed lookup leaves a
    ''' blank form.
    ''' </summary>
    Public Sub limpar()

        FrmPlanodeContas.TxtExercicio.Text = ""
        FrmPlanodeContas.TxtCodigo.Text = ""
        FrmPlanodeContas.TxtDescricao.Text = ""
        FrmPlanodeContas.TxtId.Text = ""
    End Sub

    ''' <summary>
    ''' An empty parametro lists the whole year. Otherwise parametro1 is read as a Boolean: True
    ''' matches the code exactly, and False searches descriptions.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String, ByVal exercicio As Integer)
        Try
            Dim dataset As New DataSet
            Dim query As String
            If parametro = "" Then
                query = "SELECT * FROM tb_planodecontas where exercicio = @exercicio ORDER BY codigo"
            Else
                ' parametro1 is a String, so it must hold text that converts to Boolean, such as
                ' "True".
                If parametro1 Then

                    query = "SELECT * FROM tb_planodecontas WHERE exercicio = @exercicio and codigo = @codigo ORDER BY codigo"
                Else
                    query = "SELECT * FROM tb_planodecontas WHERE exercicio = @exercicio and descricao LIKE @nome ORDER BY descricao"
                End If
            End If

            Dim cn As New SqlCommand(query, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        cn.Parameters.Add("codigo", SqlDbType.VarChar, 20).Value = parametro
                    Else
                        ' The text is wrapped for a contains-search, so "caixa" becomes "%caixa%".
                        cn.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                cn.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim da As New SqlDataAdapter(cn)
                dataset.EnforceConstraints = False
                da.Fill(dataset)
            Catch exc As OleDbException
                Throw (New Exception("Erro BD : " & exc.Message))
            Catch er As Exception
                ' Other errors are shown to the user, and binding still runs on whatever was
                ' filled.
                MsgBox(er.Message)
            Finally
                conn.Close()
                cn.Dispose()
            End Try
            grid.DataSource = dataset
            ' DataTable.ToString gives the table name that Fill assigned, which binds the grid to
            ' that table.
            grid.DataMember = dataset.Tables(0).ToString
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' The widths assume SELECT * returns at least four columns in table order. Any error
            ' here is dropped by the outer Catch.
            grid.Columns(0).Width = 10
            grid.Columns(1).Width = 10
            grid.Columns(2).Width = 30
            grid.Columns(3).Width = 250

        Catch ex As Exception
        End Try
    End Sub

End Class
