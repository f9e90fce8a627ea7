''' <summary>
''' Lets the user pick a record from a grid that joins contribuintes with street names and with
''' either property or water-connection records. On Load, AlimentaGrid queries the database, binds
''' the result and styles eight fixed columns by position. A double-click copies the focused row's
''' "cadastro" value into the public codContrib field and closes the form, so the caller reads
''' codContrib after the dialog returns.
''' </summary>
Public Class FrmPesquisaContribuinteVinculo

    ''' <summary>
    ''' Receives the "cadastro" column of the double-clicked row, not the contribuinte code; closing
    ''' by Escape or Enter leaves it unchanged.
    ''' </summary>
    Public codContrib As String

    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)

        Try
            Dim dsGrid = New DataSet
            Dim sql As String

            ' When the label reads "AGUA" the query reads tb_cadastro_iptu filtered by exercicio;
            ' any other text reads tb_cadlig_agua unfiltered. Both select eight columns in the
            ' same order, which the index-based column setup below depends on.
            If LblOrigem.Text = "AGUA" Then
                sql = "SELECT dbo.tb_cadastro_iptu.cadastro, dbo.tb_cadastro_iptu.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome, dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.bairro, dbo.tb_cadastro_iptu.complemento FROM dbo.tb_contribuinte INNER JOIN dbo.tb_cadastro_iptu ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo WHERE tb_cadastro_iptu.exercicio = @exercicio"
            Else
                sql = "SELECT dbo.tb_cadlig_agua.cadastro, dbo.tb_cadlig_agua.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_cadlig_agua.cod_logradouro, dbo.tb_logradouro.nome, dbo.tb_cadlig_agua.numero, dbo.tb_cadlig_agua.bairro, dbo.tb_cadlig_agua.complemento FROM dbo.tb_contribuinte INNER JOIN dbo.tb_cadlig_agua ON dbo.tb_cadlig_agua.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo"
            End If

            Dim cmd = New SqlClient.SqlCommand(sql, conn)
            If LblOrigem.Text = "AGUA" Then
                ' The parameter is added only in the branch whose SQL contains @exercicio.
                cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim da As SqlClient.SqlDataAdapter
                da = New SqlClient.SqlDataAdapter(cmd)
                ' Both joined tables contribute a column named "nome", so the adapter names the
                ' second one "nome1" in the filled table.
                dsGrid.EnforceConstraints = False
                da.Fill(dsGrid)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs on success and failure alike, closing the connection even if it was already
                ' open before this call.
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = dsGrid
            ' The adapter's first table gets its default name, so DataMember binds the grid to
            ' that table.
            grid.DataMember = dsGrid.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
            grid1.OptionsFind.ClearFindOnClose = True
            ' Turning off auto width keeps the fixed pixel widths set below instead of stretching
            ' columns to fill the view.
            grid1.OptionsView.ColumnAutoWidth = False

            grid1.Columns(0).Caption = "Cadastro"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Contr."
            grid1.Columns(1).Width = 60
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Nome"
            grid1.Columns(2).Width = 150
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Lograd."
            grid1.Columns(3).Width = 80
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            ' Column 4 holds the street name and sits beside the street code in column 3, so it
            ' carries a blank caption.
            grid1.Columns(4).Caption = " "
            grid1.Columns(4).Width = 150
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Número"
            grid1.Columns(5).Width = 50
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Bairro"
            grid1.Columns(6).Width = 90
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Complemento"
            grid1.Columns(7).Width = 100
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try

    End Sub


    Private Sub GridContribuinte_DoubleClick(sender As Object, e As EventArgs) Handles GridContribuinte.DoubleClick
        Try
            ' Skips the read on an empty grid, where there is no focused data row.
            If GridView1.RowCount > 0 Then
                ' A DBNull cell cannot convert to String and throws, which lands in the Catch
                ' below.
                Me.codContrib = GridView1.GetFocusedRowCellValue("cadastro")
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("Erro ao selecionar Contribuinte!", MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    Private Sub GridContribuinte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridContribuinte.KeyDown

        ' Escape and Enter both close the form without storing a selection; Down moves focus onto
        ' the grid.
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Enter
                Me.Close()
            Case Keys.Down
                GridContribuinte.Select()
        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        ' The grid is reloaded after the dialog closes so records added there become visible.
        FrmContribuinte.ShowDialog()
        AlimentaGrid(GridContribuinte, GridView1)
    End Sub

    Private Sub FrmPesquisaContribuinteVinculo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loads the grid once when the form opens.
        AlimentaGrid(GridContribuinte, GridView1)

    End Sub

    Private Sub GridContribuinte_Click(sender As Object, e As EventArgs) Handles GridContribuinte.Click

    End Sub

End Class
