''' <summary>
''' The form loads the grid on Load, and only a double-click on a row fills codContribA and
''' nomeContribA before closing, so a caller can read those fields once the window is gone; they
''' stay Nothing when it closes by key or with no rows.
''' </summary>
Public Class FrmPesquisaIptu
    ''' <summary>
    ''' Gets the value of the "cadastro" column, not "contribuinte". If that cell is DBNull, the
    ''' implicit conversion to String throws, the catch shows its message, and the form stays open.
    ''' </summary>
    Public codContribA As String
    Public nomeContribA As String
    Public WNOVO As String = ""

    Private Sub FrmPesquisaIptu_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only rows whose tb1.exercicio equals WkExercicio are listed, so a value of N shows just
        ' that year's records.
        AlimentaGrid(GridContribuinte, GridView1, WkExercicio)

    End Sub

    ''' <summary>
    ''' Queries, fills a DataSet, binds it, then styles the 20 columns by position, so the column
    ''' setup depends on the SELECT order below.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal exercicio As Int32)
        Try


            Dim ds As New DataSet
            Dim strSql As String
            ' The WHERE joins act as inner joins, so a record with no matching contribuinte or
            ' logradouro row is left out. Both tb2.nome and tb3.nome come back; the DataAdapter
            ' names them "nome" and "nome1", so "nome" is the owner.
            strSql = "SELECT tb1.exercicio,tb1.cadastro,tb1.inscricao,tb1.registro_cartorio,tb1.contribuinte,tb2.nome,tb1.codigo_logradouro,tb3.nome,tb1.numero,tb1.bairro,tb1.quadra,tb1.lote_inscricao,tb1.lote_escritura,tb1.complemento,tb1.compromissario,tb1.terreno,tb1.edificacao,tb1.testada_imovel,tb1.codigo_setor,tb1.loteamento FROM tb_cadastro_iptu as tb1,tb_contribuinte as tb2,tb_logradouro as tb3 where tb1.exercicio=@exercicio and tb1.contribuinte = tb2.codigo and tb1.codigo_logradouro = tb3.codigo"
            strSql &= " ORDER BY tb2.nome"
            Dim Cmd As New SqlClient.SqlCommand(strSql, conn)
            Try
                ' The connection is opened only when closed, but the Finally always closes it,
                ' even if it was open on entry.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' The year is bound as an int parameter rather than joined into the SQL text.
                Cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim da As New SqlClient.SqlDataAdapter(Cmd)
                ds.EnforceConstraints = False
                ' Fill creates ds.Tables(0), the table that DataMember names below.
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' Execution goes on to binding after this message; if Fill never ran, ds.Tables(0)
                ' throws, the outer catch ends the method silently, and the grid stays unbound.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                Cmd.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Removes any column filters set by an earlier fill of the same view.
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True
            ' Widths below are fixed pixels summing to 1980, wider than the 776-pixel grid, so it
            ' scrolls horizontally.
            grid1.OptionsView.ColumnAutoWidth = False
            ' Faz ajuste às colunas
            grid1.Columns(0).Caption = "Ref."
            ' Index follows the SELECT list: 5 is the owner name, 7 the street name and 14
            ' compromissario.
            grid1.Columns(0).Width = 40
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Cadastro"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Inscrição"
            grid1.Columns(2).Width = 70
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Reg. Cartório"
            grid1.Columns(3).Width = 70
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Contrib."
            grid1.Columns(4).Width = 50
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Nome"
            grid1.Columns(5).Width = 200
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Logr."
            grid1.Columns(6).Width = 40
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Endereço"
            grid1.Columns(7).Width = 200
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            grid1.Columns(8).Caption = "Número"
            grid1.Columns(8).Width = 50
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

            grid1.Columns(9).Caption = "Bairro"
            grid1.Columns(9).Width = 130
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

            grid1.Columns(10).Caption = "Quadra"
            grid1.Columns(10).Width = 50
            grid1.Columns(10).Visible = True
            grid1.Columns(10).OptionsColumn.AllowEdit = False

            grid1.Columns(11).Caption = "Lote Inscr."
            grid1.Columns(11).Width = 50
            grid1.Columns(11).Visible = True
            grid1.Columns(11).OptionsColumn.AllowEdit = False

            grid1.Columns(12).Caption = "Lote Escrit."
            grid1.Columns(12).Width = 50
            grid1.Columns(12).Visible = True
            grid1.Columns(12).OptionsColumn.AllowEdit = False

            grid1.Columns(13).Caption = "Complemento"
            grid1.Columns(13).Width = 100
            grid1.Columns(13).Visible = True
            grid1.Columns(13).OptionsColumn.AllowEdit = False

            grid1.Columns(14).Caption = "Compromissario"
            grid1.Columns(14).Width = 300
            grid1.Columns(14).Visible = True
            grid1.Columns(14).OptionsColumn.AllowEdit = False

            grid1.Columns(15).Caption = "M² Terreno"
            grid1.Columns(15).Width = 100
            grid1.Columns(15).Visible = True
            grid1.Columns(15).OptionsColumn.AllowEdit = False

            grid1.Columns(16).Caption = "M² Edificação"
            grid1.Columns(16).Width = 100
            grid1.Columns(16).Visible = True
            grid1.Columns(16).OptionsColumn.AllowEdit = False

            grid1.Columns(17).Caption = "Testada"
            grid1.Columns(17).Width = 100
            grid1.Columns(17).Visible = True
            grid1.Columns(17).OptionsColumn.AllowEdit = False

            grid1.Columns(18).Caption = "Setor"
            grid1.Columns(18).Width = 100
            grid1.Columns(18).Visible = True
            grid1.Columns(18).OptionsColumn.AllowEdit = False


            grid1.Columns(19).Caption = "Loteamento"
            grid1.Columns(19).Width = 100
            grid1.Columns(19).Visible = True
            grid1.Columns(19).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try
    End Sub


    Private Sub GridContribuinte_DoubleClick(sender As Object, e As EventArgs) Handles GridContribuinte.DoubleClick

        Try
            ' RowCount counts rows left after the auto-filter row, so a filter that matches
            ' nothing makes a double-click do nothing.
            If GridView1.RowCount > 0 Then
                codContribA = GridView1.GetFocusedRowCellValue("cadastro")
                ' Resolves to the first "nome" column, the owner from tb_contribuinte, not the
                ' street name.
                nomeContribA = GridView1.GetFocusedRowCellValue("nome")
                Me.Close()
            End If
        Catch ex As Exception
            ' A failed read leaves the form open, and fields set before the failure keep their
            ' values.
            MsgBox("Erro ao selecionar Contribuinte!", MsgBoxStyle.Critical)
        End Try


    End Sub


    Private Sub GridContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles GridContribuinte.KeyDown
        ' Escape and Enter both close the form without setting codContribA or nomeContribA, so
        ' they do not pick the focused row.
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Enter
                Me.Close()
            Case Keys.Down
                ' Down only calls Select on the grid control; moving the focused row is left to
                ' the grid itself.
                GridContribuinte.Select()
        End Select
    End Sub
End Class
