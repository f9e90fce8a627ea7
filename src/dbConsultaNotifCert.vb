Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Data of FrmConsultaNotifCert (Emissões Certidão DA Notificação): the debt notices
''' (tb_notificacao_debitos of batches not reversed) or the active-debt certificates
''' (tb_execucao_debitos not cancelled) issued in one year, one row each with its taxpayer,
''' registration and value.
''' </summary>
Public Class dbConsultaNotifCert

    Public Sub Limpar()
        FrmConsultaNotifCert.TxtExercicio.Text = ""
        FrmConsultaNotifCert.RaNotificacao.Checked = True
        FrmConsultaNotifCert.ChInscrito.Checked = False
        FrmConsultaNotifCert.GridConsulta.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' tipo "NOTIFIC": the notices of the year; with inscrito, only those with a debt inscribed in
    ''' active debt. Else ("CDA"): the certificates of the year.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As GridControl, ByVal grid1 As GridView, ByVal tipo As String, ByVal exercicio As Integer, ByVal inscrito As Boolean)
        Dim sql As String
        If tipo = "NOTIFIC" Then
            sql = "SELECT d.notificacao_exercicio AS exercicio, d.notificacao_numero AS numero, n.data_geracao, d.contribuinte, c.nome, s.descricao AS sistema, d.cadastro, d.valor_corrigido " &
                  "FROM tb_notificacao_debitos d INNER JOIN tb_notificacao n ON n.id = d.id_notificacao " &
                  "LEFT JOIN tb_contribuinte c ON c.codigo = d.contribuinte LEFT JOIN tb_sistemas s ON s.codigo = d.sistema " &
                  "WHERE n.data_estorno IS NULL AND d.notificacao_exercicio = @exercicio"
            If inscrito Then
                sql &= " AND EXISTS (SELECT 1 FROM tb_notificacao_debitos_det t INNER JOIN tb_cadastro_financeiro f ON f.sistema = t.sistema AND f.seqsistema = t.seqsistema AND f.ano = t.ano AND f.mes = t.mes AND f.parcela = t.parcela AND f.cddivida = t.cddivida AND f.cdsubdivida = t.cdsubdivida " &
                       "WHERE t.id_notificacao = d.id_notificacao AND t.numero_notificacao = d.notificacao_numero AND f.data_inscricao_divida IS NOT NULL)"
            End If
        Else
            sql = "SELECT d.certidao_exercicio AS exercicio, d.certidao_numero AS numero, e.data_geracao, d.contribuinte, c.nome, s.descricao AS sistema, d.cadastro, d.valor_corrigido " &
                  "FROM tb_execucao_debitos d LEFT JOIN tb_execucao e ON e.id = d.id_execucao " &
                  "LEFT JOIN tb_contribuinte c ON c.codigo = d.contribuinte LEFT JOIN tb_sistemas s ON s.codigo = d.sistema " &
                  "WHERE d.data_exclusao IS NULL AND d.certidao_exercicio = @exercicio"
        End If
        Dim da As New SqlDataAdapter(sql & " ORDER BY 1, 2", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Dim ds As New DataSet
        da.Fill(ds)

        grid.DataSource = ds
        grid.DataMember = ds.Tables(0).ToString()
        grid1.ClearColumnsFilter()
        grid1.OptionsView.ColumnAutoWidth = False
        Dim titulos() As String = {"Exercício", "Número", "Emissão", "Contribuinte", "Nome", "Sistema", "Cadastro", "Valor"}
        For i As Integer = 0 To titulos.Length - 1
            grid1.Columns(i).Caption = titulos(i)
            grid1.Columns(i).OptionsColumn.AllowEdit = False
        Next
        grid1.Columns(4).Width = 250
    End Sub

End Class
