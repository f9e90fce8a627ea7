''' <summary>
''' Back end of FrmLivroDividaExtorno: lists the standing books of active debt and reverses one,
''' taking book, page and inscription date off its installments and marking its rows excluded.
''' Shares the global conn.
''' </summary>
Public Class dbLivroDividaExtorno

    ''' <summary>Lists exercise, book and description of the standing books (of one exercise, if given).</summary>
    Public Sub AlimentaGrid(grid As DataGridView, exercicio As String)
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT DISTINCT exercicio, livro, descricao FROM tb_livro_divida WHERE dt_exclusao IS NULL" & If(exercicio <> "", " AND exercicio = @exercicio", "") & " ORDER BY exercicio, livro", conn)
            If exercicio <> "" Then da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim dt As New DataTable
            da.Fill(dt)
            grid.DataSource = dt
            grid.Columns(0).HeaderText = "Exercício"
            grid.Columns(1).HeaderText = "Livro"
            grid.Columns(2).HeaderText = "Observação"
            grid.Columns(2).Width = 430
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    ''' <summary>Takes book livro of exercicio off its installments (the reverse of its generation).</summary>
    Public Sub EXTORNO_CADASTRO_FINANCEIRO(exercicio As Integer, livro As Integer)
        Dim cmd As New SqlClient.SqlCommand("UPDATE tb_cadastro_financeiro SET livro_numero = null, livro_folha = null, data_inscricao_divida = null FROM tb_cadastro_financeiro f INNER JOIN tb_livro_divida l ON f.sistema = l.sistema AND f.seqsistema = l.seqsistema AND f.ano = l.ano AND f.mes = l.mes AND f.parcela = l.parcela AND f.cddivida = l.cddivida AND f.cdsubdivida = l.cdsubdivida " &
                                            "WHERE l.exercicio = @exercicio and l.livro = @livro and l.dt_exclusao is null and f.livro_numero = l.livro", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
        If dbCancelamento_Divida.Executar(cmd) <> "" Then Throw New Exception("financeiro não atualizado")
    End Sub

    ''' <summary>Marks the rows of book livro of exercicio as excluded now.</summary>
    Public Sub GerarExtorno(exercicio As Integer, livro As Integer)
        Dim cmd As New SqlClient.SqlCommand("update tb_livro_divida set dt_exclusao = @dt_exclusao where exercicio = @exercicio and livro = @livro and dt_exclusao is null", conn)
        cmd.Parameters.Add("@dt_exclusao", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
        If dbCancelamento_Divida.Executar(cmd) <> "" Then Throw New Exception("livro não excluído")
    End Sub
End Class
