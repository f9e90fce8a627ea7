' Converts existing installment agreements by stamping dates onto the financial ledger rows they
' cover, and provides helpers that sum ledger amounts and spread a difference over the multa,
' juros and correcao columns of tb_cadastro_financeiro_seq rows. Button5_Click drives the
' conversion. For each agreement without a data_exclusao, it first rewrites the inscription date
' on the agreement's own debt rows. It then marks every detailed installment with the agreement
' date in both tb_cadastro_financeiro and tb_cadastro_financeiro_seq. All SQL goes through the
' shared conn field: adapters open and close it themselves, while the update methods open it when
' closed and close it after each command.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports MySql.Data.MySqlClient
Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums valor over the ledger rows of one year and seqsistema that have debt and subdebt codes
    ''' 0, a positive parcela, sistema 2 and no data_inclusao_divida.
    ''' </summary>
    Function SomaCalculoFinan(ByVal seqsistema As Double, ByVal ano As Integer, ByVal valor As Decimal)

        Dim res As Decimal = 0
        Dim q As String

        Try
            q = "select sum(valor) from tb_Cadastro_financeiro where ano=@exercicio and seqsistema=@cadastro and cddivida=0 and cdsubdivida=0 and parcela>0 and sistema=2 and data_inclusao_divida is null"
            Dim _tb1 As New DataSet()
            Dim _da1 As SqlClient.SqlDataAdapter
            _da1 = New SqlClient.SqlDataAdapter(q, conn)
            _da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano
            _da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema

            _da1.Fill(_tb1)
            ' SUM over zero matching rows still returns one row holding NULL, so Rows(0) exists
            ' and the null branch yields 0.
            If (_tb1.Tables.Count > 0) Then
                Dim _rows1 As DataRow

                _rows1 = _tb1.Tables(0).Rows(0)

                If (IsDBNull(_rows1.Item(0)) = False) Then
                    res = CDec(_rows1.Item(0))
                Else
                    res = 0
                End If
            Else
                res = 0
            End If

            Return res

        Catch ex As Exception
            ' Any failure, such as a closed network or a bad conversion, returns 0, so callers
            ' cannot tell an error from an empty sum.
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Totals valor across every tb_cadastro_financeiro row with the given sistema, seqsistema and
    ''' debt/subdebt pair, regardless of year or installment.
    ''' </summary>
    Function SomaValorParceladoNovo(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer)


        Dim res As Decimal = 0
        Dim q As String

        Try
            q = "select sum(valor) from tb_cadastro_financeiro where sistema= @sistema and seqsistema=@seqsistema and cddivida=@cddivida_parc and cdsubdivida=@cdsubdivida_parc"

            Dim _tb1 As New DataSet()
            Dim _da1 As SqlClient.SqlDataAdapter
            _da1 = New SqlClient.SqlDataAdapter(q, conn)
            _da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            _da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            _da1.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            _da1.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            _da1.Fill(_tb1)
            If (_tb1.Tables.Count > 0) Then
                Dim _rows1 As DataRow

                _rows1 = _tb1.Tables(0).Rows(0)

                If (IsDBNull(_rows1.Item(0)) = False) Then
                    res = CDec(_rows1.Item(0))
                Else
                    res = 0
                End If
            Else
                res = 0
            End If

            Return res

        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Totals the three parcelamento add-on columns over matching seq rows. In SQL Server a NULL in
    ''' any one column makes that row's sum NULL, so such a row adds nothing to the total.
    ''' </summary>
    Function SomaCorreValorParceladoNovo(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer)

        Dim res As Decimal = 0
        Dim q As String


        Try

            q = "select sum(multa_parcelamento+juros_parcelamento+correcao_parcelamento) from tb_cadastro_financeiro_seq where sistema= @sistema and seqsistema=@seqsistema and cddivida=@cddivida_parc and cdsubdivida=@cdsubdivida_parc"

            Dim _tb1 As New DataSet()
            Dim _da1 As SqlClient.SqlDataAdapter
            _da1 = New SqlClient.SqlDataAdapter(q, conn)
            _da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            _da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            _da1.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            _da1.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            _da1.Fill(_tb1)
            If (_tb1.Tables.Count > 0) Then
                Dim _rows1 As DataRow

                _rows1 = _tb1.Tables(0).Rows(0)

                If (IsDBNull(_rows1.Item(0)) = False) Then
                    res = CDec(_rows1.Item(0))
                Else
                    res = 0
                End If
            Else
                res = 0
            End If

            Return res

        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Walks the seq rows of one debt/subdebt pair and spreads diferenca over them through
    ''' atualiza_juros, atualiza_multa and atualiza_correcao. A negative diferenca is taken from
    ''' juros first, then multa, then correcao, row after row, until it reaches zero. A positive
    ''' diferenca goes only to the correcao of the first row reached.
    ''' </summary>
    Function CorrigirMultaJurosSeqNovo(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal diferenca As Decimal, ByVal porcentagem As Decimal)
        Dim correcao_digita As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa_digita As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros_digita As Decimal = 0
        Dim juros As Decimal = 0
        Dim restante As Decimal = 0
        Dim principal As Decimal = 0
        Dim teste1 As Decimal = 0
        Dim res As String = ""

        Dim tb As New DataSet
        Dim da As SqlClient.SqlDataAdapter

        ' There is no ORDER BY, so the server's row order decides which rows absorb the difference
        ' first.
        da = New SqlClient.SqlDataAdapter("select * from tb_cadastro_financeiro_seq where sistema= @sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)

        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.BigInt).Value = cddivida
        da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.BigInt).Value = cdsubdivida
        da.Fill(tb)

        For Each dw As DataRow In tb.Tables(0).Rows

            If diferenca <> 0 Then


                ' Once res is "S", the positive branch has already run and every later row is
                ' skipped.
                If res = "S" Then


                ElseIf diferenca < 0 Then

                    If diferenca < 0 Then

                        '+++++++++++++++++JUROS+++++++++++++++++++++++++++++++
                        If juros_digita = 0 Then
                            ' juros_digita holds the magnitude still to absorb and carries over
                            ' between rows. It is re-derived from diferenca only after it has
                            ' dropped to 0.
                            juros_digita = diferenca * -1
                        End If

                        ' Example: diferenca -50 on a row with juros 30 and multa 40. juros_digita
                        ' becomes 50, then 20 after atualiza_juros(-30), and diferenca becomes
                        ' -20. Since 20 is not above 40, atualiza_multa(-20) runs, and both
                        ' juros_digita and diferenca become 0, so correcao is left alone.
                        If juros_digita > dw("juros_parcelamento") Then

                            juros_digita = juros_digita - dw("juros_parcelamento")
                            ' The row's whole juros is passed negated, and diferenca moves toward
                            ' zero by the same amount.
                            atualiza_juros(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), CDec(dw("juros_parcelamento") * -1))
                            diferenca = diferenca + dw("juros_parcelamento")
                        Else

                            juros_digita = 0
                            ' The leftover diferenca, smaller in magnitude than this row's juros,
                            ' is passed as is and ends the reduction for this row and all later
                            ' ones.
                            atualiza_juros(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), CDec(diferenca))
                            diferenca = 0

                        End If

                        If juros_digita <> 0 Then

                            '++++++++++++++++++INSERIR MULTA++++++++++++++++++++++++
                            If juros_digita > dw("multa_parcelamento") Then

                                juros_digita = juros_digita - dw("multa_parcelamento")
                                atualiza_multa(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), CDec(dw("multa_parcelamento") * -1))
                                diferenca = diferenca + dw("multa_parcelamento")
                            Else

                                juros_digita = 0
                                atualiza_multa(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), CDec(diferenca))
                                diferenca = 0

                            End If

                        End If

                        If juros_digita <> 0 Then

                            '++++++++++++++++++INSERIR CORRECAO++++++++++++++++++++++++
                            If juros_digita > dw("correcao_parcelamento") Then

                                juros_digita = juros_digita - dw("correcao_parcelamento")
                                atualiza_correcao(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), CDec(dw("correcao_parcelamento") * -1))
                                diferenca = diferenca + dw("correcao_parcelamento")
                            Else

                                juros_digita = 0
                                atualiza_correcao(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), CDec(diferenca))
                                diferenca = 0

                            End If

                        End If

                    Else

                        If diferenca <> 0 Then
                            atualiza_correcao(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), diferenca)
                        End If


                        diferenca = 0

                    End If

                Else


                    res = "S"
                    ' restante is the part of valor not already held in the three parcelamento
                    ' columns.
                    restante = (dw("valor") - (dw("correcao_parcelamento") + dw("multa_parcelamento") + dw("juros_parcelamento")))

                    ' Example: valor 1000 with add-ons totalling 200 gives restante 800. A
                    ' diferenca of 500 is below that, so all 500 goes to correcao and the loop
                    ' ends.
                    If diferenca < restante Then

                        atualiza_correcao(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), diferenca)
                        diferenca = 0
                        Exit For
                    End If

                    ' principal is porcentagem percent of restante, rounded to cents. For example,
                    ' restante 800 at 10 gives 80, and with diferenca 900 the update gets 80 and
                    ' diferenca drops to 820.
                    principal = Math.Round(((restante / 100) * porcentagem), 2)

                    If diferenca < 0 Then
                        diferenca = diferenca + principal
                        principal = principal * -1

                        If principal < diferenca Then
                            principal = diferenca
                            diferenca = 0
                        End If

                    Else
                        ' Caps the applied amount at diferenca. When the cap applies, diferenca
                        ' becomes 0.
                        If principal > diferenca Then
                            principal = diferenca
                            diferenca = 0
                        Else
                            diferenca = diferenca - principal
                        End If

                    End If

                    ' The amount, capped as above, is applied to this row's correcao only.
                    atualiza_correcao(CInt(dw("sistema")), CDbl(dw("seqsistema")), CInt(dw("ano")), CInt(dw("mes")), CInt(dw("parcela")), CInt(dw("tributo")), CInt(dw("cddivida")), CInt(dw("cdsubdivida")), principal)
                End If

            End If

        Next

        Return correcao_digita

    End Function

    ''' <summary>
    ''' Runs the whole conversion over every agreement. An error stops the run at the failing
    ''' agreement and shows its message. Updates already made stay in place, because each command
    ''' runs without a surrounding transaction.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As System.EventArgs) Handles Button5.Click


        Dim tb1 As New DataSet

        Dim query As String = ""
        Dim da1 As SqlClient.SqlDataAdapter


        Dim id As Double = 0
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim cddivida_parc As Integer = 0
        Dim cdsubdivida_parc As Integer = 0


        ' Ordering by id gives a repeatable processing sequence. Agreements with a data_exclusao
        ' are not converted.
        query = "select * from tb_parcelamento where data_exclusao is null order by id"

        da1 = New SqlClient.SqlDataAdapter(query, conn)
        da1.Fill(tb1)

        Button5.Enabled = False
        Try
            For Each dw1 As DataRow In tb1.Tables(0).Rows

                ' These assignments convert database values implicitly. A NULL in any of these
                ' columns throws, which ends the run through the Catch.
                id = dw1("id")
                sistema = dw1("sistema")
                seqsistema = dw1("cadastro")
                cddivida_parc = dw1("cddivida_parc")
                cdsubdivida_parc = dw1("cdsubdivida_parc")
                ' The agreement's data_parcelamento becomes the new inscription date for the debt
                ' rows.
                ATUALIZAR_CADASTRO_FINANCEIRO(dw1("contribuinte"), dw1("sistema"), dw1("cadastro"), cddivida_parc, cdsubdivida_parc, dw1("data_parcelamento"), dw1("vencimento"))
                ' Both stamping calls read the same tb_parcelamento_det rows by agreement id, one
                ' for each ledger table.
                AtualizaRegistrosFinan(id, dw1("data_parcelamento"), sistema, seqsistema)
                AtualizaRegistrosFinanSeq(id, dw1("data_parcelamento"), sistema, seqsistema)
                ' DoEvents keeps the form repainting during a long run; the button stays disabled
                ' while the loop is still going.
                My.Application.DoEvents()

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
            Button5.Enabled = True
        End Try

        ' Shown whenever the loop finishes.
        MsgBox("Conversão Gerada com Sucesso: ", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Rewrites data_inscricao_divida on the rows of one contributor's debt/subdebt pair.
    ''' </summary>
    Public Sub ATUALIZAR_CADASTRO_FINANCEIRO(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_inscricao As Date, ByVal data_inscricao_antiga As Date)
        ' Any error is passed on to the caller, so the installments are not stamped when this
        ' update fails.
        Try
            Dim cmdu As New SqlClient.SqlCommand("", conn)
            ' year(NULL) is NULL, so rows without an inscription date never match. Only rows whose
            ' current inscription year is at or above the literal cutoff are rewritten.
            cmdu.CommandText = "UPDATE tb_cadastro_financeiro SET data_inscricao_divida = @data_inscricao where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and cddivida=@cddivida and cdsubdivida=@cdsubdivida and year(data_inscricao_divida) >= 2014"
            cmdu.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = data_inscricao
            cmdu.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmdu.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdu.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmdu.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmdu.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmdu.Connection = conn


            ' ExecuteNonQuery, unlike Fill, needs an open connection. Closing it afterwards leaves
            ' conn in the state the adapters expect.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmdu.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Marks each installment listed for the agreement as paid on the given date in
    ''' tb_cadastro_financeiro. An agreement with no detail rows changes nothing.
    ''' </summary>
    Public Sub AtualizaRegistrosFinan(ByVal id As Double, ByVal pagamento As Date, ByVal sistema As Integer, ByVal seqsistema As Double)


        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0

        Dim tb As New DataSet
        Dim da As SqlClient.SqlDataAdapter

        ' Each detail row names one installment by ano, mes, parcela, cddivida and cdsubdivida.
        ' The sistema and seqsistema come from the agreement.
        da = New SqlClient.SqlDataAdapter("select * from tb_parcelamento_det where id= @id", conn)

        da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        da.Fill(tb)

        For Each dw As DataRow In tb.Tables(0).Rows

            ano = dw("ano")
            mes = dw("mes")
            parcela = dw("parcela")
            cddivida = dw("cddivida")
            cdsubdivida = dw("cdsubdivida")

            Dim cmdu As New SqlClient.SqlCommand("", conn)

            ' The same date is written to both pagamento and data_parcelamento.
            cmdu.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento,data_parcelamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmdu.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdu.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmdu.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmdu.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmdu.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmdu.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmdu.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmdu.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

            ' The connection is opened and closed once per installment, so each update completes
            ' before the next row is read.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmdu.ExecuteNonQuery()
            conn.Close()

            cmdu = Nothing

        Next

    End Sub

    ''' <summary>
    ''' Mirrors AtualizaRegistrosFinan for tb_cadastro_financeiro_seq, using the same detail rows.
    ''' </summary>
    Public Sub AtualizaRegistrosFinanSeq(ByVal id As Double, ByVal pagamento As Date, ByVal sistema As Integer, ByVal seqsistema As Double)


        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0

        Dim tb As New DataSet
        Dim da As SqlClient.SqlDataAdapter

        da = New SqlClient.SqlDataAdapter("select * from tb_parcelamento_det where id= @id", conn)

        da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        da.Fill(tb)

        For Each dw As DataRow In tb.Tables(0).Rows

            ano = dw("ano")
            mes = dw("mes")
            parcela = dw("parcela")
            cddivida = dw("cddivida")
            cdsubdivida = dw("cdsubdivida")

            Dim cmdu As New SqlClient.SqlCommand("", conn)

            ' Only pagamento exists to set here. data_parcelamento is written solely in the main
            ' ledger table.
            cmdu.CommandText = "update tb_cadastro_financeiro_seq set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmdu.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdu.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmdu.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmdu.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmdu.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmdu.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmdu.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmdu.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmdu.ExecuteNonQuery()
            conn.Close()

            da = Nothing

        Next

    End Sub


End Class
