''' <summary>
''' Data access of the taxpayer's registers screen (FrmCadastros): lists the water (1), IPTU (2),
''' fiscal (3) and rural property (5) registers of one taxpayer in its grid, through the shared
''' connection conn. Columns: sistema, descricao (the system's name), cadastro, endereco.
''' </summary>
Public Class dbCadastros

    Private Sub Adicionar(ByVal sistema As Integer, ByVal sql As String, ByVal contribuinte As String)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("SELECT r.*, (SELECT TOP 1 descricao FROM tb_sistemas WHERE codigo = @sistema) AS nome_sistema FROM (" & sql & ") r ORDER BY r.cadastro", conn)
        da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = CLng(Val(contribuinte))
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = Val(WkExercicio)
        Try
            da.Fill(ds)
        Finally
            conn.Close()
        End Try
        For Each dr As DataRow In ds.Tables(0).Rows
            FrmCadastros.GridItens.Rows.Add(sistema, dr("nome_sistema").ToString, dr("cadastro").ToString, dr("endereco").ToString)
        Next
    End Sub

    ''' <summary>Water connections; called first on every load, so it empties the grid.</summary>
    Public Sub GerarCadastrosAgua(ByVal contribuinte As String)
        FrmCadastros.GridItens.Rows.Clear()
        Adicionar(1, "SELECT a.cadastro, ISNULL(l.nome,'') + ', ' + ISNULL(a.numero,'') + ' ' + ISNULL(a.bairro,'') AS endereco FROM tb_cadlig_agua a " &
                     "LEFT JOIN tb_logradouro l ON a.cod_logradouro = l.codigo WHERE a.contribuinte = @contribuinte", contribuinte)
    End Sub

    ''' <summary>Properties of the working year.</summary>
    Public Sub GerarCadastrosIPTU(ByVal contribuinte As String)
        Adicionar(2, "SELECT i.cadastro, ISNULL(l.nome,'') + ', ' + ISNULL(i.numero,'') + ' ' + ISNULL(i.bairro,'') AS endereco FROM tb_cadastro_iptu i " &
                     "LEFT JOIN tb_logradouro l ON i.codigo_logradouro = l.codigo WHERE i.contribuinte = @contribuinte AND i.exercicio = @exercicio", contribuinte)
    End Sub

    Public Sub GerarCadastrosISS(ByVal contribuinte As String)
        Adicionar(3, "SELECT f.cadastro, ISNULL(l.nome,'') + ', ' + ISNULL(f.numero,'') + ' ' + ISNULL(f.bairro,'') AS endereco FROM tb_cadastro_fiscal f " &
                     "LEFT JOIN tb_logradouro l ON f.logradouro = l.codigo WHERE f.contribuinte = @contribuinte", contribuinte)
    End Sub

    Public Sub GerarCadastrosEstrada(ByVal contribuinte As String)
        Adicionar(5, "SELECT e.cadastro, ISNULL(e.nome_propriedade,'') + ' - ' + ISNULL(e.localizacao,'') AS endereco FROM tb_cadastro_estrada e WHERE e.contribuinte = @contribuinte", contribuinte)
    End Sub

    ''' <summary>
    ''' Puts the grid on the row of the given system and register (the one the calling screen
    ''' shows), so that the other buttons act on it.
    ''' </summary>
    Public Sub BuscaCadastro(ByVal sistema As String, ByVal cadastro As String)
        For Each row As DataGridViewRow In FrmCadastros.GridItens.Rows
            If Val(row.Cells("sistema").Value) = Val(sistema) And Val(row.Cells("cadastro").Value) = Val(cadastro) Then
                FrmCadastros.GridItens.CurrentCell = row.Cells("cadastro")
                row.Selected = True
                Exit For
            End If
        Next
    End Sub

End Class
