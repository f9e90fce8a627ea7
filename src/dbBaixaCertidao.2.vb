''' <summary>
''' Records certificate payments against the financial records and fills the FrmBaixaCertidao
''' controls. Every command opens the shared connection only if it is closed, and closes it after
''' running.
''' </summary>
Public Class dbBaixaCertidao
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Returns "Erro" after showing a message, "Erro - Contribuinte não Encontrado!", or
    ''' WkResultado when all checks pass.
    ''' </summary>
    Public Function Importar(ByVal id_header As Double, ByVal id_detalhes As Double, ByVal exercicio As Integer, ByVal dam As Double, ByVal pagamento As Date, ByVal credito As Date, ByVal valor_pago As Decimal, ByVal banco As String)
        Dim WkResultado As String = ""
        AlimentaBanco()
        Limpar()
        WkResultado = BuscaCertidao(dam, exercicio)

        If WkResultado = "Erro" Then
            MsgBox("Número DAM inválida!")
            Return "Erro"
        ElseIf WkResultado = "Erro - Contribuinte não Cadastrado" Then
            Return "Erro - Contribuinte não Encontrado!"
        ElseIf (FrmBaixaCertidao.TxtValorPago.Text) <> valor_pago Then
            MsgBox("DAM: " & dam & " com valor diferente do pagamento!")
            Return "Erro"
        Else
            Dim Fim As Integer = 0
            Return WkResultado
        End If
    End Function

    Public Sub Limpar()
        FrmBaixaCertidao.CmbBanco.SelectedValue = -1
        FrmBaixaCertidao.TxtAno.Text = ""
        FrmBaixaCertidao.TxtCertidao.Text = ""
        FrmBaixaCertidao.TxtPagamento.Value = Now()
        FrmBaixaCertidao.TxtDataCredito.Value = Now()
        FrmBaixaCertidao.TxtContribuinte.Text = ""
        ' Reset value written with a comma decimal separator, matching how amounts are shown on
        ' the form.
        FrmBaixaCertidao.TxtValorPago.Text = "0,00"
        FrmBaixaCertidao.TxtObservacoes.Text = ""
    End Sub

    ''' <summary>
    ''' The two date strings are bound to Date parameters, so they must hold text the provider can
    ''' convert to a date.
    ''' </summary>
    Public Sub DamBaixa(exercicio As Int32, certidao As Double, data_pagamento As String, data_credito As String, valor_pago As Decimal, observacoes As String)
        Dim Inc_comand As New SqlClient.SqlCommand("", conn)
        Inc_comand.CommandText = "INSERT INTO tb_execucao_baixa (exercicio,certidao,data_pagamento,data_credito,valor_pago,log_data,usuario_baixa,observacoes) VALUES (@exercicio,@certidao,@data_pagamento,@data_credito,@valor_pago,@log_data,@usuario_baixa,@observacoes)"
        Inc_comand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Inc_comand.Parameters.Add("@certidao", SqlDbType.BigInt).Value = certidao
        Inc_comand.Parameters.Add("@data_pagamento", SqlDbType.Date).Value = data_pagamento
        Inc_comand.Parameters.Add("@data_credito", SqlDbType.Date).Value = data_credito
        Inc_comand.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        Inc_comand.Parameters.Add("@log_data", SqlDbType.DateTime).Value = Now
        ' Stamps the logged-in user's code and the current time on each payment entry.
        Inc_comand.Parameters.Add("@usuario_baixa", SqlDbType.Int).Value = WkCodUsuario
        ' The column size is declared as 155 characters, so longer remarks are not sent whole.
        Inc_comand.Parameters.Add("@observacoes", SqlDbType.VarChar, 155).Value = observacoes
        If conn.State = ConnectionState.Closed Then conn.Open()
        Inc_comand.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub AlimentaBanco()
        Dim dad As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim dv As DataView
        Dim Referencia As DataRow
        Try
            ' In SQL Server, a NULL banco, agencia or descricao makes the whole nomeadd label NULL
            ' for that bank.
            dad = New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            ds = New DataSet
            dad.Fill(ds)
            FrmBaixaCertidao.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmBaixaCertidao.CmbBanco.DisplayMember = "nomeadd"
            FrmBaixaCertidao.CmbBanco.ValueMember = "id"
        Catch EX As Exception
            MsgBox("Erro ao carregar a lista de bancos!")
        End Try
    End Sub

    Public Function BuscaCertidao(Certidao As Double, exercicio As Int32)
        Dim Fim = ""
        Try
            Dim Ds As New DataSet
            ' Certificates with data_exclusao set count as deleted and are never found.
            Dim DA As New SqlClient.SqlDataAdapter("Select * from tb_execucao_debitos where certidao_exercicio = @exercicio and certidao_numero=@certidao and data_exclusao is null", conn)
            DA.SelectCommand.Parameters.Add("@certidao", SqlDbType.BigInt).Value = Certidao
            DA.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            DA.Fill(Ds)

            ' If no certificate matches, Rows(0) throws and the method returns "Erro". When
            ' several rows match, only the first one is read.
            Dim row As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("valor_corrigido")) Then
                FrmBaixaCertidao.TxtValorPago.Text = row.Item("valor_corrigido").ToString
            End If

            If Not IsDBNull(row.Item("contribuinte")) Then
                ' The contribuinte value is converted to Int32 when it is passed. A conversion or
                ' lookup failure both lead to the "not registered" message.
                If BuscaContribuinte(row.Item("contribuinte")) = "Erro" Then
                    FrmBaixaCertidao.TxtContribuinte.Text = "Contribuinte Não Cadastrado!"
                    Fim = "Erro - Contribuinte não Cadastrado"
                End If
            End If
            Return Fim
        Catch EX As Exception
            Return "Erro"
        End Try

    End Function

    Public Function BuscaContribuinte(Contribuinte As Int32)
        Try
            Dim Ds As New DataSet
            Dim DA As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            DA.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            DA.Fill(Ds)

            ' An unknown taxpayer code leaves the table empty, so this throws and the method
            ' returns "Erro".
            Dim row As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("nome")) Then
                FrmBaixaCertidao.TxtContribuinte.Text = row.Item("nome").ToString
            End If
            Return ""
        Catch EX As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Settles every detail line of a live certificate. Each line is either written as paid or
    ''' logged in tb_importa_naoimportado with a reason. Only an exception returns "Erro", and lines
    ''' handled before it stay written, because nothing runs in a transaction.
    ''' </summary>
    Public Function BaixaDam(id_header As Double, id_detalhes As Double, exercicio As Int32, certidao As Double, banco As Int32, pagamento As Date, credito As Date, importacao As Int32)
        Dim Erro As String
        Dim Contribuinte As Int32 = 0
        Dim Sistema As Int32 = 0
        Dim SeqSistema As Double = 0
        Dim Ano As Int32 = 0
        Dim Mes As Int32 = 0
        Dim Parcela As Int32 = 0
        Dim CdDivida As Int32 = 0
        Dim CdSubDivida As Int32 = 0
        Dim ValorOriginal As Decimal = 0
        Dim ValorSugerido As Decimal = 0
        Dim Correcao As Decimal = 0
        Dim Multa As Decimal = 0
        Dim Juros As Decimal = 0
        Dim WkValorTotal As Decimal = 0
        Dim Existe As Int32 = 0
        Try

            Dim Ds As New DataSet
            ' Lines are read in key order (contribuinte, sistema, seqsistema, ano, mes, parcela,
            ' cddivida, cdsubdivida). Deleted certificates are excluded through the header join.
            Dim Da As New SqlClient.SqlDataAdapter("Select tb_execucao_debitos_det.* from tb_execucao_debitos_det inner join tb_execucao_debitos on tb_execucao_debitos_det.id_execucao = tb_execucao_debitos.id_execucao and tb_execucao_debitos_det.ano_certidao=tb_execucao_debitos.certidao_exercicio and tb_execucao_debitos_det.numero_certidao = tb_execucao_debitos.certidao_numero  where tb_execucao_debitos_det.ano_certidao = @exercicio and tb_execucao_debitos_det.numero_certidao= @certidao and tb_execucao_debitos.data_exclusao is null order by contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida", conn)
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Da.SelectCommand.Parameters.Add("@certidao", SqlDbType.BigInt).Value = certidao
            Da.Fill(Ds)

            For Each Linha As DataRow In Ds.Tables(0).Rows

                ' Values go through ToString before implicit conversion. A NULL becomes "", which
                ' fails to convert to a number and ends the whole run.
                Contribuinte = (Linha.Item("contribuinte").ToString)
                Sistema = (Linha.Item("Sistema").ToString)
                SeqSistema = (Linha.Item("SeqSistema").ToString)
                Ano = (Linha.Item("Ano").ToString)
                Mes = (Linha.Item("Mes").ToString)
                Parcela = (Linha.Item("Parcela").ToString)
                CdDivida = (Linha.Item("CdDivida").ToString)
                CdSubDivida = (Linha.Item("CdSubDivida").ToString)
                ValorOriginal = (Linha.Item("valor").ToString)
                ValorSugerido = (Linha.Item("valor_sugerido").ToString)
                Correcao = (Linha.Item("correcao").ToString)
                Multa = (Linha.Item("multa").ToString)
                Juros = (Linha.Item("juros").ToString)
                ' The debt must already exist under the same key, without contribuinte. Otherwise
                ' the line is logged as "Débito não encontrado".
                Existe = VerificaDebito(Sistema, SeqSistema, Ano, Mes, Parcela, CdDivida, CdSubDivida)

                If Existe > 0 Then
                    Existe = 0
                    ' For firm code 13 the already-paid check is skipped, so the payment is
                    ' written even when one exists.
                    If WkCodFirma <> 13 Then
                        Existe = VerificaPagamentoDebito(pagamento, banco, Sistema, SeqSistema, Ano, Mes, Parcela, CdDivida, CdSubDivida)
                    End If
                    If Existe = 0 Then
                        ' The result in Erro decides whether the later writes run. A failed write is
                        ' logged as not imported and does not stop the loop or reach the caller.
                        Erro = objGeral.GravarPagamentoFinanceiro(Sistema, SeqSistema, Ano, Mes, Parcela, CdDivida, CdSubDivida, ValorSugerido, WkValorTotal, Juros, Multa, Correcao, 0, pagamento, banco, WkCodUsuario, credito, ValorSugerido, importacao, Linha("vencimento"), 0, Contribuinte, "certidao", 0)
                        If Erro = "" Then
                            Erro = objGeral.GravaPagamentoSeq(Sistema, SeqSistema, Ano, Mes, Parcela, CdDivida, CdSubDivida, ValorOriginal, ValorSugerido, WkValorTotal, Juros, Multa, Correcao, 0, pagamento, 0)
                        End If
                        ' When its writes succeed, a line with instalment 0 also marks every later
                        ' instalment of the same debt as paid.
                        If Parcela = 0 AndAlso Erro = "" Then
                            Erro = GravaPagamentoParcelas(pagamento, Sistema, SeqSistema, Ano, Mes, Parcela, CdDivida, CdSubDivida)
                        End If
                        If Erro <> "" Then
                            nao_importado(id_header, id_detalhes, Sistema, SeqSistema, Ano, Mes, Parcela, CdDivida, CdSubDivida, ValorOriginal, ValorSugerido, pagamento, "Erro na gravação do pagamento")
                        End If
                    Else
                        nao_importado(id_header, id_detalhes, Sistema, SeqSistema, Ano, Mes, Parcela, CdDivida, CdSubDivida, ValorOriginal, ValorSugerido, pagamento, "Consta Pagamento")
                    End If
                Else
                    nao_importado(id_header, id_detalhes, Sistema, SeqSistema, Ano, Mes, Parcela, CdDivida, CdSubDivida, ValorOriginal, ValorSugerido, pagamento, "Débito não encontrado")
                End If
            Next
            Return ""
        Catch EX As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Sets the payment date on every instalment above parcela that has the same sistema,
    ''' seqsistema, ano, cddivida and cdsubdivida, in any month. Rows with data_inclusao_divida set
    ''' are left as they are. Existing payment dates are overwritten.
    ''' </summary>
    Public Function GravaPagamentoParcelas(pagamento As Date, sistema As Int32, seqsistema As Double, ano As Int32, mes As Int32, parcela As Int32, cddivida As Int32, cdsubdivida As Int32)
        Try
            Dim Comando As New SqlClient.SqlCommand("", conn)

            ' The seq rows are filtered through their matching tb_cadastro_financeiro row, so the
            ' data_inclusao_divida rule applies to them as well.
            Comando.CommandText = "update tb_cadastro_financeiro_seq set tb_cadastro_financeiro_seq.pagamento = @pagamento from tb_cadastro_financeiro_seq inner join tb_cadastro_financeiro on tb_cadastro_financeiro_seq.sistema = tb_cadastro_financeiro.sistema and tb_cadastro_financeiro_seq.seqsistema = tb_cadastro_financeiro.seqsistema and tb_cadastro_financeiro_seq.ano = tb_cadastro_financeiro.ano and tb_cadastro_financeiro_seq.mes = tb_cadastro_financeiro.mes and tb_cadastro_financeiro_seq.parcela = tb_cadastro_financeiro.parcela and tb_cadastro_financeiro_seq.cddivida = tb_cadastro_financeiro.cddivida and tb_cadastro_financeiro_seq.cdsubdivida = tb_cadastro_financeiro.cdsubdivida where tb_cadastro_financeiro.sistema=@sistema and tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano and tb_cadastro_financeiro.parcela>@parcela and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.data_inclusao_divida is null"
            Comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Comando.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            If conn.State = ConnectionState.Closed Then conn.Open()
            Comando.ExecuteNonQuery()
            conn.Close()
            Comando = Nothing

            ' This is a separate command with no transaction. If it fails, the seq rows above keep
            ' the new date and the method returns "Erro".
            Dim def As New SqlClient.SqlCommand("", conn)
            def.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_inclusao_divida is null"
            def.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            def.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            def.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            def.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            def.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            def.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            def.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            If conn.State = ConnectionState.Closed Then conn.Open()
            def.ExecuteNonQuery()
            conn.Close()
            Comando = Nothing

            Return ""
        Catch EX As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    Public Sub nao_importado(id_header As Double, id_detalhes As Double, sistema As Int32, seqsistema As Double, ano As Int32, mes As Int32, parcela As Int32, cddivida As Int32, cdsubdivida As Int32, valor As Decimal, valor_pago As Decimal, pagamento As Date, observacao As String)
        Dim Inc_comand As New SqlClient.SqlCommand("", conn)
        Inc_comand.CommandText = "INSERT INTO tb_importa_naoimportado (id_header,id_detalhes,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,pagamento,valor_naoimportado,observacao) VALUES (@id_header,@id_detalhes,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@pagamento,@valor_naoimportado,@observacao)"
        Inc_comand.Parameters.Add("@id_header", SqlDbType.BigInt).Value = id_header
        Inc_comand.Parameters.Add("@id_detalhes", SqlDbType.BigInt).Value = id_detalhes
        Inc_comand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        Inc_comand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        Inc_comand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        Inc_comand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        Inc_comand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        Inc_comand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        Inc_comand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        Inc_comand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        Inc_comand.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        Inc_comand.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        ' The not-imported amount is the same value as valor_pago. BaixaDam passes the suggested
        ' value for both.
        Inc_comand.Parameters.Add("@valor_naoimportado", SqlDbType.Decimal).Value = valor_pago
        ' Reasons are limited to 50 characters.
        Inc_comand.Parameters.Add("@observacao", SqlDbType.VarChar, 50).Value = observacao
        If conn.State = ConnectionState.Closed Then conn.Open()
        Inc_comand.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Counts the detail lines of a live certificate whose matching financial record (contribuinte
    ''' included in the key) already has a payment date. Zero means none are paid.
    ''' </summary>
    Public Function VerificaPagamento(exercicio As Int32, certidao As Double)
        Dim Comando_2 As New SqlClient.SqlCommand("", conn)
        Comando_2.CommandText = "select count(*) from tb_execucao_debitos_det as dam inner join tb_cadastro_financeiro as finan on dam.contribuinte = finan.contribuinte and dam.sistema = finan.sistema and dam.seqsistema = finan.seqsistema and dam.ano = finan.ano and dam.mes = finan.mes and dam.parcela = finan.parcela and dam.cddivida = finan.cddivida and dam.cdsubdivida = finan.cdsubdivida inner join tb_execucao_debitos on dam.id_execucao = tb_execucao_debitos.id_execucao " & _
                                   "   where tb_execucao_debitos.data_exclusao is null and dam.ano_certidao = @exercicio and dam.numero_certidao=@certidao and not finan.pagamento is null"
        Comando_2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Comando_2.Parameters.Add("@certidao", SqlDbType.BigInt).Value = certidao
        Comando_2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim Valor As Int32 = Comando_2.ExecuteScalar()
        conn.Close()
        Return Valor
    End Function
    ''' <summary>
    ''' Returns how many financial records with this key already have a payment date, and more than
    ''' zero means paid. pagamento and banco play no part in the count.
    ''' </summary>
    Public Function VerificaPagamentoDebito(pagamento As Date, banco As Int32, sistema As Int32, seqsistema As Double, ano As Int32, mes As Int32, parcela As Int32, cddivida As Int32, cdsubdivida As Int32)
        Dim Comando_2 As New SqlClient.SqlCommand("", conn)
        Comando_2.CommandText = "select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida = @cdsubdivida and not pagamento is null"
        Comando_2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        Comando_2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        Comando_2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        Comando_2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        Comando_2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        Comando_2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        Comando_2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        Comando_2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim Valor As Int32 = Comando_2.ExecuteScalar()
        conn.Close()
        Return Valor
    End Function

    ''' <summary>
    ''' Counts matching financial records whether or not they are paid. BaixaDam treats any value
    ''' above zero as "the debt exists".
    ''' </summary>
    Public Function VerificaDebito(sistema As Int32, seqsistema As Double, ano As Int32, mes As Int32, parcela As Int32, cddivida As Int32, cdsubdivida As Int32)
        Dim Comando_2 As New SqlClient.SqlCommand("", conn)
        Comando_2.CommandText = "select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida = @cdsubdivida"
        Comando_2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        Comando_2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        Comando_2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        Comando_2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        Comando_2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        Comando_2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        Comando_2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        Comando_2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim Valor As Int32 = Comando_2.ExecuteScalar()
        conn.Close()
        Return Valor
    End Function

End Class
