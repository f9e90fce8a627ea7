' Lists the debt-notice batches that are not reversed, sums their counts and values into the
' screen's boxes, shows the notices of one batch and reverses a batch. Consulta appends an
' optional generation-date filter to a fixed select, fills the grid, then totals the rows in
' memory. A batch reversed by estorno only gets data_estorno set, so it drops out of every later
' Consulta through the "data_estorno is null" filter.
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Data of FrmConsultaNotificacao: the debt-notice batches (tb_notificacao) not reversed, the
''' notices of a batch (tb_notificacao_debitos) and the reversal of a batch.
''' </summary>
Public Class dbConsultaNotificacao

    Public Sub Limpar()
        FrmConsultaNotificacao.TxtDataIni.Text = ""
        FrmConsultaNotificacao.TxtDataFin.Text = ""
        FrmConsultaNotificacao.TxtQtd.Text = ""
        FrmConsultaNotificacao.TxtValorOriginal.Text = ""
        FrmConsultaNotificacao.TxtValorCorrigido.Text = ""
        FrmConsultaNotificacao.DtGrid.DataSource = Nothing
        FrmConsultaNotificacao.GrDetalhamento.Visible = False
    End Sub

    ''' <summary>
    ''' The batches generated between two dates (dd/MM/yyyy; both empty: all), with the number of
    ''' notices and their original and updated values, and those totals in the screen's boxes.
    ''' </summary>
    Public Sub Consulta(ByVal grid As DataGridView, ByVal dataini As String, ByVal datafin As String)
        ' Qtd counts distinct notice numbers, since a notice can span several rows of
        ' tb_notificacao_debitos; both value subqueries sum tb_notificacao_debitos_det and return
        ' NULL for a batch with no detail rows.
        Dim sql As String = "SELECT tb_notificacao.id, tb_notificacao.data_geracao,(SELECT count(DISTINCT tb_notificacao_debitos.notificacao_numero) from tb_notificacao_debitos where tb_notificacao_debitos.id_notificacao=tb_notificacao.id) as Qtd,(SELECT SUM(VALOR) FROM tb_notificacao_debitos_det where tb_notificacao_debitos_det.id_notificacao=tb_notificacao.id) as VlrOrig,(SELECT SUM(valor_sugerido) FROM tb_notificacao_debitos_det where tb_notificacao_debitos_det.id_notificacao=tb_notificacao.id) as VlrAtualizado, tb_notificacao.usuario, tb_notificacao.sistema, tb_notificacao.exercicio_inicial, tb_notificacao.exercicio_final, tb_notificacao.executa_parcelamento, tb_notificacao.divida, tb_notificacao.valor_acima, tb_notificacao.tipo_notificacao FROM tb_notificacao WHERE data_estorno is null"
        Dim da As New SqlDataAdapter("", conn)
        ' The filter applies only when both dates are given; a single date is ignored and every
        ' batch is listed.
        If dataini <> "" And datafin <> "" Then
            Dim ini, fin As Date
            ' Or evaluates both parses; if either fails, the message is shown and the grid and
            ' totals are left untouched.
            If Not Date.TryParseExact(dataini, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, ini) Or
               Not Date.TryParseExact(datafin, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, fin) Then
                MsgBox("Data Inválida!")
                Exit Sub
            End If
            ' The range is half-open so that a generation at any hour of the final day still
            ' counts: a final day of 10 becomes "before day 11 at 00:00".
            sql &= " and tb_notificacao.data_geracao >= @dataini and tb_notificacao.data_geracao < @datafin"
            da.SelectCommand.Parameters.Add("@dataini", SqlDbType.DateTime).Value = ini
            da.SelectCommand.Parameters.Add("@datafin", SqlDbType.DateTime).Value = fin.AddDays(1)
        End If
        da.SelectCommand.CommandText = sql & " ORDER BY tb_notificacao.id"
        Dim ds As New DataSet
        da.Fill(ds)
        grid.DataSource = ds.Tables(0)
        grid.Columns(0).Name = "ID"

        ' The totals cover only the rows now in the grid; NULL sums are skipped, so a batch
        ' without detail rows adds 0.
        Dim qtd As Integer = 0
        Dim original As Decimal = 0
        Dim corrigido As Decimal = 0
        For Each dr As DataRow In ds.Tables(0).Rows
            If Not IsDBNull(dr("Qtd")) Then qtd += CInt(dr("Qtd"))
            If Not IsDBNull(dr("VlrOrig")) Then original += CDec(dr("VlrOrig"))
            If Not IsDBNull(dr("VlrAtualizado")) Then corrigido += CDec(dr("VlrAtualizado"))
        Next
        ' FormatNumber rounds to two decimals and groups thousands in the current culture.
        FrmConsultaNotificacao.TxtQtd.Text = qtd
        FrmConsultaNotificacao.TxtValorOriginal.Text = FormatNumber(original, 2)
        FrmConsultaNotificacao.TxtValorCorrigido.Text = FormatNumber(corrigido, 2)
    End Sub

    ''' <summary>
    ''' The notices of one batch: number, taxpayer, registration and updated value.
    ''' </summary>
    Public Sub DetalhamentoParcelamento(ByVal grid As DataGridView, ByVal id_notificacao As Double)
        Dim da As New SqlDataAdapter("select n.notificacao_exercicio, n.notificacao_numero, n.contribuinte, c.nome, n.sistema, n.cadastro, n.valor_corrigido " &
            "from tb_notificacao_debitos n left join tb_contribuinte c on n.contribuinte = c.codigo where n.id_notificacao = @id order by n.notificacao_numero", conn)
        da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id_notificacao
        Dim ds As New DataSet
        da.Fill(ds)
        grid.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' Reverses a batch: it keeps its notices but leaves every query, print and remittance.
    ''' </summary>
    Public Sub estorno(ByVal id_notificacao As Integer)
        ' Existing rows are kept; calling this again on the same batch overwrites the reversal
        ' time with the current one.
        Dim cmd As New SqlCommand("update tb_notificacao set data_estorno = @data_estorno where id = @id", conn)
        cmd.Parameters.Add("@data_estorno", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id_notificacao
        ' The connection is closed afterwards even if it was already open on entry.
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

End Class
