' Reads and writes rows of tb_iptu_secao and moves their values into the controls of
' Frmiptu_secao, using the shared connection conn, which each method opens if it is closed and
' closes after its query. The navigation methods first count the candidate rows and then take the
' first codigo of an ordered query, handing it to Carregar. Carregar clears the form through
' Limpar before filling it. Gravar picks insert or update by whether the codigo already exists,
' and codigo() proposes the next number as max plus one.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class dbIptu_secao

    Public Sub AlimentaLogradouro1()
        Try
            ' The same street list is loaded into the edit combo here and into the search combo in
            ' AlimentaLogradouro2, showing nome and keeping codigo as the value. On failure a
            ' message box is shown and the combo keeps its old contents.
            Dim da As New SqlDataAdapter("select codigo,nome from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet

            da.Fill(ds)
            Frmiptu_secao.cmbLogradouro.DataSource = ds.Tables(0).DefaultView
            Frmiptu_secao.cmbLogradouro.DisplayMember = "nome"
            Frmiptu_secao.cmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de cadastros, informe Norlevo Software!")
        End Try
    End Sub
    Public Sub AlimentaLogradouro2()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet

            da.Fill(ds)
            Frmiptu_secao.cmbLograPesquisa.DataSource = ds.Tables(0).DefaultView
            Frmiptu_secao.cmbLograPesquisa.DisplayMember = "nome"
            Frmiptu_secao.cmbLograPesquisa.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de cadastros, informe Norlevo Software!")
        End Try
    End Sub

    ''' <summary>
    ''' Only the edit fields are reset; the search combo is left alone. Setting SelectedIndex to -1
    ''' leaves a combo with no selection.
    ''' </summary>
    Public Sub Limpar()

        Frmiptu_secao.txtExercicio.Text = ""
        Frmiptu_secao.txtLogradouro.Text = ""
        Frmiptu_secao.cmbLogradouro.SelectedIndex = -1
        Frmiptu_secao.cmbFace.SelectedIndex = -1
        Frmiptu_secao.txtSecao.Text = ""
        Frmiptu_secao.txtVrPredial.Text = ""
        Frmiptu_secao.txtVrTerritorial.Text = ""

    End Sub

    ''' <summary>
    ''' This method has no Try, so a database error reaches the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)

        cmd.CommandText = "delete from tb_iptu_secao WHERE codigo = " & codigo

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    Public Function codigo() As Object
        Try
            ' For codes 1, 2 and 5 the count is 3 and max is 5, so 6 is returned. An empty table
            ' gives 1 without running max, which would return NULL there. Any failure returns 0,
            ' which no generated code can equal.
            Dim cont As Integer = 0
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_secao"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim resultado As Integer
            resultado = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                cmd.CommandText = "Select max(codigo) from tb_iptu_secao"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cont = cmd.ExecuteScalar + 1
                conn.Close()
                Return cont
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_secao"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim resultado As Integer
            resultado = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                ' ExecuteScalar returns only the first column of the first row, so ascending order
                ' yields the lowest codigo. The count check above ensures a row exists before
                ' Carregar is called.
                cmd.CommandText = "Select codigo from tb_iptu_secao order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)

            ' For codigo 5 with rows 2, 4 and 7, the count is 2 and the descending query below
            ' yields 4. With no smaller code, the form is left unchanged.
            cmd.CommandText = "Select count(*) from tb_iptu_secao where codigo < " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim resultado As Integer
            resultado = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                cmd.CommandText = "Select codigo from tb_iptu_secao where codigo < " & codigo & " order by codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)

            ' For codigo 5 with rows 2, 4 and 7, the ascending query below yields 7. When no
            ' higher code exists, nothing is loaded.
            cmd.CommandText = "Select count(*) from tb_iptu_secao where codigo > " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim resultado As Integer
            resultado = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                cmd.CommandText = "Select codigo from tb_iptu_secao where codigo > " & codigo & " order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_secao"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim resultado As Integer
            resultado = cmd.ExecuteScalar
            conn.Close()
            If resultado > 0 Then
                ' Descending order puts the highest codigo first.
                cmd.CommandText = "Select codigo from tb_iptu_secao Order By codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fill opens and closes conn on its own when it is closed. Rows(0) raises an error if the
    ''' codigo has no row; the navigation callers absorb it in their Catch. The street code goes
    ''' into txtLogradouro as text, and cmbFace is set through its Text rather than by selection.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        Limpar()
        Dim ds As New DataSet

        Dim da As New SqlDataAdapter("Select * from tb_iptu_secao where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)

        Frmiptu_secao.txtExercicio.Text = row.Item("exercicio").ToString
        Frmiptu_secao.txtLogradouro.Text = row.Item("logradouro").ToString
        Frmiptu_secao.cmbFace.Text = row.Item("face").ToString
        Frmiptu_secao.txtSecao.Text = row.Item("secao").ToString
        Frmiptu_secao.txtVrTerritorial.Text = row.Item("valor_territorial").ToString
        Frmiptu_secao.txtVrPredial.Text = row.Item("valor_predial").ToString

    End Sub

    Public Sub Gravar(ByVal codigo As Integer, ByVal exercicio As Integer, ByVal logradouro As Integer, ByVal face As String, ByVal secao As String, ByVal vrTerritorial As String, ByVal vrPredial As String)


        Dim cmd As New SqlCommand("", conn)

        ' The same command object is reused afterwards. No parameters are added for this count, so
        ' the collection is empty when the insert or update parameters are added below.
        cmd.CommandText = "Select count(*) from tb_iptu_secao WHERE codigo = " & codigo

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim resultado As Integer
        resultado = cmd.ExecuteScalar
        conn.Close()

        If resultado = 0 Then
            ' Without a column list, the values must follow the table's column order: codigo,
            ' exercicio, logradouro, face, secao, valor_territorial, valor_predial.
            cmd.CommandText = "INSERT INTO tb_iptu_secao VALUES (@codigo,@exercicio,@logradouro,@face,@secao,@vrTerritorial,@vrPredial)"


            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

        Else
            ' The update keys on codigo in the SQL text and leaves exercicio unchanged, so @codigo
            ' and @exercicio are only added in the insert branch.
            cmd.CommandText = "UPDATE tb_iptu_secao SET logradouro = @logradouro,face = @face,secao = @secao,valor_territorial = @vrTerritorial,valor_predial = @vrPredial WHERE codigo = " & codigo

        End If


        ' These five parameters apply to both the insert and the update text.
        cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = logradouro
        cmd.Parameters.Add("@face", SqlDbType.VarChar).Value = face
        cmd.Parameters.Add("@secao", SqlDbType.VarChar).Value = secao
        cmd.Parameters.Add("@vrTerritorial", SqlDbType.VarChar).Value = vrTerritorial
        cmd.Parameters.Add("@vrPredial", SqlDbType.VarChar).Value = vrPredial

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    Public Function VerificaRegistro(ByVal exercicio As Integer, ByVal logradouro As Integer, ByVal face As String, ByVal secao As String) As Object
        Dim cmd As New SqlCommand("", conn)


        ' Returns True when no row has this exercise, street, face and section combination, and
        ' False when one or more do.
        cmd.CommandText = "Select count(codigo) from tb_iptu_secao where exercicio = " & exercicio & " and logradouro = " & logradouro & " and face = @face and secao = @secao"
        ' If() maps Nothing to an empty string, so the parameter never holds Nothing, which
        ' SqlClient treats as a value not supplied.
        cmd.Parameters.Add("@face", SqlDbType.VarChar).Value = If(face, "")
        cmd.Parameters.Add("@secao", SqlDbType.VarChar).Value = If(secao, "")


        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim resultado As Integer
        resultado = cmd.ExecuteScalar
        conn.Close()

        If resultado > 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function VerificaCodigo(ByVal exercicio As Integer, ByVal logradouro As Integer, ByVal face As String, ByVal secao As String) As Object
        Dim cmd As New SqlCommand("", conn)


        ' With no match ExecuteScalar returns Nothing, which becomes 0 when assigned to the
        ' Integer. With several matches, only the codigo of the first returned row is used, and
        ' without ORDER BY which row that is is not fixed.
        cmd.CommandText = "Select codigo from tb_iptu_secao where exercicio = " & exercicio & " and logradouro = " & logradouro & " and face = @face and secao = @secao"
        cmd.Parameters.Add("@face", SqlDbType.VarChar).Value = If(face, "")
        cmd.Parameters.Add("@secao", SqlDbType.VarChar).Value = If(secao, "")


        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim resultado As Integer
        resultado = cmd.ExecuteScalar
        conn.Close()

        If resultado > 0 Then
            Return resultado
        Else
            Return 0
        End If

    End Function

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal logradouro As String)

        Try
            Dim ds As New DataSet
            Dim comando As String

            ' The comparison with 0 converts the text to a number. Text that is not numeric raises
            ' a conversion error, which the outer Catch absorbs, leaving the grid as it was. Both
            ' queries are limited to the exercise held in WkExercicio.
            If logradouro = "" OrElse logradouro = 0 Then
                comando = "SELECT codigo,exercicio,logradouro,face,secao,valor_territorial,valor_predial FROM tb_iptu_secao where exercicio = " & WkExercicio & " ORDER BY codigo"
            Else

                comando = "SELECT codigo,exercicio,logradouro,face,secao,valor_territorial,valor_predial FROM tb_iptu_secao WHERE logradouro LIKE @logradouro and exercicio = " & WkExercicio & " ORDER BY codigo"
            End If

            Dim cmd As New SqlCommand(comando, conn)
            Try

                If conn.State = ConnectionState.Closed Then conn.Open()
                ' For "0" the parameter is still added, although the unfiltered query has no
                ' placeholder for it.
                If logradouro <> "" Then
                    ' Wrapping the value in % matches it anywhere in the column, so "12" finds 12,
                    ' 112 and 120.
                    cmd.Parameters.Add("@logradouro", SqlDbType.VarChar).Value = "%" & logradouro & "%"

                End If


                Dim da As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False

                da.Fill(ds)


            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' Other errors are shown in a message box. The Finally below closes the connection
                ' and disposes the command on every path.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try


            grid.DataSource = ds
            ' DataTable.ToString gives the table name, which binds the grid to the filled table.
            ' If Fill failed, ds has no table, and the resulting error is swallowed by the outer
            ' Catch.
            grid.DataMember = ds.Tables(0).ToString

            ' The widths and headers assume the seven columns in the order of the SELECT list.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 60
            grid.Columns(2).Width = 80
            grid.Columns(3).Width = 100
            grid.Columns(4).Width = 80
            grid.Columns(5).Width = 100
            grid.Columns(6).Width = 100


            grid.Columns(0).HeaderText = "Código"
            grid.Columns(1).HeaderText = "Exercício"
            grid.Columns(2).HeaderText = "Cód.Logr."
            grid.Columns(3).HeaderText = "Face"
            grid.Columns(4).HeaderText = "Seção"
            grid.Columns(5).HeaderText = "Valor Territorial"
            grid.Columns(6).HeaderText = "Valor Predial"

        Catch ex As Exception

        End Try


    End Sub


End Class
