' Turns the rows ticked in FrmParcelamento.GridItens into an installment agreement.
' gera_honorario_grid first spreads a fee over the selected rows. One of the two
' AtualizaValoresTributos variants then copies each selected row through AtualizaValoresSeq, gets
' debt and sub-debt codes, writes the agreement header, the schedule, the finance entries and,
' through GravaParcelamentoDet, one detail row per grid item. Every method reads grid state
' directly: the "seleciona" cell decides which rows take part, and "honorario" values written
' earlier are read back later. conn_temp stays open across the copy and finance steps, while conn
' is opened and closed around each detail insert.
Partial Public Class dbParcelamento
    Public Function fIdentity() As Integer
        Try
            Dim row As String
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            row = ds.Tables(0).Rows(0)(0).ToString
            fIdentity = Integer.Parse(row)
        Catch ex As Exception
            fIdentity = -99
        End Try
    End Function

    ''' <summary>
    ''' Returns "S" when the grid holds more than one cadastro value and "N" otherwise, comparing
    ''' each row with the one before it, selected or not. For example, 5,5,7 gives "S" and 5,5,5
    ''' gives "N". A row that follows a cadastro of 0 is not compared, so 0,5 gives "N".
    ''' </summary>
    Public Function VerificaCadastros()
        Dim cadastro_fin As Double = 0
        Dim simples_fin As String = "N"
        For Each registro As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If cadastro_fin <> 0 Then
                If cadastro_fin <> registro.Cells("cadastro").Value Then
                    simples_fin = "S"
                End If
            End If
            cadastro_fin = registro.Cells("cadastro").Value
        Next
        Return simples_fin
    End Function

    ''' <summary>
    ''' Same neighbour-to-neighbour test as VerificaCadastros, applied to the Integer "sistema"
    ''' column; again "S" means mixed values and a preceding 0 skips the comparison.
    ''' </summary>
    Public Function VerificaSistemas()
        Dim sistema_fin As Integer = 0
        Dim simples_fin As String = "N"
        For Each registro As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If sistema_fin <> 0 Then
                If sistema_fin <> registro.Cells("sistema").Value Then
                    simples_fin = "S"
                End If
            End If
            sistema_fin = registro.Cells("sistema").Value
        Next
        Return simples_fin
    End Function

    ''' <summary>
    ''' Writes each selected row's share of the total fee honorario into its "honorario" cell, then
    ''' corrects one row so the shares add back up to honorario. Unselected rows keep whatever fee
    ''' they already had.
    ''' </summary>
    Public Sub gera_honorario_grid(ByVal honorario As Decimal, ByVal soma_valor As Decimal)
        Dim val_wg As Decimal = 0
        Dim val_wg_hon As Decimal = 0
        Dim soma_wg_hon As Decimal = 0
        Dim dif_hon As Decimal = 0
        'gera honorarios
        For Each registro As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If registro.Cells("seleciona").Value = True Then
                val_wg_hon = 0
                val_wg = registro.Cells("valor").Value
                ' The share comes from CalculaClasse using the row's valor measured against
                ' soma_valor.
                val_wg_hon = CalculaClasse(soma_valor, val_wg, honorario)
                registro.Cells("honorario").Value = val_wg_hon
            End If
        Next

        'soma o honorario
        For Each registro As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If registro.Cells("seleciona").Value = True Then
                soma_wg_hon = soma_wg_hon + (registro.Cells("honorario").Value)
            End If
        Next

        ' Positive when the shares overshoot the total and negative when they fall short. For
        ' example, three shares of 33.34 against 100 give 0.02, and three of 33.33 give -0.01.
        dif_hon = soma_wg_hon - honorario

        For Each registro As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If registro.Cells("seleciona").Value = True Then
                ' A row is adjusted only if subtracting the difference cannot take it below zero.
                ' With a negative difference every row qualifies, so the first selected row is
                ' raised, e.g. 33.33 becomes 33.34.
                If CDec(registro.Cells("honorario").Value) >= dif_hon Then
                    registro.Cells("honorario").Value = CDec(registro.Cells("honorario").Value) - dif_hon
                    ' Stops after one adjustment so the difference is applied exactly once.
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds an agreement for items from one registration and returns its number, or "Erro". The
    ''' agreement's sistema and cadastro are taken from the last selected grid row, because the loop
    ''' variables keep those values after it ends.
    ''' </summary>
    Public Function AtualizaValoresTributos(ByVal DtParcelamento As DateTime, ByVal Vencimento As Date, _
                                              ByVal QtdParcela As Integer, ByVal contribuinte As Integer, ByVal ValorTotal As Decimal, _
                                              ByVal desconto As Decimal, ByVal valor_desconto As Decimal, ByVal correcao_original As Decimal, _
                                              ByVal multa_original As Decimal, ByVal juros_original As Decimal, ByVal vencimento_unico As Boolean)

        Dim id_DivParc As Integer = 0
        Dim id_SubDivParc As Integer = 0
        Dim nr_parcelamento As String
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0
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
        Dim desconto_pref As Decimal = 0
        Dim honorario As Decimal = 0
        Dim cadastro_novo As Decimal = 0
        Dim valor_corrigido_novo As Decimal = 0
        Dim honorario_novo As Decimal = 0

        ' conn_temp is opened outside the Try, so a failure here or in CriarTempTributos reaches
        ' the caller instead of the Catch below.
        If conn_temp.State = ConnectionState.Closed Then conn_temp.Open()
        CriarTempTributos()

        Try
            For Each registro As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If registro.Cells("seleciona").Value = True Then
                    sistema = registro.Cells("sistema").Value
                    cadastro = registro.Cells("cadastro").Value
                    ano = registro.Cells("ano").Value
                    mes = registro.Cells("mes").Value
                    parcela = registro.Cells("parcela").Value
                    cddivida = registro.Cells("cddivida").Value
                    cdsubdivida = registro.Cells("cdsubdivida").Value
                    valor = registro.Cells("valor").Value
                    corrigido = registro.Cells("corrigido").Value
                    correcao = registro.Cells("correcao").Value
                    multa = registro.Cells("multa").Value
                    juros = registro.Cells("juros").Value
                    desconto_pref = registro.Cells("desconto").Value
                    honorario = registro.Cells("honorario").Value
                    ' Each selected item is copied through AtualizaValoresSeq. An "Erro" stops the
                    ' agreement before anything is written.
                    nr_parcelamento = AtualizaValoresSeq(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida, _
                                                         valor, corrigido, desconto_pref, juros, multa, correcao, 0, honorario, _
                                                         cadastro_novo, valor_corrigido_novo, honorario_novo)
                    If nr_parcelamento = "Erro" Then
                        conn_temp.Close()
                        Return "Erro"
                    End If
                End If
            Next

            ' Codes are fetched only after every selected row has been copied without error. The
            ' sub-debt code is keyed by the last row's sistema and cadastro.
            id_DivParc = BuscaCdDivida()
            id_SubDivParc = BuscaCdSubDivida(sistema, cadastro, id_DivParc)
            ' The new codes are also placed in the form's text boxes.
            FrmParcelamento.TxtWcddivida.Text = id_DivParc
            FrmParcelamento.TxtWcdsubdivida.Text = id_SubDivParc
            ' The schedule is written before the header, and its return value is overwritten by
            ' GravaTbParcelamento below.
            nr_parcelamento = GravaParcelamentoSeq(sistema, cadastro, Vencimento, id_DivParc, id_SubDivParc, QtdParcela, vencimento_unico)
            ' The form's cadastro is filled only when it is still blank.
            If FrmParcelamento.TxtCadastro.Text = "" Then FrmParcelamento.TxtCadastro.Text = cadastro
            ' With ChCorrente unchecked the finance entry receives the agreement date; when it is
            ' checked, an empty string goes in that position.
            If FrmParcelamento.ChCorrente.Checked = False Then
                GravaFinan(contribuinte, sistema, cadastro, id_DivParc, id_SubDivParc, ValorTotal, DtParcelamento)
            Else
                GravaFinan(contribuinte, sistema, cadastro, id_DivParc, id_SubDivParc, ValorTotal, "")
            End If

            ' Passes 0 as the last argument, where the multi-registration variant passes the
            ' agreement number.
            AtualizaRegistrosFinan(DtParcelamento, id_DivParc, id_SubDivParc, 0)
            AtualizaRegistrosFinanSeq(DtParcelamento)
            conn_temp.Close()

            ' If no discount was passed in, the form's discount text is used instead; the "0,00"
            ' test relies on comma-decimal formatting, and the text is converted to Decimal by
            ' implicit conversion.
            If valor_desconto = 0 And FrmParcelamento.TxtVlDesc.Text <> "0,00" Then
                valor_desconto = FrmParcelamento.TxtVlDesc.Text
            End If
            ' Header totals come from the form's text boxes rather than from sums over the grid.
            nr_parcelamento = GravaTbParcelamento(DtParcelamento, Vencimento, QtdParcela, contribuinte, sistema, cadastro, _
                                                  FrmParcelamento.TxtValor.Text,
                                                  FrmParcelamento.TxtCorrecao.Text, FrmParcelamento.TxtMulta.Text, FrmParcelamento.TxtJuros.Text, _
                                                  FrmParcelamento.TxtValorCorrigido.Text, id_DivParc, id_SubDivParc, desconto, _
                                                  valor_desconto, correcao_original, multa_original, juros_original, FrmParcelamento.TxtHonorario.Text)

            ' Detail rows are written only when the header returned a numeric number. A
            ' non-numeric result is still returned unchanged below.
            If IsNumeric(nr_parcelamento) Then
                FrmParcelamento.TxtNrParcelamento.Text = nr_parcelamento
                GravaParcelamentoDet(nr_parcelamento)
            End If

            Return nr_parcelamento
        Catch ex As Exception
            conn_temp.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Builds one agreement covering items from several registrations. It uses the fixed sistema
    ''' 100, writes the header first and then uses the new agreement number as the cadastro for the
    ''' schedule and finance entries. It returns that number or "Erro".
    ''' </summary>
    Public Function AtualizaValoresTributosVarios(ByVal DtParcelamento As DateTime, ByVal Vencimento As Date, _
                                      ByVal QtdParcela As Integer, ByVal contribuinte As Integer, ByVal ValorTotal As Decimal, _
                                      ByVal desconto As Decimal, ByVal valor_desconto As Decimal, ByVal correcao_original As Decimal, _
                                       ByVal multa_original As Decimal, ByVal juros_original As Decimal, ByVal vencimento_unico As Boolean)
        Dim sw_termina As String = ""

        Dim id_DivParc As Integer = 0
        Dim id_SubDivParc As Integer = 0
        Dim nr_parcelamento As String
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0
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
        Dim desconto_pref As Decimal = 0
        Dim honorario As Decimal = 0
        Dim cadastro_novo As Decimal = 0
        Dim valor_corrigido_novo As Decimal = 0
        Dim honorario_novo As Decimal = 0

        If conn_temp.State = ConnectionState.Closed Then conn_temp.Open()
        CriarTempTributos()

        Try
            For Each registro As DataGridViewRow In FrmParcelamento.GridItens.Rows
                If registro.Cells("seleciona").Value = True Then
                    sistema = registro.Cells("sistema").Value
                    cadastro = registro.Cells("cadastro").Value
                    ano = registro.Cells("ano").Value
                    mes = registro.Cells("mes").Value
                    parcela = registro.Cells("parcela").Value
                    cddivida = registro.Cells("cddivida").Value
                    cdsubdivida = registro.Cells("cdsubdivida").Value
                    valor = registro.Cells("valor").Value
                    corrigido = registro.Cells("corrigido").Value
                    correcao = registro.Cells("correcao").Value
                    multa = registro.Cells("multa").Value
                    juros = registro.Cells("juros").Value
                    desconto_pref = registro.Cells("desconto").Value
                    honorario = registro.Cells("honorario").Value
                    ' sw_termina takes the copy result so that nr_parcelamento is left for the
                    ' header number.
                    sw_termina = AtualizaValoresSeq(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida, _
                                                         valor, corrigido, desconto_pref, juros, multa, correcao, 0, honorario, _
                                                         cadastro_novo, valor_corrigido_novo, honorario_novo)
                    If sw_termina = "Erro" Then
                        conn_temp.Close()
                        Return "Erro"
                    End If
                End If
            Next

            id_DivParc = BuscaCdDivida()
            ' The sub-debt code is looked up by sistema 100 and the taxpayer, not by any row's
            ' cadastro.
            id_SubDivParc = BuscaCdSubDividaVarios(100, contribuinte, id_DivParc)
            FrmParcelamento.TxtWcddivida.Text = id_DivParc
            FrmParcelamento.TxtWcdsubdivida.Text = id_SubDivParc

            If valor_desconto = 0 And FrmParcelamento.TxtVlDesc.Text <> "0,00" Then
                valor_desconto = FrmParcelamento.TxtVlDesc.Text
            End If
            ' The header is written with sistema 100 and cadastro 0, since no single registration
            ' applies.
            nr_parcelamento = GravaTbParcelamento(DtParcelamento, Vencimento, QtdParcela, contribuinte, 100, 0, FrmParcelamento.TxtValor.Text, _
                                  FrmParcelamento.TxtCorrecao.Text, FrmParcelamento.TxtMulta.Text, FrmParcelamento.TxtJuros.Text, _
                                  FrmParcelamento.TxtValorCorrigido.Text, id_DivParc, id_SubDivParc, desconto, _
                                  valor_desconto, correcao_original, multa_original, juros_original, FrmParcelamento.TxtHonorario.Text)

            ' The agreement number must be numeric here, because AtualizaCadastroParc,
            ' GravaParcelamentoDet and the later steps all depend on it.
            If IsNumeric(nr_parcelamento) Then
                AtualizaCadastroParc(nr_parcelamento)
                FrmParcelamento.TxtNrParcelamento.Text = nr_parcelamento
                GravaParcelamentoDet(nr_parcelamento)
            Else
                ' On a non-numeric header result the method stops before the schedule and finance
                ' steps and returns "Erro".
                conn_temp.Close()
                Return "Erro"
            End If

            FrmParcelamento.TxtWcddivida.Text = id_DivParc
            FrmParcelamento.TxtWcdsubdivida.Text = id_SubDivParc

            ' The agreement number takes the cadastro position, which ties the schedule to the
            ' agreement rather than to a registration.
            sw_termina = GravaParcelamentoSeq(100, nr_parcelamento, Vencimento, id_DivParc, id_SubDivParc, QtdParcela, vencimento_unico)
            ' As in the single variant, a blank form cadastro is filled, here with the agreement
            ' number.
            If FrmParcelamento.TxtCadastro.Text = "" Then FrmParcelamento.TxtCadastro.Text = nr_parcelamento
            If FrmParcelamento.ChCorrente.Checked = False Then
                GravaFinan(contribuinte, 100, nr_parcelamento, id_DivParc, id_SubDivParc, ValorTotal, DtParcelamento)
            Else
                GravaFinan(contribuinte, 100, nr_parcelamento, id_DivParc, id_SubDivParc, ValorTotal, "")
            End If

            ' Unlike the single variant, the agreement number is passed through to the finance
            ' update.
            AtualizaRegistrosFinan(DtParcelamento, id_DivParc, id_SubDivParc, nr_parcelamento)
            AtualizaRegistrosFinanSeq(DtParcelamento)
            conn_temp.Close()

            Return nr_parcelamento

        Catch ex As Exception
            conn_temp.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Inserts one tb_parcelamento_det row for every selected grid row, all under the agreement
    ''' number id. Callers pass a numeric string, which is converted to Integer.
    ''' </summary>
    Public Sub GravaParcelamentoDet(ByVal id As Integer)
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim cadastro As Double = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim vencimento As DateTime
        Dim valor As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim corrigido As Decimal = 0
        Dim honorario As Decimal = 0
        Dim desconto As Decimal = 0
        Dim sistema As Integer = 0

        For Each registro As DataGridViewRow In FrmParcelamento.GridItens.Rows
            If registro.Cells("seleciona").Value = True Then
                cadastro = registro.Cells("cadastro").Value
                ano = registro.Cells("ano").Value
                mes = registro.Cells("mes").Value
                parcela = registro.Cells("parcela").Value
                cddivida = registro.Cells("cddivida").Value
                cdsubdivida = registro.Cells("cdsubdivida").Value
                vencimento = registro.Cells("vencimento").Value
                valor = registro.Cells("valor").Value
                correcao = registro.Cells("correcao").Value
                multa = registro.Cells("multa").Value
                juros = registro.Cells("juros").Value
                corrigido = registro.Cells("corrigido").Value
                honorario = registro.Cells("honorario").Value
                desconto = registro.Cells("desconto").Value
                sistema = registro.Cells("sistema").Value

                ' A new command is built for each row, so parameters never carry over between
                ' inserts.
                Dim vComando As New SqlClient.SqlCommand("", conn)

                ' The insert lists no columns, so the 16 values must match the table's column
                ' order exactly.
                vComando.CommandText = "insert into tb_parcelamento_det values(@id,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@honorario,@desconto,@cadastro,@sistema)"
                vComando.Parameters.Add("@id", SqlDbType.Int).Value = id
                vComando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                vComando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                vComando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                vComando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                vComando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                vComando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                vComando.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                vComando.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                vComando.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                vComando.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                vComando.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = corrigido
                vComando.Parameters.Add("@honorario", SqlDbType.Decimal).Value = honorario
                vComando.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
                ' cadastro is held as Double and sent as BigInt, so it must be a whole number
                ' within the Int64 range.
                vComando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                vComando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                vComando.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If


                ' Finally closes conn even when the insert fails; the exception still reaches the
                ' caller's Catch, and rows inserted before it remain.
                Try
                    vComando.ExecuteNonQuery()
                Finally
                    conn.Close()
                End Try
                vComando = Nothing
            End If
        Next

    End Sub


End Class
