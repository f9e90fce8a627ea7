Public Class dbExecucaoBaixaParcial
    ''' <summary>
    ''' Supplies the correction, fine and interest calculations and the discount-cancellation check
    ''' used by ALIMENTA_GRID, plus the new sequential numbers and the GravarTbNossoNumero write
    ''' used when split rows are consolidated.
    ''' </summary>
    Protected objGeral As dbGeral
    ''' <summary>
    ''' Used only by GravarGeracao, to post each bank settlement through Importar.
    ''' </summary>
    Protected objBaixa As dbBaixa

    Public Sub New()
        objGeral = New dbGeral
        objBaixa = New dbBaixa
    End Sub

    ''' <summary>
    ''' Inserts one movement row for a CDA payment and returns its new identity. It returns 0 when
    ''' nothing was inserted or any step threw, and -99 when the identity lookup fails. The function
    ''' has no declared return type, so callers receive an Object.
    ''' </summary>
    Public Function Gravar(cda_ano As Integer, cda_numero As Integer, data_pagamento As Date, data_credito As Date, valor_pago As Decimal, valor_cda_atual As Decimal, id_banco_baixa As Integer, observacoes As String)
        Try
            ' Holds the affected-row count from ExecuteNonQuery first and is then overwritten with
            ' the identity, so a count of 1 becomes the new id.
            Dim id As Integer = 0
            Dim cmd As New SqlClient.SqlCommand("insert into tb_execucao_movimento(data,cda_ano,cda_numero,data_pagamento,data_credito,valor_pago,valor_cda_atual,id_banco_baixa,observacoes,usuario)" & _
             " values (@data,@cda_ano,@cda_numero,@data_pagamento,@data_credito,@valor_pago,@valor_cda_atual,@id_banco_baixa,@observacoes,@usuario)", conn)
            ' The movement is stamped with the client clock at the moment of saving, independent
            ' of the payment and credit dates passed in.
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Date.Now
            cmd.Parameters.Add("@cda_ano", SqlDbType.Int).Value = cda_ano
            cmd.Parameters.Add("@cda_numero", SqlDbType.Int).Value = cda_numero
            cmd.Parameters.Add("@data_pagamento", SqlDbType.Date).Value = data_pagamento
            cmd.Parameters.Add("@data_credito", SqlDbType.Date).Value = data_credito
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            cmd.Parameters.Add("@valor_cda_atual", SqlDbType.Decimal).Value = valor_cda_atual
            cmd.Parameters.Add("@id_banco_baixa", SqlDbType.Int).Value = id_banco_baixa
            cmd.Parameters.Add("@observacoes", SqlDbType.VarChar, 150).Value = observacoes
            ' The user code comes from the global WkCodUsuario, not from a parameter.
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            ' conn is shared with every other method; it is opened only when closed, so an already
            ' open connection is reused as is.
            If conn.State = ConnectionState.Closed Then conn.Open()
            id = cmd.ExecuteNonQuery()

            If id > 0 Then
                ' fIdentity must run here, on the still-open connection, because @@IDENTITY is
                ' tied to the session that executed the insert.
                id = fIdentity()
            End If
            conn.Close()

            Return id
        Catch ex As Exception
            ' Any exception, including a failed open, is reported as 0, the same value as an
            ' insert that affected no row.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the last identity value generated in the current session as an Integer, for any
    ''' table and including values generated by triggers, or -99 on failure. When that value is
    ''' NULL, ToString yields an empty string and Integer.Parse throws, so a call with no earlier
    ''' insert in the same open session also gives -99.
    ''' </summary>
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            ' Fill opens a closed connection and closes it again itself, so calling this with conn
            ' closed runs in a new session.
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            fIdentity = Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            fIdentity = -99
        End Try
    End Function

    ''' <summary>
    ''' Resets every input and result on FrmExecucaoBaixaParcial to the state ALIMENTA_GRID starts
    ''' from. It has no error handling, so a failing control assignment propagates to the caller.
    ''' </summary>
    Public Sub limpar()
        FrmExecucaoBaixaParcial.TxtObservacao.Text = ""
        FrmExecucaoBaixaParcial.TxtAno.Text = ""
        FrmExecucaoBaixaParcial.TxtNumeroCDA.Text = ""
        FrmExecucaoBaixaParcial.TxtPagamento.Text = ""
        FrmExecucaoBaixaParcial.TxtCredito.Text = ""
        ' Assigning the number 0 sets the text "0", which keeps the later CDec of this box in
        ' ALIMENTA_GRID parseable.
        FrmExecucaoBaixaParcial.TxtValorPago.Text = 0
        FrmExecucaoBaixaParcial.CmbBanco.SelectedValue = -1

        FrmExecucaoBaixaParcial.LblCdaAtualizada.Text = "Valor CDA atualizado: R$ 0,00"
        FrmExecucaoBaixaParcial.LblPago.Text = "Valor Pago: R$ 0,00"
        FrmExecucaoBaixaParcial.LblReceber.Text = "Valor Receber: R$ 0,00"

        ' Unbinding and clearing the columns lets the next binding regenerate its columns in query
        ' order, which ALIMENTA_GRID relies on when it configures them by index.
        FrmExecucaoBaixaParcial.notasGridControl.DataSource = Nothing
        FrmExecucaoBaixaParcial.notasGridControl.Refresh()
        FrmExecucaoBaixaParcial.notasGridView.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Binds the bank list, showing banco, agencia and descricao with id as the value. Errors are
    ''' shown, and the combo then keeps its previous contents.
    ''' </summary>
    Public Sub AlimentaBanco()

        Try
            ' Under SQL Server's default null concatenation, a NULL banco, agencia or descricao
            ' makes the whole display text NULL for that bank.
            Dim da As New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExecucaoBaixaParcial.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmExecucaoBaixaParcial.CmbBanco.DisplayMember = "nomeadd"
            FrmExecucaoBaixaParcial.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the open installments of one CDA into the given grid and fills the computed columns in
    ''' memory only: atualizado per row, then the paid amount spread over the rows in order. Nothing
    ''' is written to the database here; GravarGeracao later reads these values from
    ''' notasGridControl. valorpago is ByVal, so the running balance consumed below never reaches
    ''' the caller.
    ''' </summary>
    Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, ano As Integer, numerocda As Double, pagamento As Date, valorpago As Decimal)
        Try
            Dim vencimento As Date
            Dim valor As Decimal = 0
            Dim correcao As Decimal = 0
            Dim multa As Decimal = 0
            Dim juros As Decimal = 0
            Dim juroscorrecao As Decimal = 0
            Dim atualizado As Decimal = 0
            Dim contador As Integer
            Dim dias As Object
            Dim diasemana As Integer
            Dim totalatualizado As Decimal = 0

            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()
            ' The labels are zeroed up front so they still read zero if anything below throws
            ' before the totals are written.
            FrmExecucaoBaixaParcial.LblCdaAtualizada.Text = "Valor CDA atualizado: R$ 0,00"
            FrmExecucaoBaixaParcial.LblPago.Text = "Valor Pago: R$ 0,00"
            FrmExecucaoBaixaParcial.LblReceber.Text = "Valor Receber: R$ 0,00"

            Dim sql As String
            ' Only installments still open, with no pagamento and no data_cancelamento, are
            ' listed. The constant columns selecao, atualizado, vlrpago and parcial exist only to
            ' be filled by the loop below, and the ORDER BY decides which installments the payment
            ' covers first.
            sql = "SELECT CONVERT (BIT,'0') AS selecao, contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida,livro_numero,livro_folha,0.00 as atualizado,0.00 as vlrpago,0.00 as parcial,data_parcelamento,wcddivida,wcdsubdivida,desconto_parcelamento as desconto from tb_cadastro_financeiro where ano_certidao=@ano and numero_certidao=@numerocda and pagamento is null and data_cancelamento is null " _
                 & "order by data_inscricao_divida,sistema,seqsistema,cddivida,cdsubdivida,ano,mes,parcela"
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@numerocda", SqlDbType.BigInt).Value = numerocda

            Dim ds As New DataSet
            da.Fill(ds)
            ' DataMember is set from the DataTable's ToString, which is its TableName.
            ' GravarGeracao casts DataSource back to a DataSet, so this binding must stay a
            ' DataSet.
            consultaGridControl.DataSource = ds
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True 'Clicando Fora do Filtro fecha
            consultaGridView.OptionsView.ColumnAutoWidth = True
            consultaGridView.OptionsFilter.AllowFilterEditor = False

            ' Columns are configured by position, so each index follows the SELECT list: 0 is
            ' selecao, 1 is contribuinte, and so on up to 19, wcdsubdivida. Adding or reordering a
            ' selected field shifts every caption and width below. desconto, at index 20, is left
            ' unconfigured.
            Dim contadorColuna = -1

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "S"
            consultaGridView.Columns.Item(contadorColuna).Width = 10
            ' No column is made editable, so the S checkbox can't be ticked by hand; selecao is
            ' set only by the payment distribution in the loop below.
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Contr."
            consultaGridView.Columns.Item(contadorColuna).Width = 50
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Sistema"
            consultaGridView.Columns.Item(contadorColuna).Width = 50
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            ' Index 3 is seqsistema.
            consultaGridView.Columns.Item(contadorColuna).Caption = "Cadastro\Guia"
            consultaGridView.Columns.Item(contadorColuna).Width = 80
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Ano"
            consultaGridView.Columns.Item(contadorColuna).Width = 40
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Mês"
            consultaGridView.Columns.Item(contadorColuna).Width = 30
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Parc."
            consultaGridView.Columns.Item(contadorColuna).Width = 30
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "CD"
            consultaGridView.Columns.Item(contadorColuna).Width = 20
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "SD"
            consultaGridView.Columns.Item(contadorColuna).Width = 20
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False


            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Valor"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Vencimento"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Data Inscrição"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Livro"
            consultaGridView.Columns.Item(contadorColuna).Width = 40
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Folha"
            consultaGridView.Columns.Item(contadorColuna).Width = 40
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            ' Indexes 14 to 16 show the values this method computes: atualizado, vlrpago and
            ' parcial.
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Vlr. Atualizado"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Vlr. Pago"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = True
            consultaGridView.Columns.Item(contadorColuna).Caption = "Parcial"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            ' Indexes 17 to 19 are hidden but must stay in the table, since GravarGeracao reads
            ' data_parcelamento, wcddivida and wcdsubdivida from it.
            consultaGridView.Columns.Item(contadorColuna).Visible = False
            consultaGridView.Columns.Item(contadorColuna).Caption = "data_parcelamento"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = False
            consultaGridView.Columns.Item(contadorColuna).Caption = "wcddivida"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False

            contadorColuna = contadorColuna + 1
            consultaGridView.Columns.Item(contadorColuna).Visible = False
            consultaGridView.Columns.Item(contadorColuna).Caption = "wcdsubdivida"
            consultaGridView.Columns.Item(contadorColuna).Width = 60
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(contadorColuna).OptionsColumn.AllowMove = False


            contador = 0
            Dim VlrPago As Decimal = 0
            ' Rows are processed in the query's order, and each row's updated amount is settled
            ' before the remaining payment moves on to the next row.
            For Each dataRow As DataRow In ds.Tables(0).Rows
                ' A NULL vencimento or valor can't be assigned here and throws, which ends in the
                ' error message at the bottom.
                vencimento = dataRow("vencimento")
                valor = dataRow("valor")

                'CALCULAR DEBITOS (JUROS,CORREÇÃO,MULTA,PAGAMENTO NA CDA)
                If pagamento > vencimento Then
                    ' Charges apply only when payment is later than the due date. Correction is
                    ' computed on the original valor, and atualizado becomes valor plus that
                    ' amount.
                    juroscorrecao = objGeral.CalculaCorrecao(vencimento, pagamento, valor)
                    atualizado = valor + juroscorrecao

                    dias = DateDiff(DateInterval.Day, vencimento, pagamento)
                    ' Weekend due dates get grace when paid within two days: a Sunday due date
                    ' loses one day and a Saturday due date two. For example, a Saturday due date
                    ' paid the following Monday gives dias 2, reduced to 0. A Sunday due date paid
                    ' that Monday gives 1, also reduced to 0.
                    If dias <= 2 Then
                        diasemana = Microsoft.VisualBasic.Weekday(vencimento)
                        If diasemana = vbSunday Or diasemana = vbSaturday Then
                            If diasemana = vbSunday Then
                                dias = dias - 1
                            End If
                            If diasemana = vbSaturday Then
                                dias = dias - 2
                            End If
                        End If
                    End If

                    ' The fine is computed from the corrected amount and the adjusted day count,
                    ' with the original valor also passed in.
                    multa = objGeral.CalculaMulta(vencimento, pagamento, atualizado, dias, "Sim", 0, valor)
                    atualizado = atualizado + multa  'acertar multa e juros com atraso em acumular ou não

                    ' When the first character of the global WkAcumulaMulta is "1", interest is
                    ' computed on the amount before the fine; otherwise the fine is included. With
                    ' valor 100, correction 10 and fine 2, the base is 110 in the first case and
                    ' 112 in the second.
                    If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                        juros = objGeral.CalculaJuros(vencimento, pagamento, atualizado - multa, dias, "Sim", 0)
                    Else
                        juros = objGeral.CalculaJuros(vencimento, pagamento, atualizado, dias, "Sim", 0)
                    End If

                    atualizado = atualizado + juros


                    'CALCULAR DESCONTO DO PARCELAMENTO
                    If Not IsDBNull(dataRow("desconto")) Then
                        ' A parcelamento discount is added back to atualizado and juros only when
                        ' it is positive and VerificaCancelamentoDesconto answers "S" for this
                        ' installment and payment date. For example, atualizado 150 with desconto
                        ' 20 becomes 170. This happens only on the late-payment path.
                        If dataRow("desconto") > 0 Then
                            'VERIFICA SE O PARCELAMENTO NÃO SOFREU CANCELAMENTO NOS DESCONTOS
                            If objGeral.VerificaCancelamentoDesconto(dataRow("sistema"), dataRow("seqsistema"), dataRow("cddivida"), dataRow("cdsubdivida"), pagamento) = "S" Then
                                juros = juros + dataRow("desconto")
                                atualizado = atualizado + dataRow("desconto")
                            End If
                        End If
                    End If

                    ' Stored in the row so the grid, the total below and GravarGeracao all use the
                    ' same figure.
                    dataRow("atualizado") = atualizado
                Else
                    ' Paid on or before the due date, the installment is worth its face value,
                    ' with no charges and no discount add-back. The comparison above includes any
                    ' time part of the two dates.
                    atualizado = valor
                    dataRow("atualizado") = valor
                End If

                'CALCULO DO VALOR PAGO E CRÉDITO PAGO
                If valorpago > 0 Then
                    ' Greedy allocation: a row whose updated amount fits in the remaining payment
                    ' is paid in full and keeps parcial 0. The first row that doesn't fit takes
                    ' the rest as vlrpago and keeps the difference in parcial. With 250 paid over
                    ' rows of 100, 120 and 80, the first two are paid in full and the third gets
                    ' vlrpago 30 and parcial 50.
                    If atualizado <= valorpago Then
                        dataRow("selecao") = True
                        dataRow("vlrpago") = atualizado
                        valorpago = valorpago - atualizado
                    Else
                        dataRow("selecao") = True
                        dataRow("vlrpago") = valorpago
                        ' The balance drops to 0 right after, so at most one row ends with a
                        ' positive parcial; that is how GravarGeracao tells the partial row apart.
                        dataRow("parcial") = atualizado - valorpago
                        valorpago = 0
                    End If
                End If

            Next

            ' The total covers every open installment of the CDA, selected or not.
            For Each dataRow As DataRow In ds.Tables(0).Rows
                totalatualizado = totalatualizado + dataRow("atualizado")
            Next

            ' "#,###0.00" formats with thousands grouping and two decimals under the current
            ' culture; for example, 1234.5 shows as 1,234.50 under an en-US culture.
            FrmExecucaoBaixaParcial.LblCdaAtualizada.Text = "Valor CDA atualizado: " & Format(totalatualizado, "#,###0.00")
            ' Pago shows the text as typed in TxtValorPago, not the valorpago argument, and
            ' Receber subtracts that same text converted with CDec. An empty or non-numeric box
            ' throws here, after the grid is already filled. Receber goes negative when more was
            ' paid than is owed.
            FrmExecucaoBaixaParcial.LblPago.Text = "Valor Pago: " & FrmExecucaoBaixaParcial.TxtValorPago.Text
            FrmExecucaoBaixaParcial.LblReceber.Text = "Valor Receber: " & Format(totalatualizado - CDec(FrmExecucaoBaixaParcial.TxtValorPago.Text), "#,###0.00")

        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Persists, row by row, the payment spread that ALIMENTA_GRID computed, for rows with selecao
    ''' true; id_geracao is stored as id_execucao_movto on the original and the new rows. An empty
    ''' wcancelamento posts each payment to the bank through objBaixa.Importar, and any other value
    ''' records a cancellation instead. Returns "" when every selected row went through, including
    ''' when none was selected, and "Erro" at the first failing step; rows handled before that step
    ''' stay written.
    ''' </summary>
    Public Function GravarGeracao(id_geracao As Integer, exercicioCda As Integer, numeroCda As Integer, pagamento As Date, credito As Date, id_banco As Integer, vlrPago As Decimal, observacoes As String, wcancelamento As String)
        Try
            Dim id As Object
            Dim Exerc_Cda As String = ""
            Dim cancelamentoFinan As String = ""
            Dim Sistema As Integer = 0
            Dim NN As Double = 0.0
            Dim Seq As Double = 0.0
            Dim Ano As Integer = 0
            Dim Mes As Integer = 0
            Dim Parcela As Integer = 0
            Dim Coddivida As Integer = 0
            Dim Codsubdivida As Integer = 0
            Dim Atualizado As Decimal = 0.0
            Dim VlrPagoParcela As Decimal = 0.0
            Dim Parcial As Decimal = 0.0
            Dim Contribuinte As Double = 0
            Dim Data_Inscricao_Divida As String = ""
            Dim data_parcelamento As String = ""
            Dim wcddivida As String = ""
            Dim wcdsubdivida As String = ""
            Dim Valor As Decimal = 0.0
            Dim Vencimento As Date

            Dim ds As New DataSet
            ' The grid's DataSource must still be the DataSet bound by ALIMENTA_GRID. After limpar
            ' it is Nothing, so the loop throws and the method returns "Erro".
            ds = FrmExecucaoBaixaParcial.notasGridControl.DataSource

            For Each dataRow As DataRow In ds.Tables(0).Rows
                If dataRow("selecao") = True Then
                    ' Contribuinte and Seq are read as Double and converted to the Integer and
                    ' String parameters of the methods called below.
                    Contribuinte = dataRow("contribuinte")
                    If Not IsDBNull(dataRow("data_inscricao_divida")) Then
                        ' The date becomes text in the current culture. An empty string stands for
                        ' NULL, and GravarFinanceiro turns it back into DBNull.
                        Data_Inscricao_Divida = dataRow("data_inscricao_divida")
                    Else
                        Data_Inscricao_Divida = ""
                    End If
                    Sistema = dataRow("sistema")
                    Seq = dataRow("seqsistema")
                    Ano = dataRow("ano")
                    Mes = dataRow("mes")
                    Parcela = dataRow("parcela")
                    Coddivida = dataRow("cddivida")
                    Codsubdivida = dataRow("cdsubdivida")
                    Valor = dataRow("valor")
                    Vencimento = dataRow("vencimento")
                    Atualizado = dataRow("atualizado")
                    VlrPagoParcela = dataRow("vlrpago")
                    ' parcial is 0 for rows fully covered by the payment and positive only for the
                    ' single row where the payment ran out.
                    Parcial = dataRow("parcial")

                    ' Missing values become "" here, the marker GravarFinanceiro maps back to
                    ' NULL.
                    If Not IsDBNull(dataRow("data_parcelamento")) Then
                        data_parcelamento = dataRow("data_parcelamento")
                    Else
                        data_parcelamento = ""
                    End If
                    If Not IsDBNull(dataRow("wcddivida")) Then
                        wcddivida = dataRow("wcddivida")
                    Else
                        wcddivida = ""
                    End If
                    If Not IsDBNull(dataRow("wcdsubdivida")) Then
                        wcdsubdivida = dataRow("wcdsubdivida")
                    Else
                        wcdsubdivida = ""
                    End If

                    'BAIXA TOTAL
                    If Parcial = 0 Then
                        'BUSCAR NOSSO NUMERO DAS COTAS PARA GRAVAR O LANCAMENTO DA BAIXA
                        'GRAVAR LANCAMENTO DA BAIXA CONTABIL NO BANCO DA COTA PARA CADA COTA  
                        NN = BuscaNossoNumero(Contribuinte, Sistema, Seq, Ano, Mes, Parcela, Coddivida, Codsubdivida)

                        'CANCELAMENTO DE COTAS DE ISENCAO
                        If wcancelamento = "" Then
                            ' Full settlement posts the installment's own nossonumero with
                            ' VlrPagoParcela, which equals its updated amount, and the original
                            ' valor. NN is 0 when BuscaNossoNumero found no row. Importar's result
                            ' is kept in id but not inspected.
                            id = objBaixa.Importar(NN, pagamento, credito, VlrPagoParcela, id_banco, Valor, "", Vencimento, 5, "")
                        Else
                            'GRAVA CANCELAMENTO
                            cancelamentoFinan = GravaCancelamentoFinan(Sistema, Seq, Ano, Ano, Mes, Parcela, Coddivida, Codsubdivida, VlrPagoParcela, Date.Now, 0)
                            ' On the cancellation path, ano is passed twice so the year range is
                            ' just that year, and the current moment becomes both pagamento and
                            ' data_cancelamento. The 0 is sent as the text "0", so
                            ' codigo_isencao_cancelamento is written as 0 rather than NULL. The
                            ' _seq table is updated only if the consolidated update succeeded, and
                            ' its own result is ignored.
                            If cancelamentoFinan = "" Then
                                GravaCancelamentoFinanSeq(Sistema, Seq, Ano, Ano, Mes, Parcela, Coddivida, Codsubdivida, Date.Now, 0)
                            Else
                                Return "Erro"
                            End If
                        End If

                    Else
                        'TABELA DE ORIGEM
                        If BaixaOrigemParcial(Sistema, Seq, Ano, Mes, Parcela, Coddivida, Codsubdivida, pagamento, id_geracao) <> "" Then
                            ' The partial row's original installment is first marked paid with
                            ' id_geracao, which takes it out of ALIMENTA_GRID's open list; only
                            ' then is it split. A failure here stops before any new rows exist.
                            Return "Erro"
                        End If

                        'CRIAR NOVA PARCELA PARA SER PAGA
                        'DUPLICAR PARCELA SEQ PARA A PARCELA ANTIGA DE SEQ
                        Exerc_Cda = DesmembrarDebito(id_geracao, Data_Inscricao_Divida, exercicioCda, numeroCda, Contribuinte, Sistema, Seq, Ano, Mes, Parcela, Coddivida, Codsubdivida, Atualizado, VlrPagoParcela, data_parcelamento, wcddivida, wcdsubdivida)

                        'BUSCAR NOSSO NUMERO DAS COTAS PARA GRAVAR O LANCAMENTO DA BAIXA
                        'GRAVAR LANCAMENTO DA BAIXA CONTABIL NO BANCO DA COTA PARA CADA COTA
                        NN = BuscaNossoNumero(Contribuinte, Sistema, Seq, Ano, Mes, Parcela, Coddivida, Exerc_Cda)
                        ' Exerc_Cda holds DesmembrarDebito's result, the sub-division number of
                        ' the new paid-share row, so NN above is that row's nossonumero. If
                        ' DesmembrarDebito returned "Erro", converting that text to
                        ' BuscaNossoNumero's Integer argument throws and the method returns
                        ' "Erro".
                        If wcancelamento = "" Then
                            ' The paid share is posted with VlrPagoParcela in both amount
                            ' arguments and with "N" in place of the empty flag used for full
                            ' settlements.
                            id = objBaixa.Importar(NN, pagamento, credito, VlrPagoParcela, id_banco, VlrPagoParcela, "N", Vencimento, 5, "")
                        Else
                            'GRAVA CANCELAMENTO
                            cancelamentoFinan = GravaCancelamentoFinan(Sistema, Seq, Ano, Ano, Mes, Parcela, Coddivida, Exerc_Cda, VlrPagoParcela, Date.Now, 0)
                            ' Cancellation of the paid share targets the new sub-division rather
                            ' than the original, which BaixaOrigemParcial has already closed.
                            If cancelamentoFinan = "" Then
                                GravaCancelamentoFinanSeq(Sistema, Seq, Ano, Ano, Mes, Parcela, Coddivida, Exerc_Cda, Date.Now, 0)
                            Else
                                Return "Erro"
                            End If
                        End If
                    End If
                End If
            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Cancels open installments in tb_cadastro_financeiro that match the filters given; any filter
    ''' passed as "" is left out of the WHERE, and an empty parcela becomes parcela &gt; 0 instead.
    ''' Matching rows get pagamento and data_cancelamento set to the same date, valor_cancelado
    ''' added to any earlier value (NULL counts as 0), and the exemption code. Returns "" even when
    ''' no row matched, and "Erro" on any exception.
    ''' </summary>
    Public Function GravaCancelamentoFinan(sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String,
                                           coddivida As String, codsubdivida As String, valor_cancelado As Decimal, data_cancelamento As String, codigo_isencao_cancelamento As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim sql As String = ""
        Try
            'GRAVA CANCELAMENTO NA 10
            sql = "update tb_cadastro_financeiro set pagamento = @data_cancelamento,valor_cancelado = isnull(valor_cancelado,0) + @valor_cancelado," _
                  & "data_cancelamento=@data_cancelamento,codigo_isencao_cancelamento=@codigo_isencao_cancelamento" _
                  & " where pagamento is null and sistema = @sistema"
            ' ano and ano1 bound an inclusive year range, so passing the same year for both
            ' selects exactly that year. Leaving cadastro empty widens the update to every
            ' seqsistema of the sistema.
            If cadastro <> "" Then
                sql = sql & " and seqsistema = @cadastro"
            End If
            If ano <> "" Then
                sql = sql & " and ano >= @ano"
            End If
            If ano1 <> "" Then
                sql = sql & " and ano <= @ano1"
            End If
            If mes <> "" Then
                sql = sql & " and mes = @mes"
            End If
            If parcela <> "" Then
                sql = sql & " and parcela = @parcela"
            Else
                sql = sql & " and parcela > 0"
            End If
            If coddivida <> "" Then
                sql = sql & " and cddivida = @coddivida"
            End If
            If codsubdivida <> "" Then
                sql = sql & " and cdsubdivida = @codsubdivida"
            End If
            cmd.CommandText = sql
            ' Each parameter is added only when its clause was appended above, which keeps the two
            ' lists in step. The string values are converted to Int or BigInt by SqlClient, so
            ' non-numeric text fails at execution.
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro <> "" Then
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If ano1 <> "" Then
                cmd.Parameters.Add("@ano1", SqlDbType.Int).Value = ano1
            End If
            If mes <> "" Then
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                cmd.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                cmd.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            cmd.Parameters.Add("@valor_cancelado", SqlDbType.Decimal).Value = valor_cancelado
            ' An empty date sends NULL to both pagamento and data_cancelamento, so the matched
            ' rows still satisfy pagamento is null while valor_cancelado still grows.
            If data_cancelamento = "" Then
                cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If
            If codigo_isencao_cancelamento = "" Then
                cmd.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = codigo_isencao_cancelamento
            End If
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Applies the same filtering as GravaCancelamentoFinan to the detail rows in
    ''' tb_cadastro_financeiro_seq. This table gets the dates and exemption code but no
    ''' valor_cancelado. GravarGeracao runs it only after the consolidated update succeeded.
    ''' </summary>
    Public Function GravaCancelamentoFinanSeq(sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String,
                                               coddivida As String, codsubdivida As String, data_cancelamento As String, codigo_isencao_cancelamento As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim sql As String = ""

            'GRAVA CANCELAMENTO NA 11
            sql = "update tb_cadastro_financeiro_seq set pagamento = @data_cancelamento," _
                  & "data_cancelamento=@data_cancelamento,codigo_isencao_cancelamento=@codigo_isencao_cancelamento" _
                  & " where pagamento is null and sistema = @sistema"
            If cadastro <> "" Then
                sql = sql & " and seqsistema = @cadastro"
            End If
            If ano <> "" Then
                sql = sql & " and ano >= @ano"
            End If
            If ano1 <> "" Then
                sql = sql & " and ano <= @ano1"
            End If
            If mes <> "" Then
                sql = sql & " and mes = @mes"
            End If
            If parcela <> "" Then
                ' As in GravaCancelamentoFinan, an empty parcela restricts the update to parcela >
                ' 0.
                sql = sql & " and parcela = @parcela"
            Else
                sql = sql & " and parcela > 0"
            End If
            If coddivida <> "" Then
                sql = sql & " and cddivida = @coddivida"
            End If
            If codsubdivida <> "" Then
                sql = sql & " and cdsubdivida = @codsubdivida"
            End If
            cmd.CommandText = sql
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro <> "" Then
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If ano1 <> "" Then
                cmd.Parameters.Add("@ano1", SqlDbType.Int).Value = ano1
            End If
            If mes <> "" Then
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                cmd.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                cmd.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            If data_cancelamento = "" Then
                cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If
            If codigo_isencao_cancelamento = "" Then
                cmd.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = codigo_isencao_cancelamento
            End If
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Looks up the nossonumero of one installment by its full key plus contribuinte and returns it
    ''' as a Double. It returns 0 when no row matches, when the value is NULL (its empty text can't
    ''' become a Double) or when the query fails. With several matches, only the first row is used.
    ''' </summary>
    Public Function BuscaNossoNumero(contribuinte As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        Try
            Dim nossonumero As Double
            Dim row As DataRow
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select nossonumero from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema = @sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte

            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' Allows the lookup up to 120 seconds instead of the default 30.
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)

            row = ds.Tables(0).Rows(0)
            nossonumero = row("nossonumero").ToString
            Return nossonumero
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Marks an installment as paid on the payment date, stamping data_execucao_movto with the same
    ''' date and the movement id. Unlike the cancellation updates, it has no pagamento is null
    ''' filter, so an already paid row is overwritten. The row count isn't checked, so "" also comes
    ''' back when nothing matched.
    ''' </summary>
    Public Function BaixaOrigemParcial(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, pagamento As Date, id_execucao_movto As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento,data_execucao_movto=@pagamento,id_execucao_movto=@id_execucao_movto where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            cmd.Parameters.Add("@id_execucao_movto", SqlDbType.Int).Value = id_execucao_movto
            If conn.State = ConnectionState.Closed Then conn.Open()

            cmd.ExecuteNonQuery()

            conn.Close()
            cmd = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Splits one installment into two new sub-divisions and returns the first one's number as
    ''' text, or "Erro". valor is the updated amount and valorpago the part paid; their ratio, as a
    ''' percentage rounded to two places, scales the detail rows. The paid share goes to sudivida
    ''' and the remainder to sudivida + 1, each first written to tb_cadastro_financeiro_seq and then
    ''' consolidated by GravaFinan. Each step runs only if the previous one returned "".
    ''' </summary>
    Public Function DesmembrarDebito(id_movimento As Integer, data_inscricao As String, exercicioCda As Integer, numeroCda As Integer, contribuinte As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, valorpago As Decimal, dataParcelamento As String, wcddivida As String, wcdsubdivida As String)
        Try
            Dim res As String = ""

            Dim porcentgemVlrPago As Decimal = 0


            ' For example, with cdsubdivida 0 and consolidated rows already at 1 and 2: 1 is
            ' taken, so 2 is tried; 2 is taken, so 3 is tried; 3 and 4 are both free, giving
            ' sudivida 3.
            Dim sudivida As Integer = cdsubdivida + 1

            ' For valor 170 and valorpago 50, 5000 / 170 = 29.4117..., stored as 29.41. A valor of
            ' 0 throws DivideByZeroException and the method returns "Erro".
            porcentgemVlrPago = Math.Round((valorpago * 100) / valor, 2)

