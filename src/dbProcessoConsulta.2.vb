' Loads court-process records and their cost entries from SQL Server into DevExpress grids, and
' resets the process-consultation form's input boxes. Both grid loaders follow the same path:
' build a query, fill a DataSet through the shared connection conn, bind the first table to the
' GridControl, then caption and size the view's columns by position. Column indexes must match the
' order of the SELECT list, so changing either one means changing the other. Each loader opens
' conn only if it is closed and always closes it afterwards, so any open connection held by the
' caller ends up closed.
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils

Public Class dbProcessoConsulta


    ''' <summary>
    ''' Resets the search and entry boxes on the default instance of FrmProcessoConsulta; the two
    ''' numeric boxes get "0,00" instead of an empty string, keeping their comma-decimal display.
    ''' </summary>
    Public Sub Limpar()

        With FrmProcessoConsulta
            .txtAnoProcesso.Text = ""
            .txtNProcesso.Text = ""
            .txtDescContribuinte.Text = ""
            .TxtControle.Text = ""
            .TxtCertidao.Text = ""
            .TxtPercentual.Text = "0,00"
            .TxtValorFixo.Text = "0,00"
        End With

    End Sub


    ''' <summary>
    ''' Fills grid with every process that has a matching debt-execution record, including the
    ''' taxpayer name, and sets up grid1 as a read-only, non-auto-sized view with nine columns.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim tabela As New DataSet
            Dim strSQL As String

            ' A process row matches tb_execucao_debitos only when both the certidao year and
            ' number agree, and the taxpayer comes from contribuinte = codigo; rows without both
            ' matches are dropped by the inner joins, and results are sorted by certidao year and
            ' then number.
            strSQL = "SELECT dbo.tb_processo.ano_certidao, dbo.tb_processo.n_certidao, dbo.tb_processo.ano_processo, dbo.tb_processo.n_processo, dbo.tb_processo.data_distribuicao, dbo.tb_contribuinte.nome, dbo.tb_processo.comarca, dbo.tb_processo.vara,dbo.tb_processo.najuizamento FROM dbo.tb_processo INNER JOIN dbo.tb_execucao_debitos ON dbo.tb_processo.ano_certidao = dbo.tb_execucao_debitos.certidao_exercicio AND dbo.tb_processo.n_certidao = dbo.tb_execucao_debitos.certidao_numero INNER JOIN dbo.tb_contribuinte ON dbo.tb_execucao_debitos.contribuinte = dbo.tb_contribuinte.codigo order by ano_certidao,n_certidao"

            Dim cmd As New SqlCommand(strSQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(cmd)
                ' Constraint checks are turned off so that filling the joined result cannot fail
                ' on DataSet constraint rules.
                tabela.EnforceConstraints = False
                da.Fill(tabela)

            Catch ex As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' If the fill fails, the message is shown and execution continues with an empty
                ' DataSet, so the Tables(0) lookup below throws and the outer handler ends the
                ' method before any column is configured.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = tabela
            ' Binds to the name of the first table, which holds the whole query result.
            grid.DataMember = tabela.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Indexes 0 to 8 follow the SELECT order: ano_certidao, n_certidao, ano_processo,
            ' n_processo, data_distribuicao, nome, comarca, vara, najuizamento.
            grid1.Columns(0).Caption = "Ano Certidão"
            grid1.Columns(0).Width = 80
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "N.º Certidão"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Ano Processo"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "N.º Processo"
            grid1.Columns(3).Width = 140
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Distribuição"
            grid1.Columns(4).Width = 80
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Contribuinte"
            grid1.Columns(5).Width = 150
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Comarca"
            grid1.Columns(6).Width = 30
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Vara"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False
            grid1.Columns(8).Caption = "Controle"
            grid1.Columns(8).Width = 50
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills grid with the cost entries of the single process whose najuizamento equals controle,
    ''' leaving out entries that have a data_exclusao, and sorts them by data_custas.
    ''' </summary>
    Public Sub AlimentaGridCustas(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal controle As Double)
        Try
            Dim tabela As New DataSet
            Dim strSQL As String

            strSQL = "SELECT dbo.tb_processo.ano_processo, dbo.tb_processo.n_processo, dbo.tb_processo_custas.data_custas, dbo.tb_processo_custas.descricao, dbo.tb_processo_custas.percentual_cobranca, dbo.tb_processo_custas.valor_fixo, dbo.tb_processo_custas.id FROM dbo.tb_processo_custas INNER JOIN dbo.tb_processo ON dbo.tb_processo_custas.najuizamento = dbo.tb_processo.najuizamento where dbo.tb_processo.najuizamento=@controle AND dbo.tb_processo_custas.data_exclusao is null  order by data_custas"

            Dim cmd As New SqlCommand(strSQL, conn)
            ' The Double is sent as a BigInt parameter instead of being joined into the SQL text.
            cmd.Parameters.Add("@controle", SqlDbType.BigInt).Value = controle
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(cmd)
                tabela.EnforceConstraints = False
                da.Fill(tabela)

            Catch ex As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = tabela
            grid.DataMember = tabela.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            grid1.Columns(0).Caption = "Ano Processo"
            grid1.Columns(0).Width = 80
            ' Process year and number are hidden because the filter on controle makes them the
            ' same on every row.
            grid1.Columns(0).Visible = False
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "N.º Processo"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = False
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Data Custas"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Descrição"
            grid1.Columns(3).Width = 380
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Percentual Cobr."
            grid1.Columns(4).Width = 80
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            ' The footer summary shows the average of the percentages in two-decimal form with a
            ' percent sign; for example, rows of 2 and 3 give 2.50%.
            grid1.Columns(4).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Average
            grid1.Columns(4).SummaryItem.DisplayFormat = "{0:n2}%"

            grid1.Columns(5).Caption = "Valor Fixo"
            grid1.Columns(5).Width = 80
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            ' Valor fixo is also averaged rather than summed, and it uses the same two-decimal
            ' format without the percent sign.
            grid1.Columns(5).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Average
            grid1.Columns(5).SummaryItem.DisplayFormat = "{0:n2}"

            ' Index 6 is the tb_processo_custas id column, which is shown with the caption
            ' "Controle".
            grid1.Columns(6).Caption = "Controle"
            grid1.Columns(6).Width = 50
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False


        Catch ex As Exception

        End Try
    End Sub
End Class
