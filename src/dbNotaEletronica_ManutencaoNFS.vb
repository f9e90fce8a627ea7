' Loads, edits and saves one issued service note for FrmNotaEletronica_ManutencaoNFS, reading and
' writing that form's controls through its default instance. The note header, its service items,
' its installments, IBGE codes and activities are in the MySQL database behind conn_internet,
' while the state and city lists come from a SQL Server database through conn. carrega_nota fills
' the header and then calls CarregarGridServico and CarregarGridFatura. Saving is split:
' AtualizaNota writes the header, and GravarServico and GravarFatura delete a note's rows and
' insert one per grid row again. Cell positions set by the AdicionarGrid methods are what the
' Gravar methods read back by index, and each database step opens its connection only when closed
' and closes it afterwards.
Imports MySql.Data.MySqlClient
Public Class dbNotaEletronica_ManutencaoNFS


#Region " CARREGA NOTA "

    ''' <summary>
    ''' Fills the form from the notas_emitidas row with this numerocontrole: header fields, then
    ''' state and city resolved to SQL Server IDs, then both grids. There is no Try here, so with no
    ''' matching row Rows(0) throws to the caller before any control is changed.
    ''' </summary>
    Public Sub carrega_nota(numerocontrole As Double)
        Dim dSet As New DataSet

        Dim SQL As String = "SELECT * FROM notas_emitidas WHERE numerocontrole = @numerocontrole"
        Dim uSqlCmd As New MySqlCommand(SQL, conn_internet)
        uSqlCmd.Parameters.Add("@numerocontrole", MySqlDbType.Decimal).Value = numerocontrole
        Dim uSqlDta As New MySqlDataAdapter(uSqlCmd)

        ' With constraints off, Fill loads the rows without checking them against keys or
        ' constraints the adapter may infer.
        dSet.EnforceConstraints = False
        uSqlDta.Fill(dSet)

        ' Only the first returned row is used, so numerocontrole is taken to identify a single
        ' note.
        Dim dRow As DataRow = dSet.Tables(0).Rows(0)
        With FrmNotaEletronica_ManutencaoNFS
            .txtNumeroControle.Text = dRow("numerocontrole").ToString
            ' The note keeps state and city as text, but CmbUf and CmbCidade are keyed by SQL
            ' Server IDs, so both names are turned into IDs below.
            Dim sUF As String = dRow("estado").ToString
            Dim sCidade As String = dRow("cidade").ToString
            Dim estadoId As Integer = 0
            Dim cmdEst As New System.Data.SqlClient.SqlCommand("Select EstadoID from tb_estados where EstadoSigla = @EstadoSigla", conn)
            cmdEst.Parameters.Add("@EstadoSigla", SqlDbType.VarChar).Value = sUF
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' If no state has this abbreviation, ExecuteScalar returns Nothing and CInt turns it
            ' into 0 instead of raising.
            estadoId = CInt(cmdEst.ExecuteScalar)
            conn.Close()
            Dim cidadeId As Integer = 0
            ' The city is looked up inside the state just found, so cities with the same name in
            ' different states resolve separately; with estadoId 0 this normally finds nothing and
            ' cidadeId stays 0.
            Dim cmdCid As New System.Data.SqlClient.SqlCommand("Select CidadeID from tb_cidades where EstadoID = @EstadoID and CidNome = @CidNome", conn)
            cmdCid.Parameters.Add("@EstadoID", SqlDbType.Int).Value = estadoId
            cmdCid.Parameters.Add("@CidNome", SqlDbType.VarChar).Value = sCidade
            If conn.State = ConnectionState.Closed Then conn.Open()
            cidadeId = CInt(cmdCid.ExecuteScalar)
            conn.Close()
            .CmbUf.SelectedValue = estadoId
            ' This only selects an entry if CmbCidade's list, which AlimentaCidade binds per
            ' state, already holds cities of that state.
            .CmbCidade.SelectedValue = cidadeId
            .dtDataEmissao.Value = dRow("dataemissao")
            .txtRazaoSocial.Text = dRow("razaosocial").ToString
            .txtCPFCNPJ.Text = dRow("cpfcnpjdest").ToString
            .txtInscMun.Text = dRow("inscrmunicipal").ToString
            .txtInscEst.Text = dRow("inscrest").ToString
            .txtEndereco.Text = dRow("endereco").ToString
            .txtBairro.Text = dRow("bairro").ToString
            .txtTelefone.Text = dRow("telefone").ToString
            .txtCEP.Text = dRow("cep").ToString
            .txtObsCompl.Text = dRow("observacaoadicional").ToString
            .txtBaseCalculoPIS.Text = dRow("pisbase").ToString
            .txtBaseCalculoCOFINS.Text = dRow("cofinsbase").ToString
            .txtBaseCalculoCSLL.Text = dRow("csllbase").ToString
            .txtBaseCalculoINSS.Text = dRow("inssbase").ToString
            .txtBaseCalculoIRFF.Text = dRow("irrfbase").ToString
            .txtAliquotaPIS.Text = dRow("pisaliquota").ToString
            .txtAliquotaCOFINS.Text = dRow("cofinsaliquota").ToString
            .txtAliquotaCSLL.Text = dRow("csllaliquota").ToString
            .txtAliquotaINSS.Text = dRow("inssaliquota").ToString
            .txtAliquotaIRFF.Text = dRow("irrfaliquota").ToString
            .txtValorDescIncodicional.Text = dRow("descontoincondicional").ToString
            .txtValorOutrasRetencoes.Text = dRow("outrosdescontos").ToString
            .txtValor_BaseCalculo.Text = dRow("valordocumento").ToString
            .txtValor_ISSQN.Text = dRow("valorissqn").ToString
            .txtValor_Retido.Text = dRow("valorretido").ToString
            .txtValor_Recolher.Text = dRow("valorrecolher").ToString

            ' Both grids are keyed by the text just put in txtNumeroControle, which is the
            ' numerocontrole read from the row.
            CarregarGridServico(.dtGridServico, .txtNumeroControle.Text)
            CarregarGridFatura(.dtGridFatura, .txtNumeroControle.Text)

        End With

    End Sub
#End Region

    ''' <summary>
    ''' Recomputes the amount to collect as ISSQN minus the retained amount, both read from the
    ''' form's text boxes. Any conversion error, such as an empty or non-numeric box, is swallowed
    ''' and leaves txtValor_Recolher as it was.
    ''' </summary>
    Public Sub atualizavaloresrecolher()
        Try
            ' The text is converted to Decimal implicitly, using the current culture's number
            ' format.
            Dim vrISSQN As Decimal = FrmNotaEletronica_ManutencaoNFS.txtValor_ISSQN.Text
            Dim vrRetido As Decimal = FrmNotaEletronica_ManutencaoNFS.txtValor_Retido.Text
            Dim RecTotal As Decimal = Nothing
            ' For example, ISSQN 150 and retained 30 give 120, written back to the box as text; if
            ' the retained amount is higher, the result is negative.
            RecTotal = vrISSQN - vrRetido
            FrmNotaEletronica_ManutencaoNFS.txtValor_Recolher.Text = RecTotal
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the header fields of one note in notas_emitidas, chosen by numerocontrole, and
    ''' reports success or the error message in a message box. Errors never reach the caller.
    ''' </summary>
    Public Sub AtualizaNota(ByVal numerocontrole As String _
                            , ByVal data_emissao As Date _
                            , ByVal razaosocial As String _
                            , ByVal cpfcnpjdest As String _
                            , ByVal inscrmunicipal As String _
                            , ByVal endereco As String _
                            , ByVal cidade As String _
                            , ByVal inscrest As String _
                            , ByVal bairro As String _
                            , ByVal cep As String _
                            , ByVal telefone As String _
                            , ByVal observacaoadicional As String _
                            , ByVal pisbase As Decimal _
                            , ByVal cofinsbase As Decimal _
                            , ByVal csllbase As Decimal _
                            , ByVal inssbase As Decimal _
                            , ByVal irrfbase As Decimal _
                            , ByVal pisaliquota As Decimal _
                            , ByVal cofinsaliquota As Decimal _
                            , ByVal csllaliquota As Decimal _
                            , ByVal inssaliquota As Decimal _
                            , ByVal irrfaliquota As Decimal _
                            , ByVal descontoincondicional As Decimal _
                            , ByVal outrosdescontos As Decimal _
                            , ByVal informacoesadicionais As String _
                            , ByVal valorretido As Decimal _
                            , ByVal valorliquidoapagar As Decimal _
                            , ByVal vlrpis As Decimal _
                            , ByVal vlrcofins As Decimal _
                            , ByVal vlrcsll As Decimal _
                            , ByVal vlrinss As Decimal _
                            , ByVal vlrirrf As Decimal)

        Dim d_Set As New DataSet

        Try

            ' estado, valordocumento, valorissqn and valorrecolher are not in this SET list, so
            ' saving here leaves those columns unchanged. informacoesadicionais is written, while
            ' carrega_nota loads observacaoadicional.
            Dim s_Sql As String = "UPDATE notas_emitidas SET dataemissao = @dataemissao" &
                                                           ",razaosocial = @razaosocial" &
                                                           ",cpfcnpjdest = @cpfcnpjdest " &
                                                           ",inscrmunicipal = @inscrmunicipal" &
                                                           ",endereco = @endereco" &
                                                           ",cidade = @cidade" &
                                                           ", inscrest = @inscrest" &
                                                           ",bairro = @bairro" &
                                                           ", cep = @cep" &
                                                           ", telefone = @telefone" &
                                                           ",observacaoadicional = @observacaoadicional" &
                                                           ",pisbase = @pisbase" &
                                                           ",cofinsbase = @cofinsbase" &
                                                           ",csllbase = @csllbase" &
                                                           ",inssbase = @inssbase" &
                                                           ",irrfbase = @irrfbase" &
                                                           ",pisaliquota = @pisaliquota" &
                                                           ",cofinsaliquota = @cofinsaliquota" &
                                                           ",csllaliquota = @csllaliquota" &
                                                           ",inssaliquota = @inssaliquota" &
                                                           ",irrfaliquota = @irrfaliquota" &
                                                           ", descontoincondicional = @descontoincondicional" &
                                                           ", outrosdescontos = @outrosdescontos" &
                                                           ", informacoesadicionais = @informacoesadicionais" &
                                                           ",valorretido=@valorretido" &
                                                           ",valorliquidoapagar=@valorliquidoapagar" &
                                                           ",vlrpis=@vlrpis" &
                                                           ",vlrcofins=@vlrcofins" &
                                                           ",vlrcsll=@vlrcsll" &
                                                           ",vlrinss=@vlrinss" &
                                                           ",vlrirrf=@vlrirrf" &
                                                           " WHERE numerocontrole = @numerocontrole"

            Dim s_Cmd As New MySqlCommand(s_Sql, conn_internet)

            ' Parameters are added in a different order from the SQL text; MySqlCommand matches
            ' them by name, so the order does not matter. numerocontrole arrives as a string and
            ' is bound as a Double.
            s_Cmd.Parameters.Add("@numerocontrole", MySqlDbType.Double).Value = numerocontrole
            s_Cmd.Parameters.Add("@dataemissao", MySqlDbType.Timestamp).Value = data_emissao
            s_Cmd.Parameters.Add("@razaosocial", MySqlDbType.VarChar).Value = razaosocial
            s_Cmd.Parameters.Add("@cpfcnpjdest", MySqlDbType.VarChar).Value = cpfcnpjdest
            s_Cmd.Parameters.Add("@inscrmunicipal", MySqlDbType.VarChar).Value = inscrmunicipal
            s_Cmd.Parameters.Add("@endereco", MySqlDbType.VarChar).Value = endereco
            s_Cmd.Parameters.Add("@cidade", MySqlDbType.VarChar).Value = cidade
            s_Cmd.Parameters.Add("@inscrest", MySqlDbType.VarChar).Value = inscrest
            s_Cmd.Parameters.Add("@bairro", MySqlDbType.VarChar).Value = bairro
            s_Cmd.Parameters.Add("@cep", MySqlDbType.VarChar).Value = cep
            s_Cmd.Parameters.Add("@telefone", MySqlDbType.VarChar).Value = telefone
            s_Cmd.Parameters.Add("@observacaoadicional", MySqlDbType.VarChar).Value = observacaoadicional
            s_Cmd.Parameters.Add("@pisbase", MySqlDbType.Decimal).Value = pisbase
            s_Cmd.Parameters.Add("@cofinsbase", MySqlDbType.Decimal).Value = cofinsbase
            s_Cmd.Parameters.Add("@csllbase", MySqlDbType.Decimal).Value = csllbase
            s_Cmd.Parameters.Add("@inssbase", MySqlDbType.Decimal).Value = inssbase
            s_Cmd.Parameters.Add("@irrfbase", MySqlDbType.Decimal).Value = irrfbase
            s_Cmd.Parameters.Add("@pisaliquota", MySqlDbType.Decimal).Value = pisaliquota
            s_Cmd.Parameters.Add("@cofinsaliquota", MySqlDbType.Decimal).Value = cofinsaliquota
            s_Cmd.Parameters.Add("@csllaliquota", MySqlDbType.Decimal).Value = csllaliquota
            s_Cmd.Parameters.Add("@inssaliquota", MySqlDbType.Decimal).Value = inssaliquota
            s_Cmd.Parameters.Add("@irrfaliquota", MySqlDbType.Decimal).Value = irrfaliquota
            s_Cmd.Parameters.Add("@vlrpis", MySqlDbType.Decimal).Value = vlrpis
            s_Cmd.Parameters.Add("@vlrcofins", MySqlDbType.Decimal).Value = vlrcofins
            s_Cmd.Parameters.Add("@vlrcsll", MySqlDbType.Decimal).Value = vlrcsll
            s_Cmd.Parameters.Add("@vlrinss", MySqlDbType.Decimal).Value = vlrinss
            s_Cmd.Parameters.Add("@vlrirrf", MySqlDbType.Decimal).Value = vlrirrf
            s_Cmd.Parameters.Add("@descontoincondicional", MySqlDbType.Decimal).Value = descontoincondicional
            s_Cmd.Parameters.Add("@outrosdescontos", MySqlDbType.Decimal).Value = outrosdescontos
            s_Cmd.Parameters.Add("@informacoesadicionais", MySqlDbType.VarChar).Value = informacoesadicionais
            s_Cmd.Parameters.Add("@valorretido", MySqlDbType.Decimal).Value = valorretido
            s_Cmd.Parameters.Add("@valorliquidoapagar", MySqlDbType.Decimal).Value = valorliquidoapagar

            If conn_internet.State = ConnectionState.Closed Then conn_internet.Open()
            ' The affected row count is ignored, so a numerocontrole that matches no row still
            ' shows the success message.
            s_Cmd.ExecuteNonQuery()
            conn_internet.Close()
            MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)

        Catch ex As Exception
            ' Closing here as well means the next call finds the connection closed and opens it
            ' again.
            conn_internet.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

