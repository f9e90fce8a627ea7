Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Data.SqlClient
''' <summary>
''' Every method works on the shared conn and on the default FrmParcelamentoEstornoMassa instance.
''' Grid rows loaded by AlimentaGrid carry the keys that Estornar later passes to CancelarSeq,
''' GravaCancelamentoFinan, VoltarDebitosOrigem and atualizaParcelamento, in that order. Most
''' database helpers report success as an empty string and failure as a short text, so callers test
''' for "" rather than catching exceptions.
''' </summary>
Public Class dbParcelamentoEstornoMassa
    ''' <summary>
    ''' Empties only the filter boxes; the grid, its rows and their selection flags stay as they
    ''' are.
    ''' </summary>
    Sub Limpar()
        FrmParcelamentoEstornoMassa.TxtDataInicial.Text = ""
        FrmParcelamentoEstornoMassa.TxtDataFinal.Text = ""
        FrmParcelamentoEstornoMassa.TxtParcelamentoIni.Text = ""
        FrmParcelamentoEstornoMassa.TxtParcelamentoFin.Text = ""
        FrmParcelamentoEstornoMassa.TxtContribuinte.Text = ""
        FrmParcelamentoEstornoMassa.TxtDescricaoContribuinte.Text = ""
    End Sub
    ''' <summary>
    ''' Sets the "selecao" flag of every loaded row to opcao; the grid shows the change at once
    ''' because it is bound to this same DataSet.
    ''' </summary>
    Sub marcartodos(opcao As Boolean)
        Dim dados As New DataSet
        ' The bound DataSource must be the DataSet assigned by AlimentaGrid; any other source
        ' makes this assignment or Tables(0) throw, and this Sub has no handler.
        dados = FrmParcelamentoEstornoMassa.GridContribuinte.DataSource
        For Each row As DataRow In dados.Tables(0).Rows
            If opcao = True Then
                row.Item("selecao") = True
            Else
                row.Item("selecao") = False
            End If
        Next
        dados = Nothing

    End Sub
    ''' <summary>
    ''' Counts the rows whose "selecao" flag is True, for example 3 ticked out of 10 loaded gives 3.
    ''' The count comes back as Object because no return type is declared.
    ''' </summary>
    Function ContarSelecao()
        Dim dados As New DataSet
        Dim cont As Integer = 0
        dados = FrmParcelamentoEstornoMassa.GridContribuinte.DataSource
        For Each Row1 As DataRow In dados.Tables(0).Rows
            If Row1.Item("selecao") = True Then
                cont = cont + 1
            End If
        Next
        dados = Nothing
        Return cont
    End Function
    ''' <summary>
    ''' Builds one parameterised SELECT from the filters that are non-empty, fills a new DataSet on
    ''' conn and binds it to grid, then sets captions, widths and editability on grid1 by column
    ''' position.
    ''' </summary>
    Sub AlimentaGrid(grid As DevExpress.XtraGrid.GridControl,
                     grid1 As DevExpress.XtraGrid.Views.Grid.GridView,
                     datainicial As String,
                     datafinal As String,
                     cadastro_ini As String,
                     cadastro_fin As String,
                     contribuinte As String,
                     atraso As String,
                     sistema As String
                     )
        Try
            Dim dados As New DataSet
            ' Every row starts with selecao = 1, so a fresh load has all agreements selected.
            ' Qtd_Paga counts the agreement's installments that have a payment date, and
            ' Qtd_Atraso counts the unpaid ones whose vencimento is before today; for
            ' cddivida_parc 99, installments stored under sistema 0 are counted too. Rows with
            ' data_exclusao set, as atualizaParcelamento leaves them, are excluded.
            Dim sql As String = "SELECT convert(bit,1) as selecao,tb_parcelamento.id, tb_parcelamento.data, tb_parcelamento.hora, tb_parcelamento.data_parcelamento, tb_parcelamento.vencimento, tb_parcelamento.qtd_parcela,(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and not finan.pagamento is null) as Qtd_Paga,(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and finan.pagamento is null and finan.vencimento < getdate()) as Qtd_Atraso, tb_parcelamento.contribuinte, tb_contribuinte.nome, tb_parcelamento.sistema, tb_parcelamento.cadastro, tb_parcelamento.valor, tb_parcelamento.correcao, tb_parcelamento.multa, tb_parcelamento.juros, tb_parcelamento.valor_corrigido, tb_parcelamento.cddivida_parc, tb_parcelamento.cdsubdivida_parc, tb_parcelamento.usuario FROM tb_parcelamento inner join tb_contribuinte on tb_parcelamento.contribuinte = tb_contribuinte.codigo where not tb_parcelamento.id is null and tb_parcelamento.data_exclusao is null"
            If datainicial <> "" Then
                ' Added only when datainicial is filled, yet it also binds @data_fin, so datafinal
                ' must be filled whenever datainicial is.
                sql = sql + " and tb_parcelamento.data_parcelamento BETWEEN @data_ini and @data_fin"
            End If
            If contribuinte <> "" Then
                sql += " and tb_parcelamento.contribuinte = @contribuinte"
            End If
            If cadastro_ini <> "" Then
                sql += " and tb_parcelamento.id >= @cadastro_ini"
            End If
            If cadastro_fin <> "" Then
                sql += " and tb_parcelamento.id <= @cadastro_fin"
            End If
            If atraso <> "" Then
                ' Repeats the Qtd_Atraso subquery in the WHERE, so atraso = 2 keeps only
                ' agreements with two or more unpaid installments past their vencimento.
                sql += " and (select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and finan.pagamento is null and finan.vencimento < getdate()) >= @atraso"
            End If
            If sistema <> "" Then
                sql += " and tb_parcelamento.sistema = @sistema"
            End If
            ' Ordering by id keeps the list in agreement-number order, matching the id range
            ' filters above.
            sql += " order by tb_parcelamento.id"
            Dim tdbmapas As New SqlCommand(sql, conn)
            If datainicial <> "" Then
                ' Rearranges dd/MM/yyyy text into yyyy-MM-dd by character position, so both boxes
                ' must hold exactly that layout; any other layout gives a wrong string or a
                ' conversion error at Fill.
                tdbmapas.Parameters.AddWithValue("@data_ini", Mid(datainicial, 7, 4) + "-" + Mid(datainicial, 4, 2) + "-" + Mid(datainicial, 1, 2))
                tdbmapas.Parameters.AddWithValue("@data_fin", Mid(datafinal, 7, 4) + "-" + Mid(datafinal, 4, 2) + "-" + Mid(datafinal, 1, 2))
            End If
            If contribuinte <> "" Then
                tdbmapas.Parameters.AddWithValue("@contribuinte", contribuinte)
            End If
            If cadastro_ini <> "" Then
                tdbmapas.Parameters.AddWithValue("@cadastro_ini", cadastro_ini)
            End If
            If cadastro_fin <> "" Then
                tdbmapas.Parameters.AddWithValue("@cadastro_fin", cadastro_fin)
            End If
            If atraso <> "" Then
                tdbmapas.Parameters.AddWithValue("@atraso", atraso)
            End If
            If sistema <> "" Then
                tdbmapas.Parameters.AddWithValue("@sistema", sistema)
            End If
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim MyReader3 As New SqlDataAdapter(tdbmapas)
                ' Turns off constraint checking on the DataSet before Fill; nothing here relies on
                ' keys in the result.
                dados.EnforceConstraints = False
                MyReader3.Fill(dados)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' After a failure the message is shown and execution goes on to the binding below;
                ' with no table filled, Tables(0) throws and the outer empty Catch ends the Sub
                ' silently.
                MsgBox(ex.Message)
            Finally
                ' Closes conn in every case, so each later helper must reopen it, as they all do
                ' when State is Closed.
                conn.Close()
                tdbmapas.Dispose()
            End Try
            grid.DataSource = dados
            ' DataMember is the name the adapter gave the filled table, "Table" by default.
            grid.DataMember = dados.Tables(0).ToString
            grid1.ClearColumnsFilter()
            ' Full-row focus and clearing the find text on close are view settings only;
            ' ColumnAutoWidth False makes the widths below fixed sizes rather than proportions.
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False
            ' Column positions follow the SELECT list: 0 is selecao, 1 is id, and so on up to 20,
            ' which is usuario. Reordering or adding fields in the query shifts every caption
            ' below. Only column 0 is editable, so staff can tick rows but change nothing else.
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

        End Try
    End Sub
    ''' <summary>
    ''' Returns the nome of contribuinte codigo, or "" when the name is null, no row matches
    ''' (Rows(0) throws and is caught) or the query fails. SqlDataAdapter.Fill opens and closes conn
    ''' itself when it is closed.
    ''' </summary>
    Function BuscaNomeContribuinte(codigo As Integer)
        Try
            Dim nome As String = ""
            Dim dados As New DataSet
            Dim da1 As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            da1.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
            da1.Fill(dados)
            Dim row As DataRow = dados.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("nome")) Then
                nome = row.Item("nome").ToString
            End If
            Return nome
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' For each ticked row, runs the reversal chain, where each step runs only if the previous one
    ''' returned "". A failure shows a message with the agreement id and leaves the row ticked,
    ''' while success clears selecao so a second run skips it. Returns "" after the loop, or "Erro"
    ''' if something outside the helpers throws.
    ''' </summary>
    Function Estornar()
        Try
            Dim wValorPagoParc As Decimal = 0.00
            Dim dr As Object
            Dim dados As New DataSet
            dados = FrmParcelamentoEstornoMassa.GridContribuinte.DataSource
            For Each row As DataRow In dados.Tables(0).Rows
                If row.Item("selecao") = True Then
                    ' Values come from the bound row; a DBNull in any of these fields throws and
                    ' ends the whole loop through the outer Catch.
                    Dim contribuinte As Integer = row.Item("contribuinte")
                    Dim sistema As Integer = row.Item("sistema")
                    Dim cadastro As Double = row.Item("cadastro")
                    Dim cddivida_parc As Integer = row.Item("cddivida_parc")
                    Dim cdsubdivida_parc As Integer = row.Item("cdsubdivida_parc")
                    Dim data_parcelamento As Date = row.Item("data_parcelamento")
                    Dim id As Object = row.Item("id")
                    ' Taken first, from the agreement's installments with valor_pago above zero.
                    ' The cancellation steps below only stamp pagamento and data_cancelamento, so
                    ' this sum is the amount VoltarDebitosOrigem later deducts from the original
                    ' debts.
                    wValorPagoParc = SomaValorPago(sistema, cadastro, cddivida_parc, cdsubdivida_parc)

                    ' Cancels the open breakdown rows in tb_cadastro_financeiro_seq under the
                    ' agreement's own debt codes. Its Date.Now and the one passed to
                    ' GravaCancelamentoFinan are read separately.
                    dr = CancelarSeq(sistema, cadastro, cddivida_parc, cdsubdivida_parc, Date.Now)

                    If dr = "" Then
                        'cancelando o financeiro OPÇÂO 1
                        dr = GravaCancelamentoFinan(sistema, cadastro, cddivida_parc, cdsubdivida_parc, Date.Now)

                        'cancelando as parcelas e voltando seus valores para como eram antes do parcelamento
                        If dr = "" Then
                            'FUNÇÂO QUE VOLTA O ORIGEM COMO ERA ANTES DO PARCELAMENTO   disparado o cancelamento de uma única vez
                            dr = VoltarDebitosOrigem(sistema, cadastro, cddivida_parc, cdsubdivida_parc, data_parcelamento, wValorPagoParc)
                            ' Only after the original debts are rebuilt is the agreement stamped
                            ' with data_exclusao, which drops it from AlimentaGrid's next load.
                            ' Each step writes on its own, so a failure at this point leaves the
                            ' earlier cancellations in place.
                            If dr = "" Then
                                'da baixa do cadastro do parcelamento
                                dr = atualizaParcelamento(id, Now.Date)
                                If dr <> "" Then
                                    MsgBox("Problemas na baixa do parcelamento, entre em contato com o suporte técnico! ID Parcelamento: " & id)
                                End If
                            Else
                                MsgBox("Problemas na geração da origem do débito, entre em contato com o suporte técnico! ID Parcelamento: " & id)
                            End If
                        Else
                            MsgBox("Problemas no cancelamento do Financeiro, entre em contato com o suporte técnico! ID Parcelamento: " & id)
                        End If
                    Else
                        MsgBox("Problemas no cancelamento do FinanceiroDet, entre em contato com o suporte técnico! ID Parcelamento: " & id)
                    End If


                    ' dr still holds the last step's result, including atualizaParcelamento's, so
                    ' the row stays ticked if any step failed.
                    If dr = "" Then
                        row.Item("selecao") = False
                    End If
                    ' Reset so the next ticked row starts with no error carried over from this
                    ' one.
                    dr = ""
                End If
            Next
            dados = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Marks the agreement as reversed by setting data_exclusao, usuario_exclusao from WkCodUsuario
    ''' and estorno = 'Sim'. Returns "" on success or "Erro" otherwise; when ExecuteNonQuery throws,
    ''' Close is skipped and conn stays open for the next helper.
    ''' </summary>
    Function atualizaParcelamento(id As Integer, data_exclusao As Date)
        Dim cmd3 As New SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd3.Connection = conn
            cmd3.CommandText = "update tb_parcelamento set data_exclusao = @data_exclusao,usuario_exclusao = @usuario_exclusao,estorno = 'Sim' where id = " + CType(id, String)
            cmd3.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            cmd3.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            cmd3.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Inserts one installment into tb_cadastro_financeiro with status 'ORI'. VoltarDebitosOrigem
    ''' passes cdsubdivida + 1 and nossonumero 0, so each rebuilt debt sits beside its original row
    ''' under the next sub-code.
    ''' </summary>
    Function GravarFinanceiroInclusao(contribuinte As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date, data_inclusao_divida As Date, data_inscricao_divida As String, nossonumero As Integer)
        Dim cmd3 As New SqlClient.SqlCommand("", conn)
        Dim id As Integer = 0
        Try
            cmd3.CommandText = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inclusao_divida,data_inscricao_divida,nossonumero,status) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@data_inclusao_divida,@data_inscricao_divida,@nossonumero,'ORI')"
            cmd3.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd3.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd3.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd3.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd3.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd3.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd3.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd3.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd3.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd3.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd3.Parameters.Add("@data_inclusao_divida", SqlDbType.Date).Value = data_inclusao_divida
            ' An empty data_inscricao_divida stores NULL; any other text must convert to a date,
            ' or the insert fails and "Erro" is returned.
            If data_inscricao_divida = "" Then
                cmd3.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd3.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            End If
            cmd3.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd3.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the debts that were folded into the agreement, read from tb_cadastro_financeiro by
    ''' cddivida_parc, cdsubdivida_parc and data_parcelamento in ano, mes, parcela order. valor_pago
    ''' is consumed from the earliest rows forward: fully covered rows get nothing, the row where
    ''' the amount runs out is recreated at its remaining value, and later rows are recreated whole,
    ''' each with its seq breakdown copied to cdsubdivida + 1.
    ''' </summary>
    Function VoltarDebitosOrigem(sistema As Integer, cadastro As Double, cddivida_parc As Integer, cdsubdivida_parc As Integer, data_parcelamento As Date, valor_pago As Decimal)
        Try
            ' Holds the paid amount not yet absorbed by earlier rows; it only ever decreases.
            Dim diferenca As Decimal = valor_pago 'diferença entre o valor original e o pagamento parcial
            Dim valor_seq As Decimal = 0
            Dim valor_corrigido As Decimal = 0
            Dim valor_original As Decimal = 0
            Dim porcentagem_pago As Decimal = 0
            Dim diferenca_seq As Decimal = 0

            Dim dados As New DataSet
            Dim da1 As New SqlDataAdapter("SELECT * from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@cadastro and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento order by ano,mes,parcela,cddivida,cdsubdivida", conn)
            da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da1.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            da1.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            da1.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            da1.Fill(dados)
            For Each row1 As DataRow In dados.Tables(0).Rows
                If diferenca > 0 Then
                    ' Example with valor_pago 150 and rows of 100, 80 and 50: the 100 row is fully
                    ' covered, leaving 50, and nothing is written for it. Once the amount reaches
                    ' zero, as for the final 50 row, the Else branch copies the row and its
                    ' breakdown unchanged.
                    If diferenca >= row1.Item("valor") Then
                        diferenca = diferenca - row1.Item("valor")
                    Else
                        valor_corrigido = row1.Item("valor")
                        ' Continuing the example, the 80 row becomes 80 - 50 = 30, and
                        ' porcentagem_pago = round(30 * 100 / 80, 2) = 37.5, the share still owed,
                        ' which scales the breakdown.
                        valor_original = row1.Item("valor") - diferenca
                        diferenca = 0
                        porcentagem_pago = Math.Round((valor_original * 100) / valor_corrigido, 2)
                        ' A failed insert stops the loop and makes the result "Erro".
                        If Me.GravarFinanceiroInclusao(row1.Item("contribuinte"), row1.Item("sistema"), row1.Item("seqsistema"), row1.Item("ano"), row1.Item("mes"), row1.Item("parcela"), row1.Item("cddivida"), row1.Item("cdsubdivida") + 1, valor_original, row1.Item("vencimento"), Date.Now, Date.Now, 0) <> "" Then Return "Erro"
                        'desta forma primeiro preciso gerar os fihos para depois fazer uma query para saber o valor total dos filhos deste débito que está sendo analisado, o subtraindo pelo valor original do pai
                        If Me.GravarFinanceiroSeq(row1.Item("sistema"), row1.Item("seqsistema"), row1.Item("ano"), row1.Item("mes"), row1.Item("parcela"), row1.Item("cddivida"), row1.Item("cdsubdivida"), porcentagem_pago) <> "" Then Return "Erro"
                        ' Sums the scaled child breakdown just written under cdsubdivida + 1;
                        ' because each row is rounded separately, the sum can differ from
                        ' valor_original.
                        valor_seq = Me.SomaValorSeq(row1.Item("sistema"), row1.Item("seqsistema"), row1.Item("ano"), row1.Item("mes"), row1.Item("parcela"), row1.Item("cddivida"), row1.Item("cdsubdivida") + 1)

                        'calculado se ha diferença de valores, como por exemplo pode ocorrer algum caso de ter que fazer correção de moeda para cada Sistema de um cadastro,
                        ' sendo assim a diferença vai em apenas um sistema e somente naquele não bate o valor
                        If valor_seq <> valor_original Then
                            ' Example: a 30 row with 20 paid gives valor_original 10 and 33.33
                            ' percent. Three breakdown rows of 10 each become 3.33, summing to
                            ' 9.99, so diferenca_seq = -0.01, and AlterarFinanceiroSeq subtracts
                            ' -0.01, which adds a cent.
                            diferenca_seq = valor_seq - valor_original
                            Me.AlterarFinanceiroSeq(row1.Item("sistema"), row1.Item("seqsistema"), row1.Item("ano"), row1.Item("mes"), row1.Item("parcela"), row1.Item("cddivida"), row1.Item("cdsubdivida") + 1, diferenca_seq)
                        End If


                    End If
                Else
                    'gerando o restante do débito que não foi pago com seus filhos
                    If Me.GravarFinanceiroInclusao(row1.Item("contribuinte"), row1.Item("sistema"), row1.Item("seqsistema"), row1.Item("ano"), row1.Item("mes"), row1.Item("parcela"), row1.Item("cddivida"), row1.Item("cdsubdivida") + 1, row1.Item("valor"), row1.Item("vencimento"), Date.Now, Date.Now, 0) <> "" Then Return "Erro"
                    'copiando no financeiro_seq registro para registro sem alterar nada, desta forma já que se trata de débito não parcelado
                    If Me.GravarFinanceiroSeq(row1.Item("sistema"), row1.Item("seqsistema"), row1.Item("ano"), row1.Item("mes"), row1.Item("parcela"), row1.Item("cddivida"), row1.Item("cdsubdivida"), 0) <> "" Then Return "Erro"
                End If
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Subtracts diferenca from valor through an update limited by top(1) to a matching seq row of
    ''' the highest valor, so a positive diferenca lowers the value and a negative one raises it.
    ''' Any exception is swallowed, so the caller gets no sign of whether a row changed.
    ''' </summary>
    Sub AlterarFinanceiroSeq(sistema As Integer, seqsistema As Integer, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, diferenca As Decimal)
        Dim tributo As Object = DBNull.Value
        Try
            Dim cmd As New SqlClient.SqlCommand("Update top(1) tb_cadastro_financeiro_seq set valor = valor - @valor_atual where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and valor = (select max(valor) from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida)", conn)
            cmd.Parameters.Add("@valor_atual", SqlDbType.Decimal).Value = diferenca
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the SUM of valor for one debt's seq rows. A NULL sum (no rows) or any error gives 0,
    ''' so the caller cannot tell an empty breakdown from a failure.
    ''' </summary>
    Function SomaValorSeq(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        Dim soma As Decimal = 0
        Try
            Dim dr As New DataSet
            Dim da1 As New SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da1.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da1.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da1.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da1.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da1.Fill(dr)
            ' SUM without GROUP BY always yields exactly one row, so Rows(0) exists whenever the
            ' table does.
            If dr.Tables.Count > 0 Then
                Dim row1 As DataRow = dr.Tables(0).Rows(0)
                If Not IsDBNull(row1.Item(0)) Then
                    soma = row1.Item(0)
                Else
                    soma = 0
                End If
            Else
                soma = 0
            End If
            Return soma
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Copies every seq row of the given debt to cdsubdivida + 1 in one INSERT ... SELECT. A
    ''' positive porcentagem scales each copied valor as round(valor / 100 * porcentagem, 2), for
    ''' example 50.00 at 37.5 becomes 18.75; zero or below copies the values unchanged.
    ''' </summary>
    Function GravarFinanceiroSeq(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, porcentagem As Decimal)
        Dim cmd3 As New SqlClient.SqlCommand("", conn)
        Dim sql As String = ""
        Try
            If porcentagem > 0 Then
                sql = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida + 1,tributo,round(valor / 100 * @porcentagem,2),vencimento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Else
                sql = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida + 1,tributo,valor,vencimento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            End If
            cmd3.CommandText = sql
            cmd3.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd3.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd3.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd3.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd3.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd3.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd3.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' @porcentagem is added only for the scaling statement, the only one that references
            ' it.
            If porcentagem > 0 Then
                cmd3.Parameters.Add("@porcentagem", SqlDbType.Decimal).Value = porcentagem
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd3.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro Gravação FinanceiroSeq"
        End Try
    End Function
    ''' <summary>
    ''' Stamps pagamento and data_cancelamento with the cancellation date on the agreement's
    ''' still-unpaid installments in tb_cadastro_financeiro; installments already paid keep their
    ''' own dates. The arguments arrive as String, so Estornar's numbers and Date.Now are converted
    ''' implicitly.
    ''' </summary>
    Function GravaCancelamentoFinan(sistema As Integer, cadastro As String, coddivida As String, codsubdivida As String, data_cancelamento As String)
        Dim cmd3 As New SqlClient.SqlCommand("", conn)
        Dim updates As String = ""
        Try
            updates = "update tb_cadastro_financeiro set pagamento = @data_cancelamento,data_cancelamento=@data_cancelamento where pagamento is null and sistema = @sistema and seqsistema = @cadastro  and cddivida = @coddivida and cdsubdivida = @codsubdivida"
            cmd3.CommandText = updates
            cmd3.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' An empty cadastro, coddivida or codsubdivida leaves its parameter unadded while the
            ' SQL still names it, so execution fails and "Erro" comes back.
            If cadastro <> "" Then
                cmd3.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If coddivida <> "" Then
                cmd3.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                cmd3.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            ' An empty data_cancelamento binds NULL, and the matched rows then keep pagamento
            ' null.
            If data_cancelamento = "" Then
                cmd3.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd3.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd3.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    Function CancelarSeq(sistema As Integer, seqsistema As Double, cddivida As Integer, cdsubdivida As Integer, wdata As Date)
        Dim st As String = ""
        Dim cmd3 As New SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd3.Connection = conn
            cmd3.CommandText = "update tb_cadastro_financeiro_seq set pagamento=@data,data_cancelamento=@data where sistema = " + CType(sistema, String) + " and seqsistema = " + CType(seqsistema, String) + " and cddivida = " + CType(cddivida, String) + " and cdsubdivida = " + CType(cdsubdivida, String) + " and pagamento is null"
            cmd3.Parameters.Add("@data", SqlDbType.Date).Value = wdata
            cmd3.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Adds up, over installments with valor_pago above zero, valor minus the agreement charges
    ''' (correcao, multa, juros and honorario, less desconto). For example, valor 120 with 10, 5 and
    ''' 5 of charges counts as 100. This principal already paid is what VoltarDebitosOrigem takes
    ''' off the original debts.
    ''' </summary>
    Function SomaValorPago(sistema As Integer, cadastro As Double, cddivida As Integer, cdsubdivida As Integer)
        Dim soma As Decimal = 0
        Try
            Dim dados As New DataSet
            Dim da1 As New SqlDataAdapter("Select sum(valor-(correcao_parcelamento+multa_parcelamento+juros_parcelamento+honorario_parcelamento-desconto_parcelamento)) from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@cadastro and cddivida=@cddivida and cdsubdivida=@cdsubdivida and valor_pago > 0", conn)
            da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da1.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da1.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da1.Fill(dados)
            For Each row As DataRow In dados.Tables(0).Rows
                ' The aggregate returns one row. A NULL sum gives an empty string whose conversion
                ' to Decimal throws, so an agreement with no paid installments ends in the Catch
                ' and returns 0.
                soma = row.Item(0).ToString
            Next
            Return soma
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
