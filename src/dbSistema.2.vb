' Reads and writes rows of tb_sistemas through the shared SqlClient connection CadSis.conn and
' mirrors one row into the FrmSistema controls. Each query opens the connection only if it is
' closed and closes it right after. The navigation methods first count the candidate rows, then
' fetch a single codigo with ExecuteScalar and pass it to Carregar, which clears the form through
' limpar before filling it. Gravar decides between insert and update by counting the code.
' AlimentaGrid and AlimentaTipoArrecadacao bind query results to a grid and to the type combo.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class dbSistema
    ''' <summary>
    ''' The next code is the highest codigo plus one, or 1 when the table is empty; for codes 3, 7
    ''' and 9 it returns 10. The count runs first because max over an empty table yields NULL, which
    ''' cannot have 1 added. Any exception returns 0, so callers can read 0 as failure.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim cd As Integer
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "Select count(*) from tb_sistemas"
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            ' ExecuteScalar returns an Object, and assigning it to an Integer converts it.
            Dim cont As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            If cont > 0 Then
                cmd.CommandText = "Select max(codigo) from tb_sistemas"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                cd = cmd.ExecuteScalar + 1
                CadSis.conn.Close()
                Return cd
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    '' ........Procedimentos de Movimentação..........
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "Select count(*) from tb_sistemas"
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
            End If
            Dim cont As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            If cont > 0 Then
                ' ExecuteScalar keeps only the first column of the first row, so ascending order
                ' gives the smallest code.
                cmd.CommandText = "Select codigo from tb_sistemas order by codigo"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                Carregar(cmd.ExecuteScalar)
                CadSis.conn.Close()
            Else
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveAnterior(codigo As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            ' Codes are compared numerically, so gaps are skipped: with codes 2, 5 and 8 and a
            ' current code of 8, the previous record is 5.
            cmd.CommandText = "Select count(*) from tb_sistemas where codigo < " & codigo
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            ' When no lower code exists, nothing is loaded and the form keeps showing the current
            ' record.
            If cont > 0 Then
                ' Descending order makes the first row the nearest lower code.
                cmd.CommandText = "Select codigo from tb_sistemas where codigo < " & codigo & " order by codigo desc"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                Carregar(cmd.ExecuteScalar)
                CadSis.conn.Close()
            Else
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveProximo(codigo As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "Select count(*) from tb_sistemas where codigo > " & codigo
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            If cont > 0 Then
                ' Ascending order with codigo > current makes the first row the nearest higher
                ' code; from 2 in the example above it loads 5.
                cmd.CommandText = "Select codigo from tb_sistemas where codigo > " & codigo & " order by codigo"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                CadSis.conn.Close()
            Else
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            cmd.CommandText = "Select count(*) from tb_sistemas"
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim cont As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            If cont > 0 Then
                ' Descending order puts the highest code first.
                cmd.CommandText = "Select codigo from tb_sistemas Order By codigo desc"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                CadSis.conn.Close()
            Else
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows with this code as an Object, so 0 means absent. There is no Try
    ''' here, so database errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(codigo As Integer)
        'aqui eu verifico se existe o codigo
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        cmd.CommandText = "Select count(*) from tb_sistemas WHERE codigo = " & codigo
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim cont As Integer = cmd.ExecuteScalar
        CadSis.conn.Close()
        Return cont
    End Function

    '' ........Fim dos Procedimentos de Movimentação..........
    Public Sub DeletaRegistro(codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        ' Deleting a code that does not exist affects no rows and raises no error.
        cmd.CommandText = "delete from tb_sistemas WHERE codigo = " & codigo
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()

    End Sub

    Public Sub Gravar(codigo As Integer, descricao As String, tipo_arrecadacao As String)

        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        ' The same command object is reused for the write. It carries no parameters yet, so the
        ' ones added below are the only ones.
        cmd.CommandText = "Select count(*) from tb_sistemas WHERE codigo = " & codigo

        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim cont As Integer = cmd.ExecuteScalar
        CadSis.conn.Close()

        ' An insert needs @codigo, but the update already has the code in its WHERE text. The
        ' INSERT lists no columns, so it depends on the table order codigo, descricao,
        ' tipo_arrecadacao.
        If cont = 0 Then
            cmd.CommandText = "INSERT INTO tb_sistemas VALUES (@codigo,@descricao,@tipo_arrecadacao)"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            cmd.CommandText = "UPDATE tb_sistemas SET descricao=@descricao,tipo_arrecadacao = @tipo_arrecadacao WHERE codigo = " & codigo
        End If
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        ' An empty type is stored as NULL. Any other text goes into an Int parameter and is
        ' converted when the command runs, so non-numeric text fails there.
        If tipo_arrecadacao = "" Then
            cmd.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = tipo_arrecadacao
        End If
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        ' Finally closes the connection even when the write throws, and the exception still
        ' reaches the caller.
        Try
            cmd.ExecuteNonQuery()
        Finally
            CadSis.conn.Close()
        End Try
    End Sub

    Public Sub Carregar(codigo As Integer)
        ' Clearing first means a failed load leaves the form empty rather than showing the old
        ' record.
        limpar()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_sistemas where codigo = @codigo", CadSis.conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        ' Fill opens and closes a closed connection by itself, so no explicit Open is needed here.
        da.Fill(ds)
        Dim dr As DataRow
        ' If no row has this code, Rows(0) throws. The navigation methods catch this and show the
        ' message.
        dr = ds.Tables(0).Rows(0)
        With dr
            FrmSistema.TxtCodigo.Text = dr.Item("codigo").ToString
            FrmSistema.TxtDescricao.Text = dr.Item("descricao").ToString
            ' A NULL type becomes an empty string through ToString. Matching by value only works
            ' after AlimentaTipoArrecadacao has bound the combo.
            FrmSistema.CmbTipo_Arrecadacao.SelectedValue = dr.Item("tipo_arrecadacao").ToString

        End With
    End Sub

    Public Sub limpar()
        FrmSistema.TxtCodigo.Text = ""
        FrmSistema.TxtDescricao.Text = ""
        FrmSistema.CmbTipo_Arrecadacao.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' parametro1 is a string compared with True, so VB converts it to Boolean, and text such as
    ''' "True" selects the exact-code search. An empty parametro lists every row; otherwise a search
    ''' for "ab" becomes the pattern "%ab%" on descricao.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String, parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT * FROM tb_sistemas ORDER BY codigo"
            Else
                If parametro1 = True Then
                    sql = "SELECT * FROM tb_sistemas WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql = "SELECT * FROM tb_sistemas WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim cmd As New SqlClient.SqlCommand(sql, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                If Not parametro = "" Then
                    If parametro1 = True Then
                        ' parametro is converted to Int when the command runs, so a non-numeric
                        ' code raises an error, which is shown by the message box below.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else

                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If

                Dim da1 As New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da1.Fill(ds)
            Catch exBD As OleDb.OleDbException
                Throw New Exception("Erro BD : " & exBD.Message)
            Catch ex As Exception
                ' After a reported error the dataset has no tables, so ds.Tables(0) below throws
                ' and the outer Catch silently swallows it.
                MsgBox(ex.Message)
            Finally
                CadSis.conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' The widths assume the result has at least three columns; otherwise the error is
            ' swallowed quietly.
            grid.Columns(0).Width = 50
            grid.Columns(2).Width = 470
        Catch ex As Exception

        End Try
    End Sub

    Public Sub AlimentaTipoArrecadacao()

        'e aqui sera a consulta que alimentara o Combo
        Try
            ' Both joined tables contribute an id column. ADO.NET renames the second one to id1,
            ' so "id" below refers to tb_tipo_arrecadacao.id. descr joins the bank description and
            ' the type with a hyphen.
            Dim da1 As New SqlClient.SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_tipo_arrecadacao.banco,tb_cadbanc.id,tb_cadbanc.descricao + '-' + tb_tipo_arrecadacao.tipo as descr from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.banco", CadSis.conn)
            Dim ds1 As New DataSet
            da1.Fill(ds1)

            ' The binding must exist before Carregar sets SelectedValue, or no item can be
            ' selected.
            FrmSistema.CmbTipo_Arrecadacao.DataSource = ds1.Tables(0).DefaultView
            FrmSistema.CmbTipo_Arrecadacao.DisplayMember = "descr"
            FrmSistema.CmbTipo_Arrecadacao.ValueMember = "id"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
