''' <summary>
''' Loads codigo and descricao from tb_pontos_iptu into a DataTable; on any failure it shows a
''' message and returns an empty table with the same two columns, so callers always get that shape.
''' </summary>
Public Class dbIptu_subponto
    Public Function AlimentaPonto()
        Try

            Dim adapter As New SqlClient.SqlDataAdapter("SELECT codigo, descricao FROM tb_pontos_iptu", conn)
            Dim resultado As New DataTable
            adapter.Fill(resultado)

            Return resultado

        Catch ex As Exception
            MsgBox("Erro ao carregar os pontos. Por favor entre em contato com a Norlevo Software!")
            Dim vazio As New DataTable
            vazio.Columns.Add("codigo")
            vazio.Columns.Add("descricao")
            Return vazio

        End Try
    End Function
End Class
