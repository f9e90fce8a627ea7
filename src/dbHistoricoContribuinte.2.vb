' Shows the history of contributor transfers for one cadastro in a DevExpress grid. One joined
' query runs over the shared connection conn, and the resulting DataSet is bound to the
' GridControl. Each of the eight GridView columns is then captioned, sized, shown and made
' read-only by index, and those indexes follow the SELECT list order.
Imports System.Data.SqlClient
Public Class dbHistoricoContribuinte

    ''' <summary>
    ''' Errors end in a message box. A SqlException from the query is rewrapped with an "Erro BD"
    ''' prefix, thrown out of the inner Try and shown by the outer Catch.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal cadastro As Double)
        Try
            Dim ds As New DataSet

            ' tb_contribuinte is joined twice, once as tb_contri, so each row carries the nome of
            ' both the previous and the new contributor. The inner joins leave out transfers whose
            ' contributor or user rows are absent. Rows are ordered by ascending transfer id.
            Dim sql As String = "SELECT dbo.tb_transferencias_contribuinte.exercicio, dbo.tb_transferencias_contribuinte.data_transferencia, dbo.tb_transferencias_contribuinte.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_transferencias_contribuinte.novo_contribuinte, tb_contri.nome, dbo.tb_transferencias_contribuinte.wkusuario, dbo.tb_usuario.usuario FROM dbo.tb_transferencias_contribuinte INNER JOIN dbo.tb_contribuinte ON dbo.tb_transferencias_contribuinte.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_contribuinte AS tb_contri ON dbo.tb_transferencias_contribuinte.novo_contribuinte = tb_contri.codigo INNER JOIN dbo.tb_usuario ON dbo.tb_transferencias_contribuinte.wkusuario = dbo.tb_usuario.id where tb_transferencias_contribuinte.cadastro=@cadastro" & " " & " ORDER BY dbo.tb_transferencias_contribuinte.id ASC"
            Dim cmd As SqlCommand = New SqlCommand(sql, conn)
            ' cadastro is sent as Float, matching the Double argument.
            cmd.Parameters.Add("@cadastro", SqlDbType.Float).Value = cadastro
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim adapter As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                adapter.Fill(ds)
            Catch ex As SqlException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            ' If Fill failed, ds has no table, so this line throws and the outer Catch shows a
            ' second message instead of setting up columns.
            grid.DataMember = ds.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False
            grid1.Columns(0).Caption = "Exercício"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Data Alteração"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False


            grid1.Columns(2).Caption = "Contribuinte Anterior"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            ' Columns 3 and 5 hold the nome values next to the codes in columns 2 and 4, so they
            ' get blank captions. Column 6 is the wkusuario id and column 7 is the user name.
            grid1.Columns(3).Caption = " "
            grid1.Columns(3).Width = 150
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Contribuinte Atual"
            grid1.Columns(4).Width = 100
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = " "
            grid1.Columns(5).Width = 150
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Usuário"
            grid1.Columns(6).Width = 30
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = ""
            grid1.Columns(7).Width = 80
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
