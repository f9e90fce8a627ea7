Imports System.Data.SqlClient

''' <summary>
''' Nosso número query (FrmConsultaNossoNumero): the debts that carry a nosso número, given as the
''' program's own number or read from a Sicredi slip's typed line, whose free field holds at its
''' 3rd to 11th digits the slip's own nosso número (tb_nossonumero_depara maps it to the program's).
''' </summary>
Public Class dbConsultaNossoNumero

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal nossonumero As String, ByVal sicredi As String)
        Try
            sicredi = String.Concat(sicredi.Where(Function(c) Char.IsDigit(c)))
            If Len(sicredi) = 47 Then sicredi = Mid(Mid(sicredi, 5, 5) & Mid(sicredi, 11, 10) & Mid(sicredi, 22, 10), 3, 9)
            Dim da As New SqlDataAdapter("select f.nossonumero, f.contribuinte, c.nome, f.sistema, f.seqsistema as cadastro, f.ano, f.mes, f.parcela, f.cddivida, f.cdsubdivida, f.valor, f.vencimento, f.pagamento, f.valor_pago, f.data_credito " &
                                         "from tb_cadastro_financeiro f left join tb_contribuinte c on f.contribuinte = c.codigo where f.nossonumero = @nossonumero " &
                                         "or f.nossonumero in (select nossonumero_bw from tb_nossonumero_depara where nossonumero_formatado = @sicredi) order by f.ano, f.mes, f.parcela", conn)
            da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = If(IsNumeric(nossonumero), CDbl(nossonumero), -1)
            da.SelectCommand.Parameters.Add("@sicredi", SqlDbType.BigInt).Value = If(IsNumeric(sicredi), CDbl(sicredi), -1)
            Dim dt As New DataTable
            da.Fill(dt)
            grid.DataSource = dt
            If dt.Rows.Count = 0 Then MsgBox("Nosso Número não encontrado!")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
