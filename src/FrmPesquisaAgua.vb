Imports System.Data.SqlClient

''' <summary>
''' Lists registered water connections for picking one: Load runs AlimentaGrid, which fills a new
''' DataSet from a joined query and binds it to the grid. A double-click on a row copies its
''' cadastro and nome into codContribA and nomeContribA and closes the form, so the caller reads
''' those fields afterwards. Escape or Enter close the form without setting them.
''' </summary>
Public Class FrmPesquisaAgua
    Public codContribA As String
    Public nomeContribA As String
    Public WNOVO As String = ""
    Private Sub FrmPesquisaAgua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaGrid(GridContribuinte, GridView1)
    End Sub
    ''' <summary>
    ''' Binds a fresh DataSet on each call, then sets up columns 0 to 7 by position, so their
    ''' captions follow the SELECT column order; reordering the query shifts every caption.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim tables As New DataSet
            ' Inner joins leave out any connection lacking a matching taxpayer, city, state or
            ' street. documento is cpf when it is not null, else cnpj; Cidade gives, for example,
            ' Campinas/SP for city Campinas in state SP.
            Dim selectSQL = "SELECT agua.cadastro,c.nome,CASE WHEN c.cpf IS NOT NULL THEN c.cpf ELSE c.cnpj END AS documento,l.nome as logradouro,agua.numero,agua.bairro,agua.complemento,cd.CidNome+'/'+e.EstadoSigla AS Cidade " +
                "FROM tb_cadlig_agua as agua " +
                "INNER JOIN tb_contribuinte c on agua.contribuinte = c.codigo  " +
                "INNER JOIN tb_cidades cd ON cd.CidadeID=agua.cidade " +
                "INNER JOIN tb_estados e ON e.EstadoID=agua.uf " +
                "inner join tb_logradouro as l on agua.cod_logradouro = l.codigo " +
                "ORDER BY agua.cadastro"
            Dim da As SqlClient.SqlDataAdapter
            Dim cmd2 As New SqlClient.SqlCommand(selectSQL, conn)
            Try
                ' The Finally below closes conn every time, even if it was already open on entry.
                If conn.State = ConnectionState.Closed Then conn.Open()
                da = New SqlDataAdapter(cmd2)
                tables.EnforceConstraints = False
                da.Fill(tables)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd2.Dispose()
            End Try
            ' If Fill failed, tables holds no table, so the next line throws and the outer Catch
            ' exits before any column is set.
            grid.DataSource = tables
            grid.DataMember = tables.Tables(0).ToString
            ' Drops the auto-filter row criteria so that earlier filters do not hide the newly
            ' loaded rows.
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False
            grid1.Columns(0).Caption = "Código"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False
            grid1.Columns(1).Caption = "Nome"
            grid1.Columns(1).Width = 120
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False
            grid1.Columns(2).Caption = "Documento"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(3).Caption = "Logradouro"
            grid1.Columns(3).Width = 120
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False
            grid1.Columns(4).Caption = "Número"
            grid1.Columns(4).Width = 40
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(5).Caption = "Bairro"
            grid1.Columns(5).Width = 90
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            grid1.Columns(6).Caption = "Complemento"
            grid1.Columns(6).Width = 80
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False
            grid1.Columns(7).Caption = "Cidade"
            grid1.Columns(7).Width = 80
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

        Catch ex As Exception
        End Try
    End Sub
    Private Sub GridContribuinte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridContribuinte.DoubleClick
        Try
            ' With no rows the double-click does nothing and the form stays open; the Object cell
            ' values are converted implicitly to String.
            If GridView1.RowCount > 0 Then
                codContribA = GridView1.GetFocusedRowCellValue("cadastro")
                nomeContribA = GridView1.GetFocusedRowCellValue("nome")
                Me.Close()
            End If

        Catch ex As Exception
            MsgBox("Erro ao selecionar Contribuinte!", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub GridContribuinte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridContribuinte.KeyDown
        ' Only Down keeps the form open, moving focus to the grid.
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Enter
                Me.Close()
            Case Keys.Down
                GridContribuinte.Select()
        End Select
    End Sub

    Private Sub GridContribuinte_Click(sender As Object, e As EventArgs) Handles GridContribuinte.Click

    End Sub
End Class