#Region "Aliementa UF e Cidade do frmNotaEletronica_ManutencaoNFS"
    ''' <summary>
    ''' Rebinds CmbCidade to the cities of one state, ordered by name. Errors are shown and leave
    ''' the old list in place.
    ''' </summary>
    Public Sub AlimentaCidade(ByVal iUFID As Integer)

        Try
            Dim strSQL As String = "select * from tb_cidades where estadoid = @EstadoID order by cidnome"

            ' SqlDataAdapter.Fill opens conn if it is closed and returns it to that state, so no
            ' explicit Open is needed.
            Dim Adaptador As New SqlClient.SqlDataAdapter(strSQL, conn)
            Adaptador.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim dSet As New DataSet
            Adaptador.Fill(dSet)
            With FrmNotaEletronica_ManutencaoNFS
                ' The combo is bound to the table's DefaultView, and the display and value columns
                ' are set after the data source.
                .CmbCidade.DataSource = dSet.Tables(0).DefaultView
                .CmbCidade.DisplayMember = "CidNome"
                .CmbCidade.ValueMember = "CidadeId"
            End With

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Binds CmbUf to every state in the SQL Server table, ordered by abbreviation, then loads the
    ''' cities of the state the combo selects after binding. Errors are shown in a message box and
    ''' do not reach the caller.
    ''' </summary>
    Public Sub AlimentaUF()
        Try
            Dim strSQL As String = "select * from tb_estados order by EstadoSigla"
            Dim Adaptador As New SqlClient.SqlDataAdapter(strSQL, conn)
            Dim dSet As New DataSet

            Adaptador.Fill(dSet)

            With FrmNotaEletronica_ManutencaoNFS
                .CmbUf.DataSource = dSet.Tables(0).DefaultView
                .CmbUf.DisplayMember = "EstadoSigla"
                .CmbUf.ValueMember = "EstadoID"
                ' SelectedValue is an Object and is converted implicitly to the Integer parameter;
                ' the city list follows whatever state is selected at this point.
                AlimentaCidade(.CmbUf.SelectedValue)
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same query as AlimentaCidade, but it rebinds cmbCidadeServico. Errors are shown and the
    ''' previous list stays.
    ''' </summary>
    Public Sub AlimentaCidadeServico(ByVal iUFID As Integer)

        Try
            Dim strSQL As String = "select * from tb_cidades where estadoid = @EstadoID order by cidnome"

            Dim Adaptador As New SqlClient.SqlDataAdapter(strSQL, conn)
            Adaptador.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim dSet As New DataSet
            Adaptador.Fill(dSet)
            With FrmNotaEletronica_ManutencaoNFS
                .cmbCidadeServico.DataSource = dSet.Tables(0).DefaultView
                .cmbCidadeServico.DisplayMember = "CidNome"
                .cmbCidadeServico.ValueMember = "CidadeId"
            End With

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same as AlimentaUF, but for cmbUFServico, and it then loads cmbCidadeServico through
    ''' AlimentaCidadeServico.
    ''' </summary>
    Public Sub AlimentaUFServico()
        Try
            Dim strSQL As String = "select * from tb_estados order by EstadoSigla"
            Dim Adaptador As New SqlClient.SqlDataAdapter(strSQL, conn)
            Dim dSet As New DataSet

            Adaptador.Fill(dSet)

            With FrmNotaEletronica_ManutencaoNFS
                .cmbUFServico.DataSource = dSet.Tables(0).DefaultView
                .cmbUFServico.DisplayMember = "EstadoSigla"
                .cmbUFServico.ValueMember = "EstadoID"
                AlimentaCidadeServico(.cmbUFServico.SelectedValue)
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "Servico"

    ''' <summary>
    ''' Appends one service row to the grid with all values as text. The cell order is what
    ''' GravarServico reads by index: 1 description, 2 value, 3 activity, 4 rate, 5 ISSQN, 6
    ''' retention, 7 city, 8 item id.
    ''' </summary>
    Public Sub AdicionarGridServico(ByVal grid As DataGridView _
                                    , ByVal descricao_servico As String _
                                    , ByVal valor_servico As String _
                                    , ByVal atividade_item As String _
                                    , ByVal aliquota As String _
                                    , ByVal valorissqn As String _
                                    , ByVal retencao As String _
                                    , ByVal cidade As String _
                                    , ByVal idservico As String)

        Dim Row As New DataGridViewRow

        Dim img As New DataGridViewImageCell
        ' Cell 0 is an image cell with no value set; it occupies index 0, so every data cell
        ' starts at index 1.
        Row.Cells.Add(img)

        Dim Descricao As New DataGridViewTextBoxCell
        Descricao.Value = descricao_servico
        Row.Cells.Add(Descricao)

        Dim val_Servico As New DataGridViewTextBoxCell
        val_Servico.Value = valor_servico
        Row.Cells.Add(val_Servico)

        Dim atv_item As New DataGridViewTextBoxCell
        atv_item.Value = atividade_item
        Row.Cells.Add(atv_item)

        Dim val_aliquota As New DataGridViewTextBoxCell
        val_aliquota.Value = aliquota
        Row.Cells.Add(val_aliquota)

        Dim val_issqn As New DataGridViewTextBoxCell
        val_issqn.Value = valorissqn
        Row.Cells.Add(val_issqn)

        Dim val_retencao As New DataGridViewTextBoxCell
        ' Retention holds the "Sim" or "Não" text that GravarServico turns into the 1 or 0 stored
        ' in iss_tomador.
        val_retencao.Value = retencao
        Row.Cells.Add(val_retencao)

        Dim val_cidade As New DataGridViewTextBoxCell
        ' The city is held as "City - UF" text; GravarServico splits it on " - " to find the IBGE
        ' code.
        val_cidade.Value = cidade
        Row.Cells.Add(val_cidade)

        Dim val_idservico As New DataGridViewTextBoxCell
        val_idservico.Value = idservico
        Row.Cells.Add(val_idservico)

        grid.Rows.Add(Row)

    End Sub

    ''' <summary>
    ''' Removes every service item of a note from itens_nota. Errors are shown in a message box and
    ''' not raised, so the caller cannot tell that the delete failed.
    ''' </summary>
    Public Sub DeletarServico(ByVal numero_controle As String)

        Try
            Dim sSQL As String = "Delete from itens_nota where numerocontrole = @numerocontrole"
            Dim sCMD As New MySqlCommand(sSQL, conn_internet)
            ' The control number arrives as a string and is bound as an Int32 parameter.
            sCMD.Parameters.Add("@numerocontrole", MySqlDbType.Int32).Value = numero_controle

            If conn_internet.State = ConnectionState.Closed Then conn_internet.Open()
            sCMD.ExecuteNonQuery()
            conn_internet.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces all service items of a note with the grid rows: it deletes the old items, then
    ''' inserts one row per grid row, opening and closing the connection for each statement.
    ''' </summary>
    Public Sub GravarServico(ByVal grid As DataGridView _
                            , ByVal numero_controle As String)
        Try
            ' DeletarServico handles its own errors, so the inserts below run even if the delete
            ' failed. Nothing here runs inside a transaction.
            DeletarServico(numero_controle)

            ' If an insert throws, the outer Catch ends the loop. Rows inserted before that stay,
            ' and the later rows are not written.
            For i As Integer = 0 To grid.RowCount - 1 Step +1
                Dim sqlCMD As New MySqlCommand("Insert into itens_nota (numerocontrole, atividade, descricaoservico, aliquota, valorservico, issservico, cidadeservico, iss_tomador) values (@numerocontrole, @atividade, @descricaoservico, @aliquota, @valorservico, @issservico, @cidadeservico, @iss_tomador)", conn_internet)
                sqlCMD.Parameters.Add("@numerocontrole", MySqlDbType.Int32).Value = numero_controle
                sqlCMD.Parameters.Add("@atividade", MySqlDbType.LongText).Value = grid.Rows(i).Cells(3).Value
                sqlCMD.Parameters.Add("@descricaoservico", MySqlDbType.LongText).Value = grid.Rows(i).Cells(1).Value
                sqlCMD.Parameters.Add("@aliquota", MySqlDbType.Decimal).Value = grid.Rows(i).Cells(4).Value
                sqlCMD.Parameters.Add("@valorservico", MySqlDbType.Decimal).Value = grid.Rows(i).Cells(2).Value
                sqlCMD.Parameters.Add("@issservico", MySqlDbType.Decimal).Value = grid.Rows(i).Cells(5).Value
                Try
                    ' For example, "Campinas - SP" splits into "Campinas" and "SP". Text with no "
                    ' - " yields one part, so separador(1) throws and the Catch below runs; extra
                    ' " - " parts are ignored.
                    Dim separador As String() = Split(grid.Rows(i).Cells(7).Value, " - ")
                    Dim cidadeservico As String = ""
                    Dim cmd As New MySqlCommand("SELECT tb_ibge.ibge FROM tb_ibge LEFT JOIN tb_estados ON tb_ibge.estado = tb_estados.EstadoID WHERE tb_ibge.cidade = @cidade AND tb_estados.EstadoSigla = @estado", conn_internet)
                    cmd.Parameters.Add("@cidade", MySqlDbType.VarChar).Value = separador(0)
                    cmd.Parameters.Add("@estado", MySqlDbType.VarChar).Value = separador(1)
                    If conn_internet.State = ConnectionState.Closed Then conn_internet.Open()
                    ' The IBGE code is matched by city name and state abbreviation; if nothing
                    ' matches, ExecuteScalar returns Nothing and cidadeservico gets no code.
                    cidadeservico = cmd.ExecuteScalar
                    conn_internet.Close()
                    sqlCMD.Parameters.Add("@cidadeservico", MySqlDbType.VarChar).Value = cidadeservico
                Catch ex As Exception
                    ' If the lookup throws, the city column gets -1. On reload, -1 shows as a
                    ' blank city, since no IBGE code matches.
                    sqlCMD.Parameters.Add("@cidadeservico", MySqlDbType.VarChar).Value = -1
                End Try
                ' Only the exact text "Sim" stores 1. Any other value, including "Não" or an empty
                ' cell, stores 0, which CarregarGridServico shows as "Não".
                sqlCMD.Parameters.Add("@iss_tomador", MySqlDbType.Int32).Value = IIf(grid.Rows(i).Cells(6).Value = "Sim", 1, 0)

                If conn_internet.State = ConnectionState.Closed Then conn_internet.Open()
                sqlCMD.ExecuteNonQuery()
                conn_internet.Close()

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the service grid from itens_nota for one note, with each item's IBGE code turned
    ''' back into "City - UF" text. Errors are shown in a message box and may leave the grid partly
    ''' filled.
    ''' </summary>
    Public Sub CarregarGridServico(ByVal grid As DataGridView _
                                    , ByVal numero_controle As String)

        Try
            ' The grid is cleared first, so loading again replaces the rows instead of adding to
            ' them.
            grid.Rows.Clear()

            Dim dSet As New DataSet
            ' LEFT JOINs keep items whose code has no match in tb_ibge or tb_estados, so such
            ' items still load with empty city and state. The CASE turns iss_tomador back into the
            ' "Sim"/"Não" text that GravarServico compares.
            Dim uSqlDta As New MySqlDataAdapter("SELECT itens_nota.IDENTRADA, itens_nota.DESCRICAOSERVICO, itens_nota.VALORSERVICO, itens_nota.ATIVIDADE, itens_nota.ALIQUOTA, itens_nota.ISSSERVICO, tb_ibge.cidade, tb_estados.EstadoSigla, CASE ISS_TOMADOR WHEN 1 THEN 'Sim' ELSE 'Não' END AS ISS_TOMADOR FROM itens_nota LEFT JOIN tb_ibge ON itens_nota.CIDADESERVICO = tb_ibge.ibge LEFT JOIN tb_estados ON tb_ibge.estado = tb_estados.EstadoID WHERE itens_nota.NUMEROCONTROLE = @numerocontrole", conn_internet)

            uSqlDta.SelectCommand.Parameters.Add("@numerocontrole", MySqlDbType.String).Value = numero_controle
            uSqlDta.Fill(dSet)

            For Each rsItemNota As DataRow In dSet.Tables(0).Rows()


                ' ISS_TOMADOR goes into the retencao argument, cell 6. An item with no matched
                ' city gets the text " - ", which still splits into two parts when it is saved
                ' again.
                AdicionarGridServico(grid _
                                     , rsItemNota("DESCRICAOSERVICO").ToString _
                                     , rsItemNota("VALORSERVICO").ToString _
                                     , rsItemNota("ATIVIDADE").ToString _
                                     , rsItemNota("ALIQUOTA").ToString _
                                     , rsItemNota("ISSSERVICO").ToString _
                                     , rsItemNota("ISS_TOMADOR").ToString _
                                     , rsItemNota("cidade").ToString & " - " & rsItemNota("EstadoSigla").ToString _
                                     , rsItemNota("IDENTRADA").ToString)
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region "Fatura"

    ''' <summary>
    ''' Appends one installment row. Cell 0 is an empty image cell, then 1 installment number, 2 due
    ''' date, 3 value, 4 row id; GravarFatura reads cells 1 to 3 by these indexes.
    ''' </summary>
    Public Sub AdicionarGridFatura(ByVal grid As DataGridView _
                                   , ByVal fatura As String _
                                   , ByVal vencimento As String _
                                   , ByVal valor As String _
                                   , ByVal idfatura As String)

        Dim Row As New DataGridViewRow

        Dim img As New DataGridViewImageCell
        Row.Cells.Add(img)

        Dim ft_numero As New DataGridViewTextBoxCell
        ft_numero.Value = fatura
        Row.Cells.Add(ft_numero)

        Dim ft_vencimento As New DataGridViewTextBoxCell
        ft_vencimento.Value = vencimento
        Row.Cells.Add(ft_vencimento)

        Dim ft_valor As New DataGridViewTextBoxCell
        ft_valor.Value = valor
        Row.Cells.Add(ft_valor)

        Dim ft_idfatura As New DataGridViewTextBoxCell
        ft_idfatura.Value = idfatura
        Row.Cells.Add(ft_idfatura)

        grid.Rows.Add(Row)

    End Sub

    ''' <summary>
    ''' Removes every installment of a note from vencto_nota. Like DeletarServico, errors are shown
    ''' and not raised.
    ''' </summary>
    Public Sub DeletarFatura(ByVal numero_controle As String)

        Try
            Dim sSQL As String = "Delete from vencto_nota where numerocontrole = @numerocontrole"
            Dim sCMD As New MySqlCommand(sSQL, conn_internet)
            sCMD.Parameters.Add("@numerocontrole", MySqlDbType.Int32).Value = numero_controle

            If conn_internet.State = ConnectionState.Closed Then conn_internet.Open()
            sCMD.ExecuteNonQuery()
            conn_internet.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the note's installments with the grid rows: delete first, then one insert per row,
    ''' with no transaction. A failing insert ends the loop and keeps the rows already inserted.
    ''' </summary>
    Public Sub GravarFatura(ByVal grid As DataGridView _
                            , ByVal numero_controle As String)
        Try
            DeletarFatura(numero_controle)

            For i As Integer = 0 To grid.RowCount - 1 Step +1
                Dim sqlCMD As New MySqlCommand("Insert into vencto_nota (numerocontrole, numeroparcela, datavencto, valorfatura) values (@numerocontrole, @numeroparcela, @datavencto, @valorfatura)", conn_internet)
                sqlCMD.Parameters.Add("@numerocontrole", MySqlDbType.Int32).Value = numero_controle
                ' The installment number is the cell's text bound as Int32, so a non-numeric cell
                ' makes the insert fail and ends the loop.
                sqlCMD.Parameters.Add("@numeroparcela", MySqlDbType.Int32).Value = grid.Rows(i).Cells(1).Value
                ' The due date is stored as the cell's text, in whatever format it was loaded or
                ' typed.
                sqlCMD.Parameters.Add("@datavencto", MySqlDbType.VarChar).Value = grid.Rows(i).Cells(2).Value
                sqlCMD.Parameters.Add("@valorfatura", MySqlDbType.Decimal).Value = grid.Rows(i).Cells(3).Value
                If conn_internet.State = ConnectionState.Closed Then conn_internet.Open()
                sqlCMD.ExecuteNonQuery()
                conn_internet.Close()
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Clears and refills the installment grid from vencto_nota for one note. There is no ORDER BY,
    ''' so installments appear in the order the database returns them.
    ''' </summary>
    Public Sub CarregarGridFatura(ByVal grid As DataGridView _
                                   , ByVal numero_controle As String)
        Try
            grid.Rows.Clear()

            Dim dSet As New DataSet

            Dim uSqlDta As New MySqlDataAdapter("SELECT IDENTRADA, NUMEROPARCELA, DATAVENCTO, VALORFATURA FROM vencto_nota WHERE NUMEROCONTROLE = @numerocontrole", conn_internet)
            uSqlDta.SelectCommand.Parameters.Add("@numerocontrole", MySqlDbType.String).Value = numero_controle
            uSqlDta.Fill(dSet)

            ' Each column is passed as text through ToString, so a null column becomes an empty
            ' cell.
            For Each rsVenctoNota As DataRow In dSet.Tables(0).Rows
                AdicionarGridFatura(grid _
                                    , rsVenctoNota("NUMEROPARCELA").ToString _
                                    , rsVenctoNota("DATAVENCTO").ToString _
                                    , rsVenctoNota("VALORFATURA").ToString _
                                    , rsVenctoNota("IDENTRADA").ToString)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Binds cmbAtividade to the distinct code and description pairs in atividades, showing the
    ''' description and using the code as value. Errors are ignored with no message, so the combo
    ''' keeps its previous list.
    ''' </summary>
    Public Sub AlimentaAtividade()
        Try
            Dim strSQL As String = "SELECT DISTINCT CODIGO, DESCRICAO FROM atividades"
            Dim Adaptador As New MySqlDataAdapter(strSQL, conn_internet)
            Dim dSet As New DataSet

            Adaptador.Fill(dSet)

            With FrmNotaEletronica_ManutencaoNFS
                .cmbAtividade.DataSource = dSet.Tables(0).DefaultView
                .cmbAtividade.DisplayMember = "DESCRICAO"
                .cmbAtividade.ValueMember = "CODIGO"
            End With
        Catch ex As Exception

        End Try
    End Sub

End Class
