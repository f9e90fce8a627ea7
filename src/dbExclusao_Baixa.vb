Public Class dbExclusao_Baixa
    ''' <summary>
    ''' Resets the search screen for a new lookup: the reversal date goes back to the current
    ''' moment, every filter box is emptied, both combos get -1 and the results grid is cleared.
    ''' </summary>
    Sub Limpar()
        Arrecadacao.FrmExclusao_Baixa.TxtDataExclusao.Value = Now
        Arrecadacao.FrmExclusao_Baixa.CmbContribuinte.SelectedValue = -1
        Arrecadacao.FrmExclusao_Baixa.CmbSistema.SelectedValue = -1
        Arrecadacao.FrmExclusao_Baixa.TxtCadastro.Text = ""
        Arrecadacao.FrmExclusao_Baixa.TxtAno.Text = ""
        Arrecadacao.FrmExclusao_Baixa.TxtMes.Text = ""
        Arrecadacao.FrmExclusao_Baixa.TxtParcela.Text = ""
        Arrecadacao.FrmExclusao_Baixa.TxtCodDivida.Text = ""
        Arrecadacao.FrmExclusao_Baixa.TxtCodSubDivida.Text = ""
        Arrecadacao.FrmExclusao_Baixa.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Fills the screen's filters from a single paid record found by its nossonumero, so that
    ''' ConsultaDivida can then be run with those values. The query keeps only rows whose pagamento
    ''' is not null, so an unpaid slip never matches. With no match, Rows(0) throws and the method
    ''' returns "Erro"; on success it returns "". If several rows match, only the first is used.
    ''' Null columns leave the matching control unchanged, so values left from an earlier search can
    ''' remain unless Limpar ran first.
    ''' </summary>
    Function BuscaNossoNumero(ByVal nossonumero As Integer)
        Try
            Dim Ds As New DataSet
            ' The adapter opens and closes the shared conn itself during Fill when it is closed,
            ' so no explicit Open is needed here.
            Dim Da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where nossonumero = @nossonumero and not pagamento is null", conn)
            Da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            Da.Fill(Ds)
            Dim row As DataRow = Ds.Tables(0).Rows(0)
            ' sistema is assigned as the raw value and contribuinte (bigint here) as an Integer, the
            ' types of their combos' ValueMember columns, so the selection takes.
            If IsDBNull(row.Item("sistema")) = False Then Arrecadacao.FrmExclusao_Baixa.CmbSistema.SelectedValue = row.Item("sistema")
            If IsDBNull(row.Item("seqsistema")) = False Then Arrecadacao.FrmExclusao_Baixa.TxtCadastro.Text = row.Item("seqsistema").ToString()
            If IsDBNull(row.Item("ano")) = False Then Arrecadacao.FrmExclusao_Baixa.TxtAno.Text = row.Item("ano").ToString()
            If IsDBNull(row.Item("mes")) = False Then Arrecadacao.FrmExclusao_Baixa.TxtMes.Text = row.Item("mes").ToString()
            If IsDBNull(row.Item("parcela")) = False Then Arrecadacao.FrmExclusao_Baixa.TxtParcela.Text = row.Item("parcela").ToString()
            If IsDBNull(row.Item("cddivida")) = False Then Arrecadacao.FrmExclusao_Baixa.TxtCodDivida.Text = row.Item("cddivida").ToString()
            If IsDBNull(row.Item("cdsubdivida")) = False Then Arrecadacao.FrmExclusao_Baixa.TxtCodSubDivida.Text = row.Item("cdsubdivida").ToString()
            If IsDBNull(row.Item("contribuinte")) = False Then Arrecadacao.FrmExclusao_Baixa.CmbContribuinte.SelectedValue = CInt(row.Item("contribuinte"))
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Binds the system combo to tb_sistemas, showing "codigo - descricao" while its selected value
    ''' is the numeric codigo. Any error is swallowed and the combo stays as it was.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description in the display column coluna12.
            Dim Da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim Ds As New DataSet
            Da.Fill(Ds)
            Arrecadacao.FrmExclusao_Baixa.CmbSistema.DataSource = Ds.Tables(0).DefaultView
            Arrecadacao.FrmExclusao_Baixa.CmbSistema.DisplayMember = "coluna12"
            Arrecadacao.FrmExclusao_Baixa.CmbSistema.ValueMember = "codigo"
            Ds.Dispose()
            Da.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Binds the taxpayer combo to taxpayers whose dt_exclusao is null, sorted by name, with codigo
    ''' as the selected value. Errors are swallowed.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim Da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim Ds As New DataSet
            Da.Fill(Ds)
            Arrecadacao.FrmExclusao_Baixa.CmbContribuinte.DataSource = Ds.Tables(0).DefaultView
            Arrecadacao.FrmExclusao_Baixa.CmbContribuinte.DisplayMember = "nome"
            Arrecadacao.FrmExclusao_Baixa.CmbContribuinte.ValueMember = "codigo"
            Ds.Dispose()
            Da.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Lists the paid, non-cancelled debts whose payment year equals the global WkExercicio,
    ''' narrowed by each filter that is not an empty string. The SQL text and the parameter list are
    ''' built by two matching chains of If blocks, so a new filter must be added to both or the
    ''' query fails for a missing or surplus parameter.
    ''' </summary>
    Sub ConsultaDivida(contribuinte As String, sistema As String, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String)
        Dim ds As New DataSet

        Dim selSQL As String

        ' The base conditions always apply: the payment year is WkExercicio, data_cancelamento is
        ' null and valor_pago is not null. With every filter empty, all paid debts of that
        ' exercise are listed.
        selSQL = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,pagamento from tb_cadastro_financeiro where year(pagamento) = @exercicio and data_cancelamento is null and not valor_pago is null"
        If contribuinte <> "" Then
            selSQL = selSQL & " and contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            selSQL = selSQL & " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            selSQL = selSQL & " and seqsistema = @cadastro"
        End If
        If ano <> "" Then
            selSQL = selSQL & " and ano = @ano"
        End If
        If mes <> "" Then
            selSQL = selSQL & " and mes = @mes"
        End If
        If parcela <> "" Then
            selSQL = selSQL & " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            selSQL = selSQL & " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            selSQL = selSQL & " and cdsubdivida = @codsubdivida"
        End If

        Try
            Dim objSQL As SqlClient.SqlDataAdapter
            objSQL = New SqlClient.SqlDataAdapter(selSQL, conn)

            ' The filter values arrive as strings and are converted to Int or BigInt only when the
            ' command runs. Text such as "abc" in TxtAno therefore throws inside Fill, and the
            ' Catch clears the grid and shows the message instead of leaving the previous rows.
            objSQL.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            If contribuinte <> "" Then
                objSQL.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            If sistema <> "" Then
                objSQL.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            End If
            If cadastro <> "" Then
                objSQL.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                objSQL.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If

            If mes <> "" Then
                objSQL.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                objSQL.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                objSQL.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                objSQL.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            objSQL.Fill(ds)

            ' The grid is cleared after a successful Fill, so each search replaces the
            ' earlier results instead of adding to them.
            Arrecadacao.FrmExclusao_Baixa.GridItens.Rows.Clear()

            ' Each record becomes a grid row of 12 text cells built by hand. The order of the
            ' cells must match the grid's column order, contribuinte through pagamento. The
            ' reversal code reads the grid's key columns back by that order.
            For Each linha As DataRow In ds.Tables(0).Rows
                Dim WkLinha As New DataGridViewRow

                Dim Coluna0 As New DataGridViewTextBoxCell
                Coluna0.Value = linha("contribuinte").ToString
                WkLinha.Cells.Add(Coluna0)

                Dim Coluna1 As New DataGridViewTextBoxCell
                Coluna1.Value = linha("sistema").ToString
                WkLinha.Cells.Add(Coluna1)

                Dim Coluna2 As New DataGridViewTextBoxCell
                Coluna2.Value = linha("seqsistema").ToString
                WkLinha.Cells.Add(Coluna2)

                Dim Coluna3 As New DataGridViewTextBoxCell
                Coluna3.Value = linha("ano").ToString
                WkLinha.Cells.Add(Coluna3)

                Dim Coluna4 As New DataGridViewTextBoxCell
                Coluna4.Value = linha("mes").ToString
                WkLinha.Cells.Add(Coluna4)

                Dim Coluna5 As New DataGridViewTextBoxCell
                Coluna5.Value = linha("parcela").ToString
                WkLinha.Cells.Add(Coluna5)

                Dim Coluna6 As New DataGridViewTextBoxCell
                Coluna6.Value = linha("cddivida").ToString
                WkLinha.Cells.Add(Coluna6)

                Dim Coluna7 As New DataGridViewTextBoxCell
                Coluna7.Value = linha("cdsubdivida").ToString
                WkLinha.Cells.Add(Coluna7)

                Dim Coluna8 As New DataGridViewTextBoxCell
                Coluna8.Value = linha("valor").ToString
                WkLinha.Cells.Add(Coluna8)

                Dim Coluna9 As New DataGridViewTextBoxCell
                Coluna9.Value = linha("vencimento").ToString
                WkLinha.Cells.Add(Coluna9)

                Dim Coluna10 As New DataGridViewTextBoxCell
                Coluna10.Value = linha("valor_pago").ToString
                WkLinha.Cells.Add(Coluna10)

                Dim Coluna11 As New DataGridViewTextBoxCell
                Coluna11.Value = linha("pagamento").ToString
                WkLinha.Cells.Add(Coluna11)

                Arrecadacao.FrmExclusao_Baixa.GridItens.Rows.Add(WkLinha)
                WkLinha = Nothing
            Next

        Catch ex As Exception
            Arrecadacao.FrmExclusao_Baixa.GridItens.Rows.Clear()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reverses one payment, identified by its full debt key, in a fixed order. First it reads the
    ''' current row. Then it writes that snapshot into tb_extorno_baixa with the reversal date and
    ''' the WkCodUsuario user. It then clears the payment columns on tb_cadastro_financeiro and on
    ''' the non-cancelled tb_cadastro_financeiro_seq rows and deletes the pending debit/credit
    ''' control rows, in one transaction that closing the connection on an error rolls back. Last,
    ''' for parcela 0, it clears later installments. It returns "" on success and "Erro" on failure.
    ''' </summary>
    Function GravarExtornoBaixa(contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, dt_exclusao As Date)
        Try
            Dim WkOk As String = ""
            Dim Ds As New DataSet
            Dim Cmd As New SqlClient.SqlCommand("", conn)
            ' The snapshot must be read before the updates below, because they null the very
            ' columns that are logged. With no match, Rows(0) throws and the Catch returns "Erro"
            ' before anything is written.
            Dim selSQL As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            selSQL.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            selSQL.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            selSQL.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            selSQL.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            selSQL.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            selSQL.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            selSQL.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            selSQL.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            selSQL.Fill(Ds)

            Dim row As DataRow = Ds.Tables(0).Rows(0)

            Cmd.CommandText = "insert into tb_extorno_baixa (contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,vencimento,pagamento,id_banco_baixa,id_usuario_baixa,tipo_baixa,dt_exclusao,id_usuario_exclusao) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@vencimento,@pagamento,@id_banco_baixa,@id_usuario_baixa,@tipo_baixa,@dt_exclusao,@id_usuario_exclusao)"
            ' Values are passed as text and converted by the parameter types at execution. A null
            ' column becomes "", and the conversion then fails for it, except for valor,
            ' vencimento, the bank id and the two user and type columns handled below.
            Cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = row.Item("contribuinte").ToString()
            Cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = row.Item("sistema").ToString()
            Cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = row.Item("seqsistema").ToString()
            Cmd.Parameters.Add("@ano", SqlDbType.Int).Value = row.Item("ano").ToString()
            Cmd.Parameters.Add("@mes", SqlDbType.Int).Value = row.Item("mes").ToString()
            Cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = row.Item("parcela").ToString()
            Cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = row.Item("cddivida").ToString()
            Cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = row.Item("cdsubdivida").ToString()
            Cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = row.Item("valor")
            Cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = row.Item("valor_pago").ToString()
            Cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = row.Item("vencimento")
            Cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = row.Item("pagamento").ToString()
            Cmd.Parameters.Add("@id_banco_baixa", SqlDbType.Int).Value = If(IsDBNull(row.Item("id_banco_baixa")), 0, row.Item("id_banco_baixa"))
            ' A null id_usuario_baixa or tipo_baixa is logged as 0 rather than null.
            If IsDBNull(row.Item("id_usuario_baixa")) = False Then
                Cmd.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = row.Item("id_usuario_baixa").ToString()
            Else
                Cmd.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = 0
            End If
            If IsDBNull(row.Item("tipo_baixa")) = False Then
                Cmd.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = row.Item("tipo_baixa").ToString()
            Else
                Cmd.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = 0
            End If
            Cmd.Parameters.Add("@dt_exclusao", SqlDbType.Date).Value = dt_exclusao
            Cmd.Parameters.Add("@id_usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            Cmd.Connection = conn
            ' The shared conn may be left closed by earlier adapter calls, so it is opened here
            ' before the first direct command.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim tr As SqlClient.SqlTransaction = conn.BeginTransaction()
            Cmd.Transaction = tr
            Cmd.ExecuteNonQuery()

            Dim Cmd1 As New SqlClient.SqlCommand("", conn)
            ' This clears every payment-related column on the debt's row, which returns it to
            ' unpaid. The WHERE uses the same full key as the snapshot query, so the logged row
            ' and the cleared row are the same.
            Cmd1.CommandText = "update tb_cadastro_financeiro set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null,id_banco_baixa = null,id_usuario_baixa = null,hora_baixa = null,data_credito = null,tipo_baixa = null,codigo_movimento = null,valor_sugerido = null where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Cmd1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            Cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Cmd1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Cmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Cmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Cmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Cmd1.Connection = conn
            Cmd1.Transaction = tr
            Cmd1.ExecuteNonQuery()

            Dim Cmd2 As New SqlClient.SqlCommand("", conn)
            ' This clears the payment amounts on the detail rows of the debt. The filter has no
            ' contribuinte condition and skips rows with a data_cancelamento.
            Cmd2.CommandText = "update tb_cadastro_financeiro_seq set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null"
            Cmd2.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            Cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Cmd2.Connection = conn
            Cmd2.Transaction = tr
            Cmd2.ExecuteNonQuery()

            Dim CmdX As New SqlClient.SqlCommand("", conn)
            ' Only control rows not yet carried into a year are deleted, those with ano_lancado
            ' null.
            CmdX.CommandText = "delete from tb_controle_debito_credito WHERE sistema = @sistema and seqsistema = @seqsistema and ano= @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and ano_lancado is null"
            CmdX.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            CmdX.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            CmdX.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            CmdX.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            CmdX.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            CmdX.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            CmdX.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            CmdX.Connection = conn
            CmdX.Transaction = tr
            CmdX.ExecuteNonQuery()
            tr.Commit()
            ' The connection is closed here because GravaPagamentoParcelas opens and closes it for
            ' each of its own statements.
            conn.Close()

            ' A parcela of 0 triggers clearing of the later installments as well. For example,
            ' reversing parcela 0 of a debt also nulls pagamento on its parcelas 1, 2 and onward
            ' with the same sistema, seqsistema, ano, cddivida and cdsubdivida, whatever their
            ' mes. Any other parcela skips this step, and WkOk stays "".
            If parcela = 0 Then
                WkOk = GravaPagamentoParcelas(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
            End If
            Return WkOk
        Catch ex As Exception
            ' On any error the connection is closed, the message is shown to the user and "Erro"
            ' is returned. The caller gets no detail beyond that text.
            conn.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Nulls pagamento on every installment numbered above the given parcela, first in
    ''' tb_cadastro_financeiro_seq and then in tb_cadastro_financeiro, matching on everything in the
    ''' key except mes and contribuinte. It returns "" on success. On failure it returns "Erro"
    ''' without showing a message, and a failure between the two updates leaves the first one
    ''' applied.
    ''' </summary>
    Function GravaPagamentoParcelas(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        Try
            Dim Cmd As New SqlClient.SqlCommand("", conn)
            ' parcela>@parcela excludes the given installment itself. The caller has already
            ' handled that one with its full key.
            Cmd.CommandText = "update tb_cadastro_financeiro_seq set pagamento=null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then conn.Open()
            Cmd.ExecuteNonQuery()
            conn.Close()
            Cmd = Nothing

            Dim Cmd2 As New SqlClient.SqlCommand("", conn)
            Cmd2.CommandText = "update tb_cadastro_financeiro set pagamento=null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then conn.Open()
            Cmd2.ExecuteNonQuery()
            conn.Close()
            Cmd = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
