' Finds and corrects differences between instalment totals in tb_cadastro_financeiro and the sum
' of their breakdown rows in tb_cadastro_financeiro_seq, working with the form
' FrmInconsistenciaValor. Each Gerar_Inconsistencia method first empties tb_tmp_posicao with
' Delete_Temp. It then selects instalments using the given filters, asks a SomaValorSeq function
' for the matching breakdown total, and writes each difference through Gravar_Temp. atualiza then
' reads tb_tmp_posicao back and adds each difference into the breakdown rows. Every method shares
' the connection conn, opening it when it is closed and mostly closing it after its statements,
' while data adapters open and close it themselves.
Imports System.Data.SqlClient

Public Class dbInconsistenciaValor

    ''' <summary>
    ''' Helper used only by atualiza, to create a breakdown row when an instalment has none.
    ''' </summary>
    Protected objGeral As New dbGeral
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Clears the system choice on the form; SelectedIndex -1 leaves no item selected.
    ''' </summary>
    Public Sub LIMPAR()
        With FrmInconsistenciaValor
            .cmbSistema.SelectedIndex = -1


        End With
    End Sub

    Public Sub AlimentaSistema()
        ' Each item shows the code and the description joined as text, so code 3 with description
        ' Taxa displays "3 - Taxa", while codigo stays the bound value.
        Dim da As New SqlClient.SqlDataAdapter("SELECT codigo, (CAST(codigo AS VARCHAR) + ' - ' +  CAST(descricao AS VARCHAR(MAX))) AS descricao FROM tb_sistemas ORDER BY codigo", conn)
        Dim ds As New DataSet
        Try


            ' Fill opens and closes conn itself when it is closed. Any failure is swallowed by the
            ' empty Catch, so the combo keeps its previous items and no message appears.
            da.Fill(ds)
            With FrmInconsistenciaValor.cmbSistema
                .DataSource = ds.Tables(0).DefaultView
                .DisplayMember = "descricao"
                .ValueMember = "codigo"
            End With
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Removes every row of tb_tmp_posicao, whichever user wrote it, so each generator starts from
    ''' an empty list of differences.
    ''' </summary>
    Public Sub Delete_Temp(ByVal usuario As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.Connection = conn

            cmd.CommandText = "DELETE FROM tb_tmp_posicao"
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            ' On failure the user is warned and the connection is closed, and the caller goes on
            ' with whatever rows remain.
            MsgBox("Erro ao Apagar o Temporário!")
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Records one difference row for an instalment. The user column takes WkCodUsuario instead of
    ''' an argument, and atualiza later reads these rows back.
    ''' </summary>
    Public Sub Gravar_Temp(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal diferenca As Decimal)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_tmp_posicao (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, usuario,diferenca) VALUES " & _
                                "(@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @usuario,@diferenca)"
            With cmd.Parameters
                ' contribuinte arrives as a Double and is bound as Int, so it must fit a 32-bit
                ' integer; seqsistema is bound as BigInt.
                .Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                .Add("@sistema", SqlDbType.Int).Value = sistema
                .Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                .Add("@ano", SqlDbType.Int).Value = ano
                .Add("@mes", SqlDbType.Int).Value = mes
                .Add("@parcela", SqlDbType.Int).Value = parcela
                .Add("@cddivida", SqlDbType.Int).Value = cddivida
                .Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                .Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                .Add("@diferenca", SqlDbType.Decimal).Value = diferenca
            End With
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
        Catch ex As Exception
            ' Failures only show a message, so the calling loop goes on with the next instalment.
            MsgBox("Erro ao Gerar Temporário!", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses the payment of one instalment by setting its payment columns to NULL. The
    ''' tb_cadastro_financeiro row is updated first, then the matching tb_cadastro_financeiro_seq
    ''' rows.
    ''' </summary>
    Public Sub EstornaFinan(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = _
            "update tb_cadastro_financeiro set " & _
            "valor_pago = null," & _
            "valor_desconto = null," & _
            "valor_juros = null," & _
            "valor_multa = null," & _
            "valor_correcao = null," & _
            "valor_outros = null," & _
            "pagamento = null," & _
            "id_banco_baixa = null," & _
            "id_usuario_baixa = null," & _
            "hora_baixa = null," & _
            "data_credito = null," & _
            "tipo_baixa = null," & _
            "codigo_movimento = null," & _
            "valor_sugerido = null " & _
            "where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"

            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' Both updates run on one open connection without a transaction, so if the second
            ' fails the first stays applied and only a message is shown.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.Connection = conn
            cmd.ExecuteNonQuery()
            Dim cmd1 As New SqlClient.SqlCommand("", conn)
            ' The breakdown update matches on the seven key columns without contribuinte, and
            ' skips rows whose data_cancelamento is set, so those rows keep their payment data.
            cmd1.CommandText = _
           "update tb_cadastro_financeiro_seq set " & _
           "valor_pago = null," & _
           "valor_desconto = null," & _
           "valor_juros = null," & _
           "valor_multa = null," & _
           "valor_correcao = null," & _
           "valor_outros = null," & _
           "pagamento = null " & _
           "where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null"
            cmd1.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd1.Parameters.Add("@seqsistema", SqlDbType.Int).Value = seqsistema
            cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd1.Connection = conn
            cmd1.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao Gerar Estorno!", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Numbers ordem_impressao in tb_codigo_de_barras by street code and then by house number.
    ''' Returns an empty string on success and "Erro" on any failure.
    ''' </summary>
    Public Function gerar_ordemimpressao()
        Try
            Dim seq, seqsist As Double
            seq = 0
            seqsist = 0
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim ds As New DataSet
            Dim sql As String
            Dim sd As SqlClient.SqlDataAdapter
            ' numero is cast to int for ordering so that 2 sorts before 10. A non-numeric numero
            ' makes the query fail, and the function then returns "Erro".
            sql = "Select exercicio,cadastro,codigo_logradouro,numero from tb_cadastro_iptu where exercicio=2014 order by codigo_logradouro,cast(numero as int)"
            sd = New SqlDataAdapter(sql, conn)
            sd.Fill(ds)
            For Each dr As DataRow In ds.Tables(0).Rows
                seqsist = dr("cadastro")
                ' Example: the first selected row gives ordem_impressao 0 to barcode rows whose
                ' seqsistema equals its cadastro, the second gives 1, and so on. Every barcode row
                ' sharing that seqsistema gets the same number.
                cmd.CommandText = "update tb_codigo_de_barras set ordem_impressao = " & seq & " where seqsistema = " & seqsist
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                ' The connection is opened and closed once per row, and DoEvents lets the form
                ' repaint during the loop.
                conn.Close()
                seq = seq + 1
                Application.DoEvents()
            Next
            MsgBox("Fim")
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Compares each selected instalment's valor with the sum of its breakdown valor, and records
    ''' valor minus that sum when they differ.
    ''' </summary>
    Public Sub Gerar_Inconsistencia(ByVal sistema As String, ByVal divida As Boolean, ByVal wPagto As Boolean, ByVal wpagamento As Date)
        Dim ds As New DataSet
        Dim sql As String = ""
        Dim soma As Decimal
        soma = 0.0
        Dim dif As Decimal
        dif = 0.0
        Delete_Temp(WkCodUsuario)
        ' For a String, comparing with Nothing in Visual Basic is also true for an empty string.
        ' Both therefore mean no system filter, and the query spans every system.
        If sistema <> Nothing Then
            sql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro where sistema=@sistema"
            If divida Then sql = sql & " and not data_inscricao_divida is null"
            If wPagto Then sql = sql & " and pagamento = @pagamento"
        Else

            ' Without a system filter, the first condition added must open the WHERE clause, so
            ' the debt and date filters choose between where and and by which comes first.
            sql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro"
            If divida Then
                sql = sql & " where not data_inscricao_divida is null"
                If wPagto Then sql = sql & " and pagamento = @pagamento"
            Else
                If wPagto Then sql = sql & " where pagamento = @pagamento"
            End If
        End If

        If FrmInconsistenciaValor.TxtAno.Text <> "" Then
            ' The year filter adds and or where by looking for an existing where. For example,
            ' with no system, debt or date filter, the year becomes the only condition.
            If InStr(sql, " where ") > 0 Then sql = sql & " and" Else sql = sql & " where"
            ' When a payment date was chosen, the year applies to pagamento; otherwise it applies
            ' to vencimento.
            If wPagto Then
                sql = sql & " year(pagamento) = @anofiltro"
            Else
                sql = sql & " year(vencimento) = @anofiltro"
            End If
        End If

        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        ' Each parameter is added under the same condition that put its placeholder into the SQL,
        ' so these blocks must change together with the ones above.
        If sistema <> Nothing Then
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        If wPagto Then
            da.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = wpagamento
        End If
        If FrmInconsistenciaValor.TxtAno.Text <> "" Then
            ' The year text is converted to an integer when the query runs. Text that is not a
            ' number makes Fill fail, and since this method has no Try, the error reaches the
            ' caller after Delete_Temp has already run.
            da.SelectCommand.Parameters.Add("@anofiltro", SqlDbType.Int).Value = FrmInconsistenciaValor.TxtAno.Text
        End If
        ' The timeout for this select is raised to 240 seconds from the 30-second default.
        da.SelectCommand.CommandTimeout = 240
        da.Fill(ds)


        For Each dr As DataRow In ds.Tables(0).Rows
            soma = 0.0
            dif = 0.0
            ' SomaValorSeq returns 0 both when no breakdown rows exist and when its query fails.
            ' Both cases show the erro message, and the instalment is skipped.
            soma = SomaValorSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"))
            If soma = 0 Then
                MsgBox("erro")
            Else
                ' A NULL valor is skipped. Otherwise, valor 150 against a breakdown sum of 140
                ' records a difference of 10.00, and a sum of 160 records -10.00.
                If Not IsDBNull(dr("valor")) Then
                    If soma <> dr("valor") Then
                        dif = dr("valor") - soma
                        Gravar_Temp(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dif)
                    End If
                Else

                End If
            End If
            Application.DoEvents()
        Next
        ' The success message appears even when rows were skipped or Gravar_Temp reported errors.
        MsgBox("Inconsistência Gerada com Sucesso!", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Adds one breakdown row under the lowest tributo used by any breakdown row of the same system
    ''' and year. The method has no Try, so a failed insert reaches the caller.
    ''' </summary>
    Public Sub inserirtributo(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim tributo As Integer
        ' If the system and year have no breakdown rows, buscatrib gets a NULL minimum, and its
        ' conversion to Integer throws before anything is inserted.
        tributo = buscatrib(sistema, ano)
        cmd.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) values " & _
                 "(@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@vencimento)"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Compares paid instalments (valor_pago &gt; 0) with their paid breakdown rows.
    ''' SomaValorSeqPago filters by wpagamento when wPagto is True, and otherwise by the instalment's
    ''' own pagamento, so only breakdown rows paid on that date are counted. When chestorna is
    ''' checked, each mismatch is reversed before it is recorded.
    ''' </summary>
    Public Sub Gerar_Inconsistencia1(ByVal sistema As String, ByVal divida As Boolean, ByVal wPagto As Boolean, ByVal wpagamento As Date)
        Dim ds As New DataSet
        Dim sql As String = ""
        Dim soma As Decimal
        soma = 0.0
        Dim dif As Decimal
        dif = 0.0
        ' Unlike Gerar_Inconsistencia, this pass has no year filter and keeps the default command
        ' timeout. It selects pagamento so each row can be matched by its own payment date.
        Delete_Temp(WkCodUsuario)
        If sistema <> Nothing Then
            sql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,pagamento from tb_cadastro_financeiro where sistema=@sistema"
            If divida Then sql = sql & " and not data_inscricao_divida is null"
            If wPagto Then sql = sql & " and pagamento = @pagamento"
        Else

            sql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,pagamento from tb_cadastro_financeiro"
            If divida Then
                sql = sql & " where not data_inscricao_divida is null"
                If wPagto Then sql = sql & " and pagamento = @pagamento"
            Else
                If wPagto Then sql = sql & " where pagamento = @pagamento"
            End If
        End If
        ' valor_pago>0 joins the WHERE clause in the same way as the other filters, so only paid
        ' instalments are compared.
        If InStr(sql, " where ") > 0 Then sql = sql & " and valor_pago>0" Else sql = sql & " where valor_pago>0"
        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        If sistema <> Nothing Then
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        If wPagto Then
            da.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = wpagamento
        End If
        ' Fill opens conn itself if needed and leaves it in the state it found.
        da.Fill(ds)

        For Each dr As DataRow In ds.Tables(0).Rows
            soma = 0.0
            dif = 0.0
            Try
                ' A breakdown query error is shown and ends the whole pass at once. Rows already
                ' written stay in tb_tmp_posicao, no success message follows, and with chestorna
                ' checked, earlier mismatches stay reversed.
                soma = SomaValorSeqPago(If(wPagto OrElse IsDBNull(dr("pagamento")), wpagamento, dr("pagamento")), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"))
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            ' Example: valor 100 with paid breakdown rows summing to 80 records 20.00. If there
            ' are no paid breakdown rows on that date, the sum is 0 and the whole valor is
            ' recorded.
            If soma <> dr("valor") Then
                If FrmInconsistenciaValor.chestorna.Checked Then EstornaFinan(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"))
                ' dif uses the valor already read into dr, so the reversal just before does not
                ' change the recorded amount.
                dif = dr("valor") - soma
                Gravar_Temp(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dif)
            Else
            End If
            Application.DoEvents()
        Next

        MsgBox("Inconsistência Gerada com Sucesso!", MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Returns the sum of breakdown valor for one instalment key, or 0 when there are no rows or
    ''' the query fails.
    ''' </summary>
    Public Function SomaValorSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim ds As New DataSet
            Dim valor As Decimal
            Dim da As New System.Data.SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)

            ' An aggregate without GROUP BY always yields one row, so Rows(0) exists. SUM over no
            ' rows is NULL, which becomes 0.
            If ds.Tables.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(dr(0)) Then valor = CDec(dr(0)) Else valor = 0.0
            Else
                valor = 0.0
            End If
            Return valor
        Catch ex As Exception
            ' Errors are absorbed here, while SomaValorSeqPago rethrows them.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Sums breakdown valor for one instalment key, counting only rows paid on the given date with
    ''' valor_pago above zero.
    ''' </summary>
    Public Function SomaValorSeqPago(ByVal pagamento As Date, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try

            Dim ds As New DataSet
            Dim valor As Decimal
            Dim da As New System.Data.SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and pagamento=@pagamento and valor_pago > 0", conn)
            da.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)

            If ds.Tables.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(dr(0)) Then valor = CDec(dr(0)) Else valor = 0.0
            Else
                valor = 0.0
            End If
            Return valor
        Catch ex As Exception
            ' Throw rethrows with the original stack, so the calling loop shows the query error
            ' and stops.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the paid total from the breakdown as valor_pago minus valor_desconto plus
    ''' valor_correcao, valor_multa, valor_juros and valor_outros, with a NULL sum counted as zero.
    ''' Example: sums of 100, 5, 2, 3, 1 and 0 give 100 - 5 + 2 + 3 + 1 + 0 = 101. It returns 0
    ''' when nothing matches, and a query error reaches the caller.
    ''' </summary>
    Public Function SomaValorSeqPagoPago(ByVal pagamento As Date, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try

            Dim ds As New DataSet
            Dim valor As Decimal
            ' Breakdown rows are filtered as in SomaValorSeqPago, but all six payment parts are
            ' summed in one query and combined below.
            Dim da As New System.Data.SqlClient.SqlDataAdapter("Select sum(valor_pago),sum(valor_desconto),sum(valor_correcao),sum(valor_multa),sum(valor_juros),sum(valor_outros) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and pagamento=@pagamento and valor_pago > 0", conn)
            da.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)

            If ds.Tables.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)

                If Not IsDBNull(dr(0)) Then
                    valor = CDec(dr(0))
                Else
                    valor = 0.0
                End If


                If Not IsDBNull(dr(1)) Then
                    ' dr(1) is an Object, so the subtraction is late-bound, and the Else branches
                    ' leave valor unchanged.
                    valor = valor - dr(1)
                Else
                    valor = valor - 0
                End If

                If Not IsDBNull(dr(2)) Then
                    valor = valor + dr(2)
                Else
                    valor = valor + 0
                End If

                If Not IsDBNull(dr(3)) Then
                    valor = valor + dr(3)
                Else
                    valor = valor + 0
                End If

                If Not IsDBNull(dr(4)) Then
                    valor = valor + dr(4)
                Else
                    valor = valor + 0
                End If

                If Not IsDBNull(dr(5)) Then
                    valor = valor + dr(5)
                Else
                    valor = valor + 0
                End If
            Else
                valor = 0.0
            End If
            Return valor
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies every difference in tb_tmp_posicao to the breakdown table so that its sum matches
    ''' the instalment again.
    ''' </summary>
    Public Sub atualiza()
        Dim ds As New DataSet
        Dim sql As String = ""
        Dim soma As Decimal
        soma = 0.0
        Dim cont, idx As Integer
        cont = 0
        idx = 0

        ' The join uses the seven key columns and not contribuinte or usuario, so every temporary
        ' row is applied once for each matching instalment. The ordering keeps the rows of one
        ' instalment together.
        sql = "select finan.*,posi.diferenca from tb_tmp_posicao as posi inner join tb_cadastro_financeiro as finan on posi.sistema=finan.sistema and posi.seqsistema=finan.seqsistema and posi.ano=finan.ano and posi.mes=finan.mes and posi.parcela=finan.parcela and posi.cddivida=finan.cddivida and posi.cdsubdivida=finan.cdsubdivida  " & _
      " order by posi.sistema,posi.seqsistema,posi.ano,posi.mes,posi.parcela,posi.cddivida,posi.cdsubdivida"
        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        da.Fill(ds)
        For Each dr As DataRow In ds.Tables(0).Rows
            ' diferenca was computed as the total minus the breakdown sum, so adding it closes the
            ' gap: a breakdown of 140 plus a diferenca of 10 makes 150, matching valor.
            soma = dr("diferenca")
            cont = contar(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"))
            ' When there are no breakdown rows, a new one is created through objGeral, passing 1,
            ' the difference and vencimento; the paid variant also receives pagamento.
            If cont = 0 Then
                If IsDBNull(dr("pagamento")) Then
                    objGeral.GravarFinanceiroSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), 1, soma, dr("vencimento"))
                Else
                    objGeral.GravarFinanceiroSeqPago(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), 1, soma, dr("vencimento"), dr("pagamento"))
                End If
            Else
                ' Otherwise the whole difference goes to the row with the lowest tributo. contar
                ' was nonzero, so buscatributo finds a value; for example, with rows for tributo 3
                ' and 5, tributo 3 absorbs it.
                idx = buscatributo(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"))
                If IsDBNull(dr("pagamento")) Then
                    atualizavalor(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), idx, soma)
                Else
                    ' A paid instalment also gets the difference added to valor_pago, which is
                    ' what Gerar_Inconsistencia1Pago rebuilds. A rebuilt total of 99 plus 2
                    ' reaches the 101 it was compared with.
                    atualizavalorPago(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), idx, soma)
                End If
            End If
            Application.DoEvents()
        Next
        MsgBox("Atualização Concluida!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Counts breakdown rows for one instalment key. atualiza uses a count of 0 to choose between
    ''' creating a row and updating one.
    ''' </summary>
    Public Function contar(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim Index As Integer = 0
        cmd.CommandText = "Select count(*) from tb_cadastro_financeiro_seq where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida= " & cddivida & " and cdsubdivida = " & cdsubdivida
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Index = cmd.ExecuteScalar()
        conn.Close()
        Return Index
    End Function

    ''' <summary>
    ''' Returns the lowest tributo among the instalment's breakdown rows. A NULL minimum, which
    ''' happens only when there are no rows, would fail the Integer conversion; atualiza avoids this
    ''' by calling contar first.
    ''' </summary>
    Public Function buscatributo(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim Index As Integer = 0
        cmd.CommandText = "Select min(tributo) from tb_cadastro_financeiro_seq where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida= " & cddivida & " and cdsubdivida = " & cdsubdivida
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Index = cmd.ExecuteScalar()
        conn.Close()
        Return Index
    End Function

    ''' <summary>
    ''' Adds valor to the valor of the breakdown row with the given tributo. ExecuteScalar on an
    ''' UPDATE finds no result set and returns Nothing, which the Integer tributo turns into 0, so
    ''' the function returns 0.
    ''' </summary>
    Public Function atualizavalor(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_financeiro_seq set valor = valor + @valor where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida= " & cddivida & " and cdsubdivida = " & cdsubdivida & " and tributo = " & tributo
        cmd.Parameters.Add("valor", SqlDbType.Decimal).Value = valor
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        tributo = cmd.ExecuteScalar()
        conn.Close()
        Return tributo
    End Function

    ''' <summary>
    ''' Works like atualizavalor but also adds to valor_pago. In SQL, a NULL valor or valor_pago
    ''' stays NULL after the addition.
    ''' </summary>
    Public Function atualizavalorPago(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_financeiro_seq set valor = valor + @valor,valor_pago = valor_pago + @valor where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida= " & cddivida & " and cdsubdivida = " & cdsubdivida & " and tributo = " & tributo
        cmd.Parameters.Add("valor", SqlDbType.Decimal).Value = valor
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        tributo = cmd.ExecuteScalar()
        conn.Close()
        Return tributo
    End Function

    ''' <summary>
    ''' Compares each paid instalment's valor_pago with the total rebuilt by SomaValorSeqPagoPago.
    ''' When they differ, it records valor_pago minus that total, reversing the payment first if
    ''' chestorna is checked.
    ''' </summary>
    Public Sub Gerar_Inconsistencia1Pago(ByVal sistema As String, ByVal divida As Boolean, ByVal wPagto As Boolean, ByVal wpagamento As Date)
        Dim ds As New DataSet
        Dim sql As String = ""
        Dim soma As Decimal
        soma = 0.0
        Dim dif As Decimal
        dif = 0.0
        Delete_Temp(WkCodUsuario)
        If sistema <> Nothing Then
            ' valor_pago is selected because it, not valor, is the target of the comparison.
            sql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,pagamento from tb_cadastro_financeiro where sistema=@sistema"
            If divida Then sql = sql & " and not data_inscricao_divida is null"
            If wPagto Then sql = sql & " and pagamento = @pagamento"
        Else

            sql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,pagamento from tb_cadastro_financeiro"
            If divida Then
                sql = sql & " where not data_inscricao_divida is null"
                If wPagto Then sql = sql & " and pagamento = @pagamento"
            Else
                If wPagto Then sql = sql & " where pagamento = @pagamento"
            End If
        End If
        If InStr(sql, " where ") > 0 Then sql = sql & " and valor_pago>0" Else sql = sql & " where valor_pago>0"


        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        If sistema <> Nothing Then
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        If wPagto Then
            da.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = wpagamento
        End If
        da.Fill(ds)

        For Each dr As DataRow In ds.Tables(0).Rows
            soma = 0.0
            dif = 0.0
            Try
                ' A query error shows its message and ends the pass, leaving rows already recorded
                ' or reversed as they are. When no date was chosen and the instalment has its own
                ' pagamento, that date selects the breakdown rows.
                soma = SomaValorSeqPagoPago(If(wPagto OrElse IsDBNull(dr("pagamento")), wpagamento, dr("pagamento")), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"))
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            ' Example: valor 100, valor_pago 101 and a rebuilt total of 99 count as a mismatch,
            ' and 101 - 99 = 2.00 is recorded.
            If soma <> dr("valor_pago") Then
                If FrmInconsistenciaValor.chestorna.Checked Then EstornaFinan(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"))
                dif = dr("valor_pago") - soma
                Gravar_Temp(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), dif)
            Else
            End If
            Application.DoEvents()
        Next

        MsgBox("Inconsistência Gerada com Sucesso!", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Returns the lowest tributo used across all breakdown rows of a system and year, whatever the
    ''' instalment; inserirtributo gives new rows this value.
    ''' </summary>
    Public Function buscatrib(ByVal sistema As Integer, ByVal ano As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim Index As Integer = 0
        cmd.CommandText = "Select min(tributo) from tb_cadastro_financeiro_seq where sistema = " & sistema & " and ano = " & ano
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Index = cmd.ExecuteScalar()
        conn.Close()
        Return Index
    End Function

End Class
