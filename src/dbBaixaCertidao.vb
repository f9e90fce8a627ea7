''' <summary>
''' Posts payments for tax-debt certificates. It works directly on the controls of FrmBaixaCertidao
''' and on the shared connection conn. Every database method opens conn only if it is closed and
''' closes it after its command, so each one leaves it closed for the next.
''' </summary>
Public Class dbBaixaCertidao
    ''' <summary>
    ''' Created once in the constructor. BaixaDam uses it to record the financial payment and the
    ''' sequence payment of each debt item.
    ''' </summary>
    Protected objGeral As dbGeral
    Public Sub New()
        objGeral = New dbGeral
    End Sub
    ''' <summary>
    ''' Refreshes the bank list, resets the form, looks the certificate up and then checks the paid
    ''' amount. It returns "" when the certificate's value, shown in TxtValorPago, equals
    ''' valor_pago. Otherwise it shows a message naming the DAM number and returns "Erro". The
    ''' return type is Object, so callers compare the returned text.
    ''' </summary>
    Public Function Importar(id_header As Double, id_detalhes As Double, exercicio As Integer, dam As Double, pagamento As Date, credito As Date, valor_pago As Decimal, banco As String)
        Dim resultado As String = ""
        ' The banks are bound before Limpar runs, so that clearing the selected bank acts on the
        ' freshly loaded list.
        Call AlimentaBanco()
        Limpar()
        resultado = BuscaCertidao(dam, exercicio)

        If resultado = "Erro" Then
            MsgBox("Número DAM inválida!")
            Return "Erro"
        End If

        If resultado = "Erro - Contribuinte não Cadastrado" Then
            Return "Erro - Contribuinte não Encontrado!"
        End If

        ' The text is compared with a Double by late binding, so the text is converted using the
        ' current culture. BuscaCertidao has just put the certificate's value in the field.
        If FrmBaixaCertidao.TxtValorPago.Text <> Convert.ToDouble(valor_pago) Then
            MsgBox("DAM: " & dam & " com valor diferente do pagamento!")
            Return "Erro"
        End If

        Dim valida_baixa As Integer
        valida_baixa = 0

        Return resultado
    End Function
    ''' <summary>
    ''' Puts every field of the form back to its empty state. It is called by Importar right after
    ''' the bank list is reloaded.
    ''' </summary>
    Public Sub Limpar()
        ' Setting a value that no bank id matches leaves the combo with no selection.
        FrmBaixaCertidao.CmbBanco.SelectedValue = -1
        FrmBaixaCertidao.TxtAno.Text = ""
        FrmBaixaCertidao.TxtCertidao.Text = ""
        FrmBaixaCertidao.TxtPagamento.Value = Now
        FrmBaixaCertidao.TxtDataCredito.Value = Now
        FrmBaixaCertidao.TxtContribuinte.Text = ""
        ' Written with a comma as the decimal separator, the format the paid-value comparison in
        ' Importar relies on.
        FrmBaixaCertidao.TxtValorPago.Text = "0,00"
        FrmBaixaCertidao.TxtObservacoes.Text = ""
    End Sub
    ''' <summary>
    ''' Writes one log row per certificate payment to tb_execucao_baixa. The row is stamped with the
    ''' current time and the logged-in user WkCodUsuario. The two dates arrive as strings, and
    ''' ADO.NET converts them to SQL dates only when the command runs, so text that is not a valid
    ''' date throws there.
    ''' </summary>
    Public Sub DamBaixa(exercicio As Integer, certidao As Double, data_pagamento As String, data_credito As String, valor_pago As Decimal, observacoes As String)

        Dim comandInsert As New SqlClient.SqlCommand("", conn)
        comandInsert.CommandText = "INSERT INTO tb_execucao_baixa (exercicio,certidao,data_pagamento,data_credito,valor_pago,log_data,usuario_baixa,observacoes) VALUES (@exercicio,@certidao,@data_pagamento,@data_credito,@valor_pago,@log_data,@usuario_baixa,@observacoes)"
        comandInsert.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comandInsert.Parameters.Add("@certidao", SqlDbType.BigInt).Value = certidao
        comandInsert.Parameters.Add("@data_pagamento", SqlDbType.Date).Value = data_pagamento
        comandInsert.Parameters.Add("@data_credito", SqlDbType.Date).Value = data_credito
        comandInsert.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        comandInsert.Parameters.Add("@log_data", SqlDbType.DateTime).Value = Now
        comandInsert.Parameters.Add("@usuario_baixa", SqlDbType.Int).Value = WkCodUsuario
        ' A string longer than the declared size of 155 is cut to that size by the parameter
        ' before it is sent.
        comandInsert.Parameters.Add("@observacoes", SqlDbType.VarChar, 155).Value = observacoes
        ' conn is shared by every method, so it is opened only when closed and closed again right
        ' after the insert.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comandInsert.ExecuteNonQuery()
        conn.Close()


    End Sub
    ''' <summary>
    ''' Fills the bank combo from tb_cadbanc, ordered by description. Each entry shows "banco -
    ''' agencia - descricao", and its value is the bank id. Under SQL Server's default null
    ''' handling, a NULL in any of the three columns makes the whole label NULL. Any error is
    ''' shown in a message, and the combo keeps whatever source it had before.
    ''' </summary>
    Public Sub AlimentaBanco()

        Try
            Dim daBanco As New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim dsBanco As New DataSet
            daBanco.Fill(dsBanco)
            FrmBaixaCertidao.CmbBanco.DataSource = dsBanco.Tables(0).DefaultView
            FrmBaixaCertidao.CmbBanco.DisplayMember = "nomeadd"
            FrmBaixaCertidao.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Looks up an active certificate (data_exclusao is null) by year and number. It puts the
    ''' certificate's corrected value into the paid field and loads the taxpayer's name. It returns
    ''' "" on success and "Erro - Contribuinte não Cadastrado" when the taxpayer code has no match.
    ''' It returns "Erro" when the certificate is missing or any other exception occurs. Only the
    ''' first matching row is used.
    ''' </summary>
    Public Function BuscaCertidao(Certidao As Double, exercicio As Integer)
        Dim retorno As String = ""

        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_execucao_debitos where certidao_exercicio = @exercicio and certidao_numero=@certidao and data_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@certidao", SqlDbType.BigInt).Value = Certidao
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)

            Dim myRow As DataRow

            ' When no certificate matches, Rows(0) throws, and the Catch turns that into "Erro".
            myRow = ds.Tables(0).Rows(0)

            ' A NULL valor_corrigido leaves the paid field with whatever it held before.
            If IsDBNull(myRow("valor_corrigido")) = False Then
                FrmBaixaCertidao.TxtValorPago.Text = myRow("valor_corrigido").ToString
            End If

            If IsDBNull(myRow("contribuinte")) = False Then
                ' The column value is converted to Integer for the call. BuscaContribuinte signals
                ' a missing taxpayer only by returning "Erro".
                If BuscaContribuinte(myRow("contribuinte")) = "Erro" Then
                    FrmBaixaCertidao.TxtContribuinte.Text = "Contribuinte Não Cadastrado!"
                    retorno = "Erro - Contribuinte não Cadastrado"
                End If
            End If

            Return retorno

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Finds the taxpayer by code and writes the name into TxtContribuinte. It returns "" when a
    ''' row exists and "Erro" when Rows(0) throws because no row matches. A NULL name leaves the
    ''' field unchanged but still returns "".
    ''' </summary>
    Public Function BuscaContribuinte(Contribuinte As Integer)

        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim myRow As DataRow

            myRow = ds.Tables(0).Rows(0)

            If IsDBNull(myRow("nome")) = False Then
                FrmBaixaCertidao.TxtContribuinte.Text = myRow("nome").ToString
            End If


            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Posts a certificate's payment item by item. It loads every detail row of the certificate
    ''' whose header is active, ordered by the full debt key. Items with no financial row, or
    ''' already paid, are logged through nao_importado instead of being posted. It returns "" after
    ''' the loop and "Erro" on any exception. Rows written before an exception are not undone here.
    ''' </summary>
    Public Function BaixaDam(id_header As Double, id_detalhes As Double, exercicio As Integer, certidao As Double, banco As Integer, pagamento As Date, credito As Date, importacao As Integer)

        Try
            Dim contribuinte As Integer
            contribuinte = 0

            Dim sistema As Integer
            sistema = 0
            Dim SeqSistema As Double
            SeqSistema = 0
            Dim ano As Integer
            ano = 0
            Dim mes As Integer
            mes = 0
            Dim parcela As Integer
            parcela = 0
            Dim cddivida As Integer
            cddivida = 0
            Dim cdsubdivida As Integer
            cdsubdivida = 0

            Dim valor As Decimal
            valor = 0
            Dim valor_sugerido As Decimal
            valor_sugerido = 0
            Dim correcao As Decimal
            correcao = 0
            Dim multa As Decimal
            multa = 0
            Dim juros As Decimal
            juros = 0
            Dim juros_multa As Decimal
            ' Never reassigned, so every call below passes 0 for juros_multa.
            juros_multa = 0
            Dim honorarios As Decimal
            honorarios = 0
            Dim mensagem As String
            Dim ret_debito_det As Integer
            ret_debito_det = 0


            Dim ds As New DataSet
            ' The join matches the detail to its header on id, year and number, so items of a
            ' deleted certificate header are left out.
            Dim da As New SqlClient.SqlDataAdapter("Select tb_execucao_debitos_det.* from tb_execucao_debitos_det inner join tb_execucao_debitos on tb_execucao_debitos_det.id_execucao = tb_execucao_debitos.id_execucao and tb_execucao_debitos_det.ano_certidao=tb_execucao_debitos.certidao_exercicio and tb_execucao_debitos_det.numero_certidao = tb_execucao_debitos.certidao_numero  where tb_execucao_debitos_det.ano_certidao = @exercicio and tb_execucao_debitos_det.numero_certidao= @certidao and tb_execucao_debitos.data_exclusao is null order by contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@certidao", SqlDbType.BigInt).Value = certidao

            da.Fill(ds)

            For Each Row As DataRow In ds.Tables(0).Rows
                ' Each column goes through ToString and an implicit conversion to the local's
                ' type. A NULL gives "", which fails to convert and throws, and the Catch then
                ' ends the whole loop with "Erro". Only honorarios is guarded against NULL.
                contribuinte = Row("contribuinte").ToString
                sistema = Row("Sistema").ToString
                SeqSistema = Row("SeqSistema").ToString
                ano = Row("Ano").ToString
                mes = Row("Mes").ToString
                parcela = Row("Parcela").ToString
                cddivida = Row("CdDivida").ToString
                cdsubdivida = Row("CdSubDivida").ToString
                valor = Row("valor").ToString
                valor_sugerido = Row("valor_sugerido").ToString
                correcao = Row("correcao").ToString
                multa = Row("multa").ToString
                juros = Row("juros").ToString
                If Not IsDBNull(Row("honorarios")) Then honorarios = Row("honorarios").ToString Else honorarios = 0
                ' Any count above zero means the item exists in tb_cadastro_financeiro, whether or
                ' not it is paid.
                ret_debito_det = VerificaDebito(sistema, SeqSistema, ano, mes, parcela, cddivida, cdsubdivida)

                If ret_debito_det > 0 Then

                    ' Reset so that, when the paid check below is skipped, the item is treated as
                    ' unpaid and gets posted.
                    ret_debito_det = 0
                    ' For firm code 13 the already-paid check is skipped, so such items are posted
                    ' again even if a payment date exists.
                    If WkCodFirma <> 13 Then
                        ret_debito_det = VerificaPagamentoDebito(pagamento, banco, sistema, SeqSistema, ano, mes, parcela, cddivida, cdsubdivida)
                    End If
                    If ret_debito_det = 0 Then
                        ' The payment is recorded with valor_sugerido as the amount and the detail
                        ' row's due date. The contribuinte is also passed, together with the fixed
                        ' origin "certidao".
                        mensagem = objGeral.GravarPagamentoFinanceiro(sistema, SeqSistema, ano, mes, parcela, cddivida, cdsubdivida, valor_sugerido, juros_multa, juros, multa, correcao, 0, pagamento, banco, WkCodUsuario, credito, valor_sugerido, importacao, Row("vencimento"), 0, contribuinte, "certidao", honorarios)

                        ' The sequence payment is written only when the financial payment returned
                        ' an empty message.
                        If mensagem = "" Then
                            mensagem = objGeral.GravaPagamentoSeq(sistema, SeqSistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_sugerido, juros_multa, juros, multa, correcao, 0, pagamento, honorarios)
                        End If

                        ' For a parcela 0 item whose writes succeeded this also stamps the later
                        ' instalments: an item with ano 2020 and parcela 0 also stamps instalments
                        ' 1, 2 and so on of the same key with this payment date. A failed write is
                        ' logged as not imported.
                        If parcela = 0 And mensagem = "" Then
                            mensagem = GravaPagamentoParcelas(pagamento, sistema, SeqSistema, ano, mes, parcela, cddivida, cdsubdivida)
                        End If
                        If mensagem <> "" Then
                            nao_importado(id_header, id_detalhes, sistema, SeqSistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_sugerido, pagamento, "Erro na gravação do pagamento")
                        End If
                    Else
                        ' The detail row exists but already has a payment date, so it is logged as
                        ' "Consta Pagamento".
                        nao_importado(id_header, id_detalhes, sistema, SeqSistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_sugerido, pagamento, "Consta Pagamento")
                    End If
                Else
                    ' No financial row matches the key, so the item is logged as "Débito não
                    ' encontrado".
                    nao_importado(id_header, id_detalhes, sistema, SeqSistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_sugerido, pagamento, "Débito não encontrado")
                End If

            Next

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Stamps the payment date on every instalment after the given parcela that has the same
    ''' sistema, seqsistema, ano, cddivida and cdsubdivida, for any month. Rows with a
    ''' data_inclusao_divida are excluded. It returns "" or "Erro".
    ''' </summary>
    Public Function GravaPagamentoParcelas(pagamento As Date, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)

        Try

            Dim comando As New SqlClient.SqlCommand("", conn)
            ' The seq rows are updated through a join to the main table, so the
            ' data_inclusao_divida filter picks the same rows in both updates. Existing payment
            ' dates are overwritten, since pagamento itself is not tested.
            comando.CommandText = "update tb_cadastro_financeiro_seq set tb_cadastro_financeiro_seq.pagamento = @pagamento from tb_cadastro_financeiro_seq inner join tb_cadastro_financeiro on tb_cadastro_financeiro_seq.sistema = tb_cadastro_financeiro.sistema and tb_cadastro_financeiro_seq.seqsistema = tb_cadastro_financeiro.seqsistema and tb_cadastro_financeiro_seq.ano = tb_cadastro_financeiro.ano and tb_cadastro_financeiro_seq.mes = tb_cadastro_financeiro.mes and tb_cadastro_financeiro_seq.parcela = tb_cadastro_financeiro.parcela and tb_cadastro_financeiro_seq.cddivida = tb_cadastro_financeiro.cddivida and tb_cadastro_financeiro_seq.cdsubdivida = tb_cadastro_financeiro.cdsubdivida where tb_cadastro_financeiro.sistema=@sistema and tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano and tb_cadastro_financeiro.parcela>@parcela and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.data_inclusao_divida is null"
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comando.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comando.ExecuteNonQuery()
            conn.Close()
            comando = Nothing

            Dim comando2 As New SqlClient.SqlCommand("", conn)
            ' Applies the same key and instalment filter to the main financial rows.
            comando2.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_inclusao_divida is null"
            comando2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comando2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comando2.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comando2.ExecuteNonQuery()
            conn.Close()
            comando = Nothing

            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Logs a debt item that could not be posted to tb_importa_naoimportado, together with the
    ''' header and detail ids and a reason text. The value passed as valor_pago is stored in both
    ''' valor_pago and valor_naoimportado. BaixaDam passes valor_sugerido here.
    ''' </summary>
    Public Sub nao_importado(id_header As Double, id_detalhes As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, valor_pago As Decimal, pagamento As Date, observacao As String)

        Dim comandInsert As New SqlClient.SqlCommand("", conn)
        comandInsert.CommandText = "INSERT INTO tb_importa_naoimportado (id_header,id_detalhes,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,pagamento,valor_naoimportado,observacao) VALUES (@id_header,@id_detalhes,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@pagamento,@valor_naoimportado,@observacao)"
        comandInsert.Parameters.Add("@id_header", SqlDbType.BigInt).Value = id_header
        comandInsert.Parameters.Add("@id_detalhes", SqlDbType.BigInt).Value = id_detalhes
        comandInsert.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        comandInsert.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        comandInsert.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comandInsert.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comandInsert.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        comandInsert.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        comandInsert.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        comandInsert.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        comandInsert.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        comandInsert.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        comandInsert.Parameters.Add("@valor_naoimportado", SqlDbType.Decimal).Value = valor_pago
        ' Reason texts longer than 50 characters are cut to that size by the parameter.
        comandInsert.Parameters.Add("@observacao", SqlDbType.VarChar, 50).Value = observacao
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comandInsert.ExecuteNonQuery()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Counts the items of an active certificate whose financial row already has a payment date, so
    ''' 0 means none is paid. Unlike the per-item checks, this join also matches on contribuinte.
    ''' ExecuteScalar's Object result is converted to Integer.
    ''' </summary>
    Public Function VerificaPagamento(exercicio As Integer, certidao As Double)

        Dim comandSelect As New SqlClient.SqlCommand("", conn)
        comandSelect.CommandText = "select count(*) from tb_execucao_debitos_det as dam inner join tb_cadastro_financeiro as finan on dam.contribuinte = finan.contribuinte and dam.sistema = finan.sistema and dam.seqsistema = finan.seqsistema and dam.ano = finan.ano and dam.mes = finan.mes and dam.parcela = finan.parcela and dam.cddivida = finan.cddivida and dam.cdsubdivida = finan.cdsubdivida inner join tb_execucao_debitos on dam.id_execucao = tb_execucao_debitos.id_execucao    where tb_execucao_debitos.data_exclusao is null and dam.ano_certidao = @exercicio and dam.numero_certidao=@certidao and not finan.pagamento is null"
        comandSelect.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comandSelect.Parameters.Add("@certidao", SqlDbType.BigInt).Value = certidao
        comandSelect.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim retorno As Integer
        retorno = comandSelect.ExecuteScalar
        conn.Close()

        Return retorno

    End Function
    ''' <summary>
    ''' Returns how many financial rows with this exact key already have a payment date. BaixaDam
    ''' treats any value above zero as already paid.
    ''' </summary>
    Public Function VerificaPagamentoDebito(pagamento As Date, banco As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)

        Dim comandSelect As New SqlClient.SqlCommand("", conn)
        comandSelect.CommandText = "select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida = @cdsubdivida and not pagamento is null"
        comandSelect.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        comandSelect.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        comandSelect.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comandSelect.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comandSelect.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        comandSelect.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        comandSelect.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        comandSelect.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim retorno As Integer
        retorno = comandSelect.ExecuteScalar
        conn.Close()

        Return retorno

    End Function
    ''' <summary>
    ''' Returns how many financial rows match this exact key, paid or not. BaixaDam treats 0 as a
    ''' missing debt. No contribuinte filter is applied.
    ''' </summary>
    Public Function VerificaDebito(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)

        Dim comandSelect As New SqlClient.SqlCommand("", conn)
        comandSelect.CommandText = "select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida = @cdsubdivida"
        comandSelect.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        comandSelect.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        comandSelect.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comandSelect.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comandSelect.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        comandSelect.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        comandSelect.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        comandSelect.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim retorno As Integer
        retorno = comandSelect.ExecuteScalar
        conn.Close()

        Return retorno

    End Function
End Class
