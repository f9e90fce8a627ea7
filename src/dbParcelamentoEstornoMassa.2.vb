''' <summary>
''' Supports bulk reversal of parcelamento records. AlimentaGrid loads matching records into a
''' DevExpress grid that has a selection checkbox, marcartodos and ContarSelecao set or count that
''' checkbox, and Estornar reverses every checked row. For each row the reversal is a chain: close
''' the open seq rows, close the open financial rows, recreate the original debts, then stamp the
''' parcelamento as excluded. The database methods use the external conn, open it when it is closed,
''' and report failure by returning a non-empty string. The grid's bound DataSet is the shared
''' state, so AlimentaGrid must run before any method that reads its selecao column.
''' </summary>
Public Class dbParcelamentoEstornoMassa
    ''' <summary>
    ''' Clears only the filter text boxes on the form; the grid and its selection stay as they are.
    ''' </summary>
    Public Sub Limpar()
        FrmParcelamentoEstornoMassa.TxtDataInicial.Text = ""
        FrmParcelamentoEstornoMassa.TxtDataFinal.Text = ""
        FrmParcelamentoEstornoMassa.TxtParcelamentoIni.Text = ""
        FrmParcelamentoEstornoMassa.TxtParcelamentoFin.Text = ""
        FrmParcelamentoEstornoMassa.TxtContribuinte.Text = ""
        FrmParcelamentoEstornoMassa.TxtDescricaoContribuinte.Text = ""
    End Sub
    ''' <summary>
    ''' Sets selecao on every loaded row to opcao. The grid's DataSource must be the DataSet bound
    ''' by AlimentaGrid; before the first load it is Nothing, and Tables(0) throws.
    ''' </summary>
    Public Sub marcartodos(ByVal opcao As Boolean)
        Dim dsgrid As New DataSet
        dsgrid = FrmParcelamentoEstornoMassa.GridContribuinte.DataSource
        ' This walks the bound DataSet, not the visible grid rows, so rows hidden by a grid filter
        ' are changed as well.
        For Each dr As DataRow In dsgrid.Tables(0).Rows
            If opcao Then
                dr("selecao") = True
            Else
                dr("selecao") = False
            End If
        Next
        ' Only the local reference is dropped; the DataSet stays bound to the grid, so the changed
        ' checkboxes show at once.
        dsgrid = Nothing
    End Sub
    ''' <summary>
    ''' Counts the rows whose selecao is True and has the same DataSource precondition as
    ''' marcartodos. No return type is declared, so the Integer is returned as Object.
    ''' </summary>
    Public Function ContarSelecao()
        Dim qtde As Integer = 0
        Dim dsgrid As New DataSet

        dsgrid = FrmParcelamentoEstornoMassa.GridContribuinte.DataSource
        For Each dr As DataRow In dsgrid.Tables(0).Rows
            ' selecao comes from the constant bit column in AlimentaGrid's query, so every row
            ' counts as selected until it is cleared.
            If dr("selecao") = True Then qtde += 1
        Next
        dsgrid = Nothing

        Return qtde
    End Function
    ''' <summary>
    ''' Builds the search from the non-empty filters, runs it, binds the result to grid and lays out
    ''' grid1. An empty string for any argument means that filter is not applied.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal datainicial As String, ByVal datafinal As String, ByVal cadastro_ini As String, ByVal cadastro_fin As String, ByVal contribuinte As String, ByVal atraso As String, ByVal sistema As String)
        Try
            Dim dset As New DataSet
            ' The constant bit 1 in the first column becomes the editable checkbox, so every
            ' fetched parcelamento starts selected. Qtd_Paga and Qtd_Atraso count financial rows
            ' that have seqsistema equal to cadastro and the same debt codes as cddivida_parc and
            ' cdsubdivida_parc, and either the same sistema or sistema 0 when cddivida_parc is 99.
            ' A row is paid when pagamento is set and overdue when it is unpaid with vencimento
            ' before now. Rows with data_exclusao set, which atualizaParcelamento writes, are
            ' excluded, so a reversed parcelamento drops out on the next load.
            Dim wsql As String = "SELECT convert(bit,1) as selecao,tb_parcelamento.id, tb_parcelamento.data, tb_parcelamento.hora, " & _
                "tb_parcelamento.data_parcelamento, tb_parcelamento.vencimento, tb_parcelamento.qtd_parcela," & _
                "(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and " & _
                "finan.seqsistema=tb_parcelamento.cadastro and " & _
                "finan.cddivida=tb_parcelamento.cddivida_parc and " & _
                "finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and " & _
                "not finan.pagamento is null) as Qtd_Paga," & _
                "(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and " & _
                "finan.seqsistema=tb_parcelamento.cadastro and " & _
                "finan.cddivida=tb_parcelamento.cddivida_parc and " & _
                "finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and " & _
                "finan.pagamento is null and finan.vencimento < getdate()) as Qtd_Atraso, " & _
                "tb_parcelamento.contribuinte, tb_contribuinte.nome, tb_parcelamento.sistema, tb_parcelamento.cadastro," & _
                " tb_parcelamento.valor, tb_parcelamento.correcao, tb_parcelamento.multa, tb_parcelamento.juros," & _
                " tb_parcelamento.valor_corrigido, tb_parcelamento.cddivida_parc, tb_parcelamento.cdsubdivida_parc, tb_parcelamento.usuario " & _
                "FROM tb_parcelamento " & _
                "inner join tb_contribuinte on tb_parcelamento.contribuinte = tb_contribuinte.codigo " & _
                "where not tb_parcelamento.id is null and tb_parcelamento.data_exclusao is null"

            ' Only datainicial is tested, but both dates are bound below, so a caller that gives a
            ' start date must also give an end date. BETWEEN includes both ends.
            If datainicial <> "" Then
                wsql &= " and tb_parcelamento.data_parcelamento " & _
                "BETWEEN @datainicial and @datafinal"
            End If
            If contribuinte <> "" Then
                wsql &= " and tb_parcelamento.contribuinte = @contribuinte"
            End If
            If cadastro_ini <> "" Then
                wsql &= " and tb_parcelamento.id >= @cadastro_ini"
            End If
            If cadastro_fin <> "" Then
                wsql &= " and tb_parcelamento.id <= @cadastro_fin"
            End If
            ' atraso is a minimum count of overdue installments, using the same subquery as
            ' Qtd_Atraso. For example, "2" keeps parcelamentos with two or more overdue rows.
            If atraso <> "" Then
                wsql &= " and (select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and " & _
                            "finan.seqsistema=tb_parcelamento.cadastro and " & _
                            "finan.cddivida=tb_parcelamento.cddivida_parc and " & _
                            "finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and " & _
                            "finan.pagamento is null and finan.vencimento < getdate()) >= @atraso"
            End If
            If sistema <> "" Then
                wsql &= " and tb_parcelamento.sistema = @sistema"
            End If

            ' Ordering by id lists the grid rows in ascending parcelamento number.
            wsql &= " order by tb_parcelamento.id"

            Dim wcomando As New SqlClient.SqlCommand(wsql, conn)
            If datainicial <> "" Then
                ' Rearranges a dd/mm/yyyy string into yyyy-mm-dd by position: characters 7-10 give
                ' the year, 4-5 the month and 1-2 the day. Any other layout produces a malformed
                ' value and the query fails.
                wcomando.Parameters.AddWithValue("@datainicial", Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2))
                wcomando.Parameters.AddWithValue("@datafinal", Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2))
            End If
            ' A parameter is added only for each filter whose SQL fragment was appended above, so
            ' every condition must stay paired with its binding.
            If contribuinte <> "" Then wcomando.Parameters.AddWithValue("@contribuinte", contribuinte)
            If cadastro_ini <> "" Then wcomando.Parameters.AddWithValue("@cadastro_ini", cadastro_ini)
            If cadastro_fin <> "" Then wcomando.Parameters.AddWithValue("@cadastro_fin", cadastro_fin)
            If atraso <> "" Then wcomando.Parameters.AddWithValue("@atraso", atraso)
            If sistema <> "" Then wcomando.Parameters.AddWithValue("@sistema", sistema)
            Try
                ' The Finally below closes conn, so the connection is closed after the load
                ' whether Fill succeeds or fails.
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim wdAdapter As New SqlClient.SqlDataAdapter(wcomando)
                dset.EnforceConstraints = False
                wdAdapter.Fill(dset)
            Catch odbcex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & odbcex.Message)
            Catch ex As Exception
                ' A query error is only shown to the user here, and execution continues with the
                ' empty DataSet.
                MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            Finally
                conn.Close()
                wcomando.Dispose()
            End Try

            ' If Fill failed, the DataSet has no table, Tables(0) throws, and the outer catch
            ' reports the error and leaves the grid as it was.
            grid.DataSource = dset
            ' DataMember receives the table's name, because ToString on a DataTable returns its
            ' TableName.
            grid.DataMember = dset.Tables(0).ToString
            grid1.ClearColumnsFilter()
            ' Focus covers the whole row, the find panel's text is cleared when the panel closes,
            ' and auto width is off so the fixed widths below take effect.
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Columns are addressed by position, so indexes 0 to 20 must follow the SELECT list
            ' order exactly; adding or moving a selected column shifts every caption below. Column
            ' 0, selecao, is the only column the user can edit.
            grid1.Columns(0).Caption = "S"
            grid1.Columns(0).Width = 10
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = True

            grid1.Columns(1).Caption = "N.º Parcelamento"
            grid1.Columns(1).Width = 50
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Data"
            grid1.Columns(2).Width = 70
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Hora"
            grid1.Columns(3).Width = 50
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Dt. Parcelamento"
            grid1.Columns(4).Width = 80
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "1º Vencto."
            grid1.Columns(5).Width = 70
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Qtd. Parcelas"
            grid1.Columns(6).Width = 80
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            ' Columns 7 and 8 show the Qtd_Paga and Qtd_Atraso subquery counts.
            grid1.Columns(7).Caption = "Parcelas Pagas"
            grid1.Columns(7).Width = 80
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            grid1.Columns(8).Caption = "em Atraso"
            grid1.Columns(8).Width = 60
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

            grid1.Columns(9).Caption = "Cod. Contr."
            grid1.Columns(9).Width = 50
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

            grid1.Columns(10).Caption = "Nome"
            grid1.Columns(10).Width = 120
            grid1.Columns(10).Visible = True
            grid1.Columns(10).OptionsColumn.AllowEdit = False

            grid1.Columns(11).Caption = "Sistema"
            grid1.Columns(11).Width = 60
            grid1.Columns(11).Visible = True
            grid1.Columns(11).OptionsColumn.AllowEdit = False

            grid1.Columns(12).Caption = "Cadastro"
            grid1.Columns(12).Width = 60
            grid1.Columns(12).Visible = True
            grid1.Columns(12).OptionsColumn.AllowEdit = False

            grid1.Columns(13).Caption = "Valor"
            grid1.Columns(13).Width = 60
            grid1.Columns(13).Visible = True
            grid1.Columns(13).OptionsColumn.AllowEdit = False

            grid1.Columns(14).Caption = "Correção"
            grid1.Columns(14).Width = 60
            grid1.Columns(14).Visible = True
            grid1.Columns(14).OptionsColumn.AllowEdit = False

            grid1.Columns(15).Caption = "Multa"
            grid1.Columns(15).Width = 60
            grid1.Columns(15).Visible = True
            grid1.Columns(15).OptionsColumn.AllowEdit = False

            grid1.Columns(16).Caption = "Juros"
            grid1.Columns(16).Width = 60
            grid1.Columns(16).Visible = True
            grid1.Columns(16).OptionsColumn.AllowEdit = False

            grid1.Columns(17).Caption = "Vlr. Corrigido"
            grid1.Columns(17).Width = 60
            grid1.Columns(17).Visible = True
            grid1.Columns(17).OptionsColumn.AllowEdit = False

            ' CD and SD show cddivida_parc and cdsubdivida_parc, the debt codes Estornar passes to
            ' the cancel and restore steps.
            grid1.Columns(18).Caption = "CD"
            grid1.Columns(18).Width = 60
            grid1.Columns(18).Visible = True
            grid1.Columns(18).OptionsColumn.AllowEdit = False

            grid1.Columns(19).Caption = "SD"
            grid1.Columns(19).Width = 60
            grid1.Columns(19).Visible = True
            grid1.Columns(19).OptionsColumn.AllowEdit = False

            grid1.Columns(20).Caption = "Usuário"
            grid1.Columns(20).Width = 60
            grid1.Columns(20).Visible = True
            grid1.Columns(20).OptionsColumn.AllowEdit = False

        Catch ex As Exception
            ' Any failure in loading or layout ends at this message box, and the caller receives
            ' no other signal.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the name for a contribuinte code. It returns "" when no row matches (Rows(0) then
    ''' throws and the catch handles it), when nome is null, or on any database error. Fill opens
    ''' and closes conn itself when it is closed.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal codigo As Integer)
        Try
            Dim wnome As String = ""
            Dim dsc As New DataSet
            Dim cmd As New SqlClient.SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            cmd.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
            cmd.Fill(dsc)
            Dim row As DataRow = dsc.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then wnome = row("nome").ToString
            Return wnome
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reverses each selected grid row through four chained steps, and each step runs only if the
    ''' previous one returned "". The function returns "" after the loop even when some rows failed,
    ''' because per-row failures are reported by message box. It returns "Erro" only when an
    ''' exception escapes, for example a null in a column read into a typed variable, and that stops
    ''' processing of the remaining rows.
    ''' </summary>
    Public Function Estornar()
        Try
            Dim retorno
            Dim contribuinte As Integer
            Dim sistema As Integer
            Dim cadastro As Double
            Dim cddivida As Integer
            Dim cdsubdivida As Integer
            Dim dataparcelamento As Date
            Dim idparcelamento
            Dim valor_pago As Decimal = 0
            Dim wdsgrid As New DataSet

            wdsgrid = FrmParcelamentoEstornoMassa.GridContribuinte.DataSource
            ' The loop walks the bound DataSet, so rows hidden by a grid filter are reversed too
            ' if they are still checked.
            For Each dr As DataRow In wdsgrid.Tables(0).Rows
                If dr("selecao") = True Then

                    ' These values are read by column name, so the names must match the aliases in
                    ' AlimentaGrid's query.
                    contribuinte = dr("contribuinte")
                    sistema = dr("sistema")
                    cadastro = dr("cadastro")
                    cddivida = dr("cddivida_parc")
                    cdsubdivida = dr("cdsubdivida_parc")
                    dataparcelamento = dr("data_parcelamento")
                    idparcelamento = dr("id")

                    'calcula pagamento do parcelamento
                    valor_pago = SomaValorPago(sistema, cadastro, cddivida, cdsubdivida)

                    ' The paid principal is summed before any step runs; VoltarDebitosOrigem uses
                    ' it to decide how much of the original debt is already settled. Step 1 then
                    ' closes the open seq rows of the parcelamento's debt key across all years and
                    ' installments, dated now.
                    retorno = CancelarSeq(sistema, cadastro, cddivida, cdsubdivida, Date.Now)

                    If retorno = "" Then

                        ' Step 2 writes the cancel date into pagamento on the still-unpaid
                        ' financial rows of the same key, so those rows count toward Qtd_Paga on
                        ' the next load.
                        retorno = GravaCancelamentoFinan(sistema, cadastro, cddivida, cdsubdivida, Date.Now)

                        If retorno = "" Then

                            ' Step 3 recreates the original debts tagged with this parcelamento's
                            ' codes and data_parcelamento, less the paid amount.
                            retorno = VoltarDebitosOrigem(sistema, cadastro, cddivida, cdsubdivida, dataparcelamento, valor_pago)
                            If retorno = "" Then
                                ' Step 4 marks the parcelamento as excluded with today's date,
                                ' time dropped, which hides it from the next AlimentaGrid load.
                                retorno = atualizaParcelamento(idparcelamento, Date.Now.Date)
                                If retorno <> "" Then
                                    ' Each message names the step that failed. Earlier steps for
                                    ' that row stay applied, because each step runs as its own
                                    ' command.
                                    MsgBox("Problemas na baixa do parcelamento, entre em contato com o suporte técnico! " & _
                                           "ID Parcelamento: " & idparcelamento)
                                End If
                            Else
                                MsgBox("Problemas na geração da origem do débito, entre em contato com o suporte técnico! " & _
                                       "ID Parcelamento: " & idparcelamento)
                            End If
                        Else
                            MsgBox("Problemas no cancelamento do Financeiro, entre em contato com o suporte técnico! " & _
                                   "ID Parcelamento: " & idparcelamento)
                        End If
                    Else
                        MsgBox("Problemas no cancelamento do FinanceiroDet, entre em contato com o suporte técnico! " & _
                               "ID Parcelamento: " & idparcelamento)
                    End If

                    ' Only a fully reversed row is unchecked, so a failed row stays selected and
                    ' ContarSelecao still counts it.
                    If retorno = "" Then
                        dr("selecao") = False
                    End If

                    ' Reset so that one row's outcome does not carry into the next.
                    retorno = ""
                End If
            Next

            wdsgrid = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Writes the exclusion date, the user code held in WkCodUsuario and estorno = 'Sim' on one
    ''' parcelamento, then returns "" or "Erro".
    ''' </summary>
    Public Function atualizaParcelamento(ByVal id As Integer, ByVal data_exclusao As Date)
        Dim cmdupdate As New SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            With cmdupdate
                .Connection = conn
                ' id is concatenated as an Integer, so only a number reaches the SQL text; the
                ' other values are parameters.
                .CommandText = "update tb_parcelamento " & _
                                "set data_exclusao = @data_exclusao," & _
                                "usuario_exclusao = @usuario_exclusao," & _
                                "estorno = 'Sim' " & _
                                "where id = " & id
                .Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
                .Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
                .ExecuteNonQuery()
            End With
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Inserts one financial row with status 'ORI' and returns "" or "Erro". Columns not listed
    ''' take the table's defaults, and VoltarDebitosOrigem passes 0 for nossonumero.
    ''' </summary>
    Public Function GravarFinanceiroInclusao(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal data_inclusao_divida As Date, ByVal data_inscricao_divida As String, ByVal nossonumero As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim wordem As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inclusao_divida,data_inscricao_divida,nossonumero,status) " & _
                                        "values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@data_inclusao_divida,@data_inscricao_divida,@nossonumero,'ORI')"
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@data_inclusao_divida", SqlDbType.Date).Value = data_inclusao_divida
            ' An empty data_inscricao_divida stores NULL. Otherwise the string is passed as the
            ' Date parameter's value and must convert to a date; VoltarDebitosOrigem passes
            ' Date.Now, which VB turns into text first.
            If data_inscricao_divida = "" Then
                cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            End If
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Recreates the debt rows in tb_cadastro_financeiro that are tagged with the parcelamento's
    ''' debt codes and date, less what was paid. valor_pago is consumed from the earliest rows
    ''' first. A fully covered row is skipped, the row where the payment runs out is recreated for
    ''' its unpaid remainder, and every later row is recreated in full. Each new row takes
    ''' cdsubdivida + 1, which places it beside its original.
    ''' </summary>
    Public Function VoltarDebitosOrigem(ByVal sistema As Integer, _
                                        ByVal cadastro As Double, _
                                        ByVal cddivida_parc As Integer, _
                                        ByVal cdsubdivida_parc As Integer, _
                                        ByVal data_parcelamento As Date, _
                                        ByVal valor_pago As Decimal)
        Try
            Dim subvalor_pago As Decimal = valor_pago
            Dim subvalor_seq As Decimal = 0
            Dim subvalor_total As Decimal = 0
            Dim subvalor As Decimal = 0
            Dim subvalor_diferenca As Decimal = 0
            Dim subdiferenca As Decimal = 0
            Dim dsparcelamento As New DataSet
            ' The sort order makes the payment cover the earliest ano, mes and parcela first.
            Dim daparcelamento As New SqlClient.SqlDataAdapter("SELECT * from tb_cadastro_financeiro " & _
                                           "where sistema=@sistema and seqsistema=@cadastro and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento " & _
                                           "order by ano,mes,parcela,cddivida,cdsubdivida", conn)
            daparcelamento.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daparcelamento.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daparcelamento.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            daparcelamento.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            daparcelamento.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            daparcelamento.Fill(dsparcelamento)
            For Each dr As DataRow In dsparcelamento.Tables(0).Rows
                ' Example: valor_pago 150 over three rows of 100. Row one: 150 >= 100, the payment
                ' drops to 50 and nothing is recreated. Row two: remainder 100 - 50 = 50 and ratio
                ' round(50 * 100 / 100, 2) = 50, so a row of 50 is inserted and its seq rows are
                ' copied at 50 percent. Row three: nothing is left, so it is recreated at 100.
                If subvalor_pago > 0 Then
                    If subvalor_pago >= dr("valor") Then
                        subvalor_pago = subvalor_pago - dr("valor")
                    Else
                        subvalor = dr("valor")
                        subvalor_total = dr("valor") - subvalor_pago
                        subvalor_pago = 0
                        ' subvalor_diferenca is the unpaid share as a percentage, not an amount. A
                        ' positive value sends GravarFinanceiroSeq into its scaled branch.
                        subvalor_diferenca = Math.Round(((subvalor_total * 100) / subvalor), 2)
                        'gravar novo iten aqui - subvalor_total ano,mes,parcela,cddivida + 1
                        If GravarFinanceiroInclusao(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida") + 1, subvalor_total, dr("vencimento"), Date.Now, Date.Now, 0) <> "" Then Return "Erro"
                        'atualiza o que pagou
                        If GravarFinanceiroSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), subvalor_diferenca) <> "" Then Return "Erro"
                        'soma o seq
                        subvalor_seq = SomaValorSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida") + 1)
                        'verifica se os valores dao certo
                        If subvalor_seq <> subvalor_total Then
                            'diferença
                            subdiferenca = subvalor_seq - subvalor_total
                            ' Rounding each scaled copy can leave the seq total off by cents. For
                            ' example, seq rows of 33.33, 33.33 and 33.34 at 50 percent copy as
                            ' 16.67 each, 50.01 in all, so 0.01 is taken from the largest copy.
                            AlterarFinanceiroSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida") + 1, subdiferenca)
                        End If
                    End If
                Else
                    ' With no payment left, the row is recreated at its full valor, and
                    ' porcentagem 0 copies its seq rows unscaled.
                    If GravarFinanceiroInclusao(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida") + 1, dr("valor"), dr("vencimento"), Date.Now, Date.Now, 0) <> "" Then Return "Erro"
                    If GravarFinanceiroSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), 0) <> "" Then Return "Erro"
                End If
            Next
            ' A failed insert or copy returns "Erro" at once. Rows already written for earlier
            ' entries remain, because no transaction spans the loop.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Changes only the largest seq row of the key, chosen by top(1) among those of the highest
    ''' valor, by subtracting diferenca. A negative diferenca raises that row. Errors are swallowed.
    ''' </summary>
    Public Sub AlterarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal diferenca As Decimal)
        Dim tributo As Object = DBNull.Value
        Try
            Dim cmd1 As New SqlClient.SqlCommand("Update top(1) tb_cadastro_financeiro_seq " & _
                                                "set valor = valor - @valor_atual " & _
                                                "where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and " & _
                                                "mes = @mes and parcela = @parcela and cddivida = @cddivida and " & _
                                                "cdsubdivida = @cdsubdivida and valor = (select max(valor) from tb_cadastro_financeiro_seq " & _
                                                "where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and " & _
                                                "mes = @mes and parcela = @parcela and cddivida = @cddivida and " & _
                                                "cdsubdivida = @cdsubdivida)", conn)
            cmd1.Parameters.Add("@valor_atual", SqlDbType.Decimal).Value = diferenca
            cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd1.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd1.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the sum of valor over the seq rows of one full key (ano, mes, parcela and codes). It
    ''' returns 0 when nothing matches, because SUM then yields NULL, and also on any error, so a
    ''' failure looks the same as an empty key.
    ''' </summary>
    Public Function SomaValorSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim wvalor As Decimal = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)
            ' An aggregate query returns exactly one row, so Rows(0) exists whenever a table came
            ' back.
            If ds.Tables.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(row(0)) Then
                    wvalor = row(0)
                Else
                    wvalor = 0
                End If
            Else
                wvalor = 0
            End If
            Return wvalor
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Copies every seq row of one key into the key with cdsubdivida + 1, keeping tributo and
    ''' vencimento. A positive porcentagem scales each copied valor to that percentage, rounded to
    ''' two places (80.00 at 25 gives 20.00); zero or a negative value copies the values unchanged.
    ''' Returns "" or an error text.
    ''' </summary>
    Public Function GravarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal porcentagem As Decimal)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim wsql As String = ""
        Try

            ' @porcentagem is bound only when this branch's SQL uses it, so the two If tests must
            ' stay in step.
            If porcentagem > 0 Then
                wsql = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) " & _
                         "select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida + 1,tributo,round(valor / 100 * @porcentagem,2),vencimento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Else
                wsql = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) " & _
                         "select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida + 1,tributo,valor,vencimento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            End If

            cmd.CommandText = wsql

            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If porcentagem > 0 Then
                cmd.Parameters.Add("@porcentagem", SqlDbType.Decimal).Value = porcentagem
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro Gravação FinanceiroSeq"
        End Try
    End Function
    ''' <summary>
    ''' Closes the unpaid financial rows of one parcelamento key by writing the cancel date into
    ''' both pagamento and data_cancelamento; rows already paid keep their data. The arguments
    ''' arrive as strings, which VB converts from the caller's numbers and date.
    ''' </summary>
    Public Function GravaCancelamentoFinan(ByVal sistema As Integer, ByVal cadastro As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal data_cancelamento As String)

        Dim cmdUpdate As New SqlClient.SqlCommand("", conn)
        Dim wsql As String = ""
        Try

            wsql = "update tb_cadastro_financeiro set pagamento = @data_cancelamento,data_cancelamento=@data_cancelamento where pagamento is null and " & _
                   "sistema = @sistema and seqsistema = @cadastro  and " & _
                    "cddivida = @coddivida and cdsubdivida = @codsubdivida"

            cmdUpdate.CommandText = wsql
            cmdUpdate.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' An empty cadastro, coddivida or codsubdivida leaves its parameter undeclared while
            ' the SQL still references it, so SQL Server rejects the command and "Erro" is
            ' returned.
            If cadastro <> "" Then
                cmdUpdate.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If coddivida <> "" Then
                cmdUpdate.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                cmdUpdate.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            ' An empty date writes NULL into both columns, which leaves the rows unpaid.
            If data_cancelamento = "" Then
                cmdUpdate.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmdUpdate.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmdUpdate.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Closes the open seq rows for sistema, seqsistema and the debt codes across every ano, mes
    ''' and parcela by setting pagamento and data_cancelamento to wdata. The key values are
    ''' concatenated into the SQL, and only the date is a parameter. Rows already paid are
    ''' untouched, so running it again changes nothing more.
    ''' </summary>
    Public Function CancelarSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal wdata As Date)

        Dim wsql As String = ""
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            With cmd
                .Connection = conn
                .CommandText = "update tb_cadastro_financeiro_seq set pagamento=@data,data_cancelamento=@data where sistema = " & sistema & _
                                " and seqsistema = " & seqsistema & _
                                " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida & " and pagamento is null"
                .Parameters.Add("@data", SqlDbType.Date).Value = wdata
                .ExecuteNonQuery()
            End With
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the paid principal of a parcelamento's financial rows. For each row with valor_pago
    ''' above zero it adds valor minus the parcelamento charges (correcao, multa, juros and
    ''' honorario, less desconto). Example: valor 120 with charges 15 + 3 + 2 + 0 - 0 adds 100. A
    ''' row with NULL in any of those columns adds nothing, because the arithmetic yields NULL and
    ''' SUM skips it.
    ''' </summary>
    Public Function SomaValorPago(ByVal sistema As Integer, ByVal cadastro As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim wvalor As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor-(correcao_parcelamento+multa_parcelamento+juros_parcelamento+honorario_parcelamento-desconto_parcelamento)) from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@cadastro and cddivida=@cddivida and cdsubdivida=@cdsubdivida and valor_pago > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)
            For Each dr As DataRow In ds.Tables(0).Rows
                ' The single aggregate value is read through its text form. When no row matches,
                ' the NULL becomes an empty string, the conversion to Decimal throws, and the
                ' catch returns 0.
                wvalor = dr(0).ToString
            Next
            Return wvalor
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
