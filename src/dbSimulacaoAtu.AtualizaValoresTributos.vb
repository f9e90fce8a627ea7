Imports RestSharp
Imports System.Data.SqlClient

Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Records a single-property agreement in a fixed order: recompute each selected grid row,
    ''' fetch the new debt codes, write the instalments, mark the original debts, then insert the
    ''' header and its detail rows. It returns the new header number as text, or "Erro" if anything
    ''' throws. All row data comes from FrmSimulacaoAtu.GridItens, so the rows must still be ticked
    ''' in "seleciona" when this runs.
    ''' </summary>
    Public Function AtualizaValoresTributos(ByVal DtParcelamento As Date,
                                            ByVal Vencimento As Date,
                                            ByVal QtdParcela As Integer,
                                            ByVal contribuinte As Integer,
                                            ByVal ValorTotal As Decimal,
                                            ByVal desconto As Decimal,
                                            ByVal valor_desconto As Decimal,
                                            ByVal correcao_original As Decimal,
                                            ByVal multa_original As Decimal,
                                            ByVal juros_original As Decimal,
                                            ByVal vencimento_unico As Boolean)

        Dim Wcddivida As Integer = 0
        Dim Wcdsubdivida As Integer = 0
        Dim consulta As String
        Dim wsistema As Integer = 0
        ' Holds a property number, which is sent to the database as BigInt elsewhere in this
        ' class.
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida_item As Integer = 0
        Dim wcdsubdivida_item As Integer = 0
        Dim wvalor As Decimal = 0.0
        Dim wcorrigido As Decimal = 0.0
        Dim wcorrecao As Decimal = 0.0
        Dim wmulta As Decimal = 0.0
        Dim wjuros As Decimal = 0.0
        Dim wdesconto As Decimal = 0.0
        Dim whonorario As Decimal = 0.0
        Dim wtotal_grid_base As Decimal = 0.0
        Dim wtotal_grid_multa As Decimal = 0.0
        Dim wtotal_grid_correcao As Decimal = 0.0

        ' conn_temp is opened before CriarTempTributos and stays open through the helper calls,
        ' until just after AtualizaRegistrosFinanSeq.
        conn_temp.Open()

        CriarTempTributos()

        Try

            ' Only rows whose "seleciona" cell is True are used. Each cell is converted implicitly
            ' to the local's type, so a DBNull cell would raise and end in the Catch.
            For Each LinhaGrid As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If LinhaGrid.Cells.Item("seleciona").Value = True Then

                    ' These locals are overwritten by every selected row. After the loop, wsistema
                    ' and wcadastro hold the last selected row's values, or 0 if no row was
                    ' ticked.
                    wsistema = LinhaGrid.Cells.Item("sistema").Value
                    wcadastro = LinhaGrid.Cells.Item("cadastro").Value
                    wano = LinhaGrid.Cells.Item("ano").Value
                    wmes = LinhaGrid.Cells.Item("mes").Value
                    wparcela = LinhaGrid.Cells.Item("parcela").Value
                    wcddivida_item = LinhaGrid.Cells.Item("cddivida").Value
                    wcdsubdivida_item = LinhaGrid.Cells.Item("cdsubdivida").Value
                    wvalor = LinhaGrid.Cells.Item("valor").Value
                    wcorrigido = LinhaGrid.Cells.Item("corrigido").Value
                    wcorrecao = LinhaGrid.Cells.Item("correcao").Value
                    wmulta = LinhaGrid.Cells.Item("multa").Value
                    wjuros = LinhaGrid.Cells.Item("juros").Value
                    wdesconto = LinhaGrid.Cells.Item("desconto").Value
                    whonorario = LinhaGrid.Cells.Item("honorario").Value

                    ' Called once per selected row with that row's amounts. The three
                    ' wtotal_grid_* arguments are still 0 here, since nothing in this method
                    ' changes them.
                    consulta = AtualizaValoresSeq(wsistema, wcadastro, wano, wmes, wparcela, wcddivida_item, wcdsubdivida_item, wvalor, wcorrigido, wdesconto, wjuros, wmulta, wcorrecao, 0, whonorario, wtotal_grid_base, wtotal_grid_multa, wtotal_grid_correcao)
                    If consulta <> "" Then
                        conn_temp.Close()
                        Return "Erro"
                    End If

                End If
            Next

            ' The new debt code is fetched only after every row has been recomputed.
            Wcddivida = BuscaCdDivida()
            ' The sub-code is keyed on the last selected row's system and property. For example,
            ' if the last ticked row has sistema 1 and cadastro 5050, the call is
            ' BuscaCdSubDivida(1, 5050, Wcddivida).
            Wcdsubdivida = BuscaCdSubDivida(wsistema, wcadastro, Wcddivida)
            ' Both codes are shown on the form, so the screen reflects the codes the instalments
            ' are written under.
            FrmSimulacaoAtu.TxtWcddivida.Text = Wcddivida
            FrmSimulacaoAtu.TxtWcdsubdivida.Text = Wcdsubdivida

            ' Creates the instalment sequence for QtdParcela instalments from Vencimento.
            ' vencimento_unico is passed through to it.
            consulta = GravaParcelamentoSeq(wsistema, wcadastro, Vencimento, Wcddivida, Wcdsubdivida, QtdParcela, vencimento_unico)

            ' If the form's property box is empty, it is filled with the property number of the
            ' last selected row.
            If FrmSimulacaoAtu.TxtCadastro.Text = "" Then
                FrmSimulacaoAtu.TxtCadastro.Text = wcadastro
            End If

            'GRAVA OS VALORES DA PARCELA Q VIRACDODIVIDA = 2
            If FrmSimulacaoAtu.ChCorrente.Checked = Nothing Then
                ' Runs when ChCorrente is unchecked: a Boolean compared with Nothing compares with
                ' False. In that case the agreement date is passed.
                GravaFinan(contribuinte, wsistema, wcadastro, Wcddivida, Wcdsubdivida, ValorTotal, DtParcelamento)
            Else
                ' Runs when ChCorrente is ticked. An empty string is passed in place of the date.
                GravaFinan(contribuinte, wsistema, wcadastro, Wcddivida, Wcdsubdivida, ValorTotal, "")
            End If
            'Atualiza Registros Financeiro
            AtualizaRegistrosFinan(DtParcelamento, Wcddivida, Wcdsubdivida, 0)

            ' Runs after AtualizaRegistrosFinan, which receives 0 as the agreement number. The
            ' tb_parcelamento header is only inserted further down, so in this flow the original
            ' debts get nrparcelamento 0.
            AtualizaRegistrosFinanSeq(DtParcelamento)

            ' conn_temp is closed here. Everything after this point uses conn.
            conn_temp.Close()

            ' A zero discount amount falls back to the form's discount box. The text is converted
            ' with the current culture: with a comma decimal separator, "12,50" becomes 12.5, and
            ' "0,00" is skipped.
            If valor_desconto = 0 And Not FrmSimulacaoAtu.TxtVlDesc.Text = "0,00" Then
                valor_desconto = FrmSimulacaoAtu.TxtVlDesc.Text
            End If

            ' The header takes its totals straight from the form's text boxes, converted to
            ' Decimal, rather than from the grid rows. It is stored under the last selected row's
            ' system and property.
            consulta = GravaTbParcelamento(DtParcelamento, Vencimento, QtdParcela, contribuinte, wsistema, wcadastro, FrmSimulacaoAtu.TxtValor.Text, FrmSimulacaoAtu.TxtCorrecao.Text, FrmSimulacaoAtu.TxtMulta.Text, FrmSimulacaoAtu.TxtJuros.Text, FrmSimulacaoAtu.TxtValorCorrigido.Text, Wcddivida, Wcdsubdivida, desconto, valor_desconto, correcao_original, multa_original, juros_original, FrmSimulacaoAtu.TxtHonorario.Text)

            ' A numeric result such as "345" is the new header id. Any other result skips the
            ' detail rows and is returned as it is.
            If IsNumeric(consulta) Then

                ' The agreement number is shown on the form.
                FrmSimulacaoAtu.TxtNrParcelamento.Text = consulta

                ' The id string is converted to Integer. It becomes the first column of every
                ' detail row.
                GravaParcelamentoDet(consulta)

            End If

            ' Returns the header number on success, or whatever non-numeric text
            ' GravaTbParcelamento produced.
            Return consulta

        Catch ex As Exception
            ' Any exception is shown to the user and turned into the "Erro" return value.
            conn_temp.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Multi-property variant. The header is written under system 100 with property 0, and its own
    ''' id then becomes the property number. Because of that, the header must be inserted before the
    ''' instalments and financial records, which the single-property flow writes first.
    ''' </summary>
    Public Function AtualizaValoresTributosVarios(ByVal DtParcelamento As Date,
                                                  ByVal Vencimento As Date,
                                                  ByVal QtdParcela As Integer,
                                                  ByVal contribuinte As Integer,
                                                  ByVal ValorTotal As Decimal,
                                                  ByVal desconto As Decimal,
                                                  ByVal valor_desconto As Decimal,
                                                  ByVal correcao_original As Decimal,
                                                  ByVal multa_original As Decimal,
                                                  ByVal juros_original As Decimal,
                                                  ByVal vencimento_unico As Boolean)
        ' Holds the header id returned by GravaTbParcelamento. From there on it serves as both
        ' agreement number and property number.
        Dim AtualizaParcelseq As String = ""
        Dim Wcddivida As Integer = 0
        Dim Wcdsubdivida As Integer = 0
        Dim consulta As String
        Dim wsistema As Integer = 0
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida_item As Integer = 0
        Dim wcdsubdivida_item As Integer = 0
        Dim wvalor As Decimal = 0.0
        Dim wcorrigido As Decimal = 0.0
        Dim wcorrecao As Decimal = 0.0
        Dim wmulta As Decimal = 0.0
        Dim wjuros As Decimal = 0.0
        Dim wdesconto As Decimal = 0.0
        Dim whonorario As Decimal = 0.0
        Dim wtotal_grid_base As Decimal = 0.0
        Dim wtotal_grid_multa As Decimal = 0.0
        Dim wtotal_grid_correcao As Decimal = 0.0

        ' Opened before the Try, as in the single-property flow, and closed just after
        ' AtualizaRegistrosFinanSeq.
        conn_temp.Open()

        CriarTempTributos()

        Try

            ' Same per-row recomputation as AtualizaValoresTributos. Only ticked rows are used.
            For Each LinhaGrid As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If LinhaGrid.Cells.Item("seleciona").Value = True Then

                    wsistema = LinhaGrid.Cells.Item("sistema").Value
                    wcadastro = LinhaGrid.Cells.Item("cadastro").Value
                    wano = LinhaGrid.Cells.Item("ano").Value
                    wmes = LinhaGrid.Cells.Item("mes").Value
                    wparcela = LinhaGrid.Cells.Item("parcela").Value
                    wcddivida_item = LinhaGrid.Cells.Item("cddivida").Value
                    wcdsubdivida_item = LinhaGrid.Cells.Item("cdsubdivida").Value

                    wvalor = LinhaGrid.Cells.Item("valor").Value
                    wcorrigido = LinhaGrid.Cells.Item("corrigido").Value
                    wcorrecao = LinhaGrid.Cells.Item("correcao").Value
                    wmulta = LinhaGrid.Cells.Item("multa").Value
                    wjuros = LinhaGrid.Cells.Item("juros").Value
                    wdesconto = LinhaGrid.Cells.Item("desconto").Value
                    whonorario = LinhaGrid.Cells.Item("honorario").Value

                    ' One call per selected row. Each call gets its own system and property,
                    ' because these rows may belong to different properties.
                    consulta = AtualizaValoresSeq(wsistema, wcadastro, wano, wmes, wparcela, wcddivida_item, wcdsubdivida_item, wvalor, wcorrigido, wdesconto, wjuros, wmulta, wcorrecao, 0, whonorario, wtotal_grid_base, wtotal_grid_multa, wtotal_grid_correcao)
                    If consulta <> "" Then
                        conn_temp.Close()
                        Return "Erro"
                    End If

                End If
            Next

            ' The debt code is fetched once for the whole agreement, after all rows are
            ' recomputed.
            Wcddivida = BuscaCdDivida()

            ' The sub-code is keyed on system 100 and the taxpayer, not on a property, because the
            ' rows can span several properties.
            Wcdsubdivida = BuscaCdSubDividaVarios(100, contribuinte, Wcddivida)

            FrmSimulacaoAtu.TxtWcddivida.Text = Wcddivida
            FrmSimulacaoAtu.TxtWcdsubdivida.Text = Wcdsubdivida

            If valor_desconto = 0 And Not FrmSimulacaoAtu.TxtVlDesc.Text = "0,00" Then
                valor_desconto = FrmSimulacaoAtu.TxtVlDesc.Text
            End If

            'GRAVA TB_PARCELAMENTO COMO PARCELAMENTO VARIOS
            AtualizaParcelseq = GravaTbParcelamento(DtParcelamento, Vencimento, QtdParcela, contribuinte, 100, 0, FrmSimulacaoAtu.TxtValor.Text, FrmSimulacaoAtu.TxtCorrecao.Text, FrmSimulacaoAtu.TxtMulta.Text, FrmSimulacaoAtu.TxtJuros.Text, FrmSimulacaoAtu.TxtValorCorrigido.Text, Wcddivida, Wcdsubdivida, desconto, valor_desconto, correcao_original, multa_original, juros_original, FrmSimulacaoAtu.TxtHonorario.Text)
            ' The rest of the agreement is only written if the header insert returned a numeric
            ' id.
            If IsNumeric(AtualizaParcelseq) Then

                'ATUALIZA O CADASTRO NA TB_PARCELAMENTO COM O NUMERO DE PARCELAMENTO
                AtualizaCadastroParc(AtualizaParcelseq)
                ' The header id is shown as the agreement number.
                FrmSimulacaoAtu.TxtNrParcelamento.Text = AtualizaParcelseq
                ' The detail rows are linked to the header id. Each row keeps its own property and
                ' system.
                GravaParcelamentoDet(AtualizaParcelseq)
            Else
                ' Returns before any instalments are created or financial records updated, so no
                ' original debt is marked.
                conn_temp.Close()
                Return "Erro"
            End If

            FrmSimulacaoAtu.TxtWcddivida.Text = Wcddivida
            FrmSimulacaoAtu.TxtWcdsubdivida.Text = Wcdsubdivida

            ' The instalments are created under system 100, with the header id in the property
            ' position.
            consulta = GravaParcelamentoSeq(100, AtualizaParcelseq, Vencimento, Wcddivida, Wcdsubdivida, QtdParcela, vencimento_unico)

            ' An empty property box on the form is filled with the header id, not with a real
            ' property number.
            If FrmSimulacaoAtu.TxtCadastro.Text = "" Then
                FrmSimulacaoAtu.TxtCadastro.Text = AtualizaParcelseq
            End If

            'GRAVA OS VALORES DA PARCELA Q VIRACDODIVIDA = 2
            If FrmSimulacaoAtu.ChCorrente.Checked = Nothing Then
                ' Unchecked ChCorrente (False) passes the agreement date. The header id is used as
                ' the property.
                GravaFinan(contribuinte, 100, AtualizaParcelseq, Wcddivida, Wcdsubdivida, ValorTotal, DtParcelamento)
            Else
                GravaFinan(contribuinte, 100, AtualizaParcelseq, Wcddivida, Wcdsubdivida, ValorTotal, "")
            End If
            'Atualiza Registros Financeiro
            AtualizaRegistrosFinan(DtParcelamento, Wcddivida, Wcdsubdivida, AtualizaParcelseq)

            ' AtualizaRegistrosFinan just above receives the real header id, so here the original
            ' debts do get their agreement number.
            AtualizaRegistrosFinanSeq(DtParcelamento)

            ' conn_temp is closed before returning.
            conn_temp.Close()

            ' Returns the header id as text.
            Return AtualizaParcelseq

        Catch ex As Exception
            conn_temp.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Inserts one tb_parcelamento_det row per ticked grid row, linking the header id to the
    ''' original debt's key and amounts. The connection is opened and closed for each row.
    ''' </summary>
    Sub GravaParcelamentoDet(ByVal id As Integer)

        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wcadastro As Double = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim wvencto As Date
        Dim wvalor As Decimal = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim wcorrigido As Decimal = 0
        Dim whonorario As Decimal = 0
        Dim wdesconto As Decimal = 0
        Dim wsistema As Integer = 0
        Dim sqlgrid As String

        ' Reads the same grid rows as the other methods. The ticks must not change between the
        ' header insert and this call.
        For Each LinhaGrid As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If LinhaGrid.Cells.Item("seleciona").Value = True Then

                wcadastro = LinhaGrid.Cells.Item("cadastro").Value
                wano = LinhaGrid.Cells.Item("ano").Value
                wmes = LinhaGrid.Cells.Item("mes").Value
                wparcela = LinhaGrid.Cells.Item("parcela").Value
                wcddivida = LinhaGrid.Cells.Item("cddivida").Value
                wcdsubdivida = LinhaGrid.Cells.Item("cdsubdivida").Value

                ' The original due date comes from the grid's "vencimento" cell.
                wvencto = LinhaGrid.Cells.Item("vencimento").Value
                wvalor = LinhaGrid.Cells.Item("valor").Value
                wcorrecao = LinhaGrid.Cells.Item("correcao").Value
                wmulta = LinhaGrid.Cells.Item("multa").Value
                wjuros = LinhaGrid.Cells.Item("juros").Value
                wcorrigido = LinhaGrid.Cells.Item("corrigido").Value
                whonorario = LinhaGrid.Cells.Item("honorario").Value
                wdesconto = LinhaGrid.Cells.Item("desconto").Value
                wsistema = LinhaGrid.Cells.Item("sistema").Value

                ' A new command is built for each row, so parameters never carry over between
                ' rows.
                Dim Grava As New SqlCommand("", conn)
                ' The insert has no column list, so the parameter order must match the column
                ' order of tb_parcelamento_det exactly: id, ano, mes, parcela, cddivida,
                ' cdsubdivida, vencimento, valor, correcao, multa, juros, valor_corrigido,
                ' honorario, desconto, cadastro, sistema.
                sqlgrid = "insert into tb_parcelamento_det values" _
                         & "(@id,@ano,@mes,@parcela,@cddivida,@cdsubdivida," _
                         & "@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@honorario,@desconto,@cadastro,@sistema)"
                Grava.CommandText = sqlgrid

                Grava.Parameters.Add("@id", SqlDbType.Int).Value = id
                Grava.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                Grava.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                Grava.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                Grava.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                Grava.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                Grava.Parameters.Add("@vencimento", SqlDbType.Date).Value = wvencto
                Grava.Parameters.Add("@valor", SqlDbType.Decimal).Value = wvalor
                Grava.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecao
                Grava.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmulta
                Grava.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjuros
                Grava.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = wcorrigido
                Grava.Parameters.Add("@honorario", SqlDbType.Decimal).Value = whonorario
                Grava.Parameters.Add("@desconto", SqlDbType.Decimal).Value = wdesconto
                Grava.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                Grava.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema

                Grava.Connection = conn
                ' conn is opened only if it is closed, and closed again after each insert.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Grava.ExecuteNonQuery()
                conn.Close()
                Grava = Nothing
            End If
        Next

    End Sub

    ''' <summary>
    ''' Inserts the agreement header and returns its id. It gives 0 if no row was inserted, and
    ''' shows the message and returns "Erro" on an exception.
    ''' </summary>
    Function GravaTbParcelamento(ByVal data_parcelamento As Date,
                                 ByVal vencimento As Date,
                                 ByVal qtd_parcela As Integer,
                                 ByVal contribuinte As Integer,
                                 ByVal sistema As Integer,
                                 ByVal cadastro As Double,
                                 ByVal valor As Decimal,
                                 ByVal correcao As Decimal,
                                 ByVal multa As Decimal,
                                 ByVal juros As Decimal,
                                 ByVal valor_corrigido As Decimal,
                                 ByVal cddivida_parc As Integer,
                                 ByVal cdsubdivida_parc As Integer,
                                 ByVal desconto As Decimal,
                                 ByVal valor_desconto As Decimal,
                                 ByVal correcao_original As Decimal,
                                 ByVal multa_original As Decimal,
                                 ByVal juros_original As Decimal,
                                 ByVal honorario As Decimal)

        Dim Insert As New SqlCommand("", conn)
        Dim id As Integer = 0

        Try

            ' Column and parameter lists are in the same order. The user code comes from
            ' WkCodUsuario and the law text from wlei.
            Insert.CommandText = "INSERT INTO tb_parcelamento(data,hora,data_parcelamento,vencimento,qtd_parcela,contribuinte,sistema,cadastro,valor,correcao,multa,juros,valor_corrigido,cddivida_parc,cdsubdivida_parc,usuario,desconto,valor_desconto,correcao_original,multa_original,juros_original,honorario,lei) VALUES (@data,@hora,@data_parcelamento,@vencimento,@qtd_parcela,@contribuinte,@sistema,@cadastro,@valor,@correcao,@multa,@juros,@valor_corrigido,@cddivida_parc,@cdsubdivida_parc,@usuario,@desconto,@valor_desconto,@correcao_original,@multa_original,@juros_original,@honorario,@lei)"


            ' @data is typed Date, so only the calendar day of Now is stored. The time goes into
            ' @hora.
            Insert.Parameters.Add("@data", SqlDbType.Date).Value = Now
            ' The time is stored as long-time text, limited to 10 characters.
            Insert.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = FormatDateTime(Now, Microsoft.VisualBasic.DateFormat.LongTime)
            Insert.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            Insert.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            Insert.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
            Insert.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            Insert.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Insert.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Insert.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            Insert.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            Insert.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            Insert.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            Insert.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            Insert.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            Insert.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            Insert.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            Insert.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
            Insert.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
            Insert.Parameters.Add("@correcao_original", SqlDbType.Decimal).Value = correcao_original
            Insert.Parameters.Add("@multa_original", SqlDbType.Decimal).Value = multa_original
            Insert.Parameters.Add("@juros_original", SqlDbType.Decimal).Value = juros_original
            Insert.Parameters.Add("@honorario", SqlDbType.Decimal).Value = honorario
            Insert.Parameters.Add("@lei", SqlDbType.VarChar, 255).Value = wlei

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' ExecuteNonQuery returns the number of rows affected, not the new id. The count is
            ' replaced below.
            id = Insert.ExecuteNonQuery

            ' Only when the insert affected a row is fIdentity asked for the id, and that happens
            ' before conn is closed. A count of 0 is returned as 0.
            If id > 0 Then
                id = fIdentity
            End If

            conn.Close()

            ' Sets the return value through the function name. This returns the header id, or 0.
            GravaTbParcelamento = id

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Marks each ticked original debt in tb_cadastro_financeiro. The agreement date goes into both
    ''' pagamento and data_parcelamento, and the new debt codes and agreement number are stored on
    ''' the row.
    ''' </summary>
    Sub AtualizaRegistrosFinan(ByVal pagamento As Date, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal parcelamento As Double)

        Dim wsistema As Integer = 0
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        Dim sqlgrid As String = ""

        ' Each ticked row updates exactly the records matching its seven-part key: sistema,
        ' property, ano, mes, parcela, cddivida and cdsubdivida.
        For Each LinhaGrid As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If LinhaGrid.Cells.Item("seleciona").Value = True Then

                wsistema = LinhaGrid.Cells.Item("sistema").Value
                wcadastro = LinhaGrid.Cells.Item("cadastro").Value
                wano = LinhaGrid.Cells.Item("ano").Value
                wmes = LinhaGrid.Cells.Item("mes").Value
                wparcela = LinhaGrid.Cells.Item("parcela").Value
                wcddivida = LinhaGrid.Cells.Item("cddivida").Value
                wcdsubdivida = LinhaGrid.Cells.Item("cdsubdivida").Value

                Dim AtualizaFinan As New SqlCommand("", conn)

                ' Each update may take up to 120 seconds before it times out.
                AtualizaFinan.CommandTimeout = 120

                ' The property number is matched against the seqsistema column.
                sqlgrid = "update tb_cadastro_financeiro set pagamento=@pagamento,data_parcelamento=@pagamento,cddivida_parc = @cddivida_parc,cdsubdivida_parc=@cdsubdivida_parc,nrparcelamento=@nrparcelamento " _
                       & "where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                AtualizaFinan.CommandText = sqlgrid

                AtualizaFinan.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                AtualizaFinan.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                AtualizaFinan.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                AtualizaFinan.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                AtualizaFinan.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                AtualizaFinan.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                AtualizaFinan.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                ' The single @pagamento parameter fills both date columns.
                AtualizaFinan.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

                AtualizaFinan.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
                AtualizaFinan.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
                ' The agreement number is sent as BigInt. The single-property flow passes 0 here.
                AtualizaFinan.Parameters.Add("@nrparcelamento", SqlDbType.BigInt).Value = parcelamento

                ' conn is opened if needed, then closed after every row's update.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                AtualizaFinan.ExecuteNonQuery()
                conn.Close()
                AtualizaFinan = Nothing

            End If
        Next

    End Sub

    ''' <summary>
    ''' Used only by the multi-property flow, after the header insert.
    ''' </summary>
    Sub AtualizaCadastroParc(ByVal id As Double)

        Dim atualiza As New SqlCommand("", conn)
        ' Copies the header's own id into its cadastro column. For example, header 345 ends up
        ' with cadastro 345, replacing the 0 it was inserted with.
        atualiza.CommandText = "update tb_parcelamento set cadastro=id WHERE id = @id"
        atualiza.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        atualiza.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        atualiza.ExecuteNonQuery()
        conn.Close()

    End Sub

End Class
