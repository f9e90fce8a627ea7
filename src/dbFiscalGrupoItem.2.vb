' Maintains service groups in web_tb_GrupoServico through the shared connection conn. Gravar
' counts rows for a group and then inserts or updates it, DeletaRegistro removes one group, and
' AlimentaGrid loads every group, ordered by number, into a DevExpress grid. Each database method
' opens conn only when it is closed and closes it again after its command. Limpar blanks the group
' form's two text boxes.
Imports DevExpress.XtraGrid.Views.Grid

Public Class dbFiscalGrupoItem

    ''' <summary>
    ''' Returns "" on success or when the user declines to alter an existing group, and returns
    ''' "Erro" after showing the exception message. For example, a count of 1 for the group leads to
    ''' an UPDATE of descricaogrupo, and a count of 0 leads to an INSERT.
    ''' </summary>
    Function Gravar(ByVal grupo As Integer, ByVal descricaogrupo As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from web_tb_GrupoServico where grupo =@grupo"
            cmd.Parameters.Add("@grupo", SqlDbType.Int).Value = grupo
            cmd.Connection = conn


            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim jaExiste As Integer

            jaExiste = cmd.ExecuteScalar()
            conn.Close()
            ' Clearing removes @grupo so the same command can be reused for the write below
            ' without adding the group parameter twice.
            cmd.Parameters.Clear()

            If jaExiste > 0 Then
                If MsgBox("Grupo já cadastrado, deseja alterar o Grupo?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return ("")
            End If
            If jaExiste = 0 Then
                cmd.CommandText = "INSERT INTO web_tb_GrupoServico(Grupo,descricaogrupo) VALUES (@Grupo,@descricaogrupo)"
            Else
                cmd.CommandText = "UPDATE web_tb_GrupoServico " & _
                    "SET descricaogrupo=@descricaogrupo " & _
                    "where grupo =@grupo"
            End If

            'Atribuo os Parametros da ConsultaSQL
            cmd.Parameters.Add("@Grupo", SqlDbType.Int).Value = grupo
            ' The description is sent as a VarChar parameter sized at 500 characters.
            cmd.Parameters.Add("@descricaogrupo", SqlDbType.VarChar, 500).Value = descricaogrupo


            'Executo o comando SQL
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            Return ("")
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ("Erro")
        End Try

    End Function
    ''' <summary>
    ''' Has no Try block, so database errors propagate to the caller instead of being shown in a
    ''' message box.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal grupo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from  web_tb_GrupoServico where grupo =@grupo"
        cmd.Parameters.Add("@Grupo", SqlDbType.Int).Value = grupo
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Sub Limpar()
        FrmFiscalGrupoItem.TxtGrupo.Text = ""
        FrmFiscalGrupoItem.TxtDescricaoGrupo.Text = ""

    End Sub
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim ds As DataSet = New DataSet()
            Dim sql As String = "SELECT grupo,descricaogrupo from web_tb_GrupoServico order by grupo "
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim dr As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)

                ' Constraint checking is turned off before Fill loads the rows into the DataSet.
                ds.EnforceConstraints = False
                dr.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid1.FocusRectStyle = DrawFocusRectStyle.CellFocus
            ' Binding must come before the column setup below, because Columns(0) and Columns(1)
            ' exist only after the grid builds them from grupo and descricaogrupo. The outer Catch
            ' ignores any failure here without a message.
            grid.DataSource = ds

            grid.DataMember = ds.Tables(0).ToString 'This is the table name, if you had used a named dataset
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True

            grid1.OptionsView.ColumnAutoWidth = False
            grid1.Columns(0).Caption = "Grupo"
            grid1.Columns(0).Width = 50
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Descrição"
            grid1.Columns(1).Width = 760
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try

    End Sub

End Class
