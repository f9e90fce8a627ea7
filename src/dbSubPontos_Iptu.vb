''' <summary>
''' Data access of the sub-points (tb_subpontos_iptu: codigo_ponto, codigo_subponto, descricao,
''' peso, tipo_construcao). A sub-point is one answer of a point, weighted by peso, possibly per
''' construction type (0 = any). Loaded values go into the default instance of FrmSubPontos_Iptu.
''' </summary>
Public Class dbSubPontos_Iptu

    ''' <summary>
    ''' Points in code order; the combo gives the point code as SelectedValue.
    ''' </summary>
    Public Sub AlimentaPontos()
        ' The code and description are joined in SQL, so code 3 with description Piso shows as 3 -
        ' Piso, while SelectedValue keeps the bare code.
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,(cast(codigo as varchar) + ' - ' + descricao) as descr from tb_pontos_iptu order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmSubPontos_Iptu.CmbPonto.DataSource = ds.Tables(0).DefaultView
            FrmSubPontos_Iptu.CmbPonto.DisplayMember = "descr"
            FrmSubPontos_Iptu.CmbPonto.ValueMember = "codigo"
        Catch ex As Exception
            ' Only a fixed text is shown; the exception is dropped and the combo keeps whatever
            ' source it had before.
            MsgBox("Erro ao carregar os pontos!")
        End Try
    End Sub

    ''' <summary>
    ''' Construction types of one year, once per code.
    ''' </summary>
    Public Sub AlimentaTipo_Construcao(ByVal exercicio As Integer)
        Try
            ' The construction-type table holds one row per year, code and point, so a code
            ' repeats once per point; grouping by codigo leaves one item per code, and
            ' max(descricao) picks the greatest of its descriptions when those rows differ.
            Dim da As New SqlClient.SqlDataAdapter("select codigo,(cast(codigo as varchar) + ' - ' + max(descricao)) as descr from tb_tipoconstrucao_iptu where exercicio = @exercicio group by codigo order by codigo", conn)
            ' Only the types of the given year are listed; a code that exists only in another year
            ' does not appear.
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)
            FrmSubPontos_Iptu.CmbCodigo_TipodeConstrucao.DataSource = ds.Tables(0).DefaultView
            FrmSubPontos_Iptu.CmbCodigo_TipodeConstrucao.DisplayMember = "descr"
            FrmSubPontos_Iptu.CmbCodigo_TipodeConstrucao.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de construção!")
        End Try
    End Sub

    Private Sub Parametros(ByVal cmd As SqlClient.SqlCommand, ByVal ponto As Integer, ByVal subponto As Integer)
        cmd.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
        cmd.Parameters.Add("@subponto", SqlDbType.Int).Value = subponto
    End Sub

    ''' <summary>
    ''' Counts the rows of the full three-part key, and Gravar reads 0 as a new key; the shared
    ''' connection is closed afterwards even if it was open on entry.
    ''' </summary>
    Public Function VerificaChave(ByVal ponto As Integer, ByVal subponto As Integer, ByVal tipo_construcao As Integer)
        Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_subpontos_iptu WHERE codigo_ponto = @ponto and codigo_subponto = @subponto and tipo_construcao = @tipo", conn)
        Parametros(cmd, ponto, subponto)
        cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo_construcao
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()
        Return existe
    End Function

    ''' <summary>
    ''' Deletes the sub-point of this point for this construction type.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal ponto As Integer, ByVal subponto As Integer, ByVal tipo_construcao As Integer)
        ' All three key parts must match, so the same point and sub-point under other construction
        ' types stay; a key with no row deletes nothing and raises no error.
        Dim cmd As New SqlClient.SqlCommand("delete from tb_subpontos_iptu WHERE codigo_ponto = @ponto and codigo_subponto = @subponto and tipo_construcao = @tipo", conn)
        Parametros(cmd, ponto, subponto)
        cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo_construcao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Gravar(ByVal ponto As Integer, ByVal subponto As Integer, ByVal descricao As String, ByVal peso As Decimal, ByVal tipo_construcao As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        ' VerificaChave opens and closes the connection by itself before this command runs, so the
        ' existence test and the write are two separate round trips.
        If VerificaChave(ponto, subponto, tipo_construcao) = 0 Then
            cmd.CommandText = "INSERT INTO tb_subpontos_iptu (codigo_ponto,codigo_subponto,descricao,peso,tipo_construcao) VALUES (@ponto,@subponto,@descricao,@peso,@tipo)"
        Else
            ' Key columns are never rewritten: with (1,2,0) stored, saving point 1, sub-point 2
            ' under type 3 inserts (1,2,3) and leaves (1,2,0) as it was.
            cmd.CommandText = "UPDATE tb_subpontos_iptu SET descricao = @descricao,peso = @peso WHERE codigo_ponto = @ponto and codigo_subponto = @subponto and tipo_construcao = @tipo"
        End If
        Parametros(cmd, ponto, subponto)
        cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo_construcao
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        cmd.Parameters.Add("@peso", SqlDbType.Decimal).Value = peso
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub Carregar(ByVal ponto As Integer, ByVal subponto As Integer, ByVal tipo_construcao As Integer)
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_subpontos_iptu where codigo_ponto = @ponto and codigo_subponto = @subponto and tipo_construcao = @tipo", conn)
        Parametros(da.SelectCommand, ponto, subponto)
        da.SelectCommand.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo_construcao
        da.Fill(ds)
        ' With no matching row Rows(0) throws, and since limpar1 runs only after this line, the
        ' form keeps its previous values.
        Dim row As DataRow = ds.Tables(0).Rows(0)
        limpar1()
        FrmSubPontos_Iptu.TxtCodigo_SubPonto.Text = row.Item("codigo_subponto").ToString
        FrmSubPontos_Iptu.TxtDescricao.Text = row.Item("descricao").ToString
        ' The weight shows with two decimals in the current culture, e.g. 1.5 becomes 1.50; a null
        ' weight leaves the box empty.
        FrmSubPontos_Iptu.TxtPeso.Text = If(IsDBNull(row.Item("peso")), "", FormatNumber(row.Item("peso"), 2))
        ' A value absent from the combo leaves it with no selection, since limpar1 has just
        ' cleared it.
        FrmSubPontos_Iptu.CmbCodigo_TipodeConstrucao.SelectedValue = row.Item("tipo_construcao")
    End Sub

    ''' <summary>
    ''' Clears the whole screen, the chosen point included.
    ''' </summary>
    Public Sub limpar()
        FrmSubPontos_Iptu.CmbPonto.SelectedIndex = -1
        limpar1()
    End Sub

    ''' <summary>
    ''' Clears the sub-point fields and keeps the point, ready for its next sub-point.
    ''' </summary>
    Public Sub limpar1()
        FrmSubPontos_Iptu.TxtCodigo_SubPonto.Text = ""
        FrmSubPontos_Iptu.TxtDescricao.Text = ""
        FrmSubPontos_Iptu.TxtPeso.Text = ""
        FrmSubPontos_Iptu.CmbCodigo_TipodeConstrucao.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Sub-points of one point; the double click reads the point from column 0, the construction
    ''' type from column 1 and the sub-point from column 2.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal ponto As Integer)
        Try
            Dim ds As New DataSet()
            ' Sorting by sub-point and then by construction type keeps the type variants of one
            ' sub-point together; this column order fixes the indexes used by the header texts
            ' below and by the double click.
            Dim da As New SqlClient.SqlDataAdapter("SELECT codigo_ponto,tipo_construcao,codigo_subponto,descricao,peso FROM tb_subpontos_iptu WHERE codigo_ponto = @ponto ORDER BY codigo_subponto,tipo_construcao", conn)
            da.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            da.Fill(ds)
            grid.DataSource = ds
            ' DataTable.ToString returns the table name, which Fill sets to Table, so the grid
            ' binds to the one filled table.
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).HeaderText = "Ponto"
            grid.Columns(1).HeaderText = "Tipo Constr."
            grid.Columns(2).HeaderText = "Sub Ponto"
            grid.Columns(3).HeaderText = "Descrição"
            grid.Columns(4).HeaderText = "Peso"
            grid.Columns(3).Width = 250
        Catch ex As Exception
            ' A failure before binding leaves the grid with its earlier rows.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
