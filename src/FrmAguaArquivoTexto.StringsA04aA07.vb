Imports DevExpress.XtraSplashScreen

Partial Public Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The category set depends on tipoCalculo. "Tabela Cobrança" (exact text) uses the collection
    ''' table, and anything else uses the minimum plus excess tables.
    ''' </summary>
    Protected Function GerarStringA04(ByVal exercicio As Integer, ByVal tipoCalculo As String)


        ' This work runs on the UI thread, and DoEvents keeps the wait form repainting between
        ' steps.
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A04")

        ' The array holds 551 slots (0 to 550). Each parameter row takes eight, so 68 minimum and
        ' excess rows fill 544 slots. A 69th row throws inside the loop, and the Catch then
        ' returns the lines built so far. Unfilled slots stay Nothing.
        Dim WkArrayA04(550) As String

        Try
            Application.DoEvents()

            Dim WkIndArray As Integer = 0

            Dim WkQuantidade As Integer = 0

            If tipoCalculo <> "Tabela Cobrança" Then

                Dim dtbParamCadMin As DataTable = objArquivoTexto.BuscarParametrosCadMinimoAgua(exercicio)

                If dtbParamCadMin.Rows.Count > 0 Then
                    For Each DataRow As DataRow In dtbParamCadMin.Rows
                        WkQuantidade = DataRow("quantidade")

                        WkArrayA04(WkIndArray) = MontarLinhaA04("Agua", "resid", DataRow, WkQuantidade, "cadMinimo", WkIndArray)
                        WkArrayA04(WkIndArray + 1) = MontarLinhaA04("Esgoto", "resid", DataRow, WkQuantidade, "cadMinimo", WkIndArray + 1)

                        WkArrayA04(WkIndArray + 2) = MontarLinhaA04("Agua", "comercial", DataRow, WkQuantidade, "cadMinimo", WkIndArray + 2)
                        WkArrayA04(WkIndArray + 3) = MontarLinhaA04("Esgoto", "comercial", DataRow, WkQuantidade, "cadMinimo", WkIndArray + 3)

                        WkArrayA04(WkIndArray + 4) = MontarLinhaA04("Agua", "industrial", DataRow, WkQuantidade, "cadMinimo", WkIndArray + 4)
                        WkArrayA04(WkIndArray + 5) = MontarLinhaA04("Esgoto", "industrial", DataRow, WkQuantidade, "cadMinimo", WkIndArray + 5)

                        WkArrayA04(WkIndArray + 6) = MontarLinhaA04("Agua", "outros", DataRow, WkQuantidade, "cadMinimo", WkIndArray + 6)
                        WkArrayA04(WkIndArray + 7) = MontarLinhaA04("Esgoto", "outros", DataRow, WkQuantidade, "cadMinimo", WkIndArray + 7)

                        ' Each row always yields eight lines in this order: water then sewer, for
                        ' resid, comercial, industrial and outros.
                        WkIndArray += 8

                        Application.DoEvents()
                    Next
                    ' The excess table is read only when the minimum table returned rows.
                    dtbParamCadMin.Clear()

                    '       exceção
                    dtbParamCadMin = objArquivoTexto.BuscarParametrosCadExcessoAgua(exercicio)

                    If dtbParamCadMin.Rows.Count > 0 Then

                        With dtbParamCadMin.Rows
                            For Each linha In dtbParamCadMin.Rows
                                ' WkQuantidade still holds quantidade from the last minimum row.
                                ' Every excess limit is built on that value (see MontarLinhaA04).
                                WkArrayA04(WkIndArray) = MontarLinhaA04("Agua", "resid", linha, WkQuantidade, "cadExcesso", WkIndArray)
                                WkArrayA04(WkIndArray + 1) = MontarLinhaA04("Esgoto", "resid", linha, WkQuantidade, "cadExcesso", WkIndArray + 1)

                                WkArrayA04(WkIndArray + 2) = MontarLinhaA04("Agua", "comercial", linha, WkQuantidade, "cadExcesso", WkIndArray + 2)
                                WkArrayA04(WkIndArray + 3) = MontarLinhaA04("Esgoto", "comercial", linha, WkQuantidade, "cadExcesso", WkIndArray + 3)

                                WkArrayA04(WkIndArray + 4) = MontarLinhaA04("Agua", "industrial", linha, WkQuantidade, "cadExcesso", WkIndArray + 4)
                                WkArrayA04(WkIndArray + 5) = MontarLinhaA04("Esgoto", "industrial", linha, WkQuantidade, "cadExcesso", WkIndArray + 5)

                                WkArrayA04(WkIndArray + 6) = MontarLinhaA04("Agua", "outros", linha, WkQuantidade, "cadExcesso", WkIndArray + 6)
                                WkArrayA04(WkIndArray + 7) = MontarLinhaA04("Esgoto", "outros", linha, WkQuantidade, "cadExcesso", WkIndArray + 7)

                                WkIndArray += 8

                                Application.DoEvents()
                            Next
                        End With
                    End If
                End If

            Else
                Dim dtbParamCobranca As DataTable = objArquivoTexto.BuscarParametrosCobrancaAgua(exercicio)

                If dtbParamCobranca.Rows.Count > 0 Then
                    Dim wkCategoria = "01"

                    For Each dr As DataRow In dtbParamCobranca.Rows
                        Dim aux As Integer = 1

                        ' The description match is exact and upper case. MISTA, SOCIAL and any
                        ' unknown text all map to "05".
                        Select Case dr("descricao")
                            Case "RESIDENCIAL"
                                wkCategoria = "01"
                            Case "COMERCIAL"
                                wkCategoria = "02"
                            Case "INDUSTRIAL"
                                wkCategoria = "03"
                            Case "MISTA"
                                wkCategoria = "05"
                            Case "SOCIAL"
                                wkCategoria = "05"
                            Case Else
                                wkCategoria = "05"
                        End Select

                        If CadSis.WkCodFirma = 145 Then

                            If CadSis.WkCodFirma = 145 Then
                                ' Collection rates here are multiplied by WkUfmCompetencia,
                                ' divided by 100 and rounded to five places. For example,
                                ' valor_agua 250 with 3.5 gives 8.75.
                                WkArrayA04(WkIndArray) = MontarLinhaA04Cobranca(wkCategoria, 0, "01", dr("consumo_maximo"), Math.Round(((dr("valor_agua") * WkUfmCompetencia) / 100), 5))
                            Else
                                WkArrayA04(WkIndArray) = MontarLinhaA04Cobranca(wkCategoria, dr("codigo"), "01", dr("consumo_maximo"), Math.Round(((dr("valor_agua") * WkUfmCompetencia) / 100), 5))
                            End If

                            ' A sewer line is written only when valor_esgoto is non-zero. aux then
                            ' moves the next line into the following slot.
                            If Not IsDBNull(dr("valor_esgoto")) AndAlso dr("valor_esgoto") <> 0 Then
                                'Linha Esgoto adicionada (Caso o valor seja diferente de 0)
                                WkArrayA04(WkIndArray + aux) = MontarLinhaA04Cobranca(wkCategoria, dr("codigo"), "02", dr("consumo_maximo"), Math.Round(((dr("valor_esgoto") * WkUfmCompetencia) / 100), 5))
                                aux += 1
                            Else
                                'Linha Esgoto não adicionada (Caso o valor seja 0)
                            End If
                        Else
                            ' For other firms the stored values go out unconverted, and a third
                            ' line can follow for valor_expediente.
                            WkArrayA04(WkIndArray) = MontarLinhaA04Cobranca(wkCategoria, dr("codigo"), "01", dr("consumo_maximo"), dr("valor_agua"))

                            If Not IsDBNull(dr("valor_esgoto")) AndAlso dr("valor_esgoto") <> 0 Then
                                'Linha Esgoto adicionada (Caso o valor seja diferente de 0)
                                WkArrayA04(WkIndArray + aux) = MontarLinhaA04Cobranca(wkCategoria, dr("codigo"), "02", dr("consumo_maximo"), dr("valor_esgoto"))
                                aux += 1
                            Else
                                'Linha Esgoto não adicionada (Caso o valor seja 0)
                            End If

                            If Not IsDBNull(dr("valor_expediente")) AndAlso dr("valor_expediente") <> 0 Then
                                ' The processing-fee line reuses service code "02", the same code
                                ' as the sewer line.
                                WkArrayA04(WkIndArray + aux) = MontarLinhaA04Cobranca(wkCategoria, dr("codigo"), "02", dr("consumo_maximo"), dr("valor_expediente"))
                                aux += 1
                            End If

                        End If

                        ' aux counts the lines written for this row (one to three), so the next
                        ' row starts right after them with no gaps.
                        WkIndArray += aux

                    Next

                End If
            End If

        Catch ex As Exception
            ' On any error the message stays on the splash for about 11 seconds on the UI thread.
            ' The records built so far are still returned, and the caller sees no exception.
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A04. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
        End Try

        Return WkArrayA04
    End Function

    ''' <summary>
    ''' Builds one A04 from the minimum/excess tables: "A04", category 2, anomaly "000", service 2,
    ''' limit 5, value 15, then "00000.00" and "000000000.00000", 53 characters when every field
    ''' fits.
    ''' </summary>
    Protected Function MontarLinhaA04(ByVal tipo As String, ByVal descCategoria As String, ByVal parametro As DataRow, ByVal quantidade As Decimal, ByVal tabela As String, ByVal contador As Integer)


        Application.DoEvents()

        'IDENTIFICAÇÃO DO REGISTRO - 3 - SEMPRE "A04"
        Dim WkID_Registro As String = "A04"

        'Código da categoria residencial - 2
        Dim WkCategoria As String = ""

        'Identificação Serviço (informar o código que identifica o serviço que a ação representa) - 2
        Dim WkTipoServico As String = ""

        Dim WkNomeTabEco As String = ""

        'Limite Quantitativo do Parâmetro Inserido (Quantidades inseridas no Cadastro Qualitativo/Quantitativo de Parâmetros)
        Dim WkLimiteForneceQuant As Decimal = 0

        ' Only resid, comercial and industrial have their own codes. "outros" and anything else
        ' become "05".
        Select Case descCategoria.ToLower
            Case "resid"
                WkCategoria = "01"
            Case "comercial"
                WkCategoria = "02"
            Case "industrial"
                WkCategoria = "03"
            Case Else
                WkCategoria = "05"
        End Select

        Application.DoEvents()

        If tabela = "cadMinimo" Then
            WkLimiteForneceQuant = quantidade
        Else
            ' A qtd_maxima below 99999 is added to the base quantity, so quantidade 10 and
            ' qtd_maxima 5 give a limit of 15. A value of 99999 or more is written as it stands.
            If parametro("qtd_maxima") < 99999 Then
                WkLimiteForneceQuant = quantidade + Convert.ToDecimal(parametro("qtd_maxima"))
            Else
                WkLimiteForneceQuant = Convert.ToDecimal(parametro("qtd_maxima"))
            End If

            Application.DoEvents()
        End If

        If tipo.ToUpper = "AGUA" Then
            WkTipoServico = "01"
            ' The column name uses descCategoria exactly as passed, for example
            ' "valor_agua_resid". The caller's spelling must therefore match the table's columns.
            WkNomeTabEco = "valor_agua_" & descCategoria
        Else
            WkTipoServico = "02"
            WkNomeTabEco = "valor_esgoto_" & descCategoria
        End If

        Dim linha As String = ""
        linha &= WkID_Registro
        linha &= WkCategoria.PadLeft(2, "0")
        'Código da Anormalidade (Caso o tipo de servico seja 01, cada ano de consumo (A17) e para cada mês, informar o código referente ao estado do hidrômetro ou, 
        'caso não possua ou esteja quebrado, qual condição foram gerados os cálculos. Demais tipos de serviço informar zeros)
        linha &= "000"
        linha &= WkTipoServico.PadLeft(2, "0")
        linha &= WkLimiteForneceQuant.ToString.PadLeft(5, "0")

        If WkCodFirma = 13 Then
            If contador < 8 And Not IsDBNull(parametro(WkNomeTabEco)) Then
                ' For this firm a null column skips the division and falls through to the plain
                ' format below.
                linha &= String.Format("{0:F5}", (parametro(WkNomeTabEco) / 10)).PadLeft(15, "0").Replace(",", ".")
            Else
                linha &= String.Format("{0:F5}", parametro(WkNomeTabEco)).PadLeft(15, "0").Replace(",", ".")
            End If
        Else
            ' Only the first eight lines get their value divided by 10, meaning the eight lines of
            ' the first minimum row (contador 0 to 7). For example, 125 is written as 12.50000.
            ' Every later minimum row and every excess row is written as stored.
            If contador < 8 Then
                linha &= String.Format("{0:F5}", (parametro(WkNomeTabEco) / 10)).PadLeft(15, "0").Replace(",", ".")
            Else
                linha &= String.Format("{0:F5}", parametro(WkNomeTabEco)).PadLeft(15, "0").Replace(",", ".")
            End If
        End If

        linha &= "00000.00"

        linha &= "000000000.00000"

        Return linha
    End Function

    ''' <summary>
    ''' Builds one A04 from the collection table: "A04", category 2, subcategory 3, service 2, upper
    ''' limit 5, value 15. PadLeft never shortens, so a longer field widens the line.
    ''' </summary>
    Protected Function MontarLinhaA04Cobranca(ByVal categoria As String, ByVal subcategoria As String, ByVal tipoServico As String, ByVal limiteSuperior As Integer, ByVal valor As Decimal)
        Application.DoEvents()

        'IDENTIFICAÇÃO DO REGISTRO - 3 - SEMPRE "A04"
        Dim WkID_Registro As String = "A04"

        Dim linha As String = ""
        linha &= WkID_Registro
        linha &= categoria.PadLeft(2, "0")
        linha &= subcategoria.PadLeft(3, "0")
        linha &= tipoServico.PadLeft(2, "0")
        linha &= limiteSuperior.ToString.PadLeft(5, "0")
        ' F5 follows the current culture, and the comma is then swapped for a point. For example,
        ' 12.5 formats as "12,50000" and pads to "000000012.50000".
        linha &= String.Format("{0:F5}", valor).PadLeft(15, "0").Replace(",", ".")

        ' For firm 145 the two trailing zero fields are left out, so the line is 30 characters
        ' long instead of 53.
        If CadSis.WkCodFirma <> 145 Then
            linha &= "00000.00"

            linha &= "000000000.00000"
        End If

        Return linha
    End Function

    ''' <summary>
    ''' Writes one A05 per anomaly row. The description is padded before Substring, so a short or
    ''' empty text still yields 40 characters.
    ''' </summary>
    Protected Function GerarStringA05(ByVal tipoCalculo As String)

        Application.DoEvents()

        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A05")
        Dim WkArrayA05 As New ArrayList
        Try
            Application.DoEvents()

            ' Pesquisando os parâmetros 
            Dim dtbParamCadMin As DataTable = objArquivoTexto.BuscarParametrosAnormalidades()

            If dtbParamCadMin.Rows.Count > 0 Then

                For Each DataRow As DataRow In dtbParamCadMin.Rows
                    Application.DoEvents()

                    Dim WkCodAnormalidade As String = ""

                    ''Identificação do Registro - 3 Sempre "A05"
                    WkCodAnormalidade = "A05"

                    ''Identificação Fornecimento
                    WkCodAnormalidade &= DataRow("codigo").ToString.PadLeft(4, "0")

                    ''Descrição do Código de Anormalidade - 40
                    WkCodAnormalidade &= RemoveUnicode(RemoveAcentos(DataRow("descricao").ToString.PadRight(40, " ").ToUpper.Substring(0, 40)))

                    ' For firm 145 only rows with M3_inicial, zerar_leitura_ant "Não" and media
                    ' "N" get the full flag set with their initial reading. All other rows are
                    ' padded to 63.
                    If CadSis.WkCodFirma = 145 Then
                        If Not IsDBNull(DataRow("M3_inicial")) Then
                            ' Both comparisons are exact strings, so case and accents must match
                            ' the stored text.
                            If DataRow("zerar_leitura_ant").ToString = "Não" And DataRow("media").ToString = "N" Then
                                'Informar anormalidades importadas

                                'Informa se o fornecimento estava ligado - 1 - S=Sim
                                WkCodAnormalidade &= "S"
                                'Informar se o fornecimento estava ligado? - 1 - S=Sim
                                WkCodAnormalidade &= "S"
                                'Tipo de Leitura
                                WkCodAnormalidade &= "03"
                                'Leitura Inicial
                                WkCodAnormalidade &= DataRow("M3_inicial").ToString.PadLeft(5, "0")
                                'Informar se o serviço será cobrado? - S=Sim e N=Não
                                WkCodAnormalidade &= "S"
                                'Limite do Item Serviço(Coluna A10)
                                WkCodAnormalidade &= "000"
                                'Não vai gerar cobrança de serviços - S=Sim e N=Não
                                WkCodAnormalidade &= "N"
                                'Deve zerar saldo anterior de créditos decorrentes(Coluna A07) - S=Sim e N=Não
                                WkCodAnormalidade &= "N"
                                'Código do cálculo na cobrança (Coluna A08) 03 - 5º e 6º Válido p/ Uso da Media + Valor Fixo de 40% p/ Esgoto
                                WkCodAnormalidade &= "03"
                                'Utilizar valor mínimo de cobrança(Coluna A08) - S=Sim e N=Não
                                WkCodAnormalidade &= "N"
                                'Informar se o ajuste deve ser retroativo ao período da leitura - S=Sim e N=Não
                                WkCodAnormalidade &= "N"
                                'Contemplar o valor mínimo de água na composição da base do esgoto? - S=Sim e N=Não
                                WkCodAnormalidade &= "N"
                                'Utilizar o valor mínimo de águas como primeira faixa para se calcular o rateio 
                                'de esgoto caso o consumo seja maior que o valor mínimo de água? - 1 - S=Sim e N=Não
                                WkCodAnormalidade &= "N"
                                'Alíquota Serviço Dívidas Ativas - Água  -  3 - 9(2)V,9(1)
                                WkCodAnormalidade &= "N"
                                'Incluir o item de serviço com isenção de PIS/COFINS - S=Sim e N=Não
                                WkCodAnormalidade &= "N"
                                'Alíquota Serviço Dívidas Ativas - Esgoto - 9(2)V,9(1)
                                WkCodAnormalidade &= "N"
                            Else
                                ' The prefix is 47 characters ("A05" 3, code 4, description 40),
                                ' so 16 blanks follow.
                                WkCodAnormalidade = WkCodAnormalidade.PadRight(63, " ")
                            End If
                        Else
                            WkCodAnormalidade = WkCodAnormalidade.PadRight(63, " ")
                        End If
                    Else

                        ''Informa se o fornecimento estava ligado - SN
                        WkCodAnormalidade &= "S"

                        ''Informar se o fornecimento estava ligado? - SN 
                        WkCodAnormalidade &= "S"

                        ''Tipo de Leitura - 2
                        If WkCodFirma = 13 Then
                            ' The reading type is "01" for firm 13 and "02" for every other firm
                            ' apart from 145.
                            WkCodAnormalidade &= "01"
                        Else
                            WkCodAnormalidade &= "02"
                        End If

                        ''Leitura Inicial - 5
                        WkCodAnormalidade &= "00000"

                        ''Informar se o serviço será cobrado? - S=Sim e N=Não - 1
                        If tipoCalculo <> "Tabela Cobrança" Then
                            ' The service is marked as charged only when tipoCalculo is exactly
                            ' "Tabela Cobrança", the same text tested in GerarStringA04.
                            WkCodAnormalidade &= "N"
                        Else
                            WkCodAnormalidade &= "S"
                        End If

                        ''Limite do Item Serviço(Coluna A10) - 9(3V,9(3) 
                        WkCodAnormalidade &= "000"


                        ''Não vai gerar cobrança de serviços - S=Sim e N=Não - 1
                        WkCodAnormalidade &= "N"

                        ''Deve zerar saldo anterior de créditos decorrentes(Coluna A07) - S=Sim e N=Não - 1
                        WkCodAnormalidade &= "N"

                        ''Código do cálculo na cobrança (Coluna A08) - 2
                        WkCodAnormalidade &= "01"

                        ''Utilizar valor mínimo de cobrança(Coluna A08) - S=Sim e N=Não - 1
                        WkCodAnormalidade &= "N"

                        ''Informar se o ajuste deve ser retroativo ao período da leitura - S=Sim e N=Não - 1
                        WkCodAnormalidade &= "S"

                        ' This flag sits after the retroactive flag and repeats the choice at 357:
                        ' "S" only for "Tabela Cobrança".
                        If tipoCalculo <> "Tabela Cobrança" Then
                            WkCodAnormalidade &= "N"
                        Else
                            WkCodAnormalidade &= "S"
                        End If

                        ''Contemplar o valor mínimo de água na composição da base do esgoto? - S=Sim e N=Não - 1
                        WkCodAnormalidade &= "N"

                        ''Utilizar o valor mínimo de águas como primeira faixa para se calcular o rateio de esgoto caso o consumo seja maior que o valor mínimo de água? - 1 - S=Sim e N=Não
                        WkCodAnormalidade &= "N"

                        ''Alíquota Serviço Dívidas Ativas - Agua  -  3 - 9(2)V,9(1)
                        WkCodAnormalidade &= "N"

                        ''Incluir o item de serviço com isenção de PIS/COFINS - S=Sim e N=Não - 1
                        WkCodAnormalidade &= "N"


                    End If

                    ''Adicionando a linha no ArrayList
                    WkArrayA05.Add(WkCodAnormalidade)
                    Application.DoEvents()

                Next

            End If

        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A05. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
        End Try

        Return WkArrayA05

    End Function


    ''' <summary>
    ''' Each A06 is "A06", sector 6, description 30 and 600 blanks, 639 characters when the code
    ''' fits in six digits.
    ''' </summary>
    Protected Function GerarStringA06() As Object

        Application.DoEvents()

        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A06")


        Dim WkArrayA06 As New ArrayList

        Try
            Application.DoEvents()
            Dim WK_Limpar_Registro_Atual As String = ""

            ' Pesquisando os parâmetros 
            Dim dtbParamCadMin As DataTable = objArquivoTexto.BuscarParametrosSetor()
            If dtbParamCadMin.Rows.Count > 0 Then

                For Each DataRow As DataRow In dtbParamCadMin.Rows

                    Application.DoEvents()

                    WK_Limpar_Registro_Atual = ""

                    ''Identificação do Registro - 3 Sempre "A06"
                    WK_Limpar_Registro_Atual &= "A06"

                    ''Identificação Setor - 6
                    WK_Limpar_Registro_Atual &= DataRow("codigo").ToString.PadLeft(6, "0")

                    ''Descrição do Setor e Cidade - 30
                    WK_Limpar_Registro_Atual &= RemoveUnicode(RemoveAcentos(DataRow("descricao").ToString.PadRight(30, " ").ToUpper.Substring(0, 30)))

                    ''Preencher com brancos - 300
                    WK_Limpar_Registro_Atual &= "".PadRight(300, " ")
                    ''Preencher com brancos - 300
                    WK_Limpar_Registro_Atual &= "".PadRight(300, " ")

                    ''Adicionando a linha no ArrayList
                    WkArrayA06.Add(WK_Limpar_Registro_Atual)
                    Application.DoEvents()

                Next

            End If

        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A06. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
        End Try

        Return WkArrayA06

    End Function


    ''' <summary>
    ''' Each A27 is "A27", key 77, firm name 25, city 15, URL 255 and mode "01", 377 characters.
    ''' Name and city are cut to width, but the key and the URL are only padded.
    ''' </summary>
    Protected Function GerarStringA27(ByVal idarrecadacao As Double) As Object

        Application.DoEvents()

        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A27")


        Dim WkArrayA27 As New ArrayList

        Try
            Application.DoEvents()
            Dim WK_Limpar_Registro_Atual As String = ""

            ' The rows come from the collection chosen in CmbArrecadacao.
            Dim dtbParamPix As DataTable = objArquivoTexto.BuscarDadosPix(Me.CmbArrecadacao.SelectedValue)
            If dtbParamPix.Rows.Count > 0 Then

                For Each DataRow As DataRow In dtbParamPix.Rows
                    Application.DoEvents()

                    ' Rows without conveniopix produce no A27.
                    If Not IsDBNull(DataRow("conveniopix")) Then

                        WK_Limpar_Registro_Atual = ""

                        ''Identificação do Registro - 3 Sempre "A27"
                        WK_Limpar_Registro_Atual &= "A27"

                        'CHAVE ALEATÓRIA - 77
                        WK_Limpar_Registro_Atual &= DataRow("chaveAleatoria").ToString.PadRight(77, " ")

                        'DESCRIÇÃO DO CEDENTE PIX - 25
                        WK_Limpar_Registro_Atual &= RemoveUnicode(RemoveAcentos(WkDescricaoFirma.PadRight(25, " ").ToUpper.Substring(0, 25)))

                        'CIDADE DO CEDENTE PIX - 15
                        WK_Limpar_Registro_Atual &= RemoveUnicode(RemoveAcentos(WkCidade_Empresa_Nome.PadRight(15, " ").ToUpper.Substring(0, 15)))

                        'LINK DE ACESSO - 255
                        WK_Limpar_Registro_Atual &= DataRow("urlApi").ToString.PadRight(255, " ")

                        'MODALIDADE DE COBRANÇA - 2
                        WK_Limpar_Registro_Atual &= "01"

                        ''Adicionando a linha no ArrayList
                        WkArrayA27.Add(WK_Limpar_Registro_Atual)
                        Application.DoEvents()
                    End If

                Next

            End If

        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A27. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
        End Try

        Return WkArrayA27

    End Function


    ''' <summary>
    ''' Each analysis row gives seven A07 lines in a fixed order, valor1 to valor7.
    ''' </summary>
    Protected Function GerarStringA07(ByVal exercicio As Integer, ByVal mes As Integer) As Object

        Application.DoEvents()

        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A07")


        Dim WkArrayA07 As New ArrayList

        Try
            Application.DoEvents()
            Dim WkLinhaA07 As String = ""

            ' Pesquisando os parâmetros 
            Dim dtbParamI As DataTable = objArquivoTexto.BuscarParametrosAnaliseInovacao(exercicio, mes)
            If dtbParamI.Rows.Count > 0 Then

                For Each DataRow As DataRow In dtbParamI.Rows

                    Application.DoEvents()

                    WkLinhaA07 = MontarLinhaA07(DataRow, "CLORO RES. LIVRE", "mg/L", exercicio, mes, "valor1")
                    WkArrayA07.Add(WkLinhaA07)

                    WkLinhaA07 = MontarLinhaA07(DataRow, "FLUOR", "mg/L", exercicio, mes, "valor2")
                    WkArrayA07.Add(WkLinhaA07)

                    WkLinhaA07 = MontarLinhaA07(DataRow, "PH", ".", exercicio, mes, "valor3") '"Não há unidade"
                    WkArrayA07.Add(WkLinhaA07)

                    WkLinhaA07 = MontarLinhaA07(DataRow, "TURBIDEZ", "UT", exercicio, mes, "valor4")
                    WkArrayA07.Add(WkLinhaA07)

                    WkLinhaA07 = MontarLinhaA07(DataRow, "COR", "uHz", exercicio, mes, "valor5")
                    WkArrayA07.Add(WkLinhaA07)

                    WkLinhaA07 = MontarLinhaA07(DataRow, "MB COLI. TOTCOLI. TERMOT.", " ", exercicio, mes, "valor6") '"Não há unidade"
                    WkArrayA07.Add(WkLinhaA07)

                    WkLinhaA07 = MontarLinhaA07(DataRow, "SABOR/ODOR", ".", exercicio, mes, "valor7") '"Não há unidade"
                    WkArrayA07.Add(WkLinhaA07)

                    Application.DoEvents()
                Next

            End If

        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A07. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
        End Try

        Return WkArrayA07

    End Function

    ''' <summary>
    ''' The dates cover the whole month. The start is day 01, and DateSerial with day 0 of the next
    ''' month gives the last day, so mes 2 yields 28 or 29 by year and mes 12 rolls over to the 31st
    ''' of that same year.
    ''' </summary>
    Protected Function MontarLinhaA07(ByVal dr As DataRow, ByVal descricao As String, ByVal unidade As String, ByVal exercicio As Integer, ByVal mes As Integer, ByVal parametroValor As String)

        Application.DoEvents()
        Dim WK_Limpar_Registro_Atual As String = ""

        ''Identificação do Registro - 3 Sempre "A07"
        WK_Limpar_Registro_Atual &= "A07"

        ''Identificação Setor - 6
        WK_Limpar_Registro_Atual &= dr("setor").ToString.PadLeft(6, "0")

        ''Descrição do Parâmetro - 25
        WK_Limpar_Registro_Atual &= descricao.PadRight(25, " ").ToUpper

        ''Unidade Medidata do Parâmetro - 15
        WK_Limpar_Registro_Atual &= unidade.PadRight(15, " ")

        ''Valor Padrão de Referência ( antes esta presente no S.P.) - 20
        WK_Limpar_Registro_Atual &= dr(parametroValor).ToString.PadRight(20, " ")

        ''Data Referência Entre(antes esta presente no S.P.) - 10
        WK_Limpar_Registro_Atual = WK_Limpar_Registro_Atual & "01" & "/" & mes.ToString.PadLeft(2, "0") & "/" & exercicio

        ''Data Referência Até(antes esta presente no S.P.) - 10
        WK_Limpar_Registro_Atual &= DateSerial(exercicio, (mes + 1), 0).ToString("dd/MM/yyyy")

        ''Quantidade de Parâmetros Exigido - 3
        WK_Limpar_Registro_Atual &= "001"

        ''Valor do Par/Ref. Informado de Análise(Valor do Parâmetro obtido na analise) - 30
        WK_Limpar_Registro_Atual &= "0.0".PadRight(30, " ")

        ''Observação - 200
        WK_Limpar_Registro_Atual &= "".PadRight(180, " ")

        ' With every field at width the line is 302 characters: 3+6+25+15+20+10+10+3+30+180.
        Return WK_Limpar_Registro_Atual

    End Function



End Class
