Imports System.Data.SqlClient

''' <summary>
''' Data access of the consumption correction screen (Frm_Agua_AltConsumo): each correction is a row
''' of tb_agua_altconsumo holding the consumption before and after it, and the month's reading in
''' tb_cadleitura_agua takes the new consumption. Like the other water classes it uses the shared
''' conn and writes straight into the form's controls.
''' </summary>
Public Class db_Agua_AltConsumo

    Sub Limpar()
        With Frm_Agua_AltConsumo
            .txtID.Clear()
            .dtDataAlteracao.Value = Now
            .txtAno.Clear()
            .cmbMes.SelectedIndex = -1
            .txtCadastroLigacao.Clear()
            .cmbContribuinteLig.SelectedValue = -1
            .txtConsumoAnterior.Clear()
            .txtConsumo.Clear()
            .txtMedia.Clear()
            .txtObservacao.Clear()
        End With
    End Sub

    ''' <summary>
    ''' The list value is the connection cadastro and the text the owner's name, as on the service
    ''' order screen.
    ''' </summary>
    Sub AlimentaContribuinteLig()
        Dim da As New SqlDataAdapter("SELECT tb_cadlig_agua.cadastro, tb_contribuinte.nome FROM tb_cadlig_agua LEFT JOIN tb_contribuinte ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo ORDER BY tb_contribuinte.nome", conn)
        Dim ds As New DataSet
        da.Fill(ds)
        With Frm_Agua_AltConsumo
            .cmbContribuinteLig.DataSource = ds.Tables(0).DefaultView
            .cmbContribuinteLig.DisplayMember = "nome"
            .cmbContribuinteLig.ValueMember = "cadastro"
        End With
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no water connection has this cadastro and "" otherwise.
    ''' </summary>
    Function BuscaContribuinteLig(ByVal cadastro As Integer) As String
        Dim cmd As New SqlCommand("Select count(*) from tb_cadlig_agua where cadastro = @cadastro", conn)
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim wcont As Integer = cmd.ExecuteScalar
        conn.Close()
        Return If(wcont = 0, "Erro", "")
    End Function

    ''' <summary>
    ''' Shows the consumption now stored for the connection's reading of that month as the
    ''' consumption before the correction; with no reading the box is left empty.
    ''' </summary>
    Sub CarregaCadLigacaoConsumo(ByVal cadastro As String, ByVal ano As String, ByVal mes As String)
        Dim cmd As New SqlCommand("Select consumo from tb_cadleitura_agua where cadastro = @cadastro and exercicio = @ano and mes = @mes", conn)
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Val(cadastro)
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = Val(ano)
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = Val(mes)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim consumo As Object = cmd.ExecuteScalar
        conn.Close()
        Frm_Agua_AltConsumo.txtConsumoAnterior.Text = If(consumo Is Nothing OrElse IsDBNull(consumo), "", consumo.ToString)
    End Sub

    ''' <summary>
    ''' Average consumption of the last three readings before the month (as the inconsistency
    ''' report counts it), or "0" when there are none.
    ''' </summary>
    Function BuscaMediaConsumo(ByVal cadastro As Integer, ByVal ano As Integer, ByVal mes As Integer) As String
        Dim da As New SqlDataAdapter("Select TOP 3 consumo from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @ano or (exercicio = @ano and mes < @mes)) order by exercicio desc, mes desc", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        Dim dt As New DataTable
        da.Fill(dt)
        Dim soma As Integer = 0
        For Each row As DataRow In dt.Rows
            If Not IsDBNull(row("consumo")) Then soma += row("consumo")
        Next
        If dt.Rows.Count = 0 Then Return "0"
        Return CInt(soma / dt.Rows.Count).ToString
    End Function

    Sub Gravar(ByVal data As Date, ByVal ano As String, ByVal mes As Integer, ByVal cadastro As String,
               ByVal consumo_ant As String, ByVal consumo As String, ByVal observacao As String)
        Dim cmd As New SqlCommand("INSERT INTO tb_agua_altconsumo (ano, mes, cadastro, consumo_ant, consumo, observacao, data, usuario) " &
                                  "VALUES (@ano, @mes, @cadastro, @consumo_ant, @consumo, @observacao, @data, @usuario)", conn)
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = CInt(ano)
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@cadastro", SqlDbType.Int).Value = CInt(cadastro)
        cmd.Parameters.Add("@consumo_ant", SqlDbType.Int).Value = CInt(consumo_ant)
        cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = CInt(consumo)
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' The month's reading takes the corrected consumption.
    ''' </summary>
    Sub AlterarCadLeitura(ByVal consumo As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As Integer)
        Dim cmd As New SqlCommand("UPDATE tb_cadleitura_agua SET consumo = @consumo where cadastro = @cadastro and exercicio = @ano and mes = @mes", conn)
        cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = CInt(consumo)
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CDbl(cadastro)
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = CInt(ano)
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Sub Carregar(ByVal id As Integer)
        Limpar()
        Dim da As New SqlDataAdapter("Select * from tb_agua_altconsumo where id = @id", conn)
        da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
        Dim dt As New DataTable
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Exit Sub
        Dim row As DataRow = dt.Rows(0)
        With Frm_Agua_AltConsumo
            .txtID.Text = row("id").ToString
            .dtDataAlteracao.Value = row("data")
            .txtAno.Text = row("ano").ToString
            .cmbMes.SelectedIndex = CInt(row("mes")) - 1
            .txtCadastroLigacao.Text = row("cadastro").ToString
            .cmbContribuinteLig.SelectedValue = CLng(Val(row("cadastro").ToString))
            .txtConsumoAnterior.Text = row("consumo_ant").ToString
            .txtConsumo.Text = row("consumo").ToString
            .txtObservacao.Text = row("observacao").ToString
        End With
    End Sub

    ''' <summary>
    ''' Loads the correction whose id the query returns first, if there is one.
    ''' </summary>
    Private Sub CarregarPrimeiro(ByVal sql As String, Optional ByVal id As Integer = 0)
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achado As Object = cmd.ExecuteScalar
        conn.Close()
        If achado IsNot Nothing AndAlso Not IsDBNull(achado) Then Carregar(achado)
    End Sub

    Sub MovePrimeiro()
        CarregarPrimeiro("Select min(id) from tb_agua_altconsumo")
    End Sub

    Sub MoveUltimo()
        CarregarPrimeiro("Select max(id) from tb_agua_altconsumo")
    End Sub

    Sub MoveAnterior(ByVal id As Integer)
        CarregarPrimeiro("Select max(id) from tb_agua_altconsumo where id < @id", id)
    End Sub

    Sub MoveProximo(ByVal id As Integer)
        CarregarPrimeiro("Select min(id) from tb_agua_altconsumo where id > @id", id)
    End Sub

    Sub DeletaRegistro(ByVal id As Integer)
        Dim cmd As New SqlCommand("delete from tb_agua_altconsumo where id = @id", conn)
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Lists the corrections by connection cadastro (porCodigo "True") or by the owner's name
    ''' (any part of it); the id comes first, as Carregar reads it from the first cell.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal param As String, ByVal porCodigo As String)
        Dim sql As String = "SELECT a.id, a.ano, a.mes, a.cadastro, c.nome, a.consumo_ant, a.consumo, a.data, a.observacao " &
            "FROM tb_agua_altconsumo a LEFT JOIN tb_cadlig_agua l ON l.cadastro = a.cadastro LEFT JOIN tb_contribuinte c ON c.codigo = l.contribuinte "
        If porCodigo = "True" Then
            sql &= "WHERE a.cadastro = @param ORDER BY a.id"
        Else
            sql &= "WHERE c.nome LIKE '%' + @param + '%' ORDER BY c.nome, a.id"
        End If
        Dim da As New SqlDataAdapter(sql, conn)
        If porCodigo = "True" Then
            da.SelectCommand.Parameters.Add("@param", SqlDbType.BigInt).Value = Val(param)
        Else
            da.SelectCommand.Parameters.Add("@param", SqlDbType.VarChar).Value = param
        End If
        Dim dt As New DataTable
        da.Fill(dt)
        grid.DataSource = dt
    End Sub

End Class
