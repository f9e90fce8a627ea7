Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Arrecadacao.MySQL
Imports Arrecadacao.ToolTipWin
Imports Arrecadacao.MenuSettings
Imports System.Object
Public Class dbSetor_Agua

#Region "Metodos"

    ''' <summary>
    ''' Proposes the next sector code as one more than the highest stored code. For example, stored
    ''' codes 1, 2 and 5 give 6. An empty table gives 1, and any database error gives 0. Each query
    ''' opens conn only if it is closed and closes it right after.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim verifica_existe As Integer
            Dim valor As Integer

            cmd.CommandText = "Select count(*) from tb_setor_agua"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            verifica_existe = cmd.ExecuteScalar
            conn.Close()

            ' The count comes first because max(codigo) on an empty table yields NULL, and NULL
            ' cannot be added to 1.
            If verifica_existe > 0 Then
                cmd.CommandText = "Select max(codigo) from tb_setor_agua"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                valor = cmd.ExecuteScalar + 1
                conn.Close()
                Return valor
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Loads the lowest code into the form, since ExecuteScalar keeps only the first row of the
    ''' ascending list. With no records the form is left as it is, and errors are ignored.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim verifica_existe As Integer

            cmd.CommandText = "Select count(*) from tb_setor_agua"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            verifica_existe = cmd.ExecuteScalar
            conn.Close()

            If verifica_existe > 0 Then
                cmd.CommandText = "Select codigo from tb_setor_agua order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the nearest lower code. With codes 3, 7 and 9 and current 7, the descending list
    ''' below 7 starts with 3. When no lower code exists, the count is 0 and the form keeps the
    ''' current record.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim verifica_existe As Integer

            cmd.CommandText = "Select count(*) from tb_setor_agua where codigo < " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            verifica_existe = cmd.ExecuteScalar
            conn.Close()

            If verifica_existe > 0 Then
                cmd.CommandText = "Select codigo from tb_setor_agua where codigo < " & codigo & " order by codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors MoveAnterior: with codes 3, 7 and 9 and current 7, the ascending list above 7 starts
    ''' with 9. At the last record nothing changes.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim verifica_existe As Integer

            cmd.CommandText = "Select count(*) from tb_setor_agua where codigo > " & codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            verifica_existe = cmd.ExecuteScalar
            conn.Close()

            If verifica_existe > 0 Then
                cmd.CommandText = "Select codigo from tb_setor_agua where codigo > " & codigo & " order by codigo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the highest code, which is the first row of the descending list. An empty table leaves
    ''' the form untouched.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim verifica_existe As Integer

            cmd.CommandText = "Select count(*) from tb_setor_agua"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            verifica_existe = cmd.ExecuteScalar
            conn.Close()

            If verifica_existe > 0 Then
                cmd.CommandText = "Select codigo from tb_setor_agua Order By codigo desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows hold this code, so 0 means the code is free. Unlike the navigation
    ''' methods, it lets database errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim verifica_existe As Integer

        cmd.CommandText = "Select count(*) from tb_setor_agua WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        verifica_existe = cmd.ExecuteScalar
        conn.Close()

        Return verifica_existe
    End Function

    ''' <summary>
    ''' Deleting a code that is not stored affects no rows and raises nothing. Database errors reach
    ''' the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)

        cmd.CommandText = "delete from tb_setor_agua WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Inserts the sector when its code is not yet stored; otherwise it updates the description and
    ''' observation of the existing row. The INSERT gives its values by position, so the table's
    ''' columns must be codigo, descricao, observacao in that order.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer,
                      ByVal descricao As String,
                      ByVal observacao As String)
        Dim cmd As New SqlCommand("", conn)
        Dim verifica_existe As Integer

        cmd.CommandText = "Select count(*) from tb_setor_agua WHERE codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        verifica_existe = cmd.ExecuteScalar
        conn.Close()

        If verifica_existe = 0 Then
            cmd.CommandText = "INSERT INTO tb_setor_agua VALUES (@codigo,@descricao,@observacao)"
            ' Only the INSERT needs @codigo, because the UPDATE carries the code inside its WHERE
            ' text. Both branches share the two text parameters added below.
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            cmd.CommandText = "UPDATE tb_setor_agua SET descricao = @descricao,observacao = @observacao WHERE codigo = " & codigo
        End If
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Clears the three form fields, then reads the row with this code and writes its values back
    ''' as text. Rows(0) throws when the code is absent, which leaves the fields blank. The
    ''' navigation methods catch this, and they pass only codes they have just read from the table.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet()
        Dim da As New SqlDataAdapter("Select * from tb_setor_agua where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)

        FrmSetor_Agua.TxtCodigo.Text = row.Item("codigo").ToString
        FrmSetor_Agua.TxtDescricao.Text = row.Item("descricao").ToString
        FrmSetor_Agua.TxtObservacao.Text = row.Item("observacao").ToString


    End Sub

    ''' <summary>
    ''' Blanks the code, description and observation boxes of FrmSetor_Agua before a load.
    ''' </summary>
    Public Sub limpar()
        FrmSetor_Agua.TxtCodigo.Text = ""
        FrmSetor_Agua.TxtDescricao.Text = ""
        FrmSetor_Agua.TxtObservacao.Text = ""
    End Sub

    ''' <summary>
    ''' Lists all sectors when parametro is empty. Otherwise parametro1 must read "True" or "False":
    ''' "True" filters on the exact code, and "False" on descriptions containing parametro. If
    ''' parametro1 does not convert to Boolean, it throws and the outer Catch leaves the grid
    ''' unchanged.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try

            Dim ds As New DataSet()
            Dim sql As String

            If parametro = "" Then
                sql = "SELECT * FROM tb_setor_agua ORDER BY codigo"
            Else
                If parametro1 Then
                    sql = "SELECT * FROM tb_setor_agua WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql = "SELECT * FROM tb_setor_agua WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim cmd As New SqlCommand(sql, conn)

            Try

                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 = True Then
                        ' The string parametro is sent as an Int, so a non-numeric value fails
                        ' when the query runs. The inner Catch then shows the message, and the
                        ' empty DataSet makes Tables(0) throw into the outer Catch.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        ' The surrounding % signs turn the match into a substring search, so "Cen"
                        ' finds "Centro".
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs whether or not the fill succeeded, so conn is closed even after a failed
                ' query.
                conn.Close()
                cmd.Dispose()
            End Try
            ' Binds the grid to the DataSet's first table by its name.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' The widths follow the table's column order, giving code and description 50 pixels
            ' each and observation 470. A result with fewer than three columns makes this throw
            ' into the outer Catch.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470

        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
