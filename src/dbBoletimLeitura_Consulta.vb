Imports System.Data.SqlClient

''' <summary>
''' The reading sheets generated in a period (FrmBoletimLeitura_Consulta). The screen reads the
''' sheet's id from the first column and its reading order from the fifth.
''' </summary>
Public Class dbBoletimLeitura_Consulta

    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal dataInicial As Date, ByVal dataFinal As Date)
        Dim da As New SqlDataAdapter("SELECT b.id, b.exercicio, b.mes, l.nome AS leiturista, b.ordem, b.data_geracao, " &
            "(SELECT count(*) FROM tb_boletim_leitura_det d WHERE d.id_boletim_leitura = b.id) AS ligacoes " &
            "FROM tb_boletim_leitura b LEFT JOIN tb_leiturista_agua l ON l.codigo = b.codigo_leiturista " &
            "WHERE b.data_geracao >= @inicio AND b.data_geracao < @fim ORDER BY b.id", conn)
        da.SelectCommand.Parameters.Add("@inicio", SqlDbType.DateTime).Value = dataInicial.Date
        da.SelectCommand.Parameters.Add("@fim", SqlDbType.DateTime).Value = dataFinal.Date.AddDays(1)
        Dim dt As New DataTable
        da.Fill(dt)
        grid.DataSource = dt
    End Sub

End Class
