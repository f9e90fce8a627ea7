' Spreads one debt installment's correction, fine, interest, discount, other and fee amounts
' across its individual tax rows in proportion to each row's value, and builds an installment
' preview for the simulation form. CalcularSimulacaoCorreto drives the main flow. It reopens
' CadSis.conn_temp, walks the checked rows of FrmSimulacaoAtu.GridItens and calls
' AtualizaValoresSeq for each, then calls SimularSeq once. AtualizaValoresSeq computes every share
' with CalculaClasse and passes each row's result to InserirTributo. CalcularSimulacao stands
' apart: it only fills FrmSimulacaoAtu.GridSimulacao with installment amounts plus a linearly
' growing interest taken from CadSis settings.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient

Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Returns an empty string on success and "Erro" if anything inside the Try throws. That
    ''' includes a divide-by-zero from CalculaClasse when valor is 0, so callers test for a
    ''' non-empty result instead of catching exceptions.
    ''' </summary>
    Public Function AtualizaValoresSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, _
                                       ByVal valor As Decimal, ByVal valor_corrigido As Decimal, ByVal valor_desconto As Decimal, ByVal valor_juros As Decimal, _
                                       ByVal valor_multa As Decimal, ByVal valor_correcao As Decimal, ByVal valor_outros As Decimal, ByVal valor_honorario As Decimal, _
                                       ByVal correcao_origem As Decimal, ByVal multa_origem As Decimal, ByVal juros_origem As Decimal)

        Dim varray As New ArrayList
        Dim fator_correcao As Decimal = 0
        Dim fator_multa As Decimal = 0
        Dim fator_juros As Decimal = 0
        Dim fator_desconto As Decimal = 0
        Dim fator_outros As Decimal = 0
        Dim fator_honorario As Decimal = 0
        Dim t_correcao As Decimal = 0

        Dim msg As String = ""

        Dim correcao_jajurou As Decimal = 0
        Dim multa_jajurou As Decimal = 0
        Dim juros_jajurou As Decimal = 0
        Dim desconto_jajurou As Decimal = 0
        Dim honorario_jajurou As Decimal = 0

        Try
            Dim ds As New DataSet
            ' Selects every non-cancelled tax row of a single installment, matched on all seven
            ' identifying columns. With those fixed, the ordering is effectively by tributo, so
            ' the lowest tributo comes first, and that first row later absorbs rounding
            ' remainders.
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela " & _
                                                   "and cddivida = @cddivida and cdsubdivida = @cdsubdivida and data_cancelamento is null order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo", CadSis.conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)

            For Each rowL As DataRow In ds.Tables(0).Rows

                ' Each share is this row's portion of a component. With valor 200, a row valor of
                ' 50 and valor_correcao 30, CalculaClasse gives 30*100/200 = 15%, and 15% of 50 is
                ' 7.50. The fator_* variables keep their value across rows, but the test depends
                ' only on the argument, so a zero component leaves its factor at 0 for every row.
                If decimal.Compare(valor_correcao, 0) <> 0 Then fator_correcao = CalculaClasse(valor, CDec(rowL("valor").ToString), valor_correcao)
                If decimal.Compare(valor_multa, 0) <> 0 Then fator_multa = CalculaClasse(valor, CDec(rowL("valor").ToString), valor_multa)
                If decimal.Compare(valor_juros, 0) <> 0 Then fator_juros = CalculaClasse(valor, CDec(rowL("valor").ToString), valor_juros)
                If decimal.Compare(valor_desconto, 0) <> 0 Then fator_desconto = CalculaClasse(valor, CDec(rowL("valor").ToString), valor_desconto)
                If decimal.Compare(valor_outros, 0) <> 0 Then fator_outros = CalculaClasse(valor, CDec(rowL("valor").ToString), valor_outros)
                If decimal.Compare(valor_honorario, 0) <> 0 Then fator_honorario = CalculaClasse(valor, CDec(rowL("valor").ToString), valor_honorario)

                ' Amounts already recorded for the parcelamento are read as stored, with NULL
                ' treated as 0. They are not redistributed; they are only added to each component
                ' when InserirTributo is called.
                If IsDBNull(rowL("correcao_parcelamento")) Then correcao_jajurou = 0 Else correcao_jajurou = CDec(rowL("correcao_parcelamento").ToString)
                If IsDBNull(rowL("multa_parcelamento")) Then multa_jajurou = 0 Else multa_jajurou = CDec(rowL("multa_parcelamento").ToString)
                If IsDBNull(rowL("juros_parcelamento")) Then juros_jajurou = 0 Else juros_jajurou = CDec(rowL("juros_parcelamento").ToString)
                If IsDBNull(rowL("desconto_parcelamento")) Then desconto_jajurou = 0 Else desconto_jajurou = CDec(rowL("desconto_parcelamento").ToString)
                If IsDBNull(rowL("honorario_parcelamento")) Then honorario_jajurou = 0 Else honorario_jajurou = CDec(rowL("honorario_parcelamento").ToString)

                ' The last two parcelamento arguments go honorario then desconto, the reverse of
                ' the order in which they were read above.
                varray.Add(New classe_tributos(CInt(rowL("tributo").ToString), CDec(rowL("valor").ToString), fator_correcao, fator_multa, fator_juros, fator_desconto, fator_outros, fator_honorario, correcao_jajurou, multa_jajurou, juros_jajurou, honorario_jajurou, desconto_jajurou))

            Next


            Dim soma_fator_correcao As Decimal = 0
            Dim soma_fator_multa As Decimal = 0
            Dim soma_fator_juros As Decimal = 0
            Dim soma_fator_desconto As Decimal = 0
            Dim soma_fator_outros As Decimal = 0
            Dim soma_fator_honorario As Decimal = 0
            Dim t As Decimal = 0

            ' Summing the rounded shares shows how far rounding moved each total away from the
            ' amount passed in.
            For x As Integer = 0 To varray.Count - 1
                soma_fator_correcao += varray(x).correcao
                soma_fator_multa += varray(x).multa
                soma_fator_juros += varray(x).juros
                soma_fator_desconto += varray(x).desconto
                soma_fator_outros += varray(x).outros
                soma_fator_honorario += varray(x).honorario
            Next


            ' Any gap between the rounded shares and the target is pushed entirely onto the first
            ' row so the shares add up exactly. Example: valor 3 split over three rows of 1 with a
            ' target of 1.00 gives 0.33 each, a sum of 0.99 and t = -0.01, so the first row
            ' becomes 0.34. With no rows returned and a non-zero target, varray(0) throws and the
            ' method returns "Erro".
            If decimal.Compare(soma_fator_correcao, valor_correcao) <> 0 Then
                t = soma_fator_correcao - valor_correcao
                ' Both branches amount to subtracting (sum minus target) from the first row's
                ' share.
                If decimal.Compare(t, 0) < 0 Then
                    t = t * -1 : varray(0).correcao += t
                Else
                    varray(0).correcao -= t
                End If
            End If

            ' Same first-row rounding adjustment, applied to multa.
            If decimal.Compare(soma_fator_multa, valor_multa) <> 0 Then
                t = soma_fator_multa - valor_multa
                If decimal.Compare(t, 0) < 0 Then
                    t = t * -1 : varray(0).multa += t
                Else
                    varray(0).multa -= t
                End If
            End If

            ' Same first-row rounding adjustment, applied to juros.
            If decimal.Compare(soma_fator_juros, valor_juros) <> 0 Then
                t = soma_fator_juros - valor_juros
                If decimal.Compare(t, 0) < 0 Then
                    t = t * -1 : varray(0).juros += t
                Else
                    varray(0).juros -= t
                End If
            End If

            ' Same first-row rounding adjustment, applied to desconto, which is later subtracted
            ' rather than added.
            If decimal.Compare(soma_fator_desconto, valor_desconto) <> 0 Then
                t = soma_fator_desconto - valor_desconto
                If decimal.Compare(t, 0) < 0 Then
                    t = t * -1 : varray(0).desconto += t
                Else
                    varray(0).desconto -= t
                End If
            End If


            ' Same first-row rounding adjustment, applied to outros.
            If decimal.Compare(soma_fator_outros, valor_outros) <> 0 Then
                t = soma_fator_outros - valor_outros
                If decimal.Compare(t, 0) < 0 Then
                    t = t * -1 : varray(0).outros += t
                Else
                    varray(0).outros -= t
                End If
            End If

            ' Same first-row rounding adjustment, applied to honorario.
            If decimal.Compare(soma_fator_honorario, valor_honorario) <> 0 Then
                t = soma_fator_honorario - valor_honorario
                If decimal.Compare(t, 0) < 0 Then
                    t = t * -1 : varray(0).honorario += t
                Else
                    varray(0).honorario -= t
                End If
            End If

            Dim t_fator_corrigido As Decimal = 0
            For x As Integer = 0 To varray.Count - 1
                ' The corrected value is the row's base plus its adjusted correction, fine,
                ' interest, other and fee shares, minus its discount. Parcelamento amounts are
                ' left out of this total but are added to each component argument of
                ' InserirTributo.
                t_fator_corrigido = varray(x).valor + varray(x).correcao + varray(x).multa + varray(x).juros + varray(x).outros + varray(x).honorario - varray(x).desconto
                InserirTributo(varray(x).tributo, varray(x).valor, t_fator_corrigido, varray(x).correcao + varray(x).correcao_parcelamento, varray(x).multa + varray(x).multa_parcelamento, varray(x).juros + varray(x).juros_parcelamento, varray(x).desconto + varray(x).desconto_parcelamento, varray(x).honorario + varray(x).honorario_parcelamento)
            Next
            ' An empty string is the success signal that CalcularSimulacaoCorreto checks.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' perc expresses the component as an unrounded percentage of the total valor and is then
    ''' applied to the tax row's value. Math.Round on Decimal rounds half to even, so 0.125 becomes
    ''' 0.12. A valor of 0 throws DivideByZeroException.
    ''' </summary>
    Public Function CalculaClasse(ByVal valor As Decimal, ByVal valortributo As Decimal, ByVal fator As Decimal)
        Dim perc As Decimal = 0
        perc = ((fator * 100) / valor)
        Return Math.Round(((valortributo / 100) * perc), 2)

    End Function

    ''' <summary>
    ''' Rebuilds GridSimulacao with one row per installment, holding the installment number and its
    ''' amount. The first element returned by objGeral.ValorParcelas prices installment 1 and the
    ''' second prices every later one.
    ''' </summary>
    Sub CalcularSimulacao(ByVal QtdParcela As Integer, ByVal ValorCorrigido As Decimal)
        Dim parcela As Decimal = 0
        Dim tParcela As Decimal = 0
        Dim tdispensa As Decimal = 0
        Dim correto As Decimal = 0
        Dim indice As Integer = 0

        Dim perc_juros As Decimal = 0
        Dim val_correcao As Decimal = 0
        Dim val_juros As Decimal = 0

        Dim val_parcela_nf As Decimal = 0
        Dim val_parcela_1 As Decimal = 0


        FrmSimulacaoAtu.GridSimulacao.Rows.Clear()
        Dim lst As ArrayList = objGeral.ValorParcelas(ValorCorrigido, QtdParcela, 0)

        val_parcela_1 = CDec(lst(0))
        val_parcela_nf = CDec(lst(1))

        For i = 1 To QtdParcela
            indice = 0
            perc_juros = 0
            parcela = 0
            val_correcao = 0
            val_juros = 0

            Dim row As New DataGridViewRow
            Dim cel As New DataGridViewTextBoxCell


            cel.Value = i
            row.Cells.Add(cel)


            cel = New DataGridViewTextBoxCell

            ' For the first installment, interest applies only when the rate is positive and
            ' WkJuros_Parc_Parcela is 1 or less. Otherwise the cell shows the plain first
            ' installment value.
            If i = 1 Then
                ' Quando a parcela for a primeira 
                If CadSis.WkJuros_Parcelamento > 0 And i >= CadSis.WkJuros_Parc_Parcela Then
                    indice = i - CadSis.WkJuros_Parc_Parcela
                    indice += 1

                    perc_juros = CadSis.WkJuros_Parcelamento * indice
                    parcela = val_parcela_1
                    ' val_juros is taken from this rounded total, so the added interest is itself
                    ' rounded to cents.
                    val_correcao = Math.Round(((parcela * perc_juros) / 100) + parcela, 2)

                    val_juros = val_correcao - parcela
                End If
                cel.Value = val_parcela_1 + val_juros
            Else

                ' Quando a parcela for as demais parcelas 
                If CadSis.WkJuros_Parcelamento > 0 And i >= CadSis.WkJuros_Parc_Parcela Then

                    ' Interest starts at installment WkJuros_Parc_Parcela and grows by one rate
                    ' step per installment, without compounding. Example: rate 1, start 2 and
                    ' installment 4 give indice 3, which is 3%, so an installment of 100 becomes
                    ' 103.00.
                    indice = i - CadSis.WkJuros_Parc_Parcela
                    indice += 1

                    perc_juros = CadSis.WkJuros_Parcelamento * indice
                    parcela = val_parcela_nf
                    val_correcao = Math.Round(((parcela * perc_juros) / 100) + parcela, 2)

                    val_juros = val_correcao - parcela
                End If
                cel.Value = val_parcela_nf + val_juros
            End If


            row.Cells.Add(cel)
            FrmSimulacaoAtu.GridSimulacao.Rows.Add(row)
            row = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Only the check boxes in GridItens decide which debts are redistributed. A failure on any of
    ''' them closes the temporary connection, shows a message and stops before SimularSeq runs.
    ''' </summary>
    Sub CalcularSimulacaoCorreto(ByVal DtParcelamento As Date, ByVal Vencimento As Date, ByVal QtdParcela As Integer, ByVal contribuinte As Integer, ByVal ValorTotal As Decimal, ByVal honorario As Decimal)
        Dim jurosmora As Integer = 0
        Dim jurosm As Integer = 0
        Dim msg As String
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim valor As Decimal = 0
        Dim corrigido As Decimal = 0

        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim desconto As Decimal = 0
        Dim outros As Decimal = 0

        Dim correcao_parc As Decimal = 0
        Dim multa_parc As Decimal = 0
        Dim juros_parc As Decimal = 0

        ' Closing first when already open means every simulation begins on a freshly opened
        ' temporary connection. It then stays open across CriarTempTributos, all updates and
        ' SimularSeq.
        If CadSis.conn_temp.State = ConnectionState.Open Then CadSis.conn_temp.Close()
        CadSis.conn_temp.Open()
        ' carrega as parcelas
        CriarTempTributos()


        ' After this loop, sistema and seqsistema hold the identifiers of the last checked row,
        ' and those are what SimularSeq receives. With nothing checked they stay 0, and both
        ' interest arguments are always 0.
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                sistema = CInt(row.Cells("sistema").Value)
                seqsistema = CDbl(row.Cells("cadastro").Value)
                ano = CInt(row.Cells("ano").Value)
                mes = CInt(row.Cells("mes").Value)
                parcela = CInt(row.Cells("parcela").Value)
                cddivida = CInt(row.Cells("cddivida").Value)
                cdsubdivida = CInt(row.Cells("cdsubdivida").Value)

                valor = CDec(row.Cells("valor").Value)
                corrigido = CDec(row.Cells("corrigido").Value)

                correcao = CDec(row.Cells("correcao").Value)
                multa = CDec(row.Cells("multa").Value)
                juros = CDec(row.Cells("juros").Value)
                desconto = CDec(row.Cells("desconto").Value)
                ' The grid's honorario column is held in outros and passed as valor_honorario,
                ' while valor_outros is passed as 0.
                outros = CDec(row.Cells("honorario").Value)

                correcao_parc = CDec(row.Cells("nova_corre_parcto").Value)
                multa_parc = CDec(row.Cells("nova_multa_parcto").Value)
                juros_parc = CDec(row.Cells("nova_juros_parcto").Value)

                ' Arguments follow the parameter order, which lists desconto, juros, multa and
                ' correcao, the reverse of the order the cells were read.
                msg = AtualizaValoresSeq(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, corrigido, desconto, juros, multa, correcao, 0, outros, correcao_parc, multa_parc, juros_parc)
                If msg <> "" Then
                    CadSis.conn_temp.Close()
                    MsgBox("Não foi possível atualizar os valores dos tributos.")
                    Exit Sub
                End If
            End If
        Next

        ' gera as parcelas
        msg = SimularSeq(sistema, seqsistema, Vencimento, jurosmora, jurosm, QtdParcela, honorario)

        CadSis.conn_temp.Close()
    End Sub
End Class
