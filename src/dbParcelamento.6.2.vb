' Works out the next free debt codes and builds per-tributo totals for an installment agreement,
' using one database connection for the persistent financial tables and a second one for a session
' temporary table. The two subdivision lookups open and close the shared connection around a count
' query and then a max query, while the debt-code lookup reads only the selected rows of the
' installment form's grid. On the second connection, CriarTempTributos must run first and the
' connection must stay open, because #temp_tributos exists only for that session.
' AtualizaValoresSeq then splits one parcel's correction, fine, interest, discount, other and fee
' amounts across its tributos with CalculaClasse and accumulates the results into the temporary
' table through InserirTributo.
Imports MySql.Data.MySqlClient


Partial Public Class dbParcelamento

    ''' <summary>
    ''' Returns one more than the highest cdsubdivida stored for this sistema, seqsistema and
    ''' cddivida, 1 when no row matches, and 0 when any exception occurs. For example, stored
    ''' subdivisions 1, 2 and 4 give 5. The return type is Object, and the Double seqsistema is sent
    ''' as a BigInt parameter.
    ''' </summary>
    Public Function BuscaCdSubDivida(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer)

        Try

            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim cdsubdivida As Integer
            Dim ctrl As Integer

            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ctrl = cmd.ExecuteScalar

            conn.Close()

            ' The count query runs first so the max query is only issued when rows exist. Without
            ' it, max over no rows would return DBNull and adding 1 would throw, turning the
            ' result into 0 instead of 1.
            If ctrl > 0 Then
                ' Only the SQL text changes, so the three parameters already added to cmd are
                ' reused by the max query.
                cmd.CommandText = "Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                cdsubdivida = cmd.ExecuteScalar + 1

                conn.Close()

                Return cdsubdivida
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Same steps as BuscaCdSubDivida, but the rows are grouped by contribuinte instead of
    ''' seqsistema. The result is max+1 when rows exist, 1 when none exist, and 0 on any exception.
    ''' </summary>
    Public Function BuscaCdSubDividaVarios(ByVal sistema As Integer, ByVal contribuinte As Double, ByVal cddivida As Integer)

        Try

            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim cdsubdivida As Integer
            Dim ctrl As Integer

            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and contribuinte = @contribuinte and cddivida = @cddivida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ctrl = cmd.ExecuteScalar

            conn.Close()

            If ctrl > 0 Then
                cmd.CommandText = "Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = @sistema and contribuinte = @contribuinte and cddivida = @cddivida"
                cmd.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                cdsubdivida = cmd.ExecuteScalar + 1

                conn.Close()

                Return cdsubdivida
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Reads the installment form's default instance rather than the database. It returns one more
    ''' than the largest cddivida among grid rows whose "seleciona" cell is True, so selected codes
    ''' 3 and 7 give 8, and no selected rows give 1.
    ''' </summary>
    Public Function BuscaCdDivida()

        Dim cddivida As Integer = 0

        For Each row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If row.Cells("cddivida").Value > cddivida Then
                    cddivida = row.Cells("cddivida").Value
                End If
            End If
        Next

        Return cddivida + 1

    End Function

    ''' <summary>
    ''' Creates the session temporary table on conn_temp without opening the connection, so
    ''' conn_temp must already be open. It must stay open until the totals are read back, because a
    ''' # table is dropped when its session ends.
    ''' </summary>
    Public Sub CriarTempTributos()

        Dim cmd As New SqlClient.SqlCommand("", conn_temp)

        Try

            cmd.CommandText = "create table #temp_tributos(tributo int,valor decimal(18,2),valorcorrigido decimal(18,2),correcao_parcelamento decimal(18,2),multa_parcelamento decimal(18,2),juros_parcelamento decimal(18,2),desconto_parcelamento decimal(18,2),honorario_parcelamento decimal(18,2))"
            cmd.Connection = conn_temp
            ' Any error is swallowed here, including the table already existing in this session.
            ' Later calls to InserirTributo will still find that table.
            cmd.ExecuteNonQuery()

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Adds the amounts into the one row per tributo, inserting it on first use. conn_temp must
    ''' already be open, because this method never opens it. Any error is passed on to the caller,
    ''' so a failed write never leaves the totals short unnoticed.
    ''' </summary>
    Public Sub InserirTributo(ByVal tributo As Integer, ByVal valor As Decimal, ByVal valorcorrigido As Decimal, ByVal correcao_parcelamento As Decimal, ByVal multa_parcelamento As Decimal, ByVal juros_parcelamento As Decimal, ByVal desconto_parcelamento As Decimal, ByVal honorario_parcelamento As Decimal)

        Dim cmd As New SqlClient.SqlCommand("", conn_temp)
        Dim ctrl As New SqlClient.SqlCommand("", conn_temp)

        Dim cont As Integer = 0

        ' Decides between insert and update, so each tributo keeps one accumulating row. Two calls
        ' for tributo 5 with valor 10 and 15 leave a single row with valor 25.
        ctrl.CommandText = "Select count(*) from #temp_tributos where tributo = @tributo"
        ctrl.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cont = ctrl.ExecuteScalar

        If cont = 0 Then
            cmd.CommandText = "insert into #temp_tributos(tributo,valor,valorcorrigido,correcao_parcelamento,multa_parcelamento,juros_parcelamento,desconto_parcelamento,honorario_parcelamento) values (@tributo,@valor,@valorcorrigido,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento,@desconto_parcelamento,@honorario_parcelamento)"
        Else
            cmd.CommandText = "update #temp_tributos set valor = valor + @valor,valorcorrigido = valorcorrigido + @valorcorrigido,correcao_parcelamento = correcao_parcelamento + @correcao_parcelamento,multa_parcelamento = multa_parcelamento + @multa_parcelamento,juros_parcelamento = juros_parcelamento + @juros_parcelamento,desconto_parcelamento = desconto_parcelamento + @desconto_parcelamento,honorario_parcelamento = honorario_parcelamento + @honorario_parcelamento where tributo = @tributo"
        End If

        ' The parameters are added after the SQL text is chosen because both statements use the
        ' same names. The insert simply ignores nothing and binds them all.
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@valorcorrigido", SqlDbType.Decimal).Value = valorcorrigido
        cmd.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
        cmd.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
        cmd.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
        cmd.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
        cmd.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento

        cmd.Connection = conn_temp
        cmd.ExecuteNonQuery()

    End Sub


    ''' <summary>
    ''' Returns "" on success and "Erro" on any exception. Rows already written to #temp_tributos
    ''' before a failure remain there. The valor argument must be the total that the tributo values
    ''' of this parcel add up to, because CalculaClasse divides by it.
    ''' </summary>
    Public Function AtualizaValoresSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal valor_corrigido As Decimal, ByVal valor_desconto As Decimal, ByVal valor_juros As Decimal, ByVal valor_multa As Decimal, ByVal valor_correcao As Decimal, ByVal valor_outros As Decimal, ByVal valor_honorario As Decimal, ByVal correcao_origem As Decimal, ByVal multa_origem As Decimal, ByVal juros_origem As Decimal)

        Dim tbl_tributos As New ArrayList
        Dim ds_seq As DataSet
        Dim da_seq As SqlClient.SqlDataAdapter
        Dim correcao_proporcional As Decimal = 0
        Dim multa_proporcional As Decimal = 0
        Dim juros_proporcional As Decimal = 0
        Dim desconto_proporcional As Decimal = 0
        Dim outros_proporcional As Decimal = 0
        Dim honorario_proporcional As Decimal = 0
        Dim total As Decimal = 0
        Dim tributo_maior As String = ""
        Dim correcao_p As Decimal = 0
        Dim multa_p As Decimal = 0
        Dim juros_p As Decimal = 0
        Dim desconto_p As Decimal = 0
        Dim honorario_p As Decimal = 0

        Try

            ds_seq = New DataSet
            ' Loads only rows that have not been cancelled. They are ordered by tributo, so index
            ' 0 below, which absorbs rounding differences, is the lowest tributo code.
            da_seq = New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and data_cancelamento is null order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo", conn)

            da_seq.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da_seq.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da_seq.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da_seq.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da_seq.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da_seq.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da_seq.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            da_seq.Fill(ds_seq)

            For Each row As DataRow In ds_seq.Tables(0).Rows
                ' A component of zero is skipped and its proportional variable stays at its
                ' initial 0 for every row. Each nonzero component is recomputed for every row,
                ' giving the row's share rounded to cents.
                If Not (valor_correcao = 0) Then
                    correcao_proporcional = CalculaClasse(valor, row("valor").ToString, valor_correcao)
                End If
                If Not (valor_multa = 0) Then
                    multa_proporcional = CalculaClasse(valor, row("valor").ToString, valor_multa)
                End If
                If Not (valor_juros = 0) Then
                    juros_proporcional = CalculaClasse(valor, row("valor").ToString, valor_juros)
                End If
                If Not (valor_desconto = 0) Then
                    desconto_proporcional = CalculaClasse(valor, row("valor").ToString, valor_desconto)
                End If
                If Not (valor_outros = 0) Then
                    outros_proporcional = CalculaClasse(valor, row("valor").ToString, valor_outros)
                End If
                If Not (valor_honorario = 0) Then
                    honorario_proporcional = CalculaClasse(valor, row("valor").ToString, valor_honorario)
                End If

                ' Earlier installment amounts already stored on the row default to 0 when NULL.
                ' They are added to the new shares before insertion, not used in the split.
                If IsDBNull(row("correcao_parcelamento")) Then
                    correcao_p = 0
                Else
                    correcao_p = row("correcao_parcelamento").ToString
                End If

                If IsDBNull(row("multa_parcelamento")) Then
                    multa_p = 0
                Else
                    multa_p = row("multa_parcelamento").ToString
                End If

                If IsDBNull(row("juros_parcelamento")) Then
                    juros_p = 0
                Else
                    juros_p = row("juros_parcelamento").ToString
                End If

                If IsDBNull(row("desconto_parcelamento")) Then
                    desconto_p = 0
                Else
                    desconto_p = row("desconto_parcelamento").ToString
                End If

                If IsDBNull(row("honorario_parcelamento")) Then
                    honorario_p = 0
                Else
                    honorario_p = row("honorario_parcelamento").ToString
                End If

                tbl_tributos.Add(New classe_tributos(row("tributo").ToString, row("valor").ToString, correcao_proporcional, multa_proporcional, juros_proporcional, desconto_proporcional, outros_proporcional, honorario_proporcional, correcao_p, multa_p, juros_p, honorario_p, desconto_p))
            Next

            Dim correcao_soma As Decimal = 0
            Dim multa_soma As Decimal = 0
            Dim juros_soma As Decimal = 0
            Dim desconto_soma As Decimal = 0
            Dim outros_soma As Decimal = 0
            Dim honorario_soma As Decimal = 0
            Dim diferenca As Decimal = 0

            ' Totals the rounded shares so the cents lost or gained by rounding can be corrected.
            ' For example, valor 3.00 split into three tributos of 1.00 with juros 0.10 gives 0.03
            ' each, totalling 0.09.
            For i As Integer = 0 To tbl_tributos.Count - 1

                correcao_soma = correcao_soma + tbl_tributos(i).correcao
                multa_soma = multa_soma + tbl_tributos(i).multa
                juros_soma = juros_soma + tbl_tributos(i).juros
                desconto_soma = desconto_soma + tbl_tributos(i).desconto
                outros_soma = outros_soma + tbl_tributos(i).outros
                honorario_soma = honorario_soma + tbl_tributos(i).honorario

            Next

            ' The whole difference goes to the first tributo, so the shares again add up exactly
            ' to the parcel amount. In the example, the difference is 0.09 - 0.10 = -0.01, so
            ' tributo 0 gets 0.04. With no rows and a nonzero component, indexing entry 0 throws
            ' and the method returns "Erro".
            If (correcao_soma <> valor_correcao) Then
                diferenca = correcao_soma - valor_correcao
                If diferenca < 0 Then
                    diferenca = diferenca * -1
                    tbl_tributos(0).correcao = tbl_tributos(0).correcao + diferenca
                Else
                    tbl_tributos(0).correcao = tbl_tributos(0).correcao - diferenca
                End If
            End If


            If (multa_soma <> valor_multa) Then
                diferenca = multa_soma - valor_multa
                If diferenca < 0 Then
                    diferenca = diferenca * -1
                    tbl_tributos(0).multa = tbl_tributos(0).multa + diferenca
                Else
                    tbl_tributos(0).multa = tbl_tributos(0).multa - diferenca
                End If
            End If


            If (juros_soma <> valor_juros) Then
                diferenca = juros_soma - valor_juros
                If diferenca < 0 Then
                    diferenca = diferenca * -1
                    tbl_tributos(0).juros = tbl_tributos(0).juros + diferenca
                Else
                    tbl_tributos(0).juros = tbl_tributos(0).juros - diferenca
                End If
            End If


            If (desconto_soma <> valor_desconto) Then
                diferenca = desconto_soma - valor_desconto
                If diferenca < 0 Then
                    diferenca = diferenca * -1
                    tbl_tributos(0).desconto = tbl_tributos(0).desconto + diferenca
                Else
                    tbl_tributos(0).desconto = tbl_tributos(0).desconto - diferenca
                End If
            End If


            If (outros_soma <> valor_outros) Then
                diferenca = outros_soma - valor_outros
                If diferenca < 0 Then
                    diferenca = diferenca * -1
                    tbl_tributos(0).outros = tbl_tributos(0).outros + diferenca
                Else
                    tbl_tributos(0).outros = tbl_tributos(0).outros - diferenca
                End If
            End If


            If (honorario_soma <> valor_honorario) Then
                diferenca = honorario_soma - valor_honorario
                If diferenca < 0 Then
                    diferenca = diferenca * -1
                    tbl_tributos(0).honorario = tbl_tributos(0).honorario + diferenca
                Else
                    tbl_tributos(0).honorario = tbl_tributos(0).honorario - diferenca
                End If
            End If

            Dim valor_soma As Decimal = 0

            For i As Integer = 0 To tbl_tributos.Count - 1

                ' The corrected value is the base value plus correction, fine, interest, other and
                ' fee shares, minus the discount share. Outros affects only this total, because
                ' the temporary table has no column for it.
                valor_soma = ((tbl_tributos(i).valor + tbl_tributos(i).correcao + tbl_tributos(i).multa + tbl_tributos(i).juros + tbl_tributos(i).outros + tbl_tributos(i).honorario) - tbl_tributos(i).desconto)

                ' The installment columns receive the new share plus the previously stored amount
                ' for that row. InserirTributo adds them onto any earlier totals for the same
                ' tributo, so calls for several parcels accumulate.
                InserirTributo(tbl_tributos(i).tributo, tbl_tributos(i).valor, valor_soma, tbl_tributos(i).correcao + tbl_tributos(i).correcao_parcelamento, tbl_tributos(i).multa + tbl_tributos(i).multa_parcelamento, tbl_tributos(i).juros + tbl_tributos(i).juros_parcelamento, tbl_tributos(i).desconto + tbl_tributos(i).desconto_parcelamento, tbl_tributos(i).honorario + tbl_tributos(i).honorario_parcelamento)

            Next

            Return ""

        Catch ex As Exception

            Return "Erro"

        End Try


    End Function

    ''' <summary>
    ''' Returns valortributo's proportional part of fator, rounded to 2 decimals. A valor of 0
    ''' raises a Decimal divide-by-zero, which AtualizaValoresSeq catches.
    ''' </summary>
    Public Function CalculaClasse(ByVal valor As Decimal, ByVal valortributo As Decimal, ByVal fator As Decimal)

        Dim valorfator, result As Decimal
        valorfator = 0
        result = 0

        ' Expresses fator as a percentage of the total. For example, fator 0.10 over valor 3.00
        ' gives 3.3333…
        valorfator = (fator * 100) / valor
        ' Applies that percentage to the tributo's value, so 1.00 × 3.3333…% gives 0.0333…, which
        ' rounds to 0.03. Math.Round on Decimal uses round-half-to-even by default.
        result = Math.Round((valortributo / 100) * valorfator, 2)
        Return result

    End Function


End Class
