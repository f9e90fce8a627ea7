''' <summary>
''' Data-access helper for the court-costs screen: it resets fields on the FrmProcessoCustas form
''' and fills its two grids. It also inserts and soft-deletes rows in tb_processo_custas, always
''' through the connection conn. Each database method opens conn if it is closed and closes it again
''' afterwards.
''' </summary>
Public Class dbProcessoCustas
    ''' <summary>
    ''' Full reset of the form, including the lawsuit header fields (year, number, taxpayer,
    ''' control). The two money fields go back to "0,00" in comma-decimal format rather than blank.
    ''' </summary>
    Sub Limpar()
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
    ''' Clears only the cost-entry fields and keeps the selected lawsuit's year, number, taxpayer
    ''' and control, so another cost can be entered for the same lawsuit without picking it again.
    ''' </summary>
    Sub LimparCustas()
        FrmProcessoCustas.TxtData.Text = ""
        FrmProcessoCustas.txtPercentual.Text = "0,00"
        FrmProcessoCustas.txtValorFixo.Text = "0,00"
        FrmProcessoCustas.TxtDescricao.Text = ""
        FrmProcessoCustas.TxtID.Text = ""
    End Sub
    ''' <summary>
    ''' Lists lawsuits by joining each one to its debit execution through the certificate year and
    ''' number, then to the taxpayer. Because both joins are INNER, a lawsuit with no matching debit
    ''' or taxpayer is left out. A lawsuit matching several debit rows appears once per row.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        ' atualiza o grid
        Try

            Dim obj_ds As New DataSet
            Dim mySQl As String

            mySQl = "SELECT dbo.tb_processo.ano_certidao, "
            mySQl &= "dbo.tb_processo.n_certidao, "
            mySQl &= "dbo.tb_processo.ano_processo, "
            mySQl &= "dbo.tb_processo.n_processo, "
            mySQl &= "dbo.tb_processo.data_distribuicao, "
            mySQl &= "dbo.tb_contribuinte.nome, "
            mySQl &= "dbo.tb_processo.comarca, "
            mySQl &= "dbo.tb_processo.vara,dbo.tb_processo.najuizamento "
            ' Certificate year/number in tb_processo must equal exercise/number in
            ' tb_execucao_debitos.
            mySQl &= "FROM dbo.tb_processo INNER JOIN dbo.tb_execucao_debitos ON dbo.tb_processo.ano_certidao = dbo.tb_execucao_debitos.certidao_exercicio "
            mySQl &= "AND dbo.tb_processo.n_certidao = dbo.tb_execucao_debitos.certidao_numero "
            mySQl &= "INNER JOIN dbo.tb_contribuinte ON dbo.tb_execucao_debitos.contribuinte = dbo.tb_contribuinte.codigo order by ano_certidao,n_certidao"

            Dim obj_cm As New SqlClient.SqlCommand(mySQl, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()

                Dim da As New SqlClient.SqlDataAdapter(obj_cm)
                obj_ds.EnforceConstraints = False
                da.Fill(obj_ds)

            Catch Oledbex As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & Oledbex.Message)
            Catch ex As Exception
                ' A non-OleDb failure is only shown to the user and execution continues. With no
                ' table filled, the Tables(0) access below throws, and the outer empty handler
                ' ends the method without formatting the grid.
                MsgBox(ex.Message)
            Finally
                ' Runs on success and failure alike, so conn is always left closed for the next
                ' method.
                Call conn.Close()
                obj_cm.Dispose()
            End Try
            grid.DataSource = obj_ds
            ' Fill names its first table "Table", and binding uses that name.
            grid.DataMember = obj_ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            ' formata o grid
            grid1.OptionsView.ColumnAutoWidth = False

            ' Column indexes follow the SELECT order. Index 8 is najuizamento, shown as
            ' "Controle", which is the key AlimentaGridCustas filters costs by.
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
    ''' Lists the costs of one lawsuit, matched on najuizamento = controle, ordered by cost date.
    ''' Rows whose data_exclusao is set are skipped, so entries soft-deleted by DeletarRegistro
    ''' disappear from this grid. A lawsuit with no live costs yields an empty grid.
    ''' </summary>
    Sub AlimentaGridCustas(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal controle As Double)
        ' atualiza o grid
        Try

            Dim obj_ds As New DataSet
            Dim mySQl As String
            mySQl = "SELECT dbo.tb_processo.ano_processo, "
            mySQl &= "dbo.tb_processo.n_processo, "
            mySQl &= "dbo.tb_processo_custas.data_custas, "
            mySQl &= "dbo.tb_processo_custas.descricao, "
            mySQl &= "dbo.tb_processo_custas.percentual_cobranca, "
            mySQl &= "dbo.tb_processo_custas.valor_fixo, "
            mySQl &= "dbo.tb_processo_custas.id "
            mySQl &= "FROM dbo.tb_processo_custas "
            mySQl &= "INNER JOIN dbo.tb_processo ON dbo.tb_processo_custas.najuizamento = dbo.tb_processo.najuizamento "
            ' The "is null" test on data_exclusao is what hides deleted entries; the rows
            ' themselves stay in the table.
            mySQl &= "where dbo.tb_processo.najuizamento=@controle AND dbo.tb_processo_custas.data_exclusao is null  order by data_custas"
            Dim obj_cm As New SqlClient.SqlCommand(mySQl, conn)
            ' The lawsuit key is sent as a BigInt parameter rather than concatenated into the SQL
            ' text.
            obj_cm.Parameters.Add("@controle", SqlDbType.BigInt).Value = controle
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlClient.SqlDataAdapter(obj_cm)
                obj_ds.EnforceConstraints = False
                da.Fill(obj_ds)

            Catch Oledbex As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & Oledbex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                Call conn.Close()
                obj_cm.Dispose()
            End Try
            grid.DataSource = obj_ds
            grid.DataMember = obj_ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            ' formata o grid
            grid1.OptionsView.ColumnAutoWidth = False

            ' Index 6 here is the cost row's id, also captioned "Controle". This is the value
            ' DeletarRegistro expects, not the lawsuit key.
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
            grid1.Columns(6).Caption = "Controle"
            grid1.Columns(6).Width = 50
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Inserts one cost for lawsuit najuizamento, stamped with the current time and WkCodUsuario as
    ''' creator. It returns the new identity when the insert affected rows, or 0 when none were
    ''' affected. It returns -1 after a message box on any error, and -99 if fIdentity fails. For
    ''' example, a successful insert makes ExecuteNonQuery return 1, and that 1 is then replaced by
    ''' the generated id.
    ''' </summary>
    Function Gravar(ByVal najuizamento As Double, ByVal data_custas As Date, ByVal percentual_cobranca As Decimal, ByVal valor_fixo As Decimal, ByVal descricao As String)
        Try
            Dim obj_cm As New SqlClient.SqlCommand("", conn)
            Dim id As Double = 0
            ' insere registro
            obj_cm.CommandText = "INSERT INTO tb_processo_custas(najuizamento,data_custas,percentual_cobranca,valor_fixo,descricao,data_inclusao,usuario_inclusao) VALUES (@najuizamento,@data_custas,@percentual_cobranca,@valor_fixo,@descricao,@data_inclusao,@usuario_inclusao)"
            ' insert
            obj_cm.Parameters.Add("@najuizamento", SqlDbType.BigInt).Value = najuizamento
            obj_cm.Parameters.Add("@data_custas", SqlDbType.Date).Value = data_custas
            obj_cm.Parameters.Add("@percentual_cobranca", SqlDbType.Decimal).Value = percentual_cobranca
            obj_cm.Parameters.Add("@valor_fixo", SqlDbType.Decimal).Value = valor_fixo
            obj_cm.Parameters.Add("@descricao", SqlDbType.VarChar, 255).Value = descricao
            ' Creation time comes from the client machine's clock, not the database server.
            obj_cm.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
            obj_cm.Parameters.Add("@usuario_inclusao", SqlDbType.Int).Value = WkCodUsuario


            ' abre banco de dados
            If conn.State = ConnectionState.Closed Then conn.Open()
            'executa
            id = obj_cm.ExecuteNonQuery
            ' id first holds the affected-row count; only a positive count triggers the identity
            ' lookup.
            If id > 0 Then
                ' Must run before conn is closed. @@IDENTITY reports the last identity generated
                ' in the current session, and a reopened connection may not be that session.
                id = fIdentity()
            End If
            ' fecha banco de dados
            conn.Close()
            Return id

        Catch ex As Exception
            conn.Close()
            MsgBox("Erro na Gravação das Custas!")
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Reads the last identity value of the session on conn and returns it as an Integer. Any
    ''' failure returns -99, so callers can tell it apart from a real id.
    ''' </summary>
    Function fIdentity() As Integer
        Try
            Dim _ds As New DataSet
            ' obtém o ID do cadastramento
            Dim sql As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            sql.Fill(_ds)
            ' The single scalar row is read through its text form. A NULL result (no identity
            ' generated in the session) or a value outside Integer range fails to parse and falls
            ' to -99.
            Return Integer.Parse(_ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Soft delete: the cost row is kept and stamped with the deletion time and WkCodUsuario.
    ''' AlimentaGridCustas then filters it out. An id matching no row updates nothing, and every
    ''' error is swallowed, so the caller gets no feedback either way.
    ''' </summary>
    Sub DeletarRegistro(ByVal id As Double)
        Try
            'deleta registro
            Dim obj_cm As New SqlClient.SqlCommand("Update tb_processo_custas set data_exclusao = @data_exclusao, usuario_exclusao = @usuario_exclusao where id = @id", conn)
            obj_cm.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = System.DateTime.Now
            obj_cm.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            obj_cm.Parameters.Add("@id", SqlDbType.BigInt).Value = id


            ' The UPDATE needs an open connection; conn is closed again once it succeeds.
            If conn.State = ConnectionState.Closed Then conn.Open()
            'executa
            obj_cm.ExecuteNonQuery()
            'fecha banco
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub
End Class
