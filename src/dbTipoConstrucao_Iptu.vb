''' <summary>
''' Data access of the construction types (tb_tipoconstrucao_iptu: exercicio, codigo, descricao,
''' ponto, descricao_ponto, valor_predial), keyed by exercicio, codigo and ponto. Loaded values go
''' into the default instance of FrmTipoConstrucao_Iptu.
''' </summary>
Public Class dbTipoConstrucao_Iptu

    ''' <summary>
    ''' The zeros only fill the signature; this query has no parameters, so Navegar adds none.
    ''' </summary>
    Public Sub MovePrimeiro()
        Navegar("Select top 1 exercicio,codigo,ponto from tb_tipoconstrucao_iptu order by exercicio,codigo,ponto", 0, 0, 0)
    End Sub

    Public Sub moveanterior(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal ponto As Integer)
        ' Finds the nearest key before the current one in (exercicio, codigo, ponto) order: from
        ' (7,5,3) a smaller year, a smaller code in the same year, or a smaller point under the
        ' same year and code qualify, and the descending sort returns (7,5,2) ahead of (7,4,9).
        Navegar("Select top 1 exercicio,codigo,ponto from tb_tipoconstrucao_iptu where exercicio < @exercicio or (exercicio = @exercicio and (codigo < @codigo or (codigo = @codigo and ponto < @ponto))) order by exercicio desc,codigo desc,ponto desc", exercicio, codigo, ponto)
    End Sub

    Public Sub moveproximo(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal ponto As Integer)
        ' Mirror of moveanterior: from (7,5,3) it returns (7,5,4) if that exists, ahead of
        ' (7,6,1).
        Navegar("Select top 1 exercicio,codigo,ponto from tb_tipoconstrucao_iptu where exercicio > @exercicio or (exercicio = @exercicio and (codigo > @codigo or (codigo = @codigo and ponto > @ponto))) order by exercicio,codigo,ponto", exercicio, codigo, ponto)
    End Sub

    Public Sub MoveUltimo()
        Navegar("Select top 1 exercicio,codigo,ponto from tb_tipoconstrucao_iptu order by exercicio desc,codigo desc,ponto desc", 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Loads the key the query finds; when there is none the form keeps the record it shows.
    ''' </summary>
    Private Sub Navegar(ByVal sql As String, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal ponto As Integer)
        ' Any exception is dropped without a message; if it comes from Carregar after its limpar,
        ' the form is left blank.
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            ' All three parameters go in together, because both relative queries use all three
            ' names and the first and last queries use none.
            If sql.Contains("@exercicio") Then
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                da.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            End If
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                ' The row values arrive as Object and are converted to Integer on the call.
                Carregar(row("exercicio"), row("codigo"), row("ponto"))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Parametros(ByVal cmd As SqlClient.SqlCommand, ByVal exercicio As Integer, ByVal codigo As Integer, ByVal ponto As Integer)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
    End Sub

    ''' <summary>
    ''' Returns the row count of the full key, which Gravar reads as new when 0; the shared
    ''' connection is closed afterwards even if it was open before.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal ponto As Integer)
        Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_tipoconstrucao_iptu WHERE exercicio = @exercicio and codigo = @codigo and ponto = @ponto", conn)
        Parametros(cmd, exercicio, codigo, ponto)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()
        Return existe
    End Function

    ''' <summary>
    ''' Removes only the row of this point; the other points of the same year and code stay, and a
    ''' missing key deletes nothing without error.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal ponto As Integer)
        Dim cmd As New SqlClient.SqlCommand("delete from tb_tipoconstrucao_iptu WHERE exercicio = @exercicio and codigo = @codigo and ponto = @ponto", conn)
        Parametros(cmd, exercicio, codigo, ponto)
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts a new key, otherwise rewrites the descriptions and the building value.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal descricao As String, ByVal ponto As Integer, ByVal descricao_ponto As String, ByVal valor_predial As Decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        If VerificaChave(exercicio, codigo, ponto) = 0 Then
            cmd.CommandText = "INSERT INTO tb_tipoconstrucao_iptu (exercicio,codigo,descricao,ponto,descricao_ponto,valor_predial) VALUES (@exercicio,@codigo,@descricao,@ponto,@descricao_ponto,@valor_predial)"
        Else
            ' Key columns stay as they are, so a changed point or code is saved as a new row
            ' beside the old one; descricao lives on each point row, so this rewrites only this
            ' point's copy.
            cmd.CommandText = "UPDATE tb_tipoconstrucao_iptu SET descricao = @descricao,descricao_ponto = @descricao_ponto,valor_predial = @valor_predial WHERE exercicio = @exercicio and codigo = @codigo and ponto = @ponto"
        End If
        Parametros(cmd, exercicio, codigo, ponto)
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@descricao_ponto", SqlDbType.VarChar, 150).Value = descricao_ponto
        cmd.Parameters.Add("@valor_predial", SqlDbType.Decimal).Value = valor_predial
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Carregar(ByVal exercicio As Integer, ByVal codigo As Integer, ByVal ponto As Integer)
        ' Clearing comes before the query, so a key with no row throws at Rows(0) and leaves the
        ' form blank.
        limpar()
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_tipoconstrucao_iptu where exercicio = @exercicio and codigo = @codigo and ponto = @ponto", conn)
        Parametros(da.SelectCommand, exercicio, codigo, ponto)
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        FrmTipoConstrucao_Iptu.TxtExercicio.Text = row.Item("exercicio").ToString
        FrmTipoConstrucao_Iptu.TxtCodigo.Text = row.Item("codigo").ToString
        FrmTipoConstrucao_Iptu.TxtDescricao.Text = row.Item("descricao").ToString
        FrmTipoConstrucao_Iptu.TxtPonto.Text = row.Item("ponto").ToString
        FrmTipoConstrucao_Iptu.TxtDescricao_Ponto.Text = row.Item("descricao_ponto").ToString
        ' The value shows with four decimals in the current culture, e.g. 12.5 becomes 12.5000; a
        ' null leaves the box empty.
        FrmTipoConstrucao_Iptu.TxtValor_Predial.Text = If(IsDBNull(row.Item("valor_predial")), "", FormatNumber(row.Item("valor_predial"), 4))
    End Sub

    Public Sub limpar()
        FrmTipoConstrucao_Iptu.TxtExercicio.Text = ""
        FrmTipoConstrucao_Iptu.TxtCodigo.Text = ""
        FrmTipoConstrucao_Iptu.TxtDescricao.Text = ""
        FrmTipoConstrucao_Iptu.TxtPonto.Text = ""
        FrmTipoConstrucao_Iptu.TxtDescricao_Ponto.Text = ""
        FrmTipoConstrucao_Iptu.TxtValor_Predial.Text = ""
    End Sub

    ''' <summary>
    ''' Lists the types of one year: all, the exact code when porCodigo reads "True", or the
    ''' descriptions containing parametro.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal porCodigo As String, ByVal exercicio As Integer)
        ' porCodigo is a String tested as a Boolean: "True" or "False" in any case and numeric
        ' text convert (nonzero is True), while other text throws and the catch shows its message;
        ' with an empty parametro it is never tested.
        Try
            Dim ds As New DataSet()
            Dim sql As String = "SELECT exercicio,codigo,descricao,ponto,descricao_ponto,valor_predial FROM tb_tipoconstrucao_iptu WHERE exercicio = @exercicio"
            If parametro <> "" Then
                If porCodigo Then
                    sql &= " and codigo = @codigo"
                Else
                    sql &= " and descricao LIKE @nome"
                End If
            End If
            ' Sorting by code and then point keeps the point rows of one type together.
            sql &= " ORDER BY codigo,ponto"
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If parametro <> "" Then
                If porCodigo Then
                    ' Val reads the leading number, so 12abc searches code 12 and text without
                    ' digits searches code 0.
                    da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = Val(parametro)
                Else
                    ' The text is wrapped in % for a contains match; a % or _ inside parametro
                    ' also acts as a wildcard.
                    da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
            End If
            da.Fill(ds)
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Widths go by position and follow the SELECT column order, so reordering the columns
            ' there shifts them.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 200
            grid.Columns(3).Width = 50
            grid.Columns(4).Width = 150
            grid.Columns(5).Width = 90
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
