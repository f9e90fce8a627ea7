Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid


Imports System.Data.SqlClient

''' <summary>
''' Resets the court-case search form and fills two DevExpress grids from SQL Server through the
''' shared connection conn. Limpar writes straight to the default instance of FrmProcessoConsulta.
''' Each grid method builds a DataSet, opens conn only if it is closed, and always closes it
''' afterwards. It then binds the first table and sets captions, widths and read-only flags by
''' column index. Those indexes only hold while the SELECT column order stays the same.
''' </summary>
Public Class dbProcessoConsulta

    Public Sub Limpar()
        FrmProcessoConsulta.txtAnoProcesso.Text = ""
        FrmProcessoConsulta.txtNProcesso.Text = ""
        FrmProcessoConsulta.txtDescContribuinte.Text = ""
        FrmProcessoConsulta.TxtControle.Text = ""
        FrmProcessoConsulta.TxtCertidao.Text = ""
        ' The amount boxes are reset to a zero written with a comma decimal separator, not left
        ' empty like the text fields.
        FrmProcessoConsulta.TxtPercentual.Text = "0,00"
        FrmProcessoConsulta.TxtValorFixo.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Lists every case together with its taxpayer. A case row appears only if its certificate year
    ''' and number match a row in tb_execucao_debitos and that row's contribuinte matches a
    ''' tb_contribuinte code. Otherwise the inner joins drop it.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As GridControl, ByVal grid1 As GridView)

        Try

            Dim ds As New DataSet

            Dim strsql As String = "SELECT dbo.tb_processo.ano_certidao, dbo.tb_processo.n_certidao, dbo.tb_processo.ano_processo, dbo.tb_processo.n_processo, dbo.tb_processo.data_distribuicao, dbo.tb_contribuinte.nome, dbo.tb_processo.comarca, dbo.tb_processo.vara,dbo.tb_processo.najuizamento " & _
                                    "FROM dbo.tb_processo INNER JOIN dbo.tb_execucao_debitos ON dbo.tb_processo.ano_certidao = dbo.tb_execucao_debitos.certidao_exercicio AND dbo.tb_processo.n_certidao = dbo.tb_execucao_debitos.certidao_numero INNER JOIN " & _
                                    "dbo.tb_contribuinte ON dbo.tb_execucao_debitos.contribuinte = dbo.tb_contribuinte.codigo order by ano_certidao,n_certidao"

            Dim cmd As SqlCommand = New SqlCommand(strsql, conn)

            Try
                ' conn may already be open from an earlier call. It is opened only when it is
                ' closed, and the Finally block closes it either way.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim da As New SqlDataAdapter(cmd)

                'populate datset with data
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " + ex.Message)
            Catch ex As Exception
                ' After a failed Fill the user sees the message, but ds holds no table.
                ' ds.Tables(0) below then throws, and the outer empty Catch swallows it, so the
                ' grid keeps its previous contents.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()

            End Try

            grid.DataSource = ds
            ' Fill names its first table "Table", and that name becomes the DataMember.
            grid.DataMember = ds.Tables(0).ToString()


            ' Any filters left from an earlier load are cleared, and auto width is turned off, so
            ' the fixed widths below take effect.
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False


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

            ' Column 8 is najuizamento. AlimentaGridCustas takes this value as its controle
            ' argument.
            grid1.Columns(8).Caption = "Controle"
            grid1.Columns(8).Width = 50
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Lists the court costs of the case whose najuizamento equals controle. Rows with a
    ''' data_exclusao set are left out, so only costs that are not marked excluded appear, oldest
    ''' data_custas first.
    ''' </summary>
    Public Sub AlimentaGridCustas(ByVal grid As GridControl, ByVal grid1 As GridView, ByVal controle As Double)

        Try

            Dim ds As New DataSet

            Dim strsql As String = "SELECT dbo.tb_processo.ano_processo, dbo.tb_processo.n_processo, dbo.tb_processo_custas.data_custas, dbo.tb_processo_custas.descricao, dbo.tb_processo_custas.percentual_cobranca, dbo.tb_processo_custas.valor_fixo, dbo.tb_processo_custas.id " & _
                                "FROM dbo.tb_processo_custas INNER JOIN dbo.tb_processo ON dbo.tb_processo_custas.najuizamento = dbo.tb_processo.najuizamento where dbo.tb_processo.najuizamento=@controle AND dbo.tb_processo_custas.data_exclusao is null  order by data_custas"

            Dim cmd As SqlCommand = New SqlCommand(strsql, conn)
            ' The Double is sent as a BigInt parameter, so a value like 1234 becomes the integer
            ' 1234. Because the value is passed as a parameter, it is never built into the SQL
            ' text.
            cmd.Parameters.Add("@controle", SqlDbType.BigInt).Value = controle
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim da As New SqlDataAdapter(cmd)

                'populate datset with data
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " + ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()

            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()


            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False


            grid1.Columns(0).Caption = "Ano Processo"
            grid1.Columns(0).Width = 80
            ' The case year and number are loaded but hidden, because every row belongs to the
            ' same case.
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
            ' The footer shows the sum of the percentages. For example, rows of 1.5 and 2 show
            ' 3.50 with a percent sign, using the current culture's decimal separator.
            grid1.Columns(4).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            grid1.Columns(4).SummaryItem.DisplayFormat = "{0:n2}%"

            grid1.Columns(5).Caption = "Valor Fixo"
            grid1.Columns(5).Width = 80
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            ' Fixed values are totalled the same way, with two decimals and no percent sign.
            grid1.Columns(5).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            grid1.Columns(5).SummaryItem.DisplayFormat = "{0:n2}"

            ' Column 6 is the tb_processo_custas id, shown under the caption "Controle".
            grid1.Columns(6).Caption = "Controle"
            grid1.Columns(6).Width = 50
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False


        Catch ex As Exception

        End Try


    End Sub

End Class
