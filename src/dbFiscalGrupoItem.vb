Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
''' <summary>
''' Every method opens the shared connection conn only when it is closed and closes it again
''' afterwards, so calls must not overlap on that connection.
''' </summary>
Public Class dbFiscalGrupoItem

    ''' <summary>
    ''' Returns "" both on success and when the user declines to change an existing group. It
    ''' returns "Erro" only after showing the exception text. The same command object first counts
    ''' matching rows and is then reused for the write.
    ''' </summary>
    Public Function Gravar(ByVal grupo As Integer, ByVal descricaogrupo As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from web_tb_GrupoServico where grupo =@grupo"
            cmd.Parameters.Add("@grupo", SqlDbType.Int).Value = grupo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim registros As Integer
            registros = cmd.ExecuteScalar()
            conn.Close()
            ' The count parameter is cleared so that the write statement below gets a fresh
            ' parameter set on the reused command.
            cmd.Parameters.Clear()
            ' Answering No writes nothing and still returns "", so the caller cannot tell a
            ' declined update from a saved one.
            If registros > 0 Then
                If MsgBox("Grupo já cadastrado, deseja alterar o Grupo?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return ""
                End If
            End If
            ' A count of 0 means an insert: for grupo 5 with no row yet, a new row (5,
            ' descricaogrupo) is added. Any count above 0, once confirmed, only replaces the
            ' description.
            If registros = 0 Then
                cmd.CommandText = "INSERT INTO web_tb_GrupoServico(Grupo,descricaogrupo) VALUES (@Grupo,@descricaogrupo)"
            Else
                cmd.CommandText = "UPDATE web_tb_GrupoServico SET descricaogrupo=@descricaogrupo where grupo =@grupo"
            End If
            cmd.Parameters.Add("@Grupo", SqlDbType.Int).Value = grupo
            ' The description is sent as VarChar 500, so the parameter is sized to that length.
            cmd.Parameters.Add("@descricaogrupo", SqlDbType.VarChar, 500).Value = descricaogrupo
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' No Try here, so a database error propagates to the caller. A grupo that does not exist
    ''' affects no rows and raises nothing.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal grupo As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from  web_tb_GrupoServico where grupo =@grupo"
        cmd.Parameters.Add("@Grupo", SqlDbType.Int).Value = grupo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the two entry fields on the default instance of FrmFiscalGrupoItem.
    ''' </summary>
    Public Sub Limpar()
        FrmFiscalGrupoItem.TxtGrupo.Text = ""
        FrmFiscalGrupoItem.TxtDescricaoGrupo.Text = ""
    End Sub
    ''' <summary>
    ''' Loads every service group ordered by grupo into the given grid and sets both columns
    ''' read-only. Load errors are shown in a message box, and any later error is swallowed by the
    ''' empty outer Catch.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim Ds As New DataSet
            Dim sql As String
            sql = "SELECT grupo,descricaogrupo from web_tb_GrupoServico order by grupo "
            Dim cm As New SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim dr As New SqlDataAdapter(cm)
                Ds.EnforceConstraints = False
                dr.Fill(Ds)
            Catch exc As OleDb.OleDbException
                Throw New Exception("Erro BD : " & exc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cm.Dispose()
            End Try
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            ' The grid is unbound first so that the view rebuilds its columns from the freshly
            ' filled table.
            grid.DataSource = Nothing
            grid.DataMember = Nothing

            grid.DataSource = Ds
            grid.DataMember = Ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Column indexes follow the SELECT order: 0 is grupo and 1 is descricaogrupo.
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
