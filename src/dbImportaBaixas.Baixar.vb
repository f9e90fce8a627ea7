' Settles the detail rows of one imported bank-return batch. It reads every row of
' tb_importa_baixa_detalhes for a header and works out which kind of debt was paid, using the
' convention name, the firm code in WkCodFirma, the bank, and the length and digits of the
' returned code. It then hands the payment to a matching settlement routine. Ordinary invoices
' need an empty string from BuscaPagamento before objBaixa.Importar runs; DAM installments go to
' objBaixaDam.Importar, notifications go to objBaixaNotificacao.Importar, and a few firms have
' their own routines. Most routes record the row's outcome through GravarDetalhes as "Sim" or
' "Não" with a message. All rows share one set of locals, and any exception ends the loop with
' "Erro".
Imports System.Data.SqlClient

Partial Public Class dbImportaBaixas


    ''' <summary>
    ''' Returns "" after the last row or "Erro" when anything throws; with no As clause the result
    ''' is typed Object. id selects the batch header, and id_banco becomes the agency value given to
    ''' every settlement call. convenio is matched against fixed convention names, wbanco is
    ''' compared with "001" and 237, and wsobrescrever is passed to the importers. When
    ''' wsobrescrever is non-empty it also skips the payment check before the last generic import.
    ''' The closing cut-off used below is WkEncerrado.
    ''' </summary>
    Function Baixar(ByVal id As Double, ByVal encerrado As Date, ByVal id_banco As Integer, ByVal convenio As String, ByVal wbanco As String, ByVal wconvenio As String, ByVal wsobrescrever As String)


        ' The single Try wraps the whole loop, so one failing row (a bad cast or a failed query)
        ' abandons the rest of the batch, not just that row.
        Try


            ' These working values are declared once for the whole batch. Only resultado and
            ' wdam_retorno are cleared per row, so every other variable keeps the previous row's
            ' value in any branch that reads it before assigning it; valor_recebido, for instance,
            ' is only assigned in the branch for codes of 20 characters or more.
            Dim wnumero_parcela As Double = 0
            Dim wfatura As Double = 0
            Dim codcondominio As Double = 0
            Dim sequencia As Integer = 0
            Dim valor1 As Decimal = 0
            Dim id_detalhe As Double = 0
            Dim agencia As String = ""
            Dim valor_recebido As Decimal = 0
            Dim valor_recebidor As Decimal = 0
            Dim resultado As String = ""
            Dim barra As String
            ' First digit of the code, or a forced 9: 9 selects the DAM route, 8 the notification
            ' route for some firms, and 1 or 2 the type in the class layout near the end.
            Dim wtp_reg As Integer = 0
            Dim wdata_pagto As Date
            Dim wdata_credito As Date


            ' wdam_retorno keeps the number found by BuscaDamPelvivo; wdam_cod is the type digit
            ' of long codes (9 DAM, 8 notification); wdam_imp is "S" when the BuscaDamPelvivo
            ' number must be used as the installment.
            Dim wdam_retorno As Integer = 0
            Dim wdam_cod As Integer = 0
            Dim wdam_imp As String = ""
            Dim wdata_pagtoD As String = ""
            ' Reference parts cut from the code: wnum_ref and wold_ref are the debt number,
            ' wano_ref is a four-digit year built as "20" plus two digits, and wtipo_ref and
            ' wmes_ref are the type and month; wcod_aut is the five-digit route code of long
            ' codes.
            Dim wnum_ref As Double = 0
            Dim wold_ref As Double = 0
            Dim wano_ref As Integer = 0
            Dim wtipo_ref As Integer = 0
            Dim wmes_ref As Integer = 0
            Dim wcod_aut As Double = 0
            ' Amount read from a long code for VerificaNossoNumero and BuscaPagamento; being
            ' method-level, it survives across rows and across the retries at retornos_antigos.
            Dim rw_valor As Decimal = 0


            'total detalhes
            Dim dt_detalhes As New DataSet
            Dim da_detalhe As SqlDataAdapter

            ' Rows come ordered by sequencia_registro, so settlement follows the order of the
            ' return file; the Double id is sent as a BigInt parameter.
            da_detalhe = New SqlDataAdapter("Select * from tb_importa_baixa_detalhes where id_header = @id order by sequencia_registro", CadSis.conn)
            da_detalhe.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            ' Fill opens CadSis.conn itself when it is closed and returns it to the state it found
            ' it in.
            da_detalhe.Fill(dt_detalhes)
            'total detalhes


            For Each r1 As DataRow In dt_detalhes.Tables(0).Rows



                ' Column values are read as text and converted implicitly to the variable's type,
                ' so a non-numeric id or sequence throws into the outer Catch.
                id_detalhe = r1("id").ToString

                ' The bank id is kept as text in agencia and turned back into a number where
                ' needed: CInt for the special routines, CDbl for the agency 237/33 test.
                agencia = id_banco


                ' CDec and CDate parse with the current culture, so the stored text must match its
                ' decimal separator and date order.
                valor1 = CDec(r1("valor_recebido").ToString)


                wdata_pagto = CDate(r1("data_pagamento").ToString)
                wdata_credito = CDate(r1("data_Credito").ToString)
                ' barra is the returned code; almost every route below is chosen by its length and
                ' by fixed positions read with the one-based Mid, which returns fewer characters
                ' when the string ends early.
                barra = r1("retorno_barra").ToString

                ' Codes prefixed REC skip this test. For the others the comparison converts the
                ' text to a number, so "0" or a run of zeros is logged as not found and the row is
                ' skipped.
                If Mid(barra, 1, 3) <> "REC" Then

                    If barra = 0 Then
                        GravarDetalhes(id_detalhe, "Não", "Nosso Numero Não Encontrado")
                        GoTo proximo
                    End If

                End If

                ' resultado is cleared so a row never inherits the previous row's outcome; the
                ' routes only import while resultado is still empty.
                sequencia = r1("sequencia_registro").ToString()
                resultado = ""
                wdam_retorno = 0


                ' A credit date on or before WkEncerrado is rejected outright; the row then falls
                ' to the end of the loop without reaching any settlement routine.
                If wdata_credito <= WkEncerrado Then
                    GravarDetalhes(id_detalhe, "Não", "Não Importado, movimento encerrado.")
                Else

                    ' The Santander 240 convention is handled wholly by its own routine, which
                    ' also receives the due date and the header id. Its returned text stays in
                    ' resultado and is not logged here.
                    If convenio = "Cob. Reg. 240 Posições Santander" Then

                        resultado = BaixarSantander240Reg(barra, wdata_pagto, wdata_credito, id_detalhe, CInt(agencia), valor1, 0, CDate(r1("vencimento_titulo").ToString), id)
                    Else
                        ' Firm 16 codes of exactly 12 characters that start with 1 or 2 go to
                        ' BaixarFiorilliSyvolin. As with the Santander call, this method does not
                        ' log its result.
                        If WkCodFirma = 16 And Len(barra) = 12 And (Mid(barra, 1, 1) = "1" Or Mid(barra, 1, 1) = "2") Then
                            resultado = BaixarFiorilliSyvolin(barra, wdata_pagto, wdata_credito, id_detalhe, CInt(agencia), valor1, 0)
                        Else

                            ' For firm 145, characters 38–41 are read as a year and 36–37 as a
                            ' month before the generic rules run. Both are converted to Integer,
                            ' so non-digits at those positions throw into the Catch.
                            If WkCodFirma = 145 And Mid(barra, 1, 3) <> "REC" Then

                                Dim wref_ano As Integer
                                Dim wref_mes As Integer


                                ' Example: characters 36–41 reading "052023" give month 5 and year
                                ' 2023, which takes the water routine.
                                wref_ano = Mid(barra, 38, 4)
                                wref_mes = Mid(barra, 36, 2)

                                If wref_ano = 2023 And (wref_mes >= 1 And wref_mes <= 12) Then
                                    ' References from 2023 with a month from 1 to 12 are settled
                                    ' by the water routine and then the line is done. Its result
                                    ' is not written by this method.
                                    resultado = BaixarAguaRincao(barra, wdata_pagto, wdata_credito, id_detalhe, CInt(agencia), valor1, 0, wref_ano, wref_mes)
                                    GoTo proximo
                                Else
                                    ' Earlier four-digit years are only logged as not found,
                                    ' together with the registration looked up from characters
                                    ' 28–35. Later years, and 2023 with another month, fall
                                    ' through to the generic rules below.
                                    If wref_ano < 2023 And Len(wref_ano.ToString) = 4 Then
                                        ' Characters 28–35 are the eight-digit registration;
                                        ' BuscaCadastroAguaRincao maps it to the value that is
                                        ' shown in the log message.
                                        Dim wmatricula1 As Double = 0
                                        Dim wmatricula2 As Double = 0
                                        wmatricula1 = Mid(barra, 28, 8)
                                        wmatricula2 = BuscaCadastroAguaRincao(CInt(wmatricula1))

                                        GravarDetalhes(id_detalhe, "Não", "débito nao encontrado, cadastro: " & wmatricula2 & " ref: " & wref_ano & "\" & wref_mes)
                                        GoTo proximo
                                    End If

                                End If

                            End If

                            ' Firms 21, 12 and 45 with a class code of 200, 002, 006, 102, 202 or
                            ' 302 in characters 28–30 are matched by reference against the debt
                            ' tables rather than by a literal number.
                            If (WkCodFirma = 21 Or WkCodFirma = 12 Or WkCodFirma = 45) And (Mid(barra, 28, 3) = "200" Or Mid(barra, 28, 3) = "002" Or Mid(barra, 28, 3) = "006" Or Mid(barra, 28, 3) = "102" Or Mid(barra, 28, 3) = "202" Or Mid(barra, 28, 3) = "302") Then

                                Dim wcodtipo As Integer
                                wcodtipo = Mid(barra, 28, 3)

                                ' 200 is remapped to 2 so it joins 002 and 006 in the short branch
                                ' below, while 102, 202 and 302 stay above 100.
                                If wcodtipo = 200 Then
                                    wcodtipo = 2
                                End If

                                If wcodtipo > 100 Then

                                    ' Worked example: characters 31–43 reading "0001234" "24" "01"
                                    ' "03" give number 1234, year 2024, type 1 and month 3.
                                    wnum_ref = Mid(barra, 31, 7)
                                    wold_ref = Mid(barra, 31, 7)
                                    wano_ref = "20" & Mid(barra, 38, 2)
                                    wtipo_ref = Mid(barra, 40, 2)
                                    wmes_ref = Mid(barra, 42, 2)

                                    ' The first lookup ignores the type. Only when it returns 0
                                    ' does BuscaNossoNumeroWdividaBW try again with wtipo_ref as
                                    ' well, and 0 from both means no matching debt.
                                    wfatura = BuscaNossoNumeroWdivida(wnum_ref, wmes_ref, wcodtipo, wano_ref)

                                    If wfatura = 0 Then
                                        wfatura = BuscaNossoNumeroWdividaBW(wold_ref, wmes_ref, wcodtipo, wano_ref, wtipo_ref)
                                    End If

                                    If wfatura = 0 Then
                                        resultado = "Arquivo nao importado!"
                                    Else
                                        ' BuscaPagamento must return an empty string for the
                                        ' import to run; any text it returns is logged as the
                                        ' failure reason.
                                        resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id, valor1, "", 0)
                                    End If

                                    If resultado = "" Then
                                        ' This branch passes valor1 in both amount positions with
                                        ' the flag "N". Once Importar runs, the row is marked
                                        ' "Sim" whatever text it returns.
                                        resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor1, agencia, valor1, "N", wdata_pagtoD, 3, wsobrescrever)
                                        GravarDetalhes(id_detalhe, "Sim", resultado)
                                    Else
                                        GravarDetalhes(id_detalhe, "Não", resultado)
                                    End If
                                Else

                                    ' For 200 the fields sit two places further left: number
                                    ' 29–35, year 36–37, type 38–39 and month 40–41. 002 and 006
                                    ' use the same positions as the long branch.
                                    If Mid(barra, 28, 3) = "200" Then
                                        wold_ref = Mid(barra, 29, 7)
                                        wano_ref = "20" & Mid(barra, 36, 2)
                                        wtipo_ref = Mid(barra, 38, 2)
                                        wmes_ref = Mid(barra, 40, 2)
                                    Else
                                        wold_ref = Mid(barra, 31, 7)
                                        wano_ref = "20" & Mid(barra, 38, 2)
                                        wtipo_ref = Mid(barra, 40, 2)
                                        wmes_ref = Mid(barra, 42, 2)
                                    End If
                                    ' wcodtipo is at most 6 in this branch, so a month of 90
                                    ' always becomes 900 before the lookup.
                                    If wcodtipo < 100 And wmes_ref = 90 Then
                                        wmes_ref = 900
                                    End If


                                    ' Unlike the long branch, only the BW1 lookup is tried here,
                                    ' using the old reference and the type.
                                    wfatura = BuscaNossoNumeroWdividaBW1(wold_ref, wmes_ref, wcodtipo, wano_ref, wtipo_ref)

                                    If wfatura = 0 Then
                                        resultado = "Arquivo nao importado!"
                                    Else
                                        resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id, valor1, "", 0)
                                    End If

                                    If resultado = "" Then
                                        resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor1, agencia, valor_recebido, "N", wdata_pagtoD, 3, wsobrescrever)
                                        GravarDetalhes(id_detalhe, "Sim", resultado)
                                    Else
                                        GravarDetalhes(id_detalhe, "Não", resultado)
                                    End If

                                End If

                            Else

                                ' Firm 28 uses nine-character codes. A leading 9 marks a DAM whose
                                ' installment is characters 2–9, e.g. "912345678" gives 12345678;
                                ' any other first digit makes the whole code the invoice number.
                                If Len(r1("retorno_barra").ToString) = 9 And WkCodFirma = 28 Then

                                    wtp_reg = Mid(barra, 1, 1)

                                    If wtp_reg = 9 Then
                                        wnumero_parcela = Mid(barra, 2, 8)
                                        ' resultado is still empty on this path because it was
                                        ' cleared at the top of the row, so the DAM import always
                                        ' runs.
                                        If resultado = "" Then
                                            resultado = objBaixaDam.Importar(id, id_detalhe, wnumero_parcela, wdata_pagto, wdata_credito, valor1,
                                                                                  agencia, wsobrescrever)
                                            If resultado = "" Then
                                                ' objBaixaDam.Importar reports success with an empty
                                                ' string, whereas the text from objBaixa.Importar is
                                                ' itself logged as the success message.
                                                GravarDetalhes(id_detalhe, "Sim", "Baixa Tipo: DAM")
                                            Else
                                                GravarDetalhes(id_detalhe, "Não", resultado)
                                            End If
                                        Else
                                            GravarDetalhes(id_detalhe, "Não", resultado)
                                        End If
                                    Else

                                        ' The whole code is assigned to a Double, so leading zeros
                                        ' drop out: "012345678" becomes 12345678.
                                        wfatura = barra
                                        resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id, valor1, "", 0)

                                        If resultado = "" Then
                                            resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor1, agencia, valor_recebido, "", wdata_pagtoD, 3, wsobrescrever)
                                            GravarDetalhes(id_detalhe, "Sim", resultado)
                                        Else
                                            GravarDetalhes(id_detalhe, "Não", resultado)
                                        End If

                                    End If

                                Else

                                    ' Seven-character codes for every firm, and six-character
                                    ' codes for firms 17 and 96, use the same first-digit rule,
                                    ' where 9 means DAM.
                                    If Len(r1("retorno_barra").ToString) = 7 Or ((WkCodFirma = 17 Or WkCodFirma = 96) And Len(r1("retorno_barra").ToString) = 6) Then
                                        wtp_reg = Mid(barra, 1, 1)

                                        ' Firm 19 asks BuscaDamBravotia about the first six
                                        ' characters and the amount. A positive answer forces the
                                        ' DAM route and drops the seventh character.
                                        If WkCodFirma = 19 Then
                                            If BuscaDamBravotia(Mid(barra, 1, 6), valor1) > 0 Then
                                                wtp_reg = 9
                                                barra = Mid(barra, 1, 6)

                                            End If

                                        End If

                                        If wtp_reg = 9 Then

                                            ' Example: "9123456" gives installment 123456. After
                                            ' the firm 19 trim, a six-character code yields only
                                            ' characters 2–6.
                                            wnumero_parcela = Mid(barra, 2, 6)
                                            If resultado = "" Then
                                                resultado = objBaixaDam.Importar(id, id_detalhe, wnumero_parcela, wdata_pagto, wdata_credito, valor1,
                                                                                  agencia, wsobrescrever)
                                                If resultado = "" Then
                                                    GravarDetalhes(id_detalhe, "Sim", "Baixa Tipo: DAM")
                                                Else
                                                    GravarDetalhes(id_detalhe, "Não", resultado)
                                                End If
                                            Else
                                                GravarDetalhes(id_detalhe, "Não", resultado)
                                            End If
                                        Else

                                            wfatura = barra
                                            resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id, valor1, "", 0)

                                            If resultado = "" Then
                                                resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor1, agencia, valor_recebido, "", wdata_pagtoD, 3, wsobrescrever)
                                                GravarDetalhes(id_detalhe, "Sim", resultado)
                                            Else
                                                GravarDetalhes(id_detalhe, "Não", resultado)
                                            End If

                                        End If
                                    Else

                                        ' Remaining codes under 20 characters. wfatura first gets
                                        ' a provisional value, and that value together with barra
                                        ' decides the route at the large condition below.
                                        If Len(r1("retorno_barra").ToString) < 20 Then

                                            If convenio = "Cobrança 240 Posições" Then   'cobrança 240 posições e banco 104 caixa

                                                ' In the 240-position convention, "90" or "80" in
                                                ' characters 6–7 means the type digit is at
                                                ' character 6. The first six characters become
                                                ' wfatura, and barra is cut from character 6: to 10
                                                ' characters for bank 237 under firm 11, otherwise
                                                ' to 7. Example: "123459012345" gives wfatura 123459
                                                ' and barra "9012345", a seven-character DAM code.
                                                If Mid(r1("retorno_barra").ToString, 6, 2) = "90" Then

                                                    wfatura = Mid(barra, 1, 6)
                                                    If wbanco = 237 And WkCodFirma = 11 Then
                                                        barra = Mid(barra, 6, 10)
                                                    Else
                                                        barra = Mid(barra, 6, 7)
                                                    End If

                                                Else
                                                    If Mid(r1("retorno_barra").ToString, 6, 2) = "80" Then

                                                        wfatura = Mid(barra, 1, 6)

                                                        If wbanco = 237 And WkCodFirma = 11 Then
                                                            barra = Mid(barra, 6, 10)
                                                        Else
                                                            barra = Mid(barra, 6, 7)
                                                        End If

                                                    Else

                                                        ' Without the marker only the first five characters
                                                        ' are kept, so values such as 90000 or 0 can match
                                                        ' the test below.
                                                        wfatura = Mid(barra, 1, 5)

                                                    End If

                                                End If

                                            Else

                                                ' For these two conventions, bank 001 with a
                                                ' ten-character code keeps the whole code. Firms 90,
                                                ' 100 and 127 keep only the first character, which
                                                ' is compared with 9 and 8 below; other firms keep
                                                ' five characters.
                                                If (convenio = "Cobrança Sem Registro" Or convenio = "Cob. Simples Com Registro 17/19") And wbanco = "001" And Len(barra) = 10 Then
                                                    wfatura = barra
                                                Else
                                                    If WkCodFirma = 90 Or WkCodFirma = 100 Or WkCodFirma = 127 Then
                                                        wfatura = Mid(barra, 1, 1)
                                                    Else
                                                        wfatura = Mid(barra, 1, 5)
                                                    End If
                                                End If
                                            End If

                                            ' Takes the type-digit route when any of these holds:
                                            ' the code has 7 or 10 characters; the provisional
                                            ' wfatura is 90000 or 0; characters 6–7 read 90; a
                                            ' firm 90/100/127 code starts with 9 or 8; a firm 110
                                            ' code has 12 characters; a firm 90 code starts with
                                            ' 8; or a 15-character code starts with 8. When none
                                            ' holds, this method makes no GravarDetalhes call for
                                            ' the row.
                                            If Len(barra) = 7 Or Len(barra) = 10 Or wfatura = 90000 Or wfatura = 0 Or
                                                Mid(r1("retorno_barra").ToString, 6, 2) = 90 Or
                                                ((WkCodFirma = 90 Or WkCodFirma = 100 Or WkCodFirma = 127) And (wfatura = 9 Or wfatura = 8)) Or
                                                (WkCodFirma = 110 And Len(barra) = 12) Or (WkCodFirma = 90 And Mid(barra, 1, 1) = "8") Or (Len(barra) = 15 And Mid(barra, 1, 1) = "8") Then
                                                wtp_reg = Mid(barra, 1, 1)

                                                wdam_imp = ""

                                                ' Firm 96 can override the digit. If BuscaDamPelvivo
                                                ' finds a DAM for the code and due date, its number
                                                ' becomes the installment and the DAM route is
                                                ' forced; rows with a null due date skip the lookup.
                                                If WkCodFirma = 96 Then
                                                    If IsDBNull(r1("vencimento_titulo")) = False Then
                                                        wdam_retorno = BuscaDamPelvivo(barra, CDate(r1("vencimento_titulo").ToString))
                                                        If wdam_retorno > 0 Then
                                                            wtp_reg = 9
                                                            wdam_imp = "S"
                                                        End If
                                                    End If
                                                End If

                                                ' Digit 9 is a DAM for every firm, while digit 8
                                                ' enters this route only for firms 90, 127, 11, 62
                                                ' and 95.
                                                If wtp_reg = 9 Or ((WkCodFirma = 90 Or WkCodFirma = 127 Or WkCodFirma = 11) And wtp_reg = 8) Or (WkCodFirma = 62 And wtp_reg = 8) Or (WkCodFirma = 95 And wtp_reg = 8) Then

                                                    ' Installment in the 240-position convention: the
                                                    ' BuscaDamPelvivo number when flagged. Otherwise it
                                                    ' is the code without its first digit, taking 14
                                                    ' characters for a 15-character code, 9 for a
                                                    ' 10-character code and 6 for any other length.
                                                    If convenio = "Cobrança 240 Posições" Then   'cobrança 240 posições e banco 104 caixa

                                                        If wdam_imp = "S" Then
                                                            wnumero_parcela = wdam_retorno
                                                        Else
                                                            If Len(barra) = 15 Then
                                                                wnumero_parcela = Mid(barra, 2, 14)
                                                            Else
                                                                If Len(barra) = 10 Then
                                                                    wnumero_parcela = Mid(barra, 2, 9)
                                                                Else
                                                                    wnumero_parcela = Mid(barra, 2, 6)
                                                                End If
                                                            End If
                                                        End If
                                                    Else

                                                        ' Other conventions: firms 90 and 100 take
                                                        ' characters 2–9. Firm 62, and firms 95, 96, 22, 15
                                                        ' and 110 on bank 001, take characters 2–10. Any
                                                        ' other firm passes the whole code.
                                                        If WkCodFirma = 90 Or WkCodFirma = 100 Then
                                                            wnumero_parcela = Mid(barra, 2, 8)
                                                        Else
                                                            If WkCodFirma = 62 Or ((WkCodFirma = 95 Or WkCodFirma = 96 Or WkCodFirma = 22 Or WkCodFirma = 15 Or WkCodFirma = 110) _
                                                                And wbanco = "001") Then
                                                                wnumero_parcela = Mid(barra, 2, 9)
                                                            Else
                                                                wnumero_parcela = barra
                                                            End If
                                                        End If

                                                    End If

                                                    ' Digit 8 for firms 62, 95, 19, 90 and 11 is a
                                                    ' notification. Firm 127 with digit 8 passes the
                                                    ' route test above but goes to the DAM import below.
                                                    If wtp_reg = 8 And (WkCodFirma = 62 Or WkCodFirma = 95 Or WkCodFirma = 19 Or WkCodFirma = 90 Or WkCodFirma = 11) Then

                                                        If resultado = "" Then


                                                            ' Notification year and number depend on code
                                                            ' length. 7 characters: year from 6–7, number from
                                                            ' 2–5. 15 characters: year from 14–15, number from
                                                            ' 2–13. Any other length: year from 9–10, number
                                                            ' from 2–8. Example: "8012324" gives number 123 and
                                                            ' year 2024.
                                                            If Len(barra) = 7 Then
                                                                wano_ref = "20" & Mid(barra, 6, 2)
                                                                wnum_ref = Mid(barra, 2, 4)

                                                            Else
                                                                If Len(barra) = 15 Then
                                                                    wano_ref = "20" & Mid(barra, 14, 2)
                                                                    wnum_ref = Mid(barra, 2, 12)

                                                                Else
                                                                    If Len(barra) = 10 Then
                                                                        wano_ref = "20" & Mid(barra, 9, 2)
                                                                        wnum_ref = Mid(barra, 2, 7)

                                                                    Else
                                                                        wano_ref = "20" & Mid(barra, 9, 2)
                                                                        wnum_ref = Mid(barra, 2, 7)
                                                                    End If

                                                                End If
                                                            End If

                                                            ' An empty string back from
                                                            ' objBaixaNotificacao.Importar means success and is
                                                            ' logged as a notification settlement.
                                                            resultado = objBaixaNotificacao.Importar(id, id_detalhe, wano_ref, wnum_ref, wdata_pagto, wdata_credito,
                                                                                                 valor1, agencia)
                                                            If resultado = "" Then
                                                                GravarDetalhes(id_detalhe, "Sim", "Baixa Tipo: NOTIFICACAO")
                                                            Else
                                                                GravarDetalhes(id_detalhe, "Não", resultado)
                                                            End If
                                                        Else
                                                            GravarDetalhes(id_detalhe, "Não", resultado)
                                                        End If



                                                    Else

                                                        If resultado = "" Then
                                                            resultado = objBaixaDam.Importar(id, id_detalhe, wnumero_parcela, wdata_pagto, wdata_credito, valor1,
                                                                                  agencia, wsobrescrever)
                                                            If resultado = "" Then
                                                                GravarDetalhes(id_detalhe, "Sim", "Baixa Tipo: DAM")
                                                            Else
                                                                GravarDetalhes(id_detalhe, "Não", resultado)
                                                            End If
                                                        Else
                                                            GravarDetalhes(id_detalhe, "Não", resultado)
                                                        End If

                                                    End If

                                                Else
                                                    ' Firm 110 codes with digit 2 drop that digit and
                                                    ' keep characters 2–12 as the invoice number.
                                                    If wtp_reg = 2 And WkCodFirma = 110 Then
                                                        barra = Mid(barra, 2, 11)
                                                    End If

                                                    wfatura = barra

                                                    ' For firm 96 on bank 001, BuscaDebitoVencto checks
                                                    ' the code against the due date and amount. "0" ends
                                                    ' the row as not found; any other answer is
                                                    ' overwritten by BuscaPagamento below.
                                                    If WkCodFirma = 96 And wbanco = "001" Then
                                                        resultado = BuscaDebitoVencto(wfatura, CStr(r1("vencimento_titulo").ToString), valor1)
                                                        If resultado = "0" Then
                                                            GravarDetalhes(id_detalhe, "Não", "Erro - Nosso Numero Não Encontrado")
                                                            GoTo proximo
                                                        End If

                                                    End If

                                                    ' For firm 19, a code that
                                                    ' BuscaNossoNumeroFinanceiro does not know is cut to
                                                    ' its first 12 characters.
                                                    If WkCodFirma = 19 Then
                                                        If BuscaNossoNumeroFinanceiro(barra) = 0 Then   'condição para retirar a data do final do codigo de barras
                                                            wfatura = Mid(barra, 1, 12)
                                                        End If
                                                    End If

                                                    resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id, valor1, "", 0)

                                                    If resultado = "" Then
                                                        resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor1, agencia, valor_recebido, "", wdata_pagtoD, 3, wsobrescrever)
                                                        ' On this route the importer's text decides the
                                                        ' outcome: anything starting with "Erro" is logged
                                                        ' as "Não", anything else as "Sim".
                                                        If Mid(resultado, 1, 4) = "Erro" Then
                                                            GravarDetalhes(id_detalhe, "Não", resultado)
                                                        Else
                                                            GravarDetalhes(id_detalhe, "Sim", resultado)
                                                        End If
                                                    Else
                                                        GravarDetalhes(id_detalhe, "Não", resultado)
                                                    End If

                                                End If
                                            End If
                                        Else
                                            'NAO PODE IMPORTAR RETORNO ANTIGO POIS ALGUNS BOLETOS DO SEGUNDO VENCIMENTO FORAM REIMPRESSOS COM O MESMO CODIGO DE BARRAS
                                            If Mid(barra, 1, 3) <> "REC" And Mid(barra, 21, 3) <> "   " Then
                                                ' Characters 20–23, 24–25 and 26–27 are year, month
                                                ' and day, rebuilt as dd/mm/yyyy. Characters 28–32
                                                ' are the route code, and 5–13 plus 14–15 are the
                                                ' integer part and cents of the amount. Example:
                                                ' characters 5–15 reading "00000012345" give
                                                ' "000000123,45", which parses as 123.45 under a
                                                ' comma-decimal culture.
                                                wdata_pagtoD = Mid(barra, 26, 2) & "/" & Mid(barra, 24, 2) & "/" & Mid(barra, 20, 4)
                                                wcod_aut = Mid(barra, 28, 5)
                                                valor_recebido = Mid(barra, 5, 9) & "," & Mid(barra, 14, 2)
                                            Else
                                                ' REC codes take the route code from characters
                                                ' 12–16, and codes with blank characters 21–23 get
                                                ' route 0. Neither kind carries a payment date or
                                                ' amount.
                                                If Mid(barra, 21, 3) = "   " And Mid(barra, 1, 3) <> "REC" Then
                                                    wcod_aut = 0
                                                Else
                                                    wcod_aut = Mid(barra, 12, 5)
                                                End If
                                                wdata_pagtoD = ""
                                                valor_recebido = 0
                                            End If

                                            ' Route codes 90000, 0, 99900 and 80000 are settled by
                                            ' a type digit; every other value goes to the
                                            ' class-based parsing at the end.
                                            If wcod_aut = 90000 Or wcod_aut = 0 Or wcod_aut = 99900 Or wcod_aut = 80000 Then


                                                ' The type digit is the first digit of the
                                                ' route-code field: character 12 for REC, character
                                                ' 28 otherwise, and 0 when characters 21–23 are
                                                ' blank. So 90000 and 99900 give 9 (DAM) and 80000
                                                ' gives 8 (notification).
                                                If Mid(barra, 1, 3) = "REC" Then
                                                    wdam_cod = Mid(barra, 12, 1)
                                                Else
                                                    If Mid(barra, 21, 3) = "   " And Mid(barra, 1, 3) <> "REC" Then  '28122020
                                                        wdam_cod = 0
                                                    Else
                                                        wdam_cod = Mid(barra, 28, 1)   'origem 28 12122019
                                                    End If
                                                End If

                                                If wdam_cod = 9 Then

                                                    ' Codes with route 99900 carry a 14-character
                                                    ' installment from character 31; the others carry 16
                                                    ' characters from character 29.
                                                    If wcod_aut = 99900 Then
                                                        wnumero_parcela = Mid(barra, 31, 14)
                                                    Else
                                                        wnumero_parcela = Mid(barra, 29, 16)
                                                    End If
                                                    If resultado = "" Then

                                                        resultado = objBaixaDam.Importar(id, id_detalhe, wnumero_parcela, wdata_pagto, wdata_credito,
                                                                                         valor1, agencia, wsobrescrever)
                                                        If resultado = "" Then
                                                            GravarDetalhes(id_detalhe, "Sim", "Baixa Tipo: DAM")
                                                        Else
                                                            GravarDetalhes(id_detalhe, "Não", resultado)
                                                        End If
                                                    Else
                                                        GravarDetalhes(id_detalhe, "Não", resultado)
                                                    End If
                                                Else

                                                    If wdam_cod = 8 Then

                                                        If resultado = "" Then

                                                            ' The notification year is "20" plus characters
                                                            ' 43–44, and the number is characters 29–42.
                                                            wano_ref = "20" & Mid(barra, 43, 2)
                                                            wnum_ref = Mid(barra, 29, 14)

                                                            resultado = objBaixaNotificacao.Importar(id, id_detalhe, wano_ref, wnum_ref, wdata_pagto, wdata_credito,
                                                                                                     valor1, agencia)
                                                            If resultado = "" Then
                                                                GravarDetalhes(id_detalhe, "Sim", "Baixa Tipo: NOTIFICACAO")
                                                            Else
                                                                GravarDetalhes(id_detalhe, "Não", resultado)
                                                            End If
                                                        Else
                                                            GravarDetalhes(id_detalhe, "Não", resultado)
                                                        End If

                                                    Else

                                                        ' Invoice number: characters 13–25 for REC codes,
                                                        ' the first 20 characters when 21–23 are blank,
                                                        ' otherwise characters 29–44.
                                                        If Mid(barra, 1, 3) = "REC" Then
                                                            wfatura = Mid(barra, 13, 13)
                                                        Else
                                                            If Mid(barra, 21, 3) = "   " And Mid(barra, 1, 3) <> "REC" Then   'origem 28 12122019
                                                                wfatura = Mid(barra, 1, 20)
                                                            Else
                                                                wfatura = Mid(barra, 29, 16)
                                                            End If
                                                        End If

                                                        ''''''''''''''''''''   origem 21 12122019    '''''''''''''''''' 

                                                        If WkCodFirma <> 60 Then

                                                            ' Every firm except 60 verifies the invoice number
                                                            ' against the date and amount read from the code.
                                                            ' For REC and blank-field codes the date stays empty
                                                            ' and the amount is 0.
                                                            Dim rw_data_ref As String = ""

                                                            If (Mid(barra, 1, 3) <> "REC" And Mid(barra, 21, 3) <> "   ") Then

                                                                rw_data_ref = Mid(barra, 26, 2) & "/" & Mid(barra, 24, 2) & "/" & Mid(barra, 20, 4)
                                                                rw_valor = Mid(barra, 5, 9) & "," & Mid(barra, 14, 2)

                                                            Else
                                                                rw_valor = 0
                                                            End If

