Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data
Imports System.Math
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms
''' <summary>
''' Reads the notices not yet deleted, joined to their system description, user name and text type,
''' and binds them to a DevExpress grid with fixed captions and widths, newest generation date
''' first. Cancellation is soft: estornar stamps the notice and then all its detail lines with the
''' current time and the user in WkCodUsuario, matching the details through id_notificacao_aviso.
''' Both methods share the connection conn, opening it only when it is closed and closing it once
''' their commands finish. Column settings rely on the query's column order, so the select list and
''' the index-based captions must change together.
''' </summary>
Public Class dbNotificacaoConsulta

    ''' <summary>
    ''' Fills the grid and formats its columns by position; the outer Try shows any error raised
    ''' while binding or formatting, but the caller gets no signal when the grid stays unbound.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim ds As New DataSet
            Dim selectTXT As String = ""

            ' Inner joins drop any notice whose system, user or text row is missing; the
            ' data_exclusao filter hides notices already cancelled by estornar.
            selectTXT = "SELECT dbo.tb_notificacao_aviso.id,dbo.tb_notificacao_aviso.data_geracao,dbo.tb_notificacao_aviso.sistema,dbo.tb_sistemas.descricao,dbo.tb_notificacao_aviso.cadastroini,dbo.tb_notificacao_aviso.cadastrofin,dbo.tb_usuario.nome,dbo.tb_corpotexto.tipo FROM dbo.tb_notificacao_aviso INNER JOIN dbo.tb_sistemas ON dbo.tb_notificacao_aviso.sistema=dbo.tb_sistemas.codigo INNER JOIN dbo.tb_usuario ON dbo.tb_notificacao_aviso.usuario=dbo.tb_usuario.id INNER JOIN dbo.tb_corpotexto ON dbo.tb_notificacao_aviso.codigo_texto=dbo.tb_corpotexto.id where tb_notificacao_aviso.data_exclusao is null"


            ' Newest notices come first, so one generated today lists above one from last week.
            selectTXT += " ORDER BY dbo.tb_notificacao_aviso.data_geracao DESC"


            Dim cm As New SqlCommand(selectTXT, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlDataAdapter(cm)
                ' Constraints are turned off so the fill does not check keys or nulls of the
                ' loaded table.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDbException
                Throw (New System.Exception("Erro BD : " & ex.Message))
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The connection is closed here whether or not the fill succeeded.
                conn.Close()
                cm.Dispose()
            End Try

            grid.DataSource = ds
            ' The first table filled by the adapter becomes the grid's data member.
            grid.DataMember = ds.Tables(0).ToString

            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True ' remove o filtro para cada pagina
            grid1.OptionsView.ColumnAutoWidth = False

            ' Column indexes follow the select list: 0 id, 1 data_geracao, 2 sistema, 3 descricao,
            ' 4 cadastroini, 5 cadastrofin, 6 nome, 7 tipo.
            grid1.Columns.Item(0).Caption = "ID"
            grid1.Columns.Item(0).Width = 50
            grid1.Columns.Item(0).Visible = True
            grid1.Columns.Item(0).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(1).Caption = "Data Geração"
            grid1.Columns.Item(1).Width = 80
            grid1.Columns.Item(1).Visible = True
            grid1.Columns.Item(1).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(2).Caption = "Sistema"
            grid1.Columns.Item(2).Width = 50
            grid1.Columns.Item(2).Visible = True
            grid1.Columns.Item(2).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(3).Caption = "Sistema Descricao"
            grid1.Columns.Item(3).Width = 150
            grid1.Columns.Item(3).Visible = True
            grid1.Columns.Item(3).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(4).Caption = "Cadastro Inicial"
            grid1.Columns.Item(4).Width = 90
            grid1.Columns.Item(4).Visible = True
            grid1.Columns.Item(4).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(5).Caption = "Cadastro Final"
            grid1.Columns.Item(5).Width = 80
            grid1.Columns.Item(5).Visible = True
            grid1.Columns.Item(5).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(6).Caption = "Nome Usuário"
            grid1.Columns.Item(6).Width = 150
            grid1.Columns.Item(6).Visible = True
            grid1.Columns.Item(6).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(7).Caption = "Corpo Texto"
            grid1.Columns.Item(7).Width = 150
            grid1.Columns.Item(7).Visible = True
            grid1.Columns.Item(7).OptionsColumn.AllowEdit = False

            If grid1.Columns.Count > 8 Then
                grid1.Columns.Item(8).Caption = ""
                grid1.Columns.Item(8).Width = 80
                grid1.Columns.Item(8).Visible = True
                grid1.Columns.Item(8).OptionsColumn.AllowEdit = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Soft-deletes one notice and its details; rows are kept, so AlimentaGrid simply stops listing
    ''' the notice. Errors are rethrown to the caller.
    ''' </summary>
    Public Sub estornar(ByVal id As Integer)

        Try
            Dim cm As New SqlCommand("", conn)

            cm.CommandText = "update tb_notificacao_aviso set data_exclusao = @data_exclusao ,usuario_exclusao=@usuario where id=@id"
            cm.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
            cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cm.Parameters.Add("@id", SqlDbType.Int).Value = id
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cm.Connection = conn
            ' The header is marked before the details; with no transaction, a failure in the
            ' second update leaves the header marked and the details unchanged.
            cm.ExecuteNonQuery()

            Dim cmB As New SqlCommand("", conn)

            ' Matches every detail line of the notice by id_notificacao_aviso, so zero, one or
            ' many lines may be updated.
            cmB.CommandText = "update tb_notificacao_aviso_det set data_exclusao = @data_exclusao ,usuario_exclusao=@usuario where id_notificacao_aviso=@id"
            ' Now is read again here, so the detail timestamp can be slightly later than the
            ' header's.
            cmB.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
            cmB.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmB.Parameters.Add("@id", SqlDbType.Int).Value = id

            cmB.Connection = conn
            cmB.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            conn.Close()
            Throw ex
        End Try

    End Sub


End Class
