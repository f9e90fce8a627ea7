' Builds per-user working tables for a debt position report from tb_cadastro_financeiro and
' tb_cadastro_financeiro_seq, all keyed by CadSis.WkCodUsuario and written over the shared
' CadSis.conn, which each write opens if closed and closes afterwards. GerarDivida selects debt
' rows by report type and filters and passes each to GravarTemp, which writes either a key row to
' tb_tmp_posicao or, when FrmPosicaoDivida.ChAtualizado is checked, per-tribute rows with
' recalculated correction, fine and interest to tb_tmp_posicao_detalhada. GerarTmpTributo must run
' after tb_tmp_posicao is filled: it joins those keys to the per-tribute rows and writes one row
' per tribute to tb_tmp_posicao_tributo. GerarCancelamento and GerarCancelamentoDebitoOrigem write
' shortfall amounts into tb_tmp_posicao through GravarTemp_Cancel. Form controls on
' FrmPosicaoDivida supply the final date, the updated-values option and the system list.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Public Class dbPosicaoDivida
    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta and CalculaJuros, which GravarTemp calls only in its
    ''' updated-values branch.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' For each installment agreement made in the date range on inscribed debt, compares what went
    ''' into the agreement, net of the charges it added, with the sum of the new debt rows that
    ''' carry the agreement's codes, and records the shortfall in tb_tmp_posicao when the new rows
    ''' add up to less.
    ''' </summary>
    Public Sub GerarCancelamento(ByVal datainicial As Date, ByVal datafinal As Date, ByVal sistema As String, ByVal tipo As String, ByVal parcelamento As String)
        Dim ds As New DataSet
        Dim strsql As String = ""
        Dim cont As Double = 0
        Dim sist As Integer = 0
        Dim seq As Double = 0
        Dim dv As Integer = 0
        Dim subdv As Integer = 0
        Dim dataparc As Date
        Dim vparc As Decimal = 0
        Dim Vcorr As Decimal = 0
        Dim Vjur As Decimal = 0
        Dim Vmul As Decimal = 0
        Dim Vhon As Decimal = 0
        Dim Vdesc As Decimal = 0
        Dim Vcompensado As Decimal = 0
        Dim Vpago As Decimal = 0
        Dim Vparaprogramar As Decimal = 0
        Dim Vdiferenca As Decimal = 0
        Dim Vnovo As Decimal = 0
        ' Clears this user's rows in tb_tmp_posicao so rows from an earlier run are not mixed in.
        deletetmp()

        ' For firm code 96 the query also leaves out sistema 1, the same exclusion GerarDivida
        ' applies for that firm.
        If CadSis.WkCodFirma = 96 Then
            ' GROUP BY over every selected column yields one row per agreement, however many
            ' original installments point to it.
            strsql = "select contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento from tb_cadastro_financeiro where data_parcelamento BETWEEN @dataini and @datafin and not data_inscricao_divida is null and not data_parcelamento is null and sistema <> 1 group by contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento"
        Else
            strsql = "select contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento from tb_cadastro_financeiro where data_parcelamento BETWEEN @dataini and @datafin and not data_inscricao_divida is null and not data_parcelamento is null group by contribuinte,sistema,seqsistema,cddivida_parc,cdsubdivida_parc,data_parcelamento"
        End If

        ' Parameters are typed Date, so only the day part of each bound is sent, and BETWEEN
        ' includes both end days.
        Dim da As New SqlClient.SqlDataAdapter(strsql, CadSis.conn)
        da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
        ' Allows up to 120 seconds instead of the default 30 for this scan.
        da.SelectCommand.CommandTimeout = 120
        ' Fill opens the connection if it is closed and closes it again, so no explicit Open is
        ' needed here.
        da.Fill(ds)
        Dim dt As DataRow
        Dim dataparcelamento As Date

        For Each dt In ds.Tables(0).Rows
            ' These late-bound conversions raise if a column is NULL, and with no handler here the
            ' exception reaches the caller with part of the rows already written.
            cont = dt("contribuinte")
            sist = dt("sistema")
            seq = dt("seqsistema")
            dv = dt("cddivida_parc")
            subdv = dt("cdsubdivida_parc")
            dataparcelamento = dt("data_parcelamento")


            ' Worked example: 1000 went into the agreement and its added charges sum to 150, so
            ' vparc becomes 850; new rows summing to 800 record a difference of 50, while 900
            ' records nothing.
            vparc = SomaValorParcelado(cont, sist, seq, dv, subdv, dataparcelamento)
            ' Despite the name Vmul, this holds the combined correction, interest, fine and fee
            ' total of the agreement rows, summed over all agreement dates for these codes, unlike
            ' the date-restricted SomaValorParcelado.
            Vmul = SomaCorreJurMul_Parcto(cont, sist, seq, dv, subdv)
            If Vmul > 0 Then
                vparc = vparc - Vmul
            End If
            '* ATUALIZA VALOR VENCIDO PARA CALCULOS DA DIFERENCA 
            Vnovo = SomaValorParceladoNovo(cont, sist, seq, dv, subdv)
            ' An agreement with no new debt rows gives Vnovo 0 and is skipped, so only partly
            ' covered agreements produce a row.
            If Vnovo > 0 Then
                If Vnovo < vparc Then
                    Vdiferenca = vparc - Vnovo
                    ' ano, mes and parcela are written as 0, and the agreement codes go into
                    ' cddivida and cdsubdivida; data_inscricao_divida stays unset for these rows.
                    GravarTemp_Cancel(CType(dt("contribuinte"), Double), CInt(dt("sistema")), CType(dt("seqsistema"), Double), 0, 0, 0, CInt(dt("cddivida_parc")), CInt(dt("cdsubdivida_parc")), Vdiferenca)
                End If
            End If
            ' Lets the form repaint and handle input between rows, since the whole loop runs on
            ' the UI thread.
            My.Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Finds inscribed debt rows paid within the range for less than their value, neither parcelled
    ''' nor cancelled, and records each unpaid remainder; it does not clear tb_tmp_posicao first, so
    ''' its rows are added to whatever the user's table already holds.
    ''' </summary>
    Public Sub GerarCancelamentoDebitoOrigem(ByVal datainicial As Date, ByVal datafinal As Date, ByVal sistema As String, ByVal tipo As String, ByVal parcelamento As String)
        Dim ds As New DataSet
        Dim strsql As String = ""
        Dim cont As Double = 0
        Dim sist As Integer = 0
        Dim seq As Double = 0
        Dim dv As Integer = 0
        Dim subdv As Integer = 0
        Dim dataparc As Date
        Dim vparc As Decimal = 0
        Dim Vcorr As Decimal = 0
        Dim Vjur As Decimal = 0
        Dim Vmul As Decimal = 0
        Dim Vhon As Decimal = 0
        Dim Vdesc As Decimal = 0
        Dim Vcompensado As Decimal = 0
        Dim Vpago As Decimal = 0
        Dim Vparaprogramar As Decimal = 0
        Dim Vdiferenca As Decimal = 0
        Dim Vnovo As Decimal = 0

        If CadSis.WkCodFirma = 96 Then
            ' SELECT * is needed because the loop reads ano, mes, parcela, cddivida and
            ' cdsubdivida as well as the amounts.
            strsql = "select * from tb_cadastro_financeiro where pagamento BETWEEN @dataini and @datafin and not data_inscricao_divida is null and valor_pago < valor and data_parcelamento is null and data_cancelamento is null and sistema <> 1"

        Else
            strsql = "select * from tb_cadastro_financeiro where pagamento BETWEEN @dataini and @datafin and not data_inscricao_divida is null and valor_pago < valor and data_parcelamento is null and data_cancelamento is null"
        End If

        Dim da As New SqlClient.SqlDataAdapter(strsql, CadSis.conn)
        da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
        ' No CommandTimeout is set here, so the 30-second default applies.
        da.Fill(ds)
        Dim dt As DataRow
        Dim dataparcelamento As Date

        For Each dt In ds.Tables(0).Rows
            cont = dt("contribuinte")
            sist = dt("sistema")
            seq = dt("seqsistema")
            dv = dt("cddivida")
            subdv = dt("cdsubdivida")
            dataparcelamento = dt("pagamento")
            vparc = dt("valor")
            Vpago = dt("valor_pago")
            ' Repeats the SQL condition on the fetched values; a NULL valor_pago never reaches
            ' here, because NULL < valor is not true in SQL. Example: valor 300, valor_pago 250
            ' records 50.
            If Vpago < vparc Then
                Vdiferenca = vparc - Vpago
                GravarTemp_Cancel(CType(dt("contribuinte"), Double), CInt(dt("sistema")), CType(dt("seqsistema"), Double), CInt(dt("ano")), CInt(dt("mes")), CInt(dt("parcela")), CInt(dt("cddivida")), CInt(dt("cdsubdivida")), Vdiferenca)
            End If
            ' Keeps the form responsive during the loop.
            My.Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Sums correction, interest, fine and fee over every row linked to the agreement by
    ''' cddivida_parc and cdsubdivida_parc; ISNULL per column keeps one missing charge from blanking
    ''' a row's total. Declared without As, so it returns Object, which callers convert on
    ''' assignment; no match and any error both give 0.
    ''' </summary>
    Public Function SomaCorreJurMul_Parcto(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer)

        Try
            Dim ds As New DataSet
            Dim d As New SqlClient.SqlDataAdapter("select sum(isnull(correcao_parcelamento,0) + isnull(juros_parcelamento,0) + isnull(multa_parcelamento,0) + isnull(honorario_parcelamento,0)) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc", CadSis.conn)

            d.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            d.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            d.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            d.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            d.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            d.Fill(ds)


            ' An aggregate without GROUP BY always returns exactly one row, so Rows(0) exists
            ' whenever the query ran; SUM over no rows gives NULL, mapped to 0 below.
            If ds.Tables.Count > 0 Then
                Dim Dr As DataRow = ds.Tables(0).Rows(0)
                Dim Vlr As Decimal = 0
                If Not IsDBNull(Dr(0)) Then
                    Vlr = CType(Dr(0), Decimal)
                Else
                    Vlr = 0
                End If
                Return Vlr
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Sums valor of inscribed rows whose own cddivida and cdsubdivida equal the agreement codes,
    ''' that is the new debt the agreement produced, with no date filter; errors give 0.
    ''' </summary>
    Public Function SomaValorParceladoNovo(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer)

        Try
            Dim ds As New DataSet
            ' The parameter names say _parc but they are matched against cddivida and cdsubdivida,
            ' which is what separates this sum from SomaValorParcelado.
            Dim d As New SqlClient.SqlDataAdapter("select sum(valor) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida=@cddivida_parc and cdsubdivida=@cdsubdivida_parc and not data_inscricao_divida is null", CadSis.conn)

            d.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            d.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            d.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            d.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            d.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc

            d.Fill(ds)


            If ds.Tables.Count > 0 Then
                Dim Dr As DataRow = ds.Tables(0).Rows(0)
                Dim Vlr As Decimal = 0
                If Not IsDBNull(Dr(0)) Then
                    Vlr = CType(Dr(0), Decimal)
                Else
                    Vlr = 0
                End If
                Return Vlr
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Sums valor of the original rows pointing to the agreement through cddivida_parc and
    ''' cdsubdivida_parc on that exact agreement date, the amount GerarCancelamento treats as
    ''' parcelled.
    ''' </summary>
    Public Function SomaValorParcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal data_parcelamento As Date)

        Try
            Dim ds As New DataSet
            Dim d As New SqlClient.SqlDataAdapter("select sum(valor) from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema= @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento", CadSis.conn)

            d.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            d.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            d.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            d.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            d.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            d.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento

            d.Fill(ds)


            If ds.Tables.Count > 0 Then
                Dim Dr As DataRow = ds.Tables(0).Rows(0)
                Dim Vlr As Decimal = 0
                If Not IsDBNull(Dr(0)) Then
                    Vlr = CType(Dr(0), Decimal)
                Else
                    Vlr = 0
                End If
                Return Vlr
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the sistema of the tb_parcelamento row with this id; callers pass seqsistema when a
    ''' row's sistema is 0. A missing row makes Rows(0) throw, and a NULL sistema makes CInt of an
    ''' empty string throw, so both cases, like any other error, return 0.
    ''' </summary>
    Public Function BuscaSistema(ByVal cadastro As Double)
        Try
            Dim wksistema As Integer
            wksistema = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sistema from tb_parcelamento where id = @cadastro", CadSis.conn)

            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            da.Fill(ds)
            Dim dt As DataRow = ds.Tables(0).Rows(0)
            wksistema = CInt(dt("sistema").ToString)
            Return wksistema
        Catch
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Fills tb_tmp_posicao (or tb_tmp_posicao_detalhada) with the debt rows matching the report
    ''' type, period and filters, one GravarTemp call per row. Returns an empty string on success,
    ''' or "Erro" after showing the message.
    ''' </summary>
    Public Function GerarDivida(ByVal datainicial As Date, ByVal datafinal As Date, ByVal sistema As String, ByVal tipo As String, ByVal parcelamento As String, ByVal wcertidao As Boolean, ByVal wprescrito As Boolean, ByVal exercicio As String, ByVal wajuizados As Boolean)
        Try
            Dim result As String = ""
            Dim ds As New DataSet
            Dim strsql As String = ""
            Dim wksistema As Integer = 0
            '* Prescrição
            Dim dataprescricao As Date = datafinal.AddYears(-5)

            ' Both tables are cleared because GravarTemp writes to one or the other depending on
            ' the updated-values checkbox.
            deletetmp()
            deletetmpDetalhada()
            ' tipo must match these literals exactly, accent and case included; any other value
            ' leaves the base query empty, the query built from it cannot run, and the catch
            ' returns "Erro".
            If tipo = "à receber" Then
                If Not wajuizados Then
                    strsql = "Select * from tb_cadastro_financeiro where not data_inscricao_divida is null and parcela <> 0 and data_inscricao_divida BETWEEN @dataini and @datafin"
                Else
                    ' The inner join keeps only debts whose certificate has a process without a
                    ' reversal date; the left join to tb_processo_parcelas adds columns without
                    ' dropping rows. Every later filter names tb_cadastro_financeiro explicitly,
                    ' so the same suffixes work on this joined form.
                    strsql = "Select * from tb_cadastro_financeiro inner join tb_processo p on tb_cadastro_financeiro.ano_certidao = p.ano_certidao and tb_cadastro_financeiro.numero_certidao = p.n_certidao left outer join tb_processo_parcelas as processo on (tb_cadastro_financeiro.sistema = processo.sistema and tb_cadastro_financeiro.seqsistema=processo.seqsistema and tb_cadastro_financeiro.ano=processo.ano and tb_cadastro_financeiro.mes=processo.mes and tb_cadastro_financeiro.parcela=processo.parcela and tb_cadastro_financeiro.cddivida=processo.cddivida and tb_cadastro_financeiro.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where p.data_extorno is null and not data_inscricao_divida is null and tb_cadastro_financeiro.parcela <> 0 and data_inscricao_divida BETWEEN @dataini and @datafin"
                End If
            End If
            ' The paid, cancelled and inscribed types ignore wajuizados and replace any query set
            ' above.
            If tipo = "Paga(s)" Then strsql = "Select * from tb_cadastro_financeiro where not data_inscricao_divida is null and (valor_pago <> 0 and not valor_pago is null) and pagamento BETWEEN @dataini and @datafin"
            If tipo = "Cancelada(s)" Then strsql = "Select * from tb_cadastro_financeiro where not data_inscricao_divida is null and data_cancelamento BETWEEN @dataini and @datafin"
            If tipo = "Inscrita(s)" Then strsql = "Select * from tb_cadastro_financeiro where not data_inclusao_divida is null and data_inscricao_divida BETWEEN @dataini and @datafin"
            '* caso nao for parcelado nao mostrar registros com nr_parcelamento maior que 0
            If parcelamento = "N" Then strsql = strsql & " and tb_cadastro_financeiro.cddivida = 0"
            ' Only "N" and "P" filter; any other value keeps parcelled and unparcelled rows alike.
            If parcelamento = "P" Then strsql = strsql & " and tb_cadastro_financeiro.cddivida > 0"
            ' exercicio is bound as a string to an Int parameter, so a non-numeric value fails
            ' when the query runs and the method returns "Erro".
            If exercicio <> "" Then strsql = strsql & " and tb_cadastro_financeiro.ano = @exercicio"
            ' Rows with sistema 0 are kept alongside the chosen system, because their real system
            ' is resolved later through BuscaSistema.
            If sistema <> "" Then strsql = strsql & " and (tb_cadastro_financeiro.sistema = @sistema or tb_cadastro_financeiro.sistema=0)"
            '* Nao Inclui ISS Retido
            If CadSis.WkCodFirma = 19 Or CadSis.WkCodFirma = 21 Then strsql = strsql & " and tb_cadastro_financeiro.sistema <> 6"
            '* Nao Inclui Alvara de Localizacao
            If CadSis.WkCodFirma = 15 Then strsql = strsql & " and tb_cadastro_financeiro.sistema <> 5"
            '* Nao Inclui Sistema 1 Contrib melhoria
            If CadSis.WkCodFirma = 96 Then strsql = strsql & " and tb_cadastro_financeiro.sistema <> 1"
            If wcertidao = True Then strsql = strsql & " and not tb_cadastro_financeiro.numero_certidao is null"
            ' Prescribed debts are those due on or before the cutoff five years before datafinal
            ' and without a certificate number; firm code 96 also puts a lower bound on the due
            ' date.
            If wprescrito = True Then
                If CadSis.WkCodFirma = 96 Then
                    strsql = strsql & " and tb_cadastro_financeiro.vencimento > '2014-12-31' and tb_cadastro_financeiro.vencimento <= @prescrito and tb_cadastro_financeiro.numero_certidao is null"
                Else
                    strsql = strsql & " and tb_cadastro_financeiro.vencimento <= @prescrito and tb_cadastro_financeiro.numero_certidao is null"
                End If

            End If
            ' Each parameter below is added under the same condition that appended its
            ' placeholder, so the two blocks must change together.
            Dim da As New SqlClient.SqlDataAdapter(strsql, CadSis.conn)
            da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
            da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
            If exercicio <> "" Then da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If sistema <> "" Then da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema

            If wprescrito = True Then da.SelectCommand.Parameters.Add("@prescrito", SqlDbType.Date).Value = dataprescricao
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim dt As DataRow
            For Each dt In ds.Tables(0).Rows
                ' For receivables the rows are checked again in memory: a payment on or before
                ' datafinal drops the row, while one made after still counts as outstanding at
                ' that date. Example: inscribed inside the range and paid a day after datafinal,
                ' the row is kept.
                If tipo = "à receber" Then
                    If Not IsDBNull(dt("pagamento")) Then
                        If dt("pagamento") <= datafinal Then
                            GoTo CTL
                        End If
                    End If
                    ' An inclusion date, when present, must also lie within the range; a NULL one
                    ' passes.
                    If Not IsDBNull(dt("data_inclusao_divida")) Then
                        If dt("data_inclusao_divida") < datainicial Then
                            GoTo CTL
                        End If
                        If dt("data_inclusao_divida") > datafinal Then
                            GoTo CTL
                        End If
                    End If

                    ' The SQL guarantees a non-NULL inscription date, so these late-bound
                    ' comparisons cannot meet DBNull.
                    If dt("data_inscricao_divida") < datainicial Or dt("data_inscricao_divida") > datafinal Then
                        GoTo CTL
                    End If
                End If
                ' wksistema may be 0 here; only GravarTemp's updated-values branch resolves it.
                wksistema = CInt(dt("sistema"))
                ' When GravarTemp fails, the run stops with a message and returns "Erro".
                result = GravarTemp(dt("contribuinte"), wksistema, dt("seqsistema"), CInt(dt("ano")), CInt(dt("mes")), CInt(dt("parcela")), CInt(dt("cddivida")), CInt(dt("cdsubdivida")), dt("data_inscricao_divida"))
                ' Rows written before the failure stay in the temp tables when the catch returns
                ' "Erro".
                If result = "Erro" Then Throw New Exception("Erro ao gravar o temporário!")
' Every skip lands here and goes straight on to the next row.
CTL:
100:
                My.Application.DoEvents()
            Next
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Reads the user's tb_tmp_posicao rows joined to their per-tribute rows, works out each
    ''' tribute's value before agreement charges, and writes one tb_tmp_posicao_tributo row per
    ''' joined row with the system resolved and the exercise year possibly regrouped. Whenever the
    ''' loop completes it returns an empty string; a failed write only shows up as "Erro" in strlog.
    ''' </summary>
    Public Function GerarTmpTributo(wksistema As String, wexercicio As String)
        Dim strsql As String = ""
        Dim ds As New DataSet
        Dim strlog As String = ""
        Dim wksist As Integer = 0
        Dim vlrvencido As Decimal = 0
        Dim Vcorr As Decimal = 0
        Dim Vmul As Decimal = 0
        Dim Vjur As Decimal = 0
        Dim Vdesc As Decimal = 0
        Dim Vhon As Decimal = 0
        Dim wkExerc As Integer = 0
        ' Only the output table is cleared; tb_tmp_posicao is this method's input and must already
        ' be filled.
        deletetmptributo()
        ' The inner join drops temp rows that have no per-tribute rows, and data_inscricao_divida
        ' comes from the temp row, not from the financial record.
        strsql = "SELECT dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.seqsistema, dbo.tb_cadastro_financeiro_seq.ano, dbo.tb_cadastro_financeiro_seq.mes, dbo.tb_cadastro_financeiro_seq.parcela, dbo.tb_cadastro_financeiro_seq.cddivida, dbo.tb_cadastro_financeiro_seq.cdsubdivida, dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_cadastro_financeiro_seq.valor, dbo.tb_cadastro_financeiro_seq.correcao_parcelamento, dbo.tb_cadastro_financeiro_seq.multa_parcelamento, dbo.tb_cadastro_financeiro_seq.juros_parcelamento,dbo.tb_cadastro_financeiro_seq.desconto_parcelamento,dbo.tb_cadastro_financeiro_seq.honorario_parcelamento,dbo.tb_tmp_posicao.data_inscricao_divida FROM dbo.tb_tmp_posicao INNER JOIN dbo.tb_cadastro_financeiro_seq ON dbo.tb_tmp_posicao.sistema = dbo.tb_cadastro_financeiro_seq.sistema AND dbo.tb_tmp_posicao.seqsistema = dbo.tb_cadastro_financeiro_seq.seqsistema AND dbo.tb_tmp_posicao.ano = dbo.tb_cadastro_financeiro_seq.ano AND dbo.tb_tmp_posicao.mes = dbo.tb_cadastro_financeiro_seq.mes AND dbo.tb_tmp_posicao.parcela = dbo.tb_cadastro_financeiro_seq.parcela AND dbo.tb_tmp_posicao.cddivida = dbo.tb_cadastro_financeiro_seq.cddivida AND dbo.tb_tmp_posicao.cdsubdivida = dbo.tb_cadastro_financeiro_seq.cdsubdivida where dbo.tb_tmp_posicao.usuario=@usuario"
        Dim da As New SqlClient.SqlDataAdapter(strsql, CadSis.conn)
        da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        da.SelectCommand.CommandTimeout = 120
        da.Fill(ds)
        For Each dt As DataRow In ds.Tables(0).Rows
            ' Reset for each row so one row's charges never carry into the next.
            Vcorr = 0
            Vmul = 0
            Vjur = 0
            Vdesc = 0
            Vhon = 0
            wkExerc = 0
            wksist = CType(dt("sistema"), Integer)
            ' Only rows with sistema 0 are filtered here, after resolution; example: wksistema "3"
            ' and a resolved system of 5 skips the row, while an empty wksistema keeps it.
            If dt("sistema") = 0 Then
                wksist = BuscaSistema(dt("seqsistema"))
                If wksistema <> "" Then If Not wksist = CDbl(wksistema) Then GoTo CTL
            End If
            If Not IsDBNull(dt("correcao_parcelamento")) Then Vcorr = CType(dt("correcao_parcelamento"), Decimal)
            If Not IsDBNull(dt("multa_parcelamento")) Then Vmul = CType(dt("multa_parcelamento"), Decimal)
            If Not IsDBNull(dt("juros_parcelamento")) Then Vjur = CType(dt("juros_parcelamento"), Decimal)
            If Not IsDBNull(dt("desconto_parcelamento")) Then Vdesc = CType(dt("desconto_parcelamento"), Decimal)
            ' Fees only count for debts inscribed from the year in this condition onward; for
            ' older debts they stay inside the value due. A row without data_inscricao_divida
            ' (written by GravarTemp_Cancel) counts no fee.
            If Not IsDBNull(dt("honorario_parcelamento")) AndAlso Not IsDBNull(dt("data_inscricao_divida")) AndAlso Year(dt("data_inscricao_divida")) >= 2017 Then Vhon = CType(dt("honorario_parcelamento"), Decimal)
            If Not IsDBNull(dt("valor")) Then
                ' Example: valor 1000 with correction 50, fine 20, interest 30 and discount 10
                ' gives 1000 - (100 - 10) = 910; a counted fee of 40 brings it to 870.
                vlrvencido = CType((dt("valor") - ((Vcorr + Vmul + Vjur) - Vdesc)), Decimal)
                If Vhon > 0 Then vlrvencido = vlrvencido - Vhon
                '* filtro exercicio no relatório
                If wexercicio <> "" Then
                    If IsNumeric(wexercicio) Then
                        If dt("ano") <= CInt(wexercicio) Then
                            wkExerc = wexercicio
                        Else
                            If dt("ano") > FrmPosicaoDivida.TxtDataFinal.Value.Year Then
                                wkExerc = FrmPosicaoDivida.TxtDataFinal.Value.Year
                            Else
                                wkExerc = dt("ano")
                            End If
                        End If
                    End If
                Else
                    wkExerc = dt("ano")
                End If
                ' The net value computed above goes into the valor_original column, while the raw
                ' valor goes into valor.
                strlog = GravarTempTributo(wksist, wkExerc, CInt(dt("tributo")), CType(dt("valor"), Decimal), vlrvencido, Vcorr, Vmul, Vjur, Vdesc, Vhon)
            End If

CTL:
            My.Application.DoEvents()
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Clears only the current user's rows, as rows are written and read per usuario. The
    ''' connection is closed at the end even if it was open on entry. A failure is only shown in a
    ''' message box, and the caller carries on.
    ''' </summary>
    Public Sub deletetmp()
        Dim sqlstring As String
        Dim sqldel As New SqlClient.SqlCommand("", CadSis.conn)
        Try
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            sqldel.Connection = CadSis.conn
            sqldel.CommandText = "delete from tb_tmp_posicao where usuario=@usuario"
            sqldel.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            sqldel.ExecuteNonQuery()
            CadSis.conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao apagar o temporário! " & ex.Message)
            CadSis.conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clears the user's per-tribute totals; called only from GerarTmpTributo, before it writes new
    ''' rows.
    ''' </summary>
    Public Sub deletetmptributo()
        Dim sqlstring As String
        Dim sqldel As New SqlClient.SqlCommand("", CadSis.conn)
        Try
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            sqldel.Connection = CadSis.conn
            sqldel.CommandText = "delete from tb_tmp_posicao_tributo where usuario=@usuario"
            sqldel.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            sqldel.ExecuteNonQuery()
            CadSis.conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao apagar o temporário! " & ex.Message)
            CadSis.conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clears the user's detailed rows; GerarDivida calls it so rows from GravarTemp's
    ''' updated-values branch do not pile up across runs.
    ''' </summary>
    Public Sub deletetmpDetalhada()
        Dim sqlstring As String
        Dim sqldel As New SqlClient.SqlCommand("", CadSis.conn)
        Try
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            sqldel.Connection = CadSis.conn
            sqldel.CommandText = "delete from tb_tmp_posicao_detalhada where usuario=@usuario"
            sqldel.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            sqldel.ExecuteNonQuery()
            CadSis.conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao apagar o temporário!" & ex.Message)

            CadSis.conn.Close()

        End Try
    End Sub
    ''' <summary>
    ''' Inserts one per-tribute row for the current user, opening the connection if it is closed and
    ''' closing it afterwards. Returns "Erro" with no message on failure, leaving it to the caller
    ''' to react.
    ''' </summary>
    Public Function GravarTempTributo(sistema As Integer, exercicio As Integer, tributo As Integer, valor As Decimal, valor_original As Decimal, correcao_parcelamento As Decimal, multa_parcelamento As Decimal, juros_parcelamento As Decimal, desconto_parcelamento As Decimal, honorario_parcelamento As Decimal)
        Try
            Dim Dttemp As DateTime
            Dim sqlins As New SqlClient.SqlCommand("", CadSis.conn)
            sqlins.CommandText = "insert into tb_tmp_posicao_tributo(sistema,exercicio,tributo,valor,valor_original,correcao_parcelamento,multa_parcelamento,juros_parcelamento,desconto_parcelamento,honorario_parcelamento,usuario) values (@sistema,@exercicio,@tributo,@valor,@valor_original,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento,@desconto_parcelamento,@honorario_parcelamento,@usuario)"
            sqlins.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlins.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlins.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            sqlins.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            sqlins.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            sqlins.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
            sqlins.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
            sqlins.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
            sqlins.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
            sqlins.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento
            sqlins.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            sqlins.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            sqlins.ExecuteNonQuery()
            CadSis.conn.Close()
            sqlins = Nothing

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' When ChAtualizado is unchecked, writes just the installment key to tb_tmp_posicao. When
    ''' checked, it writes one tb_tmp_posicao_detalhada row per tribute of the installment, with
    ''' correction, fine and interest recalculated up to the form's final date, and writes nothing
    ''' to tb_tmp_posicao, so GerarTmpTributo then finds no input for these rows. Returns an empty
    ''' string or "Erro".
    ''' </summary>
    Public Function GravarTemp(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer,
                             ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_inscricao_divida As Date)
        Try
            Dim Dttemp As DateTime
            If Not FrmPosicaoDivida.ChAtualizado.Checked Then
                Dim sqlins As New SqlClient.SqlCommand("", CadSis.conn)
                sqlins.CommandText = "insert into tb_tmp_posicao(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,usuario,data_inscricao_divida) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@usuario,@data_inscricao_divida)"
                sqlins.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                sqlins.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                sqlins.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                sqlins.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                sqlins.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                sqlins.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                sqlins.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                sqlins.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                sqlins.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
                sqlins.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
                sqlins.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                sqlins.ExecuteNonQuery()
                CadSis.conn.Close()
                sqlins = Nothing
                Return ""
            Else
                ' The final date is parsed from the field's text using the current culture.
                Dim datavenc As Date = CType(FrmPosicaoDivida.TxtDataFinal.Text, Date)
                Dim tributo As Integer = 0
                Dim valor As Decimal = 0
                Dim vencimento As Date
                Dim correcao_parcelamento As Decimal = 0
                Dim multa_parcelamento As Decimal = 0
                Dim juros_parcelamento As Decimal = 0
                Dim honorario_parcelamento As Decimal = 0
                Dim desconto_parcelamento As Decimal = 0
                Dim diasatraso As Integer = 0
                Dim CorrecaoCalc As Decimal = 0
                Dim Valor1 As Decimal = 0
                Dim MultaCalc As Decimal = 0
                Dim JurosCalc As Decimal = 0
                Dim TermoAditivo As String = ""
                Dim ds As New DataSet
                TermoAditivo = "select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento,correcao_parcelamento,multa_parcelamento,juros_parcelamento,honorario_parcelamento,desconto_parcelamento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida order by tributo"
                Dim da As New SqlClient.SqlDataAdapter(TermoAditivo, CadSis.conn)
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                da.Fill(ds)
                For Each dt As DataRow In ds.Tables(0).Rows
                    ' tributo, valor and vencimento are read without NULL checks; a NULL makes the
                    ' method return "Erro", and rows already inserted for earlier tributes remain.
                    tributo = CInt(dt("tributo"))
                    valor = CType(dt("valor"), Decimal)
                    vencimento = CType(dt("vencimento"), Date)
                    If Not IsDBNull(dt("correcao_parcelamento")) Then
                        correcao_parcelamento = CType(dt("correcao_parcelamento"), Decimal)
                    Else
                        correcao_parcelamento = 0
                    End If
                    If Not IsDBNull(dt("multa_parcelamento")) Then
                        multa_parcelamento = CType(dt("multa_parcelamento"), Decimal)
                    Else
                        multa_parcelamento = 0
                    End If
                    If Not IsDBNull(dt("juros_parcelamento")) Then
                        juros_parcelamento = CType(dt("juros_parcelamento"), Decimal)
                    Else
                        juros_parcelamento = 0
                    End If
                    If Not IsDBNull(dt("honorario_parcelamento")) Then
                        honorario_parcelamento = CType(dt("honorario_parcelamento"), Decimal)
                    Else
                        honorario_parcelamento = 0
                    End If
                    If Not IsDBNull(dt("desconto_parcelamento")) Then
                        desconto_parcelamento = CType(dt("desconto_parcelamento"), Decimal)
                    Else
                        desconto_parcelamento = 0
                    End If
                    ' Reset so a row that is not overdue stores zeros rather than the previous
                    ' tribute's charges.
                    CorrecaoCalc = 0
                    MultaCalc = 0
                    JurosCalc = 0
                    ' Charges apply only to a positive value due strictly before the final date.
                    If vencimento < datavenc And valor > 0 Then

                        CorrecaoCalc = objGeral.CalculaCorrecao(vencimento, datavenc, valor)
                        ' The fine is computed on the corrected value, so correction has to come
                        ' first.
                        Valor1 = (valor + CorrecaoCalc)
                        diasatraso = DateDiff(DateInterval.Day, vencimento, datavenc)
                        ' Weekday uses Sunday as day 1, so 1 and 7 are Sunday and Saturday: a debt
                        ' due on one of them and settled within two days counts no delay. Example:
                        ' due Saturday, final date Monday, 2 days become 0.
                        If Not diasatraso > 2 Then
                            Select Case Weekday(vencimento)
                                Case 1, 7
                                    diasatraso = 0
                            End Select
                        End If
                        MultaCalc = objGeral.CalculaMulta(vencimento, datavenc, Valor1, diasatraso, "Sim", Nothing, valor)
                        Valor1 = Valor1 + MultaCalc
                        ' When the first character of WkAcumulaMulta is "1", interest is charged
                        ' on value plus correction only; otherwise on value plus correction plus
                        ' fine. Example: 100, correction 5, fine 2 gives a base of 105 or 107.
                        If Mid(CadSis.WkAcumulaMulta, 1, 1) = "1" Then
                            JurosCalc = objGeral.CalculaJuros(vencimento, datavenc, Valor1 - MultaCalc, diasatraso, "Sim", 0D)
                        Else
                            JurosCalc = objGeral.CalculaJuros(vencimento, datavenc, Valor1, diasatraso, "Sim", 0D)
                        End If

                    End If
                    ' Same net formula as GerarTmpTributo, except that the fee is always
                    ' subtracted here, whatever the inscription year.
                    valor = valor - ((correcao_parcelamento + multa_parcelamento + juros_parcelamento + honorario_parcelamento) - desconto_parcelamento)
                    ' The parameter itself is overwritten, so the resolved system is reused for
                    ' the remaining tributes of this installment without another lookup.
                    If sistema = 0 Then sistema = BuscaSistema(dt("seqsistema"))

                    ' Each tribute gets its own insert, opening and closing the connection every
                    ' time.
                    Dim sqlins As New SqlClient.SqlCommand("", CadSis.conn)
                    sqlins.CommandText = "insert into tb_tmp_posicao_detalhada(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,valor,correcao,multa,juros,usuario) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@vencimento,@valor,@correcao,@multa,@juros,@usuario)"
                    sqlins.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                    sqlins.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    sqlins.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                    sqlins.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    sqlins.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    sqlins.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    sqlins.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                    sqlins.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                    sqlins.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                    sqlins.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                    sqlins.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                    sqlins.Parameters.Add("@correcao", SqlDbType.Decimal).Value = CorrecaoCalc
                    sqlins.Parameters.Add("@multa", SqlDbType.Decimal).Value = MultaCalc
                    sqlins.Parameters.Add("@juros", SqlDbType.Decimal).Value = JurosCalc
                    sqlins.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
                    sqlins.Connection = CadSis.conn
                    If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                    sqlins.ExecuteNonQuery()
                    CadSis.conn.Close()
                    sqlins = Nothing
                    My.Application.DoEvents()
                Next

                Return ""
            End If
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Records a shortfall amount for an installment or agreement in tb_tmp_posicao. On failure it
    ''' shows the message and returns "Erro"; GerarCancelamento and GerarCancelamentoDebitoOrigem
    ''' carry on regardless, so the message box is the only sign.
    ''' </summary>
    Public Function GravarTemp_Cancel(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer,
                             ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal diferenca As Decimal)
        Try
            Dim Dttemp As DateTime

            Dim sqlins As New SqlClient.SqlCommand("", CadSis.conn)
            sqlins.CommandText = "insert into tb_tmp_posicao(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,usuario,diferenca) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@usuario,@diferenca)"
            sqlins.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sqlins.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlins.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlins.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sqlins.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlins.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sqlins.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqlins.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqlins.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            sqlins.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = diferenca
            sqlins.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            sqlins.ExecuteNonQuery()
            CadSis.conn.Close()
            sqlins = Nothing
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Binds the form's system selector to tb_sistemas ordered by code, showing "code -
    ''' description" and returning the code as the selected value.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description. Errors leave the list unbound.
            Dim d As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", CadSis.conn)
            Dim ds As New DataSet
            d.Fill(ds)
            FrmPosicaoDivida.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmPosicaoDivida.CmbSistema.DisplayMember = "coluna12"
            FrmPosicaoDivida.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Resets the system and type selectors on FrmPosicaoDivida; no table is touched.
    ''' </summary>
    Public Sub limpar()
        With FrmPosicaoDivida
            .CmbSistema.SelectedValue = -1
            .CmbTipo.SelectedItem = 0

        End With

    End Sub

End Class
