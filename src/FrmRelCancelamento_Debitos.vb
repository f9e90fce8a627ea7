' Builds and shows a report of cancelled debts for a date range. On load, the two combo boxes are
' filled from tb_sistemas and tb_motivo_cancelamento and then left with nothing selected. On
' print, one of two report templates is loaded and a SQL query is assembled from the dates and any
' optional filters. The template's database is replaced with one built from CadSis.rel_caminho,
' and the query is set on DataBand1's source. The report is then compiled, given the date
' variables and shown. Pressing Delete in either combo clears its selection, which drops that
' filter from the next print.
Imports Stimulsoft.Report

Public Class FrmRelCancelamento_Debitos

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Only the date parts are compared, so an equal start and end date passes and reports that
        ' single day.
        If dtpDataInicial.Value.Date > dtpDataFinal.Value.Date Then
            MsgBox("Data Inicial deve ser menor que a Data Final", MsgBoxStyle.Information)
        Else
            Dim report As New StiReport
            ' RaData picks the template; both templates receive the same query.
            If RaData.Checked = True Then
                report.Load(CadSis.wk_caminho_rel & "\rel_cancelamento_debito.mrt")
            Else
                report.Load(CadSis.wk_caminho_rel & "\rel_cancelamento_debito_cadastro.mrt")
            End If

            ' Both templates must contain a data band named DataBand1 whose DataSource is an
            ' StiSqlSource, because its SqlCommand is overwritten below.
            Dim band As Stimulsoft.Report.Components.StiDataBand = (report.GetComponentByName("DataBand1"))
            Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource = band.DataSource
            Dim sql As String
            sql = ""

            ' The join to tb_cadastro_financeiro matches on seven columns. BETWEEN with yyyy-MM-dd
            ' strings includes both end dates.
            sql = "SELECT tb_cancelamento_divida.data, tb_cancelamento_divida.hora, tb_cancelamento_divida.usuario, " & _
            "tb_cancelamento_divida.data_cancelamento, tb_cancelamento_divida.codigo_motivo, tb_cancelamento_divida.valor_cancelado, " & _
                "tb_sistemas.descricao AS descricao_sistema, tb_contribuinte.nome AS nome_contribuinte, " & _
                "tb_motivo_cancelamento.descricao AS descricao_motivo_cancelamento, tb_cancelamento_divida.id, " & _
                "tb_cancelamento_divida.sistema, tb_cadastro_financeiro.mes, " & _
                "tb_cadastro_financeiro.parcela, tb_cadastro_financeiro.cddivida, tb_cadastro_financeiro.cdsubdivida, " & _
                "tb_cadastro_financeiro.ano, tb_cadastro_financeiro.data_inscricao_divida, tb_cancelamento_divida.cadastro, " & _
                "tb_contribuinte.codigo AS codigo_contribuinte,tb_cancelamento_divida.observacao " & _
                "FROM tb_cancelamento_divida " & _
                "LEFT JOIN tb_cadastro_financeiro ON tb_cancelamento_divida.sistema = tb_cadastro_financeiro.sistema " & _
                "AND tb_cancelamento_divida.ano = tb_cadastro_financeiro.ano AND tb_cancelamento_divida.mes = tb_cadastro_financeiro.mes " & _
                "AND tb_cancelamento_divida.parcela = tb_cadastro_financeiro.parcela AND tb_cancelamento_divida.coddivida = tb_cadastro_financeiro.cddivida " & _
                "AND tb_cancelamento_divida.codsubdivida = tb_cadastro_financeiro.cdsubdivida AND tb_cancelamento_divida.cadastro = tb_cadastro_financeiro.seqsistema " & _
                "LEFT JOIN tb_sistemas ON tb_cancelamento_divida.sistema = tb_sistemas.codigo " & _
                "LEFT JOIN tb_contribuinte ON tb_cadastro_financeiro.contribuinte = tb_contribuinte.codigo " & _
                "LEFT JOIN tb_motivo_cancelamento ON tb_cancelamento_divida.codigo_motivo = tb_motivo_cancelamento.codigo " & _
                "WHERE tb_cancelamento_divida.data_cancelamento between '" & Format(dtpDataInicial.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "'"

            ' A filter is added only when the combo shows text. SelectedValue is the codigo
            ' column, so picking "3 - ..." appends "sistema = 3".
            If CmbModulo.Text <> "" Then
                sql = sql & " and tb_cancelamento_divida.sistema = " & CmbModulo.SelectedValue
            End If
            ' Because of the LEFT JOIN, the IS NULL test also keeps cancellations that have no
            ' matching financial row. With neither option checked, no inscription filter is added.
            If rbExercicio.Checked = True Then
                sql = sql & " and tb_cadastro_financeiro.data_inscricao_divida IS NULL"
            End If
            If rbDividaAtiva.Checked = True Then
                sql = sql & " and tb_cadastro_financeiro.data_inscricao_divida IS NOT NULL"
            End If
            If CmbMotivo_Cancelamento.Text <> "" Then
                sql = sql & " and tb_cancelamento_divida.codigo_motivo = " & CmbMotivo_Cancelamento.SelectedValue
            End If

            ' Any connection stored in the template is discarded and replaced by a single database
            ' named fonte_dados.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

            ' The usuario variable is shown as code, a hyphen, then name, for example "12-MARIA".
            report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            sqlSource.SqlCommand = sql

            ' Compile runs before the report indexer sets wdataini and wdatafin. Those variables
            ' receive the pickers' display text, not the yyyy-MM-dd form used in the query.
            report.Compile()
            report("wdataini") = dtpDataInicial.Text
            report("wdatafin") = dtpDataFinal.Text
            report.Show()
        End If
    End Sub

    Private Sub FrmRelCancelamento_Debitos_Load(sender As Object, e As EventArgs) Handles Me.Load
        AlimentaSistema()
        AlimentaMotivo()
        ' Clearing the selection after binding means no module or reason filter is preselected
        ' when the form opens.
        CmbModulo.SelectedIndex = -1
        CmbMotivo_Cancelamento.SelectedIndex = -1
    End Sub

    Sub AlimentaMotivo()
        Try
            ' coluna12 joins code and description for display. ValueMember codigo supplies the
            ' number placed into the report query. If the query fails, a message is shown and the
            ' combo stays unbound.
            Dim adp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_motivo_cancelamento order by codigo", CadSis.conn)
            Dim ds As DataSet = New DataSet()
            adp.Fill(ds)
            CmbMotivo_Cancelamento.DataSource = ds.Tables(0).DefaultView
            CmbMotivo_Cancelamento.DisplayMember = "coluna12"
            CmbMotivo_Cancelamento.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os motivos de cancelamento: " & ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub

    Sub AlimentaSistema()
        Try
            ' Same binding pattern as the reason list, for the module filter.
            Dim adp As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", CadSis.conn)
            Dim ds As DataSet = New DataSet()
            adp.Fill(ds)
            CmbModulo.DataSource = ds.Tables(0).DefaultView
            CmbModulo.DisplayMember = "coluna12"
            CmbModulo.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os sistemas: " & ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub

    Private Sub CmbModulo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbModulo.KeyUp
        ' Delete resets the selection so the module filter is omitted from the query.
        If e.KeyCode = Keys.Delete Then
            CmbModulo.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbModulo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbModulo.SelectedIndexChanged

    End Sub

    Private Sub CmbMotivo_Cancelamento_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbMotivo_Cancelamento.KeyUp
        ' Delete resets the selection so the reason filter is omitted from the query.
        If e.KeyCode = Keys.Delete Then
            CmbMotivo_Cancelamento.SelectedIndex = -1
        End If
    End Sub
End Class
