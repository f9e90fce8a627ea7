''' <summary>
''' Data access and form helpers for the municipal service items, keyed by group, item number and
''' fiscal year, all sharing the module-level connection conn, which each method opens only if
''' closed and closes after use.
''' </summary>
Public Class dbFiscalItemServico
    ''' <summary>
    ''' Returns "" both after a successful save and when the user cancels or a duplicate law code is
    ''' found, and "Erro" only when an exception is caught, so callers cannot tell a cancel from a
    ''' save by the result.
    ''' </summary>
    Public Function Gravar(ByVal grupo As Integer, ByVal subitemlista As Integer, ByVal descitemlista As String, ByVal aliquota As Decimal, ByVal exercicio As Integer, ByVal issretido As Boolean, ByVal lei_municipal As String)
        Try
            Dim comm As New SqlClient.SqlCommand("", conn)
            ' The grupo/subitemlista exclusion lets an item keep its own law code. For example, if
            ' group 1 item 5 already has code "L1", saving group 1 item 5 with "L1" passes, but
            ' saving group 2 item 5 with "L1" in the same year is rejected.
            comm.CommandText = "Select count(*) from web_tb_Servico where exercicio=@exercicio and lei_municipal=@lei_municipal AND (grupo <> @grupo or subitemlista<>@subitemlista)"
            comm.Parameters.Add("@lei_municipal", SqlDbType.VarChar).Value = lei_municipal
            comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comm.Parameters.Add("@grupo", SqlDbType.Int).Value = grupo
            comm.Parameters.Add("@subitemlista", SqlDbType.Int).Value = subitemlista
            comm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            If comm.ExecuteScalar > 0 Then
                MsgBox("Erro - Cód. Lei Municipal já cadastrado!")
                conn.Close()
                Return ""
            End If
            conn.Close()
            ' The same command object is reused for the next query, so the old parameters must be
            ' cleared or the Add calls below would create duplicate parameter names.
            comm.Parameters.Clear()

            ' A count of zero for the full key (group, item, year) selects INSERT below, and any
            ' other count selects UPDATE.
            comm.CommandText = "Select count(*) from web_tb_Servico where grupo =@grupo and subitemlista=@subitemlista and exercicio=@exercicio"
            comm.Parameters.Add("@grupo", SqlDbType.Int).Value = grupo
            comm.Parameters.Add("@subitemlista", SqlDbType.Int).Value = subitemlista
            comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim total As Integer = comm.ExecuteScalar
            conn.Close()
            comm.Parameters.Clear()
            If total > 0 Then
                ' Overwriting needs explicit confirmation; answering No leaves the row untouched.
                If MsgBox("Item já cadastrado, deseja alterar o item?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return ""
                End If
            End If

            If total = 0 Then
                comm.CommandText = "INSERT INTO web_tb_Servico(Grupo,SubItemLista,DescItemLista,Aliquota,Exercicio,ISSRetido,lei_municipal) VALUES (@Grupo,@SubItemLista,@DescItemLista,@Aliquota,@Exercicio,@ISSRetido,@lei_municipal)"
            Else
                ' The key columns appear only in the WHERE clause, so an update never moves an
                ' item to another group, item number or year.
                comm.CommandText = "UPDATE web_tb_Servico SET DescItemLista=@DescItemLista,Aliquota=@Aliquota,ISSRetido=@ISSRetido,lei_municipal=@lei_municipal where grupo =@grupo and subitemlista=@subitemlista and exercicio=@exercicio"
            End If


            comm.Parameters.Add("@Grupo", SqlDbType.Int).Value = grupo
            comm.Parameters.Add("@SubItemLista", SqlDbType.Int).Value = subitemlista
            comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comm.Parameters.Add("@DescItemLista", SqlDbType.VarChar).Value = descitemlista
            comm.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = aliquota
            ' The Boolean flag is stored as bit 1 or 0.
            If issretido Then
                comm.Parameters.Add("@ISSRetido", SqlDbType.Bit).Value = 1
            Else
                comm.Parameters.Add("@ISSRetido", SqlDbType.Bit).Value = 0
            End If
            comm.Parameters.Add("@lei_municipal", SqlDbType.VarChar, 15).Value = lei_municipal

            If conn.State = ConnectionState.Closed Then conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Removes the row matching the full key without asking for confirmation, and has no exception
    ''' handling, so a database error reaches the caller.
    ''' </summary>
    Sub DeletaRegistro(ByVal grupo As Integer, ByVal subitemlista As Integer, ByVal exercicio As Integer)
        Dim comm As New SqlClient.SqlCommand("", conn)
        comm.CommandText = "delete from  web_tb_Servico where grupo =@grupo and subitemlista=@subitemlista and exercicio=@exercicio"
        comm.Parameters.Add("@Grupo", SqlDbType.Int).Value = grupo
        comm.Parameters.Add("@SubItemLista", SqlDbType.Int).Value = subitemlista
        comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Resets the entry form. The rate is reset to "0,00" in comma-decimal format, and the group
    ''' combo gets SelectedValue -1 so that no group is selected.
    ''' </summary>
    Sub Limpar()
        FrmFiscalItemServico.TxtGrupo.Text = ""
        FrmFiscalItemServico.CmbGrupoDescricao.SelectedValue = -1
        FrmFiscalItemServico.TxtSubItemLista.Text = ""
        FrmFiscalItemServico.TxtLeiMunicipal.Text = ""
        FrmFiscalItemServico.TxtDescItemLista.Text = ""
        FrmFiscalItemServico.TxtAliquota.Text = "0,00"
        FrmFiscalItemServico.ChIssRetido.Checked = False
    End Sub

    Sub AlimentaGrupo()
        Try
            ' Each group appears as "number - description". For example, group 3 described as
            ' "Obras" shows "3 - Obras", while the combo's value stays the numeric group.
            ' Descriptions are cast to varchar(100), so only their first 100 characters appear.
            Dim ad As New SqlClient.SqlDataAdapter("select grupo,(cast(grupo as varchar) + ' - ' +  cast(descricaogrupo as varchar(100))) as descri from web_tb_GrupoServico order by grupo", conn)
            Dim ds As New DataSet
            ad.Fill(ds)
            FrmFiscalItemServico.CmbGrupoDescricao.DataSource = ds.Tables(0).DefaultView
            FrmFiscalItemServico.CmbGrupoDescricao.DisplayMember = "descri"
            FrmFiscalItemServico.CmbGrupoDescricao.ValueMember = "grupo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no group with this number exists and "" when at least one does, the same
    ''' result convention Gravar uses.
    ''' </summary>
    Function BuscaGrupo(ByVal grupo As Double)
        Dim comm As New SqlClient.SqlCommand("", conn)

        comm.CommandText = "Select count(*) from web_tb_GrupoServico where grupo = @grupo"
        comm.Parameters.Add("@grupo", SqlDbType.Float).Value = grupo
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim tot As Integer = comm.ExecuteScalar
        conn.Close()
        If tot = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Fills the item grid for the current year in WkExercicio, optionally narrowed to one group.
    ''' Because of the inner join, items whose group has no row in web_tb_GrupoServico never appear.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal grupo As String)
        Try
            Dim ds As New DataSet
            Dim sql As String = "SELECT dbo.web_tb_Servico.Exercicio, " & _
            "dbo.web_tb_Servico.Grupo, " & _
            "dbo.web_tb_GrupoServico.DescricaoGrupo, " & _
            "dbo.web_tb_Servico.SubItemLista,dbo.web_tb_Servico.lei_municipal, " & _
            "dbo.web_tb_Servico.DescItemLista, " & _
            "dbo.web_tb_Servico.Aliquota, " & _
            "dbo.web_tb_Servico.ISSRetido " & _
            "FROM dbo.web_tb_Servico INNER JOIN " & _
            "dbo.web_tb_GrupoServico ON dbo.web_tb_Servico.Grupo = dbo.web_tb_GrupoServico.Grupo where dbo.web_tb_Servico.Exercicio = " & WkExercicio

            If grupo <> "" Then
                ' The group text goes through CInt, so non-numeric text throws and the outer
                ' handler leaves the grid as it was.
                sql = sql & " and dbo.web_tb_Servico.Grupo = " & CInt(grupo)
            End If

            Dim comm As New SqlClient.SqlCommand(sql, conn)
            Try
                Dim ad As SqlClient.SqlDataAdapter
                If conn.State = ConnectionState.Closed Then conn.Open()
                ad = New SqlClient.SqlDataAdapter(comm)
                ds.EnforceConstraints = False
                ' If Fill fails here, the message is shown and ds keeps no tables. Tables(0) below
                ' then throws, and the outer handler returns without touching the grid.
                ad.Fill(ds)
            Catch odbcException As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & odbcException.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comm.Dispose()
            End Try

            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
            grid.DataSource = ds
            ' DataMember is set to the filled table's name, so the grid binds to that table inside
            ' the DataSet.
            grid.DataMember = ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True

            ' Auto width is turned off so that the fixed widths set below take effect.
            grid1.OptionsView.ColumnAutoWidth = False
            ' Columns are addressed by position, so the indexes follow the SELECT order: 0 year, 1
            ' group, 2 group description, 3 item, 4 law code, 5 item description, 6 rate, 7
            ' withheld flag. Reordering the SELECT requires changing these blocks too.
            grid1.Columns(0).Caption = "Exercício"
            grid1.Columns(0).Width = 50
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False


            grid1.Columns(1).Caption = "Grupo"
            grid1.Columns(1).Width = 50
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            ' The description columns 2 and 5 get a blank caption and the widest widths, and every
            ' column is read-only, so rows are edited only through the form.
            grid1.Columns(2).Caption = " "
            grid1.Columns(2).Width = 250
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Item"
            grid1.Columns(3).Width = 50
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Cód Lei Munic."
            grid1.Columns(4).Width = 50
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = " "
            grid1.Columns(5).Width = 300
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False


            grid1.Columns(6).Caption = "Aliquota"
            grid1.Columns(6).Width = 50
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Retido"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False
        Catch ex As Exception
        End Try
    End Sub
End Class
