' Backs the court-costs screen by reading and writing tb_processo_custas over the shared
' connection conn, and pushes the results into FrmProcessoCustas and DevExpress grids.
' AlimentaGrid lists processes with their taxpayer. The najuizamento value from that list is what
' AlimentaGridCustas filters on and what Gravar stores as the owner of a new cost. DeletarRegistro
' only stamps data_exclusao, and the cost query skips stamped rows. Each database method opens
' conn only when it is closed and closes it afterwards.
Imports DevExpress.XtraGrid.Views.Grid

Public Class dbProcessoCustas

    ''' <summary>
    ''' Resets every field of the form, including the process and taxpayer fields. The money fields
    ''' get "0,00", the comma-decimal zero, rather than empty text.
    ''' </summary>
    Public Sub Limpar()
        FrmProcessoCustas.txtAnoProcesso.Text = ""
        FrmProcessoCustas.txtNProcesso.Text = ""
        FrmProcessoCustas.txtDescContribuinte.Text = ""
        FrmProcessoCustas.TxtControle.Text = ""
        FrmProcessoCustas.TxtData.Text = ""
        FrmProcessoCustas.txtPercentual.Text = "0,00"
        FrmProcessoCustas.txtValorFixo.Text = "0,00"
        FrmProcessoCustas.TxtDescricao.Text = ""
        FrmProcessoCustas.TxtID.Text = ""
    End Sub

    ''' <summary>
    ''' Clears only the cost-entry fields and keeps the selected process, year, taxpayer and control
    ''' number on screen, so another cost can be entered for the same process.
    ''' </summary>
    Public Sub LimparCustas()
        FrmProcessoCustas.TxtData.Text = ""
        FrmProcessoCustas.txtPercentual.Text = "0,00"
        FrmProcessoCustas.txtValorFixo.Text = "0,00"
        FrmProcessoCustas.TxtDescricao.Text = ""
        FrmProcessoCustas.TxtID.Text = ""
    End Sub

    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim ds As New DataSet
            ' Because of the inner joins, a process shows only if it has a matching debt row and
            ' taxpayer, and it shows once per matching debt row. The index-based column setup
            ' below relies on the column order of this SELECT list.
            Dim strSql As String = "SELECT dbo.tb_processo.ano_certidao, dbo.tb_processo.n_certidao, dbo.tb_processo.ano_processo, dbo.tb_processo.n_processo, dbo.tb_processo.data_distribuicao, dbo.tb_contribuinte.nome, dbo.tb_processo.comarca, dbo.tb_processo.vara,dbo.tb_processo.najuizamento FROM dbo.tb_processo INNER JOIN dbo.tb_execucao_debitos ON dbo.tb_processo.ano_certidao = dbo.tb_execucao_debitos.certidao_exercicio AND dbo.tb_processo.n_certidao = dbo.tb_execucao_debitos.certidao_numero INNER JOIN dbo.tb_contribuinte ON dbo.tb_execucao_debitos.contribuinte = dbo.tb_contribuinte.codigo order by ano_certidao,n_certidao"
            Dim mycommand As New SqlClient.SqlCommand(strSql, conn)
            Try

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim sqlda As New SqlClient.SqlDataAdapter(mycommand)
                ds.EnforceConstraints = False
                sqlda.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs even after a successful fill, so conn ends up closed after every call,
                ' whatever its state on entry.
                conn.Close()
                mycommand.Dispose()
            End Try

            ' DataMember is the name of the single table that Fill created. If the fill failed, no
            ' table exists and Tables(0) throws. The outer Catch then ends the method silently,
            ' before any column is configured.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            ' Auto width is turned off so that the fixed widths set below take effect instead of
            ' being stretched to fit the view.
            grid1.OptionsView.ColumnAutoWidth = False

            ' Columns are addressed by position, so indexes 0 to 8 follow the SELECT list. Column
            ' 8 is najuizamento, captioned Controle.
            grid1.Columns(0).Caption = "Ano Certidão"
            grid1.Columns(0).Width = 80
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False


            grid1.Columns(1).Caption = "N.º Certidão"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Ano Processo"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "N.º Processo"
            grid1.Columns(3).Width = 140
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Distribuição"
            grid1.Columns(4).Width = 80
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Contribuinte"
            grid1.Columns(5).Width = 150
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Comarca"
            grid1.Columns(6).Width = 30
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Vara"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            grid1.Columns(8).Caption = "Controle"
            grid1.Columns(8).Width = 50
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False


        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Lists the live costs of one process. controle is that process's najuizamento value and is
    ''' sent as BigInt, so it should hold a whole number.
    ''' </summary>
    Public Sub AlimentaGridCustas(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal controle As Double)
        Try

            Dim ds As New DataSet

            ' Rows with data_exclusao set have been marked by DeletarRegistro and are left out.
            ' The remaining costs come back in date order.
            Dim strSql As String = "SELECT dbo.tb_processo.ano_processo, dbo.tb_processo.n_processo, dbo.tb_processo_custas.data_custas, dbo.tb_processo_custas.descricao, dbo.tb_processo_custas.percentual_cobranca, dbo.tb_processo_custas.valor_fixo, dbo.tb_processo_custas.id FROM dbo.tb_processo_custas INNER JOIN dbo.tb_processo ON dbo.tb_processo_custas.najuizamento = dbo.tb_processo.najuizamento where dbo.tb_processo.najuizamento=@controle AND dbo.tb_processo_custas.data_exclusao is null  order by data_custas"
            Dim mycommand As New SqlClient.SqlCommand(strSql, conn)

            mycommand.Parameters.Add("@controle", SqlDbType.BigInt).Value = controle

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim sqlda As New SqlClient.SqlDataAdapter(mycommand)
                ds.EnforceConstraints = False
                sqlda.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                mycommand.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            grid1.Columns(0).Caption = "Ano Processo"
            grid1.Columns(0).Width = 80
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "N.º Processo"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Data Custas"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Descrição"
            grid1.Columns(3).Width = 140
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Percentual Cobr."
            grid1.Columns(4).Width = 80
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "Valor Fixo"
            grid1.Columns(5).Width = 80
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            ' Column 6 is tb_processo_custas.id, captioned Controle. This is the value that
            ' DeletarRegistro expects as its id.
            grid1.Columns(6).Caption = "Controle"
            grid1.Columns(6).Width = 50
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one cost for the process najuizamento and stamps the current time and WkCodUsuario
    ''' as its creator. It returns the new id from fIdentity when a row was written, 0 if none was,
    ''' -1 after a shown error, or -99 if the id could not be read.
    ''' </summary>
    Public Function Gravar(ByVal najuizamento As Double, ByVal data_custas As Date, ByVal percentual_cobranca As Decimal, ByVal valor_fixo As Decimal, ByVal descricao As String) As Object
        Dim resultado As Double
        Try
            Dim sqlExec As New SqlClient.SqlCommand("", conn)
            resultado = 0
            sqlExec.CommandText = "INSERT INTO tb_processo_custas(najuizamento,data_custas,percentual_cobranca,valor_fixo,descricao,data_inclusao,usuario_inclusao) " &
                                  "VALUES (@najuizamento,@data_custas,@percentual_cobranca,@valor_fixo,@descricao,@data_inclusao,@usuario_inclusao)"

            sqlExec.Parameters.Add("@najuizamento", System.Data.SqlDbType.BigInt).Value = najuizamento
            sqlExec.Parameters.Add("@data_custas", System.Data.SqlDbType.Date).Value = data_custas
            sqlExec.Parameters.Add("@percentual_cobranca", System.Data.SqlDbType.Decimal).Value = percentual_cobranca
            sqlExec.Parameters.Add("@valor_fixo", System.Data.SqlDbType.Decimal).Value = valor_fixo
            sqlExec.Parameters.Add("@descricao", System.Data.SqlDbType.VarChar, 255).Value = descricao
            sqlExec.Parameters.Add("@data_inclusao", System.Data.SqlDbType.DateTime).Value = Now
            sqlExec.Parameters.Add("@usuario_inclusao", System.Data.SqlDbType.Int).Value = WkCodUsuario


            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            resultado = sqlExec.ExecuteNonQuery
            If resultado > 0 Then
                ' Must run before conn.Close, because @@IDENTITY is per session and a reopened
                ' connection would not reliably give this insert's id. Example: the insert affects
                ' 1 row and generates id 57, so resultado goes from 1 to 57.
                resultado = fIdentity()
            End If
            conn.Close()
            Return resultado

        Catch ex As Exception

            conn.Close()
            MsgBox("Erro na Gravação das Custas!")
            Return (-1)
        End Try

    End Function


    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da = New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception

            Return -99

        End Try
    End Function

    ''' <summary>
    ''' Marks the cost with the deletion time and WkCodUsuario instead of removing the row, and
    ''' AlimentaGridCustas then stops showing it. An unknown id updates nothing, and any error is
    ''' swallowed after conn is closed, so the caller gets no signal in either case.
    ''' </summary>
    Public Sub DeletarRegistro(ByVal id As Double)
        Try
            Dim sqlDelete As New SqlClient.SqlCommand("Update tb_processo_custas set data_exclusao = @data_exclusao, usuario_exclusao = @usuario_exclusao where id = @id", conn)

            sqlDelete.Parameters.Add("@data_exclusao", System.Data.SqlDbType.DateTime).Value = Date.Now
            sqlDelete.Parameters.Add("@usuario_exclusao", System.Data.SqlDbType.Int).Value = WkCodUsuario
            sqlDelete.Parameters.Add("@id", System.Data.SqlDbType.BigInt).Value = id

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sqlDelete.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub

End Class