' Starts at cdsubdivida + 1 and climbs until no consolidated row in tb_cadastro_financeiro uses
' that number, or the next one that the remaining piece takes, for this installment.
Verifica:

            'VERIFICAR SE JÁ NÃO EXISTE MAIS DE UMA PARCELA COM A MESMA SUBDIVIDA
            If VerificaDuplicidadeFinan(sistema, seqsistema, ano, mes, parcela, cddivida, sudivida) > 0 OrElse VerificaDuplicidadeFinan(sistema, seqsistema, ano, mes, parcela, cddivida, sudivida + 1) > 0 Then
                sudivida = sudivida + 1
                GoTo Verifica
            End If


            'GRAVA DEBITO VALOR CANCELADO E O EXEC DE SUBS PAGO INTEGRAL 
            res = InserirFinanSeq1(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, sudivida, porcentgemVlrPago)
            ' The paid share is consolidated as soon as its detail rows exist, so GravarGeracao
            ' can then look up its nossonumero.
            If res = "" Then
                res = GravaFinan(id_movimento, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, sudivida, data_inscricao, exercicioCda, numeroCda, dataParcelamento, wcddivida, wcdsubdivida)
            End If

            'GRAVA DEBITO "SOMENTE DO VALOR PAGO NO BANCO DA COTA" E SUB NORMAL PAGO POR CREDITO
            If res = "" Then
                ' InserirFinanSeq1 must have run first, because InserirFinanSeq2 computes the
                ' remainder by reading the rows it wrote under sudivida.
                res = InserirFinanSeq2(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, sudivida)
            End If
            If res = "" Then
                ' The remainder row is inserted with the same ano_certidao and numero_certidao and
                ' without a pagamento value, under the sub-division just above the paid share.
                res = GravaFinan(id_movimento, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, sudivida + 1, data_inscricao, exercicioCda, numeroCda, dataParcelamento, wcddivida, wcdsubdivida)
            End If

            If res = "" Then
                ' On success, the sub-division number is converted to text; GravarGeracao passes
                ' it on as the new cdsubdivida.
                res = sudivida
            End If

            Return res
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    'GRAVAR EM NOME DA COTA PAGO DO CREDITO 
    Public Function InserirFinanSeq1(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, cdsubdividaNovo As Integer, porcentagem As Decimal)
        ' Copies every detail line of the original sub-division into cdsubdividaNovo, scaling
        ' valor and each parcelamento component by porcentagem / 100 and rounding to two places;
        ' vencimento and tributo are kept. For example, 33.33 at 29.41 gives 9.802..., stored as
        ' 9.80. NULL components stay NULL, and when there are no source lines nothing is inserted
        ' and "" is still returned.
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,valor,desconto_parcelamento,honorario_parcelamento,correcao_parcelamento,multa_parcelamento,juros_parcelamento) " _
            & "select sistema,seqsistema,ano,mes,parcela,cddivida,@cdsubdividanovo as cdsubdivida,tributo,vencimento,round(valor * @porcentagem / 100,2) as valor,round(desconto_parcelamento * @porcentagem / 100,2) as desconto_parcelamento,round(honorario_parcelamento * @porcentagem / 100,2) as honorario_parcelamento," _
            & "round(correcao_parcelamento * @porcentagem / 100,2) as correcao_parcelamento ,round(multa_parcelamento * @porcentagem / 100,2) as multa_parcelamento ,round(juros_parcelamento * @porcentagem / 100,2) as juros_parcelamento " _
            & " from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"

            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@cdsubdividanovo", SqlDbType.Int).Value = cdsubdividaNovo
            cmd.Parameters.Add("@porcentagem", SqlDbType.Decimal).Value = porcentagem

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            cmd = Nothing
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    'GRAVAR TODO VALOR DO QUE SOBROU DA ESCOLHA DA PARCELA PARA BAIXAR DO BANCO MENOS O PAGO POR BANCO DA COTA
    Public Function InserirFinanSeq2(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, cdsubdividaNovo As Integer)
        ' Writes the remainder into cdsubdividaNovo + 1. For each original detail line, it reads
        ' the matching line that InserirFinanSeq1 wrote under cdsubdividaNovo and inserts the
        ' difference for each field, so the two pieces add back exactly to the original. With
        ' valor 100 split at 29.41%, 29.41 went to the paid share and 70.59 lands here.
        Try
            Dim tributo As Integer = 0
            Dim valor, valorCota, valor_desconto, valor_desconto1, debito_desconto, valor_honorario, valor_honorarioCota, debito_correcao_desconto, valor_correcao1, valor_correcao2, debito_correcao, valor_multa1,
                valor_multa2, debito_juro, valor_juro1, valor_juro2, debito_juro_desconto, debito_valor As Decimal
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida" _
                                                   & " order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)
            For Each dataRow As DataRow In ds.Tables(0).Rows
                ' tributo and valor pass through ToString before conversion, so a NULL valor
                ' becomes "" and fails to convert, ending in "Erro".
                tributo = dataRow("tributo").ToString
                valor = dataRow("valor").ToString
                If Not IsDBNull(dataRow("desconto_parcelamento")) Then
                    valor_desconto = dataRow("desconto_parcelamento")
                Else
                    valor_desconto = 0
                End If
                If Not IsDBNull(dataRow("honorario_parcelamento")) Then
                    valor_honorario = dataRow("honorario_parcelamento")
                Else
                    valor_honorario = 0
                End If
                If Not IsDBNull(dataRow("correcao_parcelamento")) Then
                    valor_correcao1 = dataRow("correcao_parcelamento")
                Else
                    valor_correcao1 = 0
                End If
                If Not IsDBNull(dataRow("multa_parcelamento")) Then
                    valor_multa1 = dataRow("multa_parcelamento")
                Else
                    valor_multa1 = 0
                End If
                If Not IsDBNull(dataRow("juros_parcelamento")) Then
                    valor_juro1 = dataRow("juros_parcelamento")
                Else
                    valor_juro1 = 0
                End If

                ' Looks up the same tributo in the paid-share sub-division. If InserirFinanSeq1
                ' wrote nothing for it, Rows(0) throws and the method returns "Erro".
                Dim ds2 As New DataSet
                Dim da2 As New SqlClient.SqlDataAdapter("Select valor,desconto_parcelamento,honorario_parcelamento,correcao_parcelamento,multa_parcelamento,juros_parcelamento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema" _
                                                       & " and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo", conn)
                da2.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                da2.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                da2.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                da2.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                da2.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                da2.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                da2.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdividaNovo
                da2.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                da2.Fill(ds2)


                Dim row As DataRow
                row = ds2.Tables(0).Rows(0)
                valorCota = row("valor")
                If Not IsDBNull(row("desconto_parcelamento")) Then
                    valor_desconto1 = row("desconto_parcelamento")
                Else
                    valor_desconto1 = 0
                End If

                If Not IsDBNull(row("honorario_parcelamento")) Then
                    valor_honorarioCota = row("honorario_parcelamento")
                Else
                    valor_honorarioCota = 0
                End If

                If Not IsDBNull(row("correcao_parcelamento")) Then
                    valor_correcao2 = row("correcao_parcelamento")
                Else
                    valor_correcao2 = 0
                End If

                If Not IsDBNull(row("multa_parcelamento")) Then
                    valor_multa2 = row("multa_parcelamento")
                Else
                    valor_multa2 = 0
                End If
                If Not IsDBNull(row("juros_parcelamento")) Then
                    valor_juro2 = row("juros_parcelamento")
                Else
                    valor_juro2 = 0
                End If

                ' The variable names don't follow the columns: debito_correcao_desconto holds the
                ' honorario difference, debito_juro the multa difference and debito_juro_desconto
                ' the juros difference, and the parameters below pair each one with its own
                ' column. NULLs were read as 0 on both sides, so a NULL component becomes 0 in the
                ' remainder.
                debito_valor = valor - valorCota
                debito_correcao = valor_correcao1 - valor_correcao2
                debito_correcao_desconto = valor_honorario - valor_honorarioCota
                debito_desconto = valor_desconto - valor_desconto1
                debito_juro = valor_multa1 - valor_multa2
                debito_juro_desconto = valor_juro1 - valor_juro2

                Dim cmd As New SqlClient.SqlCommand("", conn)
                ' vencimento and the key columns are copied from the original line with this
                ' tributo; only the sub-division, tributo and amounts come from parameters.
                cmd.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,valor,desconto_parcelamento,honorario_parcelamento,correcao_parcelamento,multa_parcelamento,juros_parcelamento) " _
                & "select sistema,seqsistema,ano,mes,parcela,cddivida,@cdsubdividanovo,@tributo,vencimento,@valor,@desconto_parcelamento,@honorario_parcelamento,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento" _
                & " from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"

                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                ' The remainder sub-division is the one just above the paid share.
                cmd.Parameters.Add("@cdsubdividanovo", SqlDbType.Int).Value = cdsubdividaNovo + 1
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = debito_valor
                cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                cmd.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = debito_correcao_desconto
                cmd.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = debito_desconto
                cmd.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = debito_correcao
                cmd.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = debito_juro
                cmd.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = debito_juro_desconto

                ' The connection is opened and closed again for every detail line.
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                cmd = Nothing
                conn.Close()
            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    'VERIFICAR SE JÁ NÃO EXISTE MAIS DE UMA PARCELA COM A MESMA SUBDIVIDA
    Public Function VerificaDuplicidadeFinan(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        Dim total As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd.CommandTimeout = 120
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            total = cmd.ExecuteScalar
            conn.Close()
            VerificaDuplicidadeFinan = total
        Catch ex As Exception
            ' A failure goes to DesmembrarDebito, which returns "Erro".
            Throw
        End Try
    End Function

    'GRAVAR TODO O CALCULO DE DESDOBRAMENTO NAS TABELAS DE FINANCEIRO CONSOLIDADO E DETALHADO
    Public Function GravaFinan(id_execucao_movto As Integer, contribuinte As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer,
                               cdsubdivida As Integer, Data_Inscricao_Divida As String, ano_certidao As Integer, numero_certidao As Integer, data_parcelamento As String, wcddivida As String, wcdsubdivida As String)
        ' Sums the _seq rows of one sub-division per vencimento and writes one consolidated row
        ' per group. NULL sums become 0. Returns "" on success and "Erro" on failure; an
        ' exception also shows its message.
        Dim sql As String = ""
        Dim id_media As Integer
        Dim ds As New DataSet
        Dim correcao_parcelamento As Decimal = 0
        Dim multa_parcelamento As Decimal = 0
        Dim juros_parcelamento As Decimal = 0
        Dim desconto_parcelamento As Decimal = 0
        Dim honorario_parcelamento As Decimal = 0

        Try
            ' Grouping by vencimento means detail lines with different due dates become separate
            ' consolidated rows; the other grouped columns are fixed by the WHERE.
            Dim da As New SqlClient.SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor,sum(correcao_parcelamento) as correcao,sum(multa_parcelamento) as multa," _
                                              & " sum(juros_parcelamento) as juros,sum(honorario_parcelamento) as honorario,sum(desconto_parcelamento) as desconto from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida = @cddivida" _
                                              & " and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)

            ' Each group takes a fresh number from objGeral.BuscaNossoNumero, which is not this
            ' class's BuscaNossoNumero, and stores it as that row's nossonumero.
            For Each dataRow As DataRow In ds.Tables(0).Rows
                'GERA N NUMERO SEQUENCIAL QUE SERVIRÁ PARA AS COTAS DA MESMA PARCELA
                id_media = objGeral.BuscaNossoNumero
                If Not IsDBNull(dataRow("correcao")) Then
                    correcao_parcelamento = dataRow("correcao")
                Else
                    correcao_parcelamento = 0
                End If
                If Not IsDBNull(dataRow("multa")) Then
                    multa_parcelamento = dataRow("multa")
                Else
                    multa_parcelamento = 0
                End If
                If Not IsDBNull(dataRow("juros")) Then
                    juros_parcelamento = dataRow("juros")
                Else
                    juros_parcelamento = 0
                End If
                If Not IsDBNull(dataRow("desconto")) Then
                    desconto_parcelamento = dataRow("desconto")
                Else
                    desconto_parcelamento = 0
                End If
                If Not IsDBNull(dataRow("honorario")) Then
                    honorario_parcelamento = dataRow("honorario")
                Else
                    honorario_parcelamento = 0
                End If

                ' ano, mes, parcela, valor and vencimento are passed as text and converted to
                ' GravarFinanceiro's Integer, Decimal and Date parameters. An all-NULL valor or a
                ' NULL vencimento gives "", so the conversion throws and reaches the message
                ' below.
                If GravarFinanceiro(id_execucao_movto, contribuinte, sistema, seqsistema, dataRow("ano").ToString, dataRow("mes").ToString, dataRow("parcela").ToString, cddivida,
                                 cdsubdivida, dataRow("valor").ToString, dataRow("vencimento").ToString, id_media, Data_Inscricao_Divida, correcao_parcelamento, multa_parcelamento, juros_parcelamento, honorario_parcelamento,
                                 ano_certidao, numero_certidao, desconto_parcelamento, data_parcelamento, wcddivida, wcdsubdivida) <> "" Then
                    Return "Erro"
                End If

            Next
            ' sql is never assigned, so this returns "", the success value; with no groups at all,
            ' nothing is written and "" is still returned.
            Return sql
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    'GRAVA A ENTRADA DE PAGAMENTO DE PARCELAMENTO FINANCEIRO E CONSOLIDADO
    Public Function GravarFinanceiro(id_execucao_movto As Integer, contribuinte As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer,
                 cdsubdivida As Integer, valor As Decimal, vencimento As Date, nossonumero As Integer, data_inscricao_divida As String, correcao_parcelamento As Decimal, multa_parcelamento As Decimal, juros_parcelamento As Decimal, honorario_parcelamento As Decimal, ano_certidao As Integer, numero_certidao As Integer, desconto_parcelamento As Decimal, data_parcelamento As String, wcddivida As String, wcdsubdivida As String)

        ' Inserts one consolidated row for a split piece, carrying the CDA year and number, the
        ' movement id and the parcelamento totals, then records its nossonumero through
        ' objGeral.GravarTbNossoNumero. Empty data_inscricao_divida, data_parcelamento, wcddivida
        ' and wcdsubdivida are written as NULL, and other text is converted to Date or Int at
        ' execution. Returns "" or "Erro".
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim contador As Integer = 0
        Dim sql As String = ""

        sql = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,nossonumero,data_inscricao_divida,correcao_parcelamento,multa_parcelamento,juros_parcelamento,honorario_parcelamento,ano_certidao,numero_certidao,desconto_parcelamento,id_execucao_movto,data_parcelamento,wcddivida,wcdsubdivida) " _
            & "values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@nossonumero,@data_inscricao_divida,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento,@honorario_parcelamento,@ano_certidao,@numero_certidao,@desconto_parcelamento,@id_execucao_movto,@data_parcelamento,@wcddivida,@wcdsubdivida)"
        Try
            cmd.CommandText = sql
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
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            If data_inscricao_divida <> "" Then
                cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            Else
                cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = DBNull.Value
            End If
            cmd.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
            cmd.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
            cmd.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
            cmd.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento

            cmd.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_certidao
            cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            cmd.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
            cmd.Parameters.Add("@id_execucao_movto", SqlDbType.Int).Value = id_execucao_movto
            If data_parcelamento <> "" Then
                cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            Else
                cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = DBNull.Value
            End If
            If wcddivida <> "" Then
                cmd.Parameters.Add("@wcddivida", SqlDbType.Int).Value = wcddivida
            Else
                cmd.Parameters.Add("@wcddivida", SqlDbType.Int).Value = DBNull.Value
            End If
            If wcdsubdivida <> "" Then
                cmd.Parameters.Add("@wcdsubdivida", SqlDbType.Int).Value = wcdsubdivida
            Else
                cmd.Parameters.Add("@wcdsubdivida", SqlDbType.Int).Value = DBNull.Value
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            ' Runs only after the insert succeeded. Its return value isn't checked, but an
            ' exception it throws is caught below and reported as "Erro", although the row is
            ' already inserted.
            objGeral.GravarTbNossoNumero(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero)
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
