Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Data

Partial Public Class dbSimulacaoAtu

    ''' <summary>
    ''' Splits one debt's correction, fine, interest, discount, other and fee amounts across its tax
    ''' items in proportion to each item's value, then moves rounding cents onto the first item so
    ''' each component's shares add up exactly to the amount passed in. Each item's shares plus the
    ''' installment amounts already stored on its row are then handed to InserirTributo. It returns
    ''' an empty string when it finishes and "Erro" when any step throws.
    ''' </summary>
    Public Function AtualizaValoresSeq(ByVal sistema As Integer,
                                       ByVal seqsistema As Double,
                                       ByVal ano As Integer,
                                       ByVal mes As Integer,
                                       ByVal parcela As Integer,
                                       ByVal cddivida As Integer,
                                       ByVal cdsubdivida As Integer,
                                       ByVal valor As Decimal,
                                       ByVal valor_corrigido As Decimal,
                                       ByVal valor_desconto As Decimal,
                                       ByVal valor_juros As Decimal,
                                       ByVal valor_multa As Decimal,
                                       ByVal valor_correcao As Decimal,
                                       ByVal valor_outros As Decimal,
                                       ByVal valor_honorario As Decimal,
                                       ByVal correcao_origem As Decimal,
                                       ByVal multa_origem As Decimal,
                                       ByVal juros_origem As Decimal
                                       )
        Try
            Dim tInfo As New ArrayList
            Dim v_correcao As Decimal = 0
            Dim v_multa As Decimal = 0
            Dim v_juros As Decimal = 0
            Dim v_valor_originaltributo As Decimal = 0
            Dim v_valor_desconto As Decimal = 0
            Dim v_outros As Decimal = 0
            Dim v_taxas As Decimal = 0
            Dim v_valortributo As Decimal = 0
            Dim v_mensagem As String = ""
            Dim fator As Decimal = 0
            Dim v_correcao_parcelamento As Decimal = 0
            Dim v_multa_parcelamento As Decimal = 0
            Dim v_juros_parcelamento As Decimal = 0
            Dim v_desconto_parcelamento As Decimal = 0
            Dim v_honorario_parcelamento As Decimal = 0
            Dim tabela As New DataSet
            ' The key fields pick one debt. Cancelled items are left out, and the order by tributo
            ' fixes which item counts as the first row and so receives the cent adjustments below.
            With New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and data_cancelamento is null order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo",
                                              CadSis.conn)
                .SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                .SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                .SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                .SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                .SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                .SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                .SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                .Fill(tabela)

                'GERA A TABELA FINANCEIRA
                For Each item As DataRow In tabela.Tables(0).Rows
                    ' Each component is worked out for every item only when its total is nonzero;
                    ' otherwise its variable keeps its initial 0 for all items. Since the
                    ' condition does not depend on the row, a value from one row is never carried
                    ' into the next.
                    If valor_correcao <> 0 Then
                        v_correcao = CalculaClasse(valor, CDec(item("valor").ToString), valor_correcao)
                    End If
                    If valor_multa <> 0 Then
                        v_multa = CalculaClasse(valor, CDec(item("valor").ToString), valor_multa)
                    End If
                    If valor_juros <> 0 Then
                        v_juros = CalculaClasse(valor, CDec(item("valor").ToString), valor_juros)
                    End If
                    If valor_desconto <> 0 Then
                        v_valor_desconto = CalculaClasse(valor, CDec(item("valor").ToString), valor_desconto)
                    End If
                    If valor_outros <> 0 Then
                        v_outros = CalculaClasse(valor, CDec(item("valor").ToString), valor_outros)
                    End If
                    If valor_honorario <> 0 Then
                        v_taxas = CalculaClasse(valor, CDec(item("valor").ToString), valor_honorario)
                    End If

                    '//SE JA TIVER PARCELAMENTO SOMA JUNTINHO
                    If Microsoft.VisualBasic.IsDBNull(item("correcao_parcelamento")) Then
                        v_correcao_parcelamento = 0
                    Else
                        v_correcao_parcelamento = CDec(item("correcao_parcelamento").ToString)
                    End If
                    If Microsoft.VisualBasic.IsDBNull(item("multa_parcelamento")) Then
                        v_multa_parcelamento = 0
                    Else
                        v_multa_parcelamento = CDec(item("multa_parcelamento").ToString)
                    End If
                    If Microsoft.VisualBasic.IsDBNull(item("juros_parcelamento")) Then
                        v_juros_parcelamento = 0
                    Else
                        v_juros_parcelamento = CDec(item("juros_parcelamento").ToString)
                    End If
                    If Microsoft.VisualBasic.IsDBNull(item("desconto_parcelamento")) Then
                        v_desconto_parcelamento = 0
                    Else
                        v_desconto_parcelamento = CDec(item("desconto_parcelamento").ToString)
                    End If
                    If Microsoft.VisualBasic.IsDBNull(item("honorario_parcelamento")) Then
                        v_honorario_parcelamento = 0
                    Else
                        v_honorario_parcelamento = CDec(item("honorario_parcelamento").ToString)
                    End If

                    ' One entry per tax item holds the item's value, its new shares of each
                    ' component and its previously stored installment amounts. Those stored
                    ' amounts are kept apart here and only added in when the rows are inserted.
                    tInfo.Add(New classe_tributos(CInt(item("tributo").ToString),
                                                  CDec(item("valor").ToString),
                                                  v_correcao,
                                                  v_multa,
                                                  v_juros,
                                                  v_valor_desconto,
                                                  v_outros,
                                                  v_taxas,
                                                  v_correcao_parcelamento,
                                                  v_multa_parcelamento,
                                                  v_juros_parcelamento,
                                                  v_honorario_parcelamento,
                                                  v_desconto_parcelamento)
                                  )
                Next

                Dim v_cor_tributo As Decimal = 0
                Dim v_mul_tributo As Decimal = 0
                Dim v_jur_tributo As Decimal = 0
                Dim v_des_tributo As Decimal = 0
                Dim v_out_tributo As Decimal = 0
                Dim v_hon_tributo As Decimal = 0
                Dim v_tax_tributo As Decimal = 0
                Dim v_dif As Decimal = 0

                'soma valores correcao
                For iaa As Integer = 0 To tInfo.Count - 1
                    ' Totals the rounded shares of each component so they can be compared with the
                    ' exact amounts passed in.
                    v_cor_tributo += tInfo(iaa).correcao
                    v_mul_tributo += tInfo(iaa).multa
                    v_jur_tributo += tInfo(iaa).juros
                    v_des_tributo += tInfo(iaa).desconto
                    v_out_tributo += tInfo(iaa).outros
                    v_hon_tributo += tInfo(iaa).honorario
                Next

                'ACERTOS DE CENTAVOS
                If v_cor_tributo <> valor_correcao Then
                    ' When the rounded shares do not add up to the total, the first item absorbs
                    ' the whole difference. A negative difference is added and a positive one
                    ' subtracted, which makes the sum equal valor_correcao. If the query found no
                    ' items and the total is nonzero, tInfo(0) throws and the function returns
                    ' "Erro".
                    v_dif = v_cor_tributo - valor_correcao
                    If v_dif < 0 Then
                        v_dif = v_dif * -1
                        tInfo(0).correcao += v_dif
                    Else
                        tInfo(0).correcao -= v_dif
                    End If
                End If

                ' Same cent settlement for the fine.
                If v_mul_tributo <> valor_multa Then
                    v_dif = v_mul_tributo - valor_multa
                    If v_dif < 0 Then
                        v_dif = v_dif * -1
                        tInfo(0).multa += v_dif
                    Else
                        tInfo(0).multa -= v_dif
                    End If
                End If

                ' Same cent settlement for interest.
                If v_jur_tributo <> valor_juros Then
                    v_dif = v_jur_tributo - valor_juros
                    If v_dif < 0 Then
                        v_dif = v_dif * -1
                        tInfo(0).juros += v_dif
                    Else
                        tInfo(0).juros -= v_dif
                    End If
                End If

                ' Same cent settlement for the discount, compared with the signed discount total
                ' as it was passed in.
                If v_des_tributo <> valor_desconto Then
                    v_dif = v_des_tributo - valor_desconto
                    If v_dif < 0 Then
                        v_dif = v_dif * -1
                        tInfo(0).desconto += v_dif
                    Else
                        tInfo(0).desconto -= v_dif
                    End If
                End If

                ' Same cent settlement for other charges. CalcularSimulacaoCorreto passes 0 here,
                ' so this total is zero on that path.
                If v_out_tributo <> valor_outros Then
                    v_dif = v_out_tributo - valor_outros
                    If v_dif < 0 Then
                        v_dif = v_dif * -1
                        tInfo(0).outros += v_dif
                    Else
                        tInfo(0).outros -= v_dif
                    End If
                End If

                ' Same cent settlement for fees.
                If v_hon_tributo <> valor_honorario Then
                    v_dif = v_hon_tributo - valor_honorario
                    If v_dif < 0 Then
                        v_dif = v_dif * -1
                        tInfo(0).honorario += v_dif
                    Else
                        tInfo(0).honorario -= v_dif
                    End If
                End If

                For ia5 As Integer = 0 To tInfo.Count - 1

                    ' The item's total is its value plus its new shares, minus its discount share.
                    ' For example, value 50, correction 2.00, fine 1.00, interest 0.50 and
                    ' discount 0.30 give 53.20. The previously stored installment amounts are not
                    ' part of this total, but they are added to each component passed below.
                    v_tax_tributo = (tInfo(ia5).valor + tInfo(ia5).correcao + tInfo(ia5).multa + tInfo(ia5).juros + tInfo(ia5).outros + tInfo(ia5).honorario) - tInfo(ia5).desconto
                    'Insere na tabela tributos
                    InserirTributo(tInfo(ia5).tributo, tInfo(ia5).valor, v_tax_tributo,
                                   tInfo(ia5).correcao + tInfo(ia5).correcao_parcelamento,
                                   tInfo(ia5).multa + tInfo(ia5).multa_parcelamento,
                                   tInfo(ia5).juros + tInfo(ia5).juros_parcelamento,
                                   tInfo(ia5).desconto + tInfo(ia5).desconto_parcelamento,
                                   tInfo(ia5).honorario + tInfo(ia5).honorario_parcelamento)
                Next
                v_mensagem = ""
            End With

            ' An empty string means every item of this debt was processed.
            Return v_mensagem
        Catch ex As Exception
            ' Any failure, including a divide by zero in CalculaClasse when valor is 0, ends up
            ' here. Items already passed to InserirTributo before the failure are not undone here.
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Works out a tax item's share of a debt-level amount: fator as a percentage of valor, applied
    ''' to the item's value and rounded to cents. With valor 100, fator 0.01 and an item of 50, the
    ''' percentage is 0.01 and the share is 0.005. Math.Round rounds that to even, giving 0.00. Two
    ''' such items therefore sum to 0.00 against 0.01, and the cent settlement in AtualizaValoresSeq
    ''' adds the missing 0.01 to the first item.
    ''' </summary>
    Public Function CalculaClasse(ByVal valor As Decimal,
                                  ByVal valortributo As Decimal,
                                  ByVal fator As Decimal
                                  )
        Dim percent1 As Decimal = 0
        Dim novo_tributo As Decimal = 0

        ' A valor of zero throws a DivideByZeroException, and this method does not catch it.
        percent1 = (fator * 100) / valor
        novo_tributo = Math.Round((valortributo / 100) * percent1, 2)

        Return novo_tributo
    End Function


    ''' <summary>
    ''' Fills the simulation grid with one row per installment, showing the installment number and
    ''' its amount. The amounts come from objGeral.ValorParcelas, plus any monthly installment
    ''' interest. objGeral must already be set, since it is never assigned here.
    ''' </summary>
    Public Sub CalcularSimulacao(ByVal QtdParcela As Integer, ByVal ValorCorrigido As Decimal)
        Dim VlrJuros As Decimal = 0
        Dim VlrJuros_somar As Decimal = 0
        Dim Juros_mes As Decimal = 0
        Dim Parce_jur_total As Decimal = 0

        Dim Calc_juros As Integer = 0
        Dim ValorParcela As Decimal = 0
        Dim ValorParcelaUltimaP As Decimal = 0

        ' Clearing first keeps rows from an earlier simulation from being added to the new one.
        FrmSimulacaoAtu.GridSimulacao.Rows.Clear()

        ' The first returned value is used only for installment 1, and the second for installments
        ' 2 through QtdParcela.
        Dim arr As ArrayList = objGeral.ValorParcelas(ValorCorrigido, QtdParcela, 0)
        ValorParcela = arr(0)
        ValorParcelaUltimaP = arr(1)

        For i = 1 To QtdParcela
            ' All interest values are reset each pass, so an installment before the interest start
            ' shows its base amount with Juros_mes at 0.
            Calc_juros = 0
            Parce_jur_total = 0
            Juros_mes = 0
            VlrJuros = 0
            VlrJuros_somar = 0

            Dim newrow As New DataGridViewRow
            Dim campo0 As New DataGridViewTextBoxCell
            campo0.Value = i
            newrow.Cells.Add(campo0)

            Dim campo4 As New DataGridViewTextBoxCell
            If i = 1 Then '//Se a parcela for a primeira já joga a da ultima parcela senão fica um valor antes do certo
                If CadSis.WkJuros_Parcelamento > 0 And i >= CadSis.WkJuros_Parc_Parcela Then 'O JUROS NAO ENTRA NA SIMULACAO...MAS SUA LOGICA PRECISA ESTAR INTEGRAL
                    ' Counts installments from the first one that bears interest, counting that
                    ' one as 1. Installment 1 gets here only when WkJuros_Parc_Parcela is 1 or
                    ' lower.
                    Calc_juros = i - CadSis.WkJuros_Parc_Parcela
                    Calc_juros = Calc_juros + 1
                    Parce_jur_total = CadSis.WkJuros_Parcelamento * Calc_juros
                    VlrJuros_somar = ValorParcela
                    ' The base is raised by rate times count, as a percentage, and rounded to
                    ' cents, and Juros_mes keeps only the added part.
                    VlrJuros = Math.Round(VlrJuros_somar * Parce_jur_total / 100 + VlrJuros_somar, 2)
                    Juros_mes = VlrJuros - VlrJuros_somar
                End If

                campo4.Value = ValorParcela + Juros_mes
            Else
                If CadSis.WkJuros_Parcelamento > 0 And i >= CadSis.WkJuros_Parc_Parcela Then 'O JUROS NAO ENTRA NA SIMULACAO...MAS SUA LOGICA PRECISA ESTAR INTEGRAL
                    Calc_juros = i - CadSis.WkJuros_Parc_Parcela
                    Calc_juros = Calc_juros + 1
                    Parce_jur_total = CadSis.WkJuros_Parcelamento * Calc_juros
                    ' Example: with WkJuros_Parcelamento 1, WkJuros_Parc_Parcela 2,
                    ' ValorParcelaUltimaP 100 and i = 4, the count is 3 and the rate is 3%.
                    ' VlrJuros is 103.00, Juros_mes is 3.00 and the cell shows 103.00.
                    VlrJuros_somar = ValorParcelaUltimaP
                    VlrJuros = Math.Round(VlrJuros_somar * Parce_jur_total / 100 + VlrJuros_somar, 2)
                    Juros_mes = VlrJuros - VlrJuros_somar
                End If

                campo4.Value = ValorParcelaUltimaP + Juros_mes
            End If

            newrow.Cells.Add(campo4)

            ' newrow is rebuilt on every pass, so each installment gets its own row and cells.
            FrmSimulacaoAtu.GridSimulacao.Rows.Add(newrow)
            newrow = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Prepares a simulation from the rows ticked in GridItens. It opens the temporary connection
    ''' fresh and builds the temporary tax table. It then runs AtualizaValoresSeq for each ticked
    ''' debt so its tax items are written with their shares, and finally calls SimularSeq before
    ''' closing the connection.
    ''' </summary>
    Public Sub CalcularSimulacaoCorreto(ByVal DtParcelamento As Date,
                                        ByVal Vencimento As Date,
                                        ByVal QtdParcela As Integer,
                                        ByVal contribuinte As Integer,
                                        ByVal ValorTotal As Decimal,
                                        ByVal honorario As Decimal
                                        )
        'recupera sistemas e ageitas os dados nova_corre_parcto, nova_multa_parcto, nova_juros_parcto, desc_parcto, acres_parcto para cada sistema

        Dim VntDiv As Integer = 0
        Dim VntOrigem As Integer = 0
        Dim mensagem As String = ""

        '//Cria tb de tributos
        If CadSis.conn_temp.State = 1 Then CadSis.conn_temp.Close()
        ' If the connection is already open (state 1 is Open), it is closed first, so the open
        ' always starts from a closed connection. CriarTempTributos runs on this open connection
        ' before any item is inserted.
        CadSis.conn_temp.Open()
        CriarTempTributos()

        Dim sistema_excluir As Integer = 0
        Dim cadastro_excluir As Double = 0
        Dim ano_excluir As Integer = 0
        Dim mes_excluir As Integer = 0
        Dim parcela_excluir As Integer = 0
        Dim cddivida_excluir As Integer = 0
        Dim cdsubdivida_excluir As Integer = 0
        Dim ValorTributo As Decimal = 0
        Dim ValorCorrigido As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim desconto As Decimal = 0
        Dim honorario_item As Decimal = 0
        Dim nova_correcao_parc As Decimal = 0
        Dim nova_multa_parc As Decimal = 0
        Dim nova_juros_parc As Decimal = 0

        ' Every ticked row's values are read from grid cells by column name, so those columns must
        ' exist in GridItens.
        For Each Item As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows()
            If Item.Cells("seleciona").Value = True Then
                sistema_excluir = Item.Cells("sistema").Value
                cadastro_excluir = Item.Cells("cadastro").Value
                ano_excluir = Item.Cells("ano").Value
                mes_excluir = Item.Cells("mes").Value
                parcela_excluir = Item.Cells("parcela").Value
                cddivida_excluir = Item.Cells("cddivida").Value
                cdsubdivida_excluir = Item.Cells("cdsubdivida").Value
                ValorTributo = Item.Cells("valor").Value
                ValorCorrigido = Item.Cells("corrigido").Value
                correcao = Item.Cells("correcao").Value
                multa = Item.Cells("multa").Value
                juros = Item.Cells("juros").Value
                desconto = Item.Cells("desconto").Value
                honorario_item = Item.Cells("honorario").Value
                nova_correcao_parc = Item.Cells("nova_corre_parcto").Value
                nova_multa_parc = Item.Cells("nova_multa_parcto").Value
                nova_juros_parc = Item.Cells("nova_juros_parcto").Value

                'AQUI PRECISO SIMPLESMENTE ATUALIZAR OS VALORES, JÁ Q ANTES DO PARCELAMENTO OS VALORES ESTÃO CORRETOS
                'OBS...são negativos se forem desconto, então para saber se é aplicar desconto faço isso  valor*-1
                mensagem = AtualizaValoresSeq(sistema_excluir,
                                           cadastro_excluir,
                                           ano_excluir,
                                           mes_excluir,
                                           parcela_excluir,
                                           cddivida_excluir,
                                           cdsubdivida_excluir,
                                           ValorTributo,
                                           ValorCorrigido,
                                           desconto,
                                           juros,
                                           multa,
                                           correcao,
                                           0,
                                           honorario_item,
                                           nova_correcao_parc, nova_multa_parc, nova_juros_parc)
                If mensagem <> "" Then
                    CadSis.conn_temp.Close()
                    MsgBox("Não foi possível atualizar os valores dos tributos.")
                    Exit Sub
                End If
            End If
        Next
        ' SimularSeq runs once after the loop, using the sistema and cadastro of the last ticked
        ' row, or 0 and 0 when no row was ticked. VntDiv and VntOrigem are always 0 here.
        mensagem = SimularSeq(sistema_excluir, cadastro_excluir, Vencimento, VntDiv, VntOrigem, QtdParcela, honorario)
        CadSis.conn_temp.Close()
    End Sub

End Class