' Retry point: the jumps below come back here with a different wfatura but the same date and
' amount, so the date clean-up runs again on each pass.
retornos_antigos:

                                                            ' An all-zero date is treated as no date.
                                                            If rw_data_ref = "00/00/0000" Then
                                                                rw_data_ref = ""
                                                            End If

                                                            ' Firm 145 drops two fixed reference dates and firm
                                                            ' 20 never passes a date, so VerificaNossoNumero
                                                            ' checks those rows without one.
                                                            If WkCodFirma = 145 Then
                                                                If rw_data_ref = "15/01/2024" Or rw_data_ref = "20/01/2024" Then
                                                                    rw_data_ref = ""
                                                                End If
                                                            End If

                                                            If WkCodFirma = 20 Then
                                                                rw_data_ref = ""
                                                            End If

                                                            ' 0 from VerificaNossoNumero means the number was
                                                            ' not found.
                                                            Dim rw_nosso_num_ok As Integer = VerificaNossoNumero(wfatura, rw_data_ref, rw_valor)

                                                            If rw_nosso_num_ok = 0 Then

                                                                ' For firm 45 on agency 237 or 33, a miss is retried
                                                                ' with the 15 characters from position 29. The
                                                                ' second pass finds wfatura already equal to that
                                                                ' value, so it retries only once. Example:
                                                                ' "1234567890123456" from position 29 becomes
                                                                ' 123456789012345.
                                                                If (CDbl(agencia) = 237 Or CDbl(agencia) = 33) And WkCodFirma = 45 AndAlso wfatura <> CDbl(Mid(barra, 29, 15)) Then
                                                                    wfatura = Mid(barra, 29, 15)
                                                                    GoTo retornos_antigos
                                                                Else
                                                                    ' Firms 13, 16 and 22 look for a reversed number
                                                                    ' that matches the amount. A non-zero answer
                                                                    ' replaces wfatura and counts as found.
                                                                    If WkCodFirma = 13 Or WkCodFirma = 16 Or WkCodFirma = 22 Then
                                                                        wfatura = BuscaNossoNumeroExtornado(wfatura, rw_valor)

                                                                        If wfatura <> 0 Then
                                                                            rw_nosso_num_ok = 1
                                                                        End If

                                                                    End If

                                                                End If

                                                                If rw_nosso_num_ok = 0 Then

                                                                    ' Firm 95 gets the same single retry with the 15
                                                                    ' characters from position 29.
                                                                    If WkCodFirma = 95 AndAlso wfatura <> CDbl(Mid(barra, 29, 15)) Then
                                                                        wfatura = Mid(barra, 29, 15)
                                                                        GoTo retornos_antigos
                                                                    End If

                                                                    ' A final miss is logged with the number last tried,
                                                                    ' and a modal message box holds the batch until it
                                                                    ' is closed. The row is then skipped.
                                                                    GravarDetalhes(id_detalhe, "Não", "Nosso Número Não Econtrado: " & wfatura)
                                                                    MsgBox("Nosso Número Não Encontrado!")
                                                                    GoTo proximo
                                                                End If

                                                            End If

                                                        End If

                                                        ' An all-zero payment date is passed on as no date.
                                                        If wdata_pagtoD = "00/00/0000" Then
                                                            wdata_pagtoD = ""
                                                        End If

                                                        ' The payment check runs only when wsobrescrever is
                                                        ' empty; otherwise resultado is still empty from the
                                                        ' top of the row and the import runs directly. This
                                                        ' call passes rw_valor where the other routes pass
                                                        ' 0.
                                                        If wsobrescrever = "" Then
                                                            resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id, valor1, "", rw_valor)
                                                        End If

                                                        If resultado = "" Then

                                                            resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor1, agencia, valor_recebido, "", wdata_pagtoD, 3, wsobrescrever)

                                                            ' Only "valor diferente" and the not-found error
                                                            ' count as failure, with "valor diferente" logged
                                                            ' under a fuller message. Any other text from
                                                            ' Importar is recorded as success.
                                                            If resultado = "valor diferente" Or resultado = "Erro - Nosso Numero Não Encontrado" Then
                                                                If resultado = "Erro - Nosso Numero Não Encontrado" Then
                                                                    GravarDetalhes(id_detalhe, "Não", "Erro - Nosso Numero Não Encontrado")
                                                                Else
                                                                    GravarDetalhes(id_detalhe, "Não", "valor original da guia diferente do sistema")
                                                                End If
                                                            Else
                                                                GravarDetalhes(id_detalhe, "Sim", resultado)
                                                            End If

                                                        Else
                                                            GravarDetalhes(id_detalhe, "Não", resultado)
                                                        End If

                                                    End If

                                                End If
                                            Else

                                                ' Other route codes: characters 28–30 are a class.
                                                ' Above 100 the reference is parsed exactly as in
                                                ' the firm 21/12/45 branch, here with valor_recebido
                                                ' as the received value.
                                                Dim wclass_banco1 As Integer = Mid(barra, 28, 3)

                                                If wclass_banco1 > 100 Then
                                                    wnum_ref = Mid(barra, 31, 7)
                                                    wold_ref = Mid(barra, 31, 7)
                                                    wano_ref = "20" & Mid(barra, 38, 2)
                                                    wtipo_ref = Mid(barra, 40, 2)
                                                    wmes_ref = Mid(barra, 42, 2)

                                                    wfatura = BuscaNossoNumeroWdivida(wnum_ref, wmes_ref, wclass_banco1, wano_ref)

                                                    If wfatura = 0 Then
                                                        wfatura = BuscaNossoNumeroWdividaBW(wold_ref, wmes_ref, wclass_banco1, wano_ref, wtipo_ref)
                                                    End If

                                                    If wfatura = 0 Then
                                                        resultado = "Arquivo nao importado!"
                                                    Else
                                                        resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id, valor1, "", 0)
                                                    End If

                                                    If resultado = "" Then

                                                        resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor1, agencia, valor_recebido, "N", wdata_pagtoD, 3, wsobrescrever)
                                                        GravarDetalhes(id_detalhe, "Sim", resultado)

                                                    Else
                                                        GravarDetalhes(id_detalhe, "Não", resultado)
                                                    End If

                                                Else

                                                    ' Class 100 or less: character 32 is a type, 33–41 a
                                                    ' nine-digit number and 42–44 a three-digit month or
                                                    ' installment. Type 2 maps the pair to an invoice
                                                    ' through BuscaNossoNumero; type 1 is a DAM split
                                                    ' into its items.
                                                    wtp_reg = Mid(barra, 32, 1)

                                                    If wtp_reg = 1 Or wtp_reg = 2 Then
                                                        wfatura = Mid(barra, 33, 9)
                                                        wmes_ref = Mid(barra, 42, 3)

                                                        If wtp_reg = 2 Then
                                                            wfatura = BuscaNossoNumero(wfatura, wmes_ref)
                                                            resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id,
                                                                                   valor1, "", 0)
                                                            If resultado = "" Then
                                                                resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor1, agencia, valor_recebido, "N", wdata_pagtoD, _
                                                                                              3, wsobrescrever)
                                                                GravarDetalhes(id_detalhe, "Sim", resultado)
                                                            Else
                                                                GravarDetalhes(id_detalhe, "Não", resultado)
                                                            End If

                                                        Else
                                                            '                                            BAIXA DE DAM
                                                            Dim dt_dam As New DataSet
                                                            Dim da_dam As SqlDataAdapter

                                                            ' Every fi_itens row whose cod_lan_its equals the
                                                            ' number is an item of the DAM, and each item is
                                                            ' resolved and imported on its own.
                                                            da_dam = New SqlDataAdapter("Select * from fi_itens where cod_lan_its = @nossonumero", CadSis.conn)
                                                            da_dam.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = wfatura
                                                            da_dam.Fill(dt_dam)
                                                            valor_recebidor = 0
                                                            Dim vvalor_recebidorr As Decimal = 0
                                                            For Each r5 As DataRow In dt_dam.Tables(0).Rows

                                                                ' Each item's debt and installment go through
                                                                ' BuscaNossoNumero. Its amount is value, correction,
                                                                ' interest, fine and surcharge, each rounded to two
                                                                ' places and summed; e.g. 100.004 + 0 + 1.5 + 2 + 0
                                                                ' gives 103.50.
                                                                wfatura = r5("cod_div_its").ToString
                                                                wmes_ref = r5("parcela_its").ToString
                                                                ' vvalor_recebidorr accumulates over all items for
                                                                ' the check after the loop, while valor_recebidor
                                                                ' holds only the current item's amount.
                                                                vvalor_recebidorr += CDec(Math.Round(r5("valor_its"), 2) + Math.Round(r5("corre_its"), 2) + Math.Round(r5("juros_its"), 2) + Math.Round(r5("multa_its"), 2) + Math.Round(r5("acre_its"), 2))
                                                                valor_recebidor = CDec(Math.Round(r5("valor_its"), 2) + Math.Round(r5("corre_its"), 2) + Math.Round(r5("juros_its"), 2) + Math.Round(r5("multa_its"), 2) + Math.Round(r5("acre_its"), 2))


                                                                wfatura = BuscaNossoNumero(wfatura, wmes_ref)
                                                                resultado = BuscaPagamento(wfatura, wdata_pagto, wdata_credito, agencia, wdata_pagtoD, sequencia, id,
                                                                                       valor_recebidor, "", 0)
                                                                If resultado = "" Then
                                                                    resultado = objBaixa.Importar(wfatura, wdata_pagto, wdata_credito, valor_recebidor, agencia, valor_recebido, "N", wdata_pagtoD, _
                                                                                                  3, wsobrescrever)
                                                                    ' GravarDetalhes is called once per item, always for
                                                                    ' the same detail row.
                                                                    GravarDetalhes(id_detalhe, "Sim", "Baixa Tipo: DAM")
                                                                Else
                                                                    GravarDetalhes(id_detalhe, "Não", resultado)
                                                                End If
                                                            Next
                                                            ' A total that differs from the paid amount raises a
                                                            ' message box, and items already imported stay as
                                                            ' they are. With no items the total is 0, so any
                                                            ' non-zero payment triggers the message and nothing
                                                            ' is logged for the row.
                                                            If vvalor_recebidorr <> valor1 Then
                                                                MsgBox("Diferença na Baixa da Dam:")
                                                            End If
                                                        End If
                                                    Else
                                                        ' Type digits other than 1 and 2 are rejected as an
                                                        ' old layout.
                                                        GravarDetalhes(id_detalhe, "Não", "Baixa Formato Antigo, Entre em Contato com o suporte técnico!")
                                                    End If


                                                End If

                                            End If

                                        End If

                                    End If

                                End If
                            End If
                        End If
                    End If

                End If

' All early exits jump here, so every row still reaches the UI yield below.
proximo:
                ' DoEvents lets the window repaint and handle input between rows of a long batch.
                My.Application.DoEvents()

            Next


            ' Per-row failures live only in the details table; this return value just says the
            ' loop finished.
            Return ""

        Catch ex As Exception
            ' The exception is discarded. Rows handled before it are not undone, and later rows
            ' are never read.
            Return "Erro"
        End Try

    End Function

End Class
