Imports System.Data
Imports System.Data.SqlClient


Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms

''' <summary>
''' Loads the taxpayer transfer history of one property into a DevExpress grid. Each row shows the
''' year, the date, the previous and the new taxpayer with their names, and the user code and name.
''' AlimentaGrid runs one joined query on the shared CadSis.conn and binds the resulting DataSet to
''' the GridControl. It then sets captions, widths and read-only flags on the GridView, matching the
''' query's columns by position.
''' </summary>
Public Class dbHistoricoContribuinte


#Region " Metodos - Alimenta Grid "

    ''' <summary>
    ''' cadastro is passed as a Float parameter, and rows come back ordered by transfer id.
    ''' </summary>
    Public Sub AlimentaGrid(grid As GridControl, grid1 As GridView, cadastro As Double)


        Try
            Dim sdr As New DataSet


            ' tb_contribuinte is joined twice, the second time as tb_contri, to get both the
            ' previous and the new taxpayer names. The inner joins drop any transfer whose
            ' taxpayer or user code has no matching row. The column indexes used below follow the
            ' order of these eight selected columns, so any change here must be mirrored there.
            Dim strsql As String = "SELECT dbo.tb_transferencias_contribuinte.exercicio, " & _
                "dbo.tb_transferencias_contribuinte.data_transferencia, dbo.tb_transferencias_contribuinte.contribuinte, dbo.tb_contribuinte.nome, " & _
                "dbo.tb_transferencias_contribuinte.novo_contribuinte, tb_contri.nome, dbo.tb_transferencias_contribuinte.wkusuario, dbo.tb_usuario.usuario " & _
                "FROM dbo.tb_transferencias_contribuinte INNER JOIN dbo.tb_contribuinte ON dbo.tb_transferencias_contribuinte.contribuinte = dbo.tb_contribuinte.codigo " & _
                "INNER JOIN dbo.tb_contribuinte AS tb_contri ON dbo.tb_transferencias_contribuinte.novo_contribuinte = tb_contri.codigo " & _
                "INNER JOIN dbo.tb_usuario ON dbo.tb_transferencias_contribuinte.wkusuario = dbo.tb_usuario.id where tb_transferencias_contribuinte.cadastro=@cadastro" & _
                 "  ORDER BY dbo.tb_transferencias_contribuinte.id ASC"

            Dim cmd As SqlCommand = New SqlCommand(strsql, CadSis.conn)
            cmd.Parameters.Add("@cadastro", SqlDbType.Float).Value = cadastro
            Try
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()

                Dim da As New SqlDataAdapter(cmd)
                sdr.EnforceConstraints = False
                da.Fill(sdr)
            Catch ex As SqlException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The connection is closed in Finally whether or not the fill succeeded.
                CadSis.conn.Close()
                cmd.Dispose()

            End Try
            'Garrando o tamanho das  colunas
            grid.DataSource = sdr
            grid.DataMember = sdr.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True

            ' Auto width is turned off so the fixed widths set below are kept rather than
            ' stretched to fit the grid.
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

            ' Columns 3 and 5 hold the names shown beside the previous and new taxpayer codes, so
            ' their captions are left blank.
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

            ' Column 6 is the user code from wkusuario, and column 7 is the user name joined from
            ' tb_usuario.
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

#End Region

End Class
