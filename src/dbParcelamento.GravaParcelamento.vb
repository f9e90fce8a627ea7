Imports System.Data.SqlClient
Partial Public Class dbParcelamento
    ''' <summary>
    ''' Writes one tb_parcelamento_det row per ticked row in FrmParcelamento.GridItens, and every
    ''' row carries the given id as its first value. Nothing is caught here, so a failed cast or
    ''' insert propagates to the caller. No transaction wraps the loop, so rows already inserted
    ''' before a failure stay written.
    ''' </summary>
    Public Sub GravaParcelamentoDet(ByVal id As Integer)
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim cadastro As Double = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim vencimento As Date
        Dim valor As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim valor_corrigido As Decimal = 0
        Dim honorario As Decimal = 0
        Dim desconto As Decimal = 0
        Dim sistema As Integer = 0
        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            ' Only rows whose seleciona cell is True are processed, and an unticked or empty
            ' checkbox cell compares as False. AtualizaRegistrosFinan and
            ' AtualizaRegistrosFinanSeq use the same filter, so all three act on the same set of
            ' debts as long as the grid selection doesn't change between calls.
            If row.Cells("seleciona").Value = True Then
                ' Each cell value is converted implicitly to the local's type. An empty (DBNull)
                ' or non-numeric cell throws InvalidCastException and stops the loop at that row.
                cadastro = row.Cells("cadastro").Value
                ano = row.Cells("ano").Value
                mes = row.Cells("mes").Value
                parcela = row.Cells("parcela").Value
                cddivida = row.Cells("cddivida").Value
                cdsubdivida = row.Cells("cdsubdivida").Value
                vencimento = row.Cells("vencimento").Value
                valor = row.Cells("valor").Value
                correcao = row.Cells("correcao").Value
                multa = row.Cells("multa").Value
                juros = row.Cells("juros").Value
                valor_corrigido = row.Cells("corrigido").Value
                honorario = row.Cells("honorario").Value
                desconto = row.Cells("desconto").Value
                sistema = row.Cells("sistema").Value
                Dim cmd As New SqlCommand("", conn)
                ' No column list is given, so the table's columns must be in exactly this order:
                ' id, ano, mes, parcela, cddivida, cdsubdivida, vencimento, the six amounts,
                ' desconto, cadastro, sistema. Adding or reordering a table column breaks this
                ' insert.
                cmd.CommandText = "insert into tb_parcelamento_det values(@id,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@honorario,@desconto,@cadastro,@sistema)"
                cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
                cmd.Parameters.Add("@honorario", SqlDbType.Decimal).Value = honorario
                cmd.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
                ' The grid's cadastro value is the same one the update methods below use as
                ' seqsistema to find the original debt.
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Connection = conn
                ' The connection is opened only if closed and is closed again after every row, so
                ' each iteration reopens it and the caller always gets it back closed.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Try
                    cmd.ExecuteNonQuery()
                Finally
                    conn.Close()
                End Try
                cmd = Nothing
            End If
        Next
    End Sub
    ''' <summary>
    ''' Inserts the agreement header row and returns the value of fIdentity, or 0 when no row was
    ''' affected. The function has no declared return type, so on an exception it shows the message
    ''' and returns the string "Erro" instead of a number, and callers must allow for both.
    ''' </summary>
    Public Function GravaTbParcelamento(ByVal data_parcelamento As Date, ByVal vencimento As Date, ByVal qtd_parcela As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal valor_corrigido As Decimal, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal desconto As Decimal, ByVal valor_desconto As Decimal, ByVal correcao_original As Decimal, ByVal multa_original As Decimal, ByVal juros_original As Decimal, ByVal honorario As Decimal)
        Dim cmd As New SqlCommand("", conn)
        Dim retorno As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_parcelamento(data,hora,data_parcelamento,vencimento,qtd_parcela,contribuinte,sistema,cadastro,valor,correcao,multa,juros,valor_corrigido,cddivida_parc,cdsubdivida_parc,usuario,desconto,valor_desconto,correcao_original,multa_original,juros_original,honorario,lei) VALUES (@data,@hora,@data_parcelamento,@vencimento,@qtd_parcela,@contribuinte,@sistema,@cadastro,@valor,@correcao,@multa,@juros,@valor_corrigido,@cddivida_parc,@cdsubdivida_parc,@usuario,@desconto,@valor_desconto,@correcao_original,@multa_original,@juros_original,@honorario,@lei)"
            ' SqlDbType.Date keeps only the calendar day of Now; the time of day is stored
            ' separately in hora.
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = Now
            ' LongTime formatting follows the current culture, and the parameter size is 10
            ' characters. A longer formatted time, such as one with an AM/PM suffix (11
            ' characters), is cut to fit.
            cmd.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = FormatDateTime(Now, DateFormat.LongTime)
            cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
            cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
            cmd.Parameters.Add("@correcao_original", SqlDbType.Decimal).Value = correcao_original
            cmd.Parameters.Add("@multa_original", SqlDbType.Decimal).Value = multa_original
            cmd.Parameters.Add("@juros_original", SqlDbType.Decimal).Value = juros_original
            cmd.Parameters.Add("@honorario", SqlDbType.Decimal).Value = honorario
            cmd.Parameters.Add("@lei", SqlDbType.VarChar, 255).Value = wlei
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteNonQuery returns the affected-row count, which is 1 for this single-row
            ' insert, and only then is retorno replaced by fIdentity's value. fIdentity is called
            ' before conn.Close, while the connection that ran the insert is still open. Example:
            ' 1 row affected, so fIdentity() is returned; 0 rows affected, so 0 is returned.
            retorno = cmd.ExecuteNonQuery()
            If retorno > 0 Then
                retorno = fIdentity()
            End If
            conn.Close()
            Return retorno
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Marks every ticked grid debt in tb_cadastro_financeiro as settled by the agreement.
    ''' pagamento and data_parcelamento both get the given date, while cddivida_parc,
    ''' cdsubdivida_parc and nrparcelamento link the debt to the agreement. Rows are matched on
    ''' seven key columns, with the grid's cadastro value used as seqsistema; if nothing matches,
    ''' the update affects no row and raises no error. Exceptions propagate because there is no Try.
    ''' </summary>
    Public Sub AtualizaRegistrosFinan(ByVal pagamento As Date, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal parcelamento As Double)
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim sql As String = ""
        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                sistema = row.Cells("sistema").Value
                seqsistema = row.Cells("cadastro").Value
                ano = row.Cells("ano").Value
                mes = row.Cells("mes").Value
                parcela = row.Cells("parcela").Value
                cddivida = row.Cells("cddivida").Value
                cdsubdivida = row.Cells("cdsubdivida").Value
                Dim cmd2 As New SqlCommand("", conn)
                ' Allows 120 seconds for each update instead of the 30-second default.
                cmd2.CommandTimeout = 120
                ' @pagamento is bound once and used for two columns, so the payment date and the
                ' agreement date are always equal on the updated rows.
                sql = "update tb_cadastro_financeiro set pagamento=@pagamento,data_parcelamento=@pagamento,cddivida_parc = @cddivida_parc,cdsubdivida_parc=@cdsubdivida_parc,nrparcelamento=@nrparcelamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                cmd2.CommandText = sql
                cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmd2.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                cmd2.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
                cmd2.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
                cmd2.Parameters.Add("@nrparcelamento", SqlDbType.BigInt).Value = parcelamento
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmd2.ExecuteNonQuery()
                conn.Close()
                cmd2 = Nothing
            End If


        Next
    End Sub
    ''' <summary>
    ''' Sets the header row's cadastro column to its own id; for example, the row with id 57 ends
    ''' with cadastro 57. In SET, id refers to the table column, not to the parameter.
    ''' </summary>
    Public Sub AtualizaCadastroParc(ByVal id As Double)
        Dim cmd2 As New SqlCommand("", conn)
        cmd2.CommandText = "update tb_parcelamento set cadastro=id WHERE id = @id"
        cmd2.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        cmd2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd2.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Uses the same ticked rows and seven-column key as AtualizaRegistrosFinan, but updates
    ''' tb_cadastro_financeiro_seq and sets only pagamento. Given the same date, the two methods
    ''' leave both tables with matching settlement dates for the selected debts.
    ''' </summary>
    Public Sub AtualizaRegistrosFinanSeq(ByVal pagamento As Date)
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0

        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                sistema = row.Cells("sistema").Value
                seqsistema = row.Cells("cadastro").Value
                ano = row.Cells("ano").Value
                mes = row.Cells("mes").Value
                parcela = row.Cells("parcela").Value
                cddivida = row.Cells("cddivida").Value
                cdsubdivida = row.Cells("cdsubdivida").Value
                Dim cmd2 As New SqlCommand("", conn)
                cmd2.CommandTimeout = 120
                cmd2.CommandText = "update tb_cadastro_financeiro_seq set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmd2.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmd2.ExecuteNonQuery()
                conn.Close()
                cmd2 = Nothing
            End If


        Next
    End Sub
    ''' <summary>
    ''' For one debt (sistema, seqsistema, cddivida, cdsubdivida), reads tb_cadastro_financeiro_seq
    ''' and writes one new financial record per grouped instalment through objGeral. It adds a
    ''' court-proceeding link when BuscaNCertidao reports one. It returns an empty string when every
    ''' row goes through, or "Erro" after showing the message; records written before the failure
    ''' remain.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal ValorTotal As Decimal, ByVal Data_Inscricao_Divida As String)
        Dim wmensagem As String = ""
        Dim wnparcelamento As Integer
        Dim dtbFin As New DataSet
        Dim objNcertidao As New ArrayList
        Try
            ' BuscaNCertidao is called once, so every instalment gets the same elements 0 and 1
            ' and the same linking decision from element 2.
            objNcertidao = BuscaNCertidao()
            ' Grouping by the key plus vencimento merges seq rows of the same instalment and sums
            ' their amounts. For example, two rows for parcela 3 with the same vencimento and
            ' valor 100 and 50 become one row with valor 150. Rows with different vencimento
            ' values stay separate.
            Dim daInsert As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor,sum(correcao_parcelamento) as correcao,sum(multa_parcelamento) as multa, sum(juros_parcelamento) as juros,sum(honorario_parcelamento) as honorario,sum(desconto_parcelamento) as desconto from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", conn)
            daInsert.SelectCommand.Parameters.Add("@sistema", SqlDbType.VarChar, 14).Value = sistema
            daInsert.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.VarChar, 14).Value = seqsistema
            daInsert.SelectCommand.Parameters.Add("@cddivida", SqlDbType.VarChar, 14).Value = cddivida
            daInsert.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.VarChar, 14).Value = cdsubdivida
            daInsert.Fill(dtbFin)
            For Each dr As DataRow In dtbFin.Tables(0).Rows
                ' A fresh number is fetched for each grouped row, so each generated instalment
                ' gets its own wnparcelamento.
                wnparcelamento = objGeral.BuscaNossoNumero()
                ' The grouped values are passed as strings via ToString, so GravarFinanceiroParc's
                ' own conversions decide how they are read. Element 1 of the BuscaNCertidao list
                ' is passed before element 0 in the argument order.
                objGeral.GravarFinanceiroParc(contribuinte, sistema, seqsistema, dr("ano").ToString, dr("mes").ToString, dr("parcela").ToString, cddivida, cdsubdivida, dr("valor").ToString, dr("vencimento").ToString, wnparcelamento, Data_Inscricao_Divida, dr("correcao").ToString, dr("multa").ToString, dr("juros").ToString, dr("honorario").ToString, objNcertidao(1), objNcertidao(0), dr("desconto").ToString)
                ' A non-zero element 2 links each new instalment to that proceeding, passing 0 for
                ' correcao, multa and juros so only valor_parcela carries an amount. An "Erro"
                ' result is returned at the end but doesn't stop the loop. seqsistema goes
                ' from Double to an Integer parameter, and a value outside Integer range throws
                ' OverflowException, which the Catch below handles.
                If objNcertidao(2) <> 0 Then
                    If GravaProcessoParcelas(objNcertidao(2), sistema, seqsistema, dr("ano").ToString, dr("mes").ToString, dr("parcela").ToString, cddivida, cdsubdivida, dr("valor").ToString, 0, 0, 0) = "Erro" Then
                        wmensagem = "Erro"
                    End If
                End If
            Next
            Return wmensagem
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Inserts one tb_processo_parcelas row tying an instalment to proceeding najuizamento, with
    ''' situacao 0 and data_situacao set to today (the Date type drops the time). It returns "" on
    ''' success and "Erro" on any exception after showing the message.
    ''' </summary>
    Public Function GravaProcessoParcelas(ByVal najuizamento As Integer, ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor_parcela As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal)
        Try
            Dim data_atual As Date = Now.Date
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "insert into tb_processo_parcelas(najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor_parcela,correcao,multa,juros,situacao,data_situacao) values (@najuizamento,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor_parcela,@correcao,@multa,@juros,@situacao,@data_situacao) "
            cmd.Parameters.Add("@najuizamento", SqlDbType.Int).Value = najuizamento
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@valor_parcela", SqlDbType.Decimal).Value = valor_parcela
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@situacao", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@data_situacao", SqlDbType.Date).Value = Now
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
End Class
