Public Class dbIptu_subponto
    ''' <summary>
    ''' Returns every codigo and descricao of tb_pontos_iptu in a new DataTable. Fill opens the
    ''' shared conn itself and closes it again if it found it closed.
    ''' </summary>
    Public Function AlimentaPonto()
        Try
            Dim sql As System.Data.SqlClient.SqlDataAdapter
            sql = New System.Data.SqlClient.SqlDataAdapter("SELECT codigo, descricao FROM tb_pontos_iptu", conn)
            Dim dt As New DataTable
            sql.Fill(dt)
            Return (dt)
        Catch ex As Exception
            MsgBox("Erro ao carregar os pontos. Por favor entre em contato com a Norlevo Software!")
            Dim vazio As New DataTable
            vazio.Columns.Add("codigo")
            vazio.Columns.Add("descricao")
            Return (vazio)
        End Try
    End Function
End Class
