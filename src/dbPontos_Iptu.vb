''' <summary>
''' Data access of the IPTU points (tb_pontos_iptu: codigo, descricao, tipo, calculo). tipo keeps
''' the letter of the type (T, P or G) and calculo the whole text of the calculation option, e.g.
''' "P - Pontos Correcao", which the IPTU calculation compares. Loaded values go into the default
''' instance of FrmPontos_Iptu.
''' </summary>
Public Class dbPontos_Iptu

    Public Function VerificaChave(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_pontos_iptu WHERE codigo = @codigo", conn)
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()
        Return existe
    End Function

    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("delete from tb_pontos_iptu WHERE codigo = @codigo", conn)
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts a new code, otherwise rewrites the point (the screen asks before overwriting).
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal tipo As String, ByVal calculo As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        If VerificaChave(codigo) = 0 Then
            cmd.CommandText = "INSERT INTO tb_pontos_iptu (codigo,descricao,tipo,calculo) VALUES (@codigo,@descricao,@tipo,@calculo)"
        Else
            cmd.CommandText = "UPDATE tb_pontos_iptu SET descricao = @descricao,tipo = @tipo,calculo = @calculo WHERE codigo = @codigo"
        End If
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 1).Value = tipo
        ' An empty option is stored as NULL: the calculation skips points whose calculo is null.
        cmd.Parameters.Add("@calculo", SqlDbType.VarChar, 50).Value = If(calculo = "", DBNull.Value, CObj(calculo))
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_pontos_iptu where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        FrmPontos_Iptu.TxtCodigo.Text = row.Item("codigo").ToString
        FrmPontos_Iptu.TxtDescricao.Text = row.Item("descricao").ToString
        ' The type combo lists "T - Territorial" and so on, so the stored letter picks its item.
        FrmPontos_Iptu.CmbTipo.SelectedIndex = If(row.Item("tipo").ToString = "", -1, FrmPontos_Iptu.CmbTipo.FindString(row.Item("tipo").ToString & " "))
        FrmPontos_Iptu.CmbCalculo.SelectedIndex = FrmPontos_Iptu.CmbCalculo.FindStringExact(row.Item("calculo").ToString)
    End Sub

    Public Sub limpar()
        FrmPontos_Iptu.TxtCodigo.Text = ""
        FrmPontos_Iptu.TxtDescricao.Text = ""
        FrmPontos_Iptu.CmbTipo.SelectedIndex = -1
        FrmPontos_Iptu.CmbCalculo.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Lists every point; the code stays the first column, which the double click reads.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView)
        Try
            Dim ds As New DataSet()
            Dim da As New SqlClient.SqlDataAdapter("SELECT codigo,descricao,tipo,calculo FROM tb_pontos_iptu ORDER BY codigo", conn)
            da.Fill(ds)
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 250
            grid.Columns(2).Width = 40
            grid.Columns(3).Width = 150
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
