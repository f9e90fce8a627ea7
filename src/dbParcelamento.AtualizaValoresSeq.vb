Imports System.Data.SqlClient
Imports RestSharp
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.ServiceModel.Syndication
Imports DevExpress.XtraBars
Partial Public Class dbParcelamento

    ''' <summary>
    ''' Splits the debt identified by the seven key values across its non-cancelled item rows. It
    ''' returns "" on success or "Erro" if anything throws, so callers get no detail about the
    ''' cause.
    ''' </summary>
    Public Function AtualizaValoresSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal valor_corrigido As Decimal, ByVal valor_desconto As Decimal, ByVal valor_juros As Decimal, ByVal valor_multa As Decimal, ByVal valor_correcao As Decimal, ByVal valor_outros As Decimal, ByVal valor_honorario As Decimal, ByVal correcao_origem As Decimal, ByVal multa_origem As Decimal, ByVal juros_origem As Decimal)
        Dim wkMultiTributos As New ArrayList
        ' The per-item shares are declared outside the loop, so a component whose total is zero is
        ' never computed and stays 0 for every item.
        Dim wkvalor_correcao As Decimal = 0, wkvalor_multa As Decimal = 0, wkvalor_juros As Decimal = 0, wkvalor_desconto As Decimal = 0, wkvalor_outros As Decimal = 0
        Dim wkvalor_honorario As Decimal = 0, wkvalor_Corrigido As Decimal = 0, wkCredito As String = ""

        Dim wktotal_correcao As Decimal = 0, wktotal_multa As Decimal = 0, wktotal_juros As Decimal = 0, wktotal_desconto As Decimal = 0, wktotal_honorario As Decimal = 0
        Dim wktotal_outros As Decimal = 0
        Try
            Dim dt_tributos As New DataSet

            ' The ORDER BY fixes which item comes first in the list, and that first item absorbs
            ' every rounding difference below.
            Dim data_dt_tributos As New SqlDataAdapter("Select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and data_cancelamento is null order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo", conn)
            data_dt_tributos.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            data_dt_tributos.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            data_dt_tributos.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            data_dt_tributos.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            data_dt_tributos.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            data_dt_tributos.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            data_dt_tributos.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            data_dt_tributos.Fill(dt_tributos)
            ' Each component with a non-zero total is spread in proportion to the item's own valor
            ' against the debt's valor; see CalculaClasse.
            For Each dtRow_Tributos As DataRow In dt_tributos.Tables(0).Rows
                If valor_correcao <> 0 Then
                    wkvalor_correcao = CalculaClasse(valor, dtRow_Tributos("valor").ToString, valor_correcao)
                End If
                If valor_multa <> 0 Then
                    wkvalor_multa = CalculaClasse(valor, dtRow_Tributos("valor").ToString, valor_multa)
                End If
                If valor_juros <> 0 Then
                    wkvalor_juros = CalculaClasse(valor, dtRow_Tributos("valor").ToString, valor_juros)
                End If
                If valor_desconto <> 0 Then
                    wkvalor_desconto = CalculaClasse(valor, dtRow_Tributos("valor").ToString, valor_desconto)
                End If
                If valor_outros <> 0 Then
                    wkvalor_outros = CalculaClasse(valor, dtRow_Tributos("valor").ToString, valor_outros)
                End If
                If valor_honorario <> 0 Then
                    wkvalor_honorario = CalculaClasse(valor, dtRow_Tributos("valor").ToString, valor_honorario)
                End If
                Dim wk_corr_parcelamento As Decimal
                ' The *_parcelamento columns may be NULL; they are read as 0 so they can be added
                ' to the shares later without failing.
                If IsDBNull(dtRow_Tributos("correcao_parcelamento")) Then
                    wk_corr_parcelamento = 0
                Else
                    wk_corr_parcelamento = dtRow_Tributos("correcao_parcelamento").ToString
                End If
                Dim wk_multa_parcelamento As Decimal
                If IsDBNull(dtRow_Tributos("multa_parcelamento")) Then
                    wk_multa_parcelamento = 0
                Else
                    wk_multa_parcelamento = dtRow_Tributos("multa_parcelamento").ToString
                End If

                Dim wk_juros_parcelamento As Decimal
                If IsDBNull(dtRow_Tributos("juros_parcelamento")) Then
                    wk_juros_parcelamento = 0
                Else
                    wk_juros_parcelamento = dtRow_Tributos("juros_parcelamento").ToString
                End If

                Dim wk_desconto_parcelamento As Decimal
                If IsDBNull(dtRow_Tributos("desconto_parcelamento")) Then
                    wk_desconto_parcelamento = 0
                Else
                    wk_desconto_parcelamento = dtRow_Tributos("desconto_parcelamento").ToString
                End If
                Dim wk_honorario_parcelamento As Decimal
                If IsDBNull(dtRow_Tributos("honorario_parcelamento")) Then
                    wk_honorario_parcelamento = 0
                Else
                    wk_honorario_parcelamento = dtRow_Tributos("honorario_parcelamento").ToString
                End If
                ' Each classe_tributos holds the item code, its value, the six proportional shares
                ' and the five installment amounts read from the row.
                wkMultiTributos.Add(New classe_tributos(dtRow_Tributos("tributo").ToString, dtRow_Tributos("valor").ToString, wkvalor_correcao, wkvalor_multa, wkvalor_juros, wkvalor_desconto, wkvalor_outros, wkvalor_honorario, wk_corr_parcelamento, wk_multa_parcelamento, wk_juros_parcelamento, wk_honorario_parcelamento, wk_desconto_parcelamento))
            Next
            'apurar erro de multiplos tributos
            Dim wkcorrecao As Decimal = 0, wkmulta As Decimal = 0, wkjuros As Decimal = 0, wkdesconto As Decimal = 0, wkoutros As Decimal = 0, wkhonorario As Decimal = 0
            Dim wktcorrecao As Decimal = 0, wktmulta As Decimal = 0, wktjuros As Decimal = 0, wktdesconto As Decimal = 0, wktoutros As Decimal = 0, wkthonorario As Decimal = 0
            Dim strcombo As Decimal = 0

            ' Rounding each share to two places can leave the items' sum a few cents away from the
            ' debt's total; these sums measure that gap.
            For i = 0 To wkMultiTributos.Count - 1
                wkcorrecao += wkMultiTributos(i).correcao
                wkmulta += wkMultiTributos(i).multa
                wkjuros += wkMultiTributos(i).juros
                wkdesconto += wkMultiTributos(i).desconto
                wkoutros += wkMultiTributos(i).outros
                wkhonorario += wkMultiTributos(i).honorario
            Next
            ' The difference is moved onto the first item so the items add up exactly to the
            ' component total. Example: valor 3.00 over three items of 1.00 with correcao 1.00
            ' gives 0.33 each, summing to 0.99; strcombo is -0.01, so the first item becomes 0.34.
            ' With no item rows and a non-zero total, indexing item 0 throws and the method
            ' returns "Erro".
            If wkcorrecao <> valor_correcao Then
                strcombo = wkcorrecao - valor_correcao
                If strcombo < 0 Then
                    strcombo = strcombo * -1
                    wkMultiTributos(0).correcao += strcombo
                Else
                    wkMultiTributos(0).correcao -= strcombo
                End If
            End If
            If wkmulta <> valor_multa Then
                strcombo = wkmulta - valor_multa
                If strcombo < 0 Then
                    strcombo = strcombo * -1
                    wkMultiTributos(0).multa += strcombo
                Else
                    wkMultiTributos(0).multa -= strcombo
                End If

            End If

            If wkjuros <> valor_juros Then
                strcombo = wkjuros - valor_juros
                If strcombo < 0 Then
                    strcombo = strcombo * -1
                    wkMultiTributos(0).juros += strcombo
                Else
                    wkMultiTributos(0).juros -= strcombo
                End If
            End If
            If wkdesconto <> valor_desconto Then
                strcombo = wkdesconto - valor_desconto
                If strcombo < 0 Then
                    strcombo = strcombo * -1
                    wkMultiTributos(0).desconto += strcombo
                Else
                    wkMultiTributos(0).desconto -= strcombo
                End If
            End If
            If wkoutros <> valor_outros Then
                strcombo = wkoutros - valor_outros
                If strcombo < 0 Then
                    strcombo = strcombo * -1
                    wkMultiTributos(0).outros += strcombo
                Else
                    wkMultiTributos(0).outros -= strcombo
                End If
            End If
            If wkhonorario <> valor_honorario Then
                strcombo = wkhonorario - valor_honorario
                If strcombo < 0 Then
                    strcombo = strcombo * -1
                    wkMultiTributos(0).honorario += strcombo
                Else
                    wkMultiTributos(0).honorario -= strcombo
                End If
            End If
            ' An item's corrected value adds its value and shares and subtracts its discount,
            ' leaving out the installment amounts. Those amounts are added only to the component
            ' figures passed to InserirTributo.
            For i As Integer = 0 To wkMultiTributos.Count - 1
                wkvalor_Corrigido = (wkMultiTributos(i).valor + wkMultiTributos(i).correcao + wkMultiTributos(i).multa + wkMultiTributos(i).juros + wkMultiTributos(i).outros + wkMultiTributos(i).honorario) - wkMultiTributos(i).desconto

                InserirTributo(wkMultiTributos(i).tributo, wkMultiTributos(i).valor, wkvalor_Corrigido, wkMultiTributos(i).correcao + wkMultiTributos(i).correcao_parcelamento, wkMultiTributos(i).multa + wkMultiTributos(i).multa_parcelamento, wkMultiTributos(i).juros + wkMultiTributos(i).juros_parcelamento, wkMultiTributos(i).desconto + wkMultiTributos(i).desconto_parcelamento, wkMultiTributos(i).honorario + wkMultiTributos(i).honorario_parcelamento)
            Next

            wkCredito = ""
        Catch ex As Exception
            wkCredito = "Erro"
        End Try
        Return wkCredito
    End Function
    ''' <summary>
    ''' Returns the item's share of fator in proportion to valortributo over valor, rounded to two
    ''' places. Example: valor 200, valortributo 50 and fator 8 give wkcalc = 800 / 200 = 4 percent,
    ''' so the result is 0.5 * 4 = 2.00. The percentage itself is not rounded, so only the final
    ''' value carries rounding error. A valor of zero makes the Decimal division throw
    ''' DivideByZeroException.
    ''' </summary>
    Public Function CalculaClasse(ByVal valor As Decimal, ByVal valortributo As Decimal, ByVal fator As Decimal)
        Dim wkcalc As Decimal = 0
        wkcalc = (fator * 100) / valor
        Return Math.Round((valortributo / 100) * wkcalc, 2)
    End Function
    ''' <summary>
    ''' Returns honorario percent of valortributo, rounded to two places. For example, 250 and 10
    ''' give 25.00.
    ''' </summary>
    Public Function CalculaClasseHonorario(ByVal valortributo As Decimal, ByVal honorario As Decimal)
        Return Math.Round((valortributo / 100) * honorario, 2)
    End Function

    ''' <summary>
    ''' Fills GridSimulacao with one row per installment, holding the installment number and its
    ''' value. objGeral.ValorParcelas splits ValorCorrigido into QtdParcela parts; element 0 is used
    ''' for the first installment and element 1 for every later one.
    ''' </summary>
    Public Sub CalcularSimulacao(ByVal QtdParcela As Integer, ByVal ValorCorrigido As Decimal)
        Dim VR_Percentual As Decimal = 0
        Dim Encargos As Decimal = 0
        Dim VR_Parcela As Decimal = 0
        Dim Total As Decimal = 0
        Dim i As Integer = 0


        Dim vr_juros As Decimal = 0
        Dim vr_corrigido As Decimal = 0
        Dim vr_multa As Decimal = 0

        ' Clearing first makes each call replace the previous simulation instead of appending to
        ' it.
        FrmParcelamento.GridSimulacao.Rows.Clear()
        Dim parcelas As ArrayList = objGeral.ValorParcelas(ValorCorrigido, QtdParcela, 0)

        vr_multa = parcelas(0)
        Total = parcelas(1)

        For nr_parcela = 1 To QtdParcela
            ' Every working value is reset for each installment, so an installment without
            ' interest shows just its base amount.
            i = 0
            VR_Percentual = 0
            vr_corrigido = 0
            Encargos = 0
            VR_Parcela = 0
            Dim newRow As New DataGridViewRow
            Dim DataGridViewCell_PARCELA As DataGridViewCell = New DataGridViewTextBoxCell
            DataGridViewCell_PARCELA.Value = nr_parcela
            newRow.Cells.Add(DataGridViewCell_PARCELA)
            Dim DataGridViewCell_VALORCORRIGIDO As DataGridViewCell = New DataGridViewTextBoxCell

            ' From installment WkJuros_Parc_Parcela on, and only when WkJuros_Parcelamento is
            ' positive, the rate grows by one step per installment: percentage =
            ' WkJuros_Parcelamento * (nr_parcela - WkJuros_Parc_Parcela + 1). Example: rate 1,
            ' start 3, fifth installment of 100.00 gives i = 3 and percentage 3, so Encargos is
            ' 103.00, VR_Parcela is 3.00 and the grid shows 103.00.
            If nr_parcela = 1 Then
                If WkJuros_Parcelamento > 0 And nr_parcela >= WkJuros_Parc_Parcela Then
                    i = (nr_parcela - WkJuros_Parc_Parcela)
                    i = i + 1
                    VR_Percentual = (WkJuros_Parcelamento * i)
                    vr_corrigido = vr_multa
                    ' Encargos is rounded to two places, so VR_Parcela is the interest in whole
                    ' cents.
                    Encargos = Math.Round(((vr_corrigido * VR_Percentual) / 100) + vr_corrigido, 2)
                    VR_Parcela = Encargos - vr_corrigido
                End If
                DataGridViewCell_VALORCORRIGIDO.Value = vr_multa + VR_Parcela
            Else
                If WkJuros_Parcelamento > 0 And nr_parcela >= WkJuros_Parc_Parcela Then
                    i = (nr_parcela - WkJuros_Parc_Parcela)
                    i = i + 1
                    VR_Percentual = (WkJuros_Parcelamento * i)
                    vr_corrigido = Total
                    Encargos = Math.Round(((vr_corrigido * VR_Percentual) / 100) + vr_corrigido, 2)
                    VR_Parcela = Encargos - vr_corrigido
                End If
                DataGridViewCell_VALORCORRIGIDO.Value = Total + VR_Parcela
            End If
            newRow.Cells.Add(DataGridViewCell_VALORCORRIGIDO)
            FrmParcelamento.GridSimulacao.Rows.Add(newRow)
            newRow = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Runs the distribution for every ticked row of GridItens and then makes a single SimularSeq
    ''' call using the temporary connection.
    ''' </summary>
    Public Sub CalcularSimulacaoCorreto(ByVal DtParcelamento As Date, ByVal Vencimento As Date, ByVal QtdParcela As Integer, ByVal contribuinte As Integer, ByVal ValorTotal As Decimal, ByVal honorario As Decimal)
        Dim wk_contribuinte As Integer = 0
        Dim wk_usuario As Integer = 0

        Dim wk_sistema As Integer = 0
        Dim wk_seqsistema As Double = 0
        Dim wk_ano As Integer = 0
        Dim wk_mes As Integer = 0
        Dim wk_parcela As Integer = 0
        Dim wk_cddivida As Integer = 0
        Dim wk_cdsubdivida As Integer = 0

        Dim wk_valor As Decimal = 0
        Dim wk_correcao As Decimal = 0
        Dim wk_multa As Decimal = 0
        Dim wk_juros As Decimal = 0
        Dim wk_valor_corrigido As Decimal = 0
        Dim wk_desconto As Decimal = 0
        Dim wk_honorario As Decimal = 0

        Dim wk_correcao_parcelamento As Decimal = 0
        Dim wk_multa_parcelamento As Decimal = 0
        Dim wk_juros_parcelamento As Decimal = 0

        Dim wkAplicadoAtualiza As String


        ' conn_temp is closed first if an earlier run left it open, because Open on an already
        ' open SqlConnection throws InvalidOperationException. CriarTempTributos runs only after
        ' the connection is open.
        If conn_temp.State = ConnectionState.Open Then conn_temp.Close()
        conn_temp.Open()
        CriarTempTributos()
        For Each grid_row As DataGridViewRow In FrmParcelamento.GridItens.Rows
            ' Under late binding an empty cell (Nothing) compares as False, so only ticked rows
            ' are processed.
            If grid_row.Cells("seleciona").Value = True Then
                wk_sistema = grid_row.Cells("sistema").Value
                wk_seqsistema = grid_row.Cells("cadastro").Value
                wk_ano = grid_row.Cells("ano").Value
                wk_mes = grid_row.Cells("mes").Value
                wk_parcela = grid_row.Cells("parcela").Value
                wk_cddivida = grid_row.Cells("cddivida").Value
                wk_cdsubdivida = grid_row.Cells("cdsubdivida").Value

                wk_valor = grid_row.Cells("valor").Value
                wk_valor_corrigido = grid_row.Cells("corrigido").Value
                wk_correcao = grid_row.Cells("correcao").Value
                wk_multa = grid_row.Cells("multa").Value
                wk_juros = grid_row.Cells("juros").Value
                wk_desconto = grid_row.Cells("desconto").Value
                wk_honorario = grid_row.Cells("honorario").Value

                wk_correcao_parcelamento = grid_row.Cells("nova_corre_parcto").Value
                wk_multa_parcelamento = grid_row.Cells("nova_multa_parcto").Value
                wk_juros_parcelamento = grid_row.Cells("nova_juros_parcto").Value

                ' The argument order follows AtualizaValoresSeq's signature: desconto, juros,
                ' multa, correcao, then 0 for outros, followed by the fee and the three
                ' installment amounts. Each call replaces the previous status in
                ' wkAplicadoAtualiza.
                wkAplicadoAtualiza = AtualizaValoresSeq(wk_sistema, wk_seqsistema, wk_ano, wk_mes, wk_parcela, wk_cddivida, wk_cdsubdivida, wk_valor, wk_valor_corrigido, wk_desconto, wk_juros, wk_multa, wk_correcao, 0, wk_honorario, wk_correcao_parcelamento, wk_multa_parcelamento, wk_juros_parcelamento)
                If wkAplicadoAtualiza = "Erro" Then
                    MsgBox("Erro ao distribuir os valores dos tributos da divida selecionada.")
                End If


            End If
        Next


        ' Runs once after the loop with the sistema and seqsistema of the last ticked row, or
        ' zeros when none was ticked. wk_contribuinte and wk_usuario keep their initial value of
        ' 0.
        wkAplicadoAtualiza = SimularSeq(wk_sistema, wk_seqsistema, Vencimento, wk_contribuinte, wk_usuario, QtdParcela, honorario)


        ' The connection is closed only on normal completion; after an exception it stays open
        ' until the check at the start of the next call.
        conn_temp.Close()
        If wkAplicadoAtualiza <> "" Then
            MsgBox("Erro ao calcular a simulação do parcelamento!")
        End If

    End Sub


End Class
