''' <summary>
''' Lists notification notices that have not been soft-deleted in a DevExpress grid, and
''' soft-deletes a notice together with its detail rows. AlimentaGrid runs one joined query into a
''' DataSet, binds the grid to its first table, and then sets a caption, width and read-only flag
''' for each column by position. Estornar stamps an exclusion date and user on the notice and its
''' detail rows, which removes the notice from AlimentaGrid's results. Both methods share the
''' connection conn and open it only when it is closed.
''' </summary>
Public Class dbNotificacaoConsulta
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim objds As New DataSet
            Dim Sql As String = ""


            ' Inner joins drop any notice whose system, user or text row is missing. The
            ' data_exclusao filter hides notices that estornar has stamped.
            Sql = "SELECT dbo.tb_notificacao_aviso.id,dbo.tb_notificacao_aviso.data_geracao,dbo.tb_notificacao_aviso.sistema," & _
            "dbo.tb_sistemas.descricao,dbo.tb_notificacao_aviso.cadastroini,dbo.tb_notificacao_aviso.cadastrofin,dbo.tb_usuario.nome,dbo.tb_corpotexto.tipo " & _
            "FROM dbo.tb_notificacao_aviso INNER JOIN dbo.tb_sistemas ON dbo.tb_notificacao_aviso.sistema=dbo.tb_sistemas.codigo " & _
            "INNER JOIN dbo.tb_usuario ON dbo.tb_notificacao_aviso.usuario=dbo.tb_usuario.id " & _
            "INNER JOIN dbo.tb_corpotexto ON dbo.tb_notificacao_aviso.codigo_texto=dbo.tb_corpotexto.id where tb_notificacao_aviso.data_exclusao is null"

            ' Newest notices come first.
            Sql += " ORDER BY dbo.tb_notificacao_aviso.data_geracao DESC"

            Dim cmd As New SqlClient.SqlCommand(Sql, conn)
            Try
                ' An already open connection is reused. The Finally block closes it in every case,
                ' so conn ends up closed after this call.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim da As New SqlClient.SqlDataAdapter(cmd)

                ' Constraint checking is turned off so that Fill loads the joined rows without key
                ' or constraint validation.
                objds.EnforceConstraints = False
                da.Fill(objds)

            Catch oleExcept As OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & oleExcept.Message)

            Catch excpt As Exception
                ' Errors other than database errors are only shown to the user, and the code then
                ' continues to the binding with whatever was loaded. If no table was filled,
                ' Tables(0) throws, and the empty outer Catch ends the method silently.
                MsgBox(excpt.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = objds
            grid.DataMember = objds.Tables(0).ToString
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid.DataSource = objds
            grid.DataMember = objds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True

            ' With auto width off, the fixed widths set below are kept instead of being stretched
            ' to fill the view.
            grid1.OptionsView.ColumnAutoWidth = False

            ' Column positions follow the SELECT order, for example 0 is id, 3 is the system
            ' description and 7 is the text type.
            grid1.Columns(0).Caption = "ID"
            grid1.Columns(0).Width = 50
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False
            grid1.Columns(1).Caption = "Data Geração"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Sistema"
            grid1.Columns(2).Width = 50
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Sistema Descricao"
            grid1.Columns(3).Width = 150
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Cadastro Inicial"
            grid1.Columns(4).Width = 90
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Cadastro Final"
            grid1.Columns(5).Width = 80
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Nome Usuário"
            grid1.Columns(6).Width = 150
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Corpo Texto"
            grid1.Columns(7).Width = 150
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            grid1.Columns(8).Caption = ""
            grid1.Columns(8).Width = 80
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Soft-deletes notice id by setting data_exclusao to the current time and usuario_exclusao to
    ''' WkCodUsuario. Rows are only marked, never removed.
    ''' </summary>
    Public Sub estornar(ByVal id As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "update tb_notificacao_aviso set data_exclusao = @data_exclusao ,usuario_exclusao=@usuario where id=@id"
            cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.Connection = conn
            cmd.ExecuteNonQuery()


            ' Detail rows are matched on their parent notice id. A notice with no details updates
            ' zero rows here without an error.
            Dim cmd1 As New SqlClient.SqlCommand("", conn)
            cmd1.CommandText = "update tb_notificacao_aviso_det set data_exclusao = @data_exclusao ,usuario_exclusao=@usuario where id_notificacao_aviso=@id"
            cmd1.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
            cmd1.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd1.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd1.Connection = conn
            cmd1.ExecuteNonQuery()

            conn.Close()
        Catch ex As Exception
            ' Any failure is passed up to the caller.
            Throw ex
        End Try
    End Sub
End Class
